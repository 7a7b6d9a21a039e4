' Saves, deletes and edits CNC drawer definitions held in cabCNCDrawersList, driven by the form's
' buttons, and each handler acts only while drawID is 11. ButtonX4 takes the selected hole out of
' currentDrawer and can also strip matching holes from every drawer of the family named in
' ComboBoxEx3. ButtonX5 writes currentDrawer and the field values into a new or existing entry and
' can rewrite shared values across that family. ButtonX6 deletes one drawer or a whole family.
' When saving or deleting goes ahead, it ends with saveHardware and then loadHardware, and the
' yes/no prompts go through ShowYesNoTopMost.
Partial Public Class DrawerDetails
    Inherits Form

    ''' <summary>
    ''' Deletes the hole at holeSelected from currentDrawer and redraws. It does not call
    ''' saveHardware, so the change stays in memory until ButtonX5 saves.
    ''' </summary>
    Private Sub ButtonX4_Click(sender As Object, e As EventArgs) Handles ButtonX4.Click
        ' holeSelected is -1 when no hole is selected, so nothing is removed then. When the family
        ' box is ticked, the same hole is first removed from the other drawers of the family.
        If drawID = 11 And holeSelected > -1 Then
            If CheckBoxX3.Checked = True Then
                Dim selectedWorkpiece As Integer
                Dim posQ As vec3DTC
                Dim posMount As Integer
                Dim posConstellation As Integer
                selectedWorkpiece = 0
                ' The direction text becomes a unit vector. posMount is 1 only for x+ and 2 for
                ' every other direction. posConstellation is 1 only for x-.
                If ComboBoxEx1.Text = "x+" Then
                    posQ = New vec3DTC(1, 0, 0)
                    posMount = 1
                    posConstellation = 0
                ElseIf ComboBoxEx1.Text = "x-" Then
                    posQ = New vec3DTC(-1, 0, 0)
                    posMount = 2
                    posConstellation = 1
                ElseIf ComboBoxEx1.Text = "y+" Then
                    posQ = New vec3DTC(0, 1, 0)
                    posMount = 2
                    posConstellation = 0
                ElseIf ComboBoxEx1.Text = "y-" Then
                    posQ = New vec3DTC(0, -1, 0)
                    posMount = 2
                    posConstellation = 0
                ElseIf ComboBoxEx1.Text = "z+" Then
                    posQ = New vec3DTC(0, 0, 1)
                    posMount = 2
                    posConstellation = 0
                ElseIf ComboBoxEx1.Text = "z-" Then
                    posQ = New vec3DTC(0, 0, -1)
                    posMount = 2
                    posConstellation = 0
                End If
                ' Maps the workpiece name to a code from 1 to 9, leaving 0 when no name matches.
                ' For example, the drawer box back gives 3.
                If ComboBoxEx2.Text = cabConstants.nameDrawerboxFront Then
                    selectedWorkpiece = 1
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxFront Then
                    selectedWorkpiece = 2
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxBack Then
                    selectedWorkpiece = 3
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerFront Then
                    selectedWorkpiece = 4
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxSideLeft Then
                    selectedWorkpiece = 5
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxBottom Then
                    selectedWorkpiece = 6
                ElseIf ComboBoxEx2.Text = cabConstants.nameBodenUnten Then
                    selectedWorkpiece = 7
                ElseIf ComboBoxEx2.Text = cabConstants.nameBodenOben Then
                    selectedWorkpiece = 8
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerFront & " : " & useLanguage.SettingsFreePattern_UntenLinks Then
                    selectedWorkpiece = 9
                End If
                ' Ticking CheckBoxX1 shifts the code by 20, so the drawer box back becomes 23.
                If CheckBoxX1.Checked = True Then
                    selectedWorkpiece += 20
                End If
                ' The comparison hole is rebuilt from the text boxes for each drawer, but it holds
                ' the same values on every pass.
                For Each drawerItem As cncDrawers In cabCNCDrawersList
                    ' Commas are turned into points before Val, so "12,5" reads as 12.5. Val stops
                    ' at the first character it cannot parse, so a formula such as "=a+5" reads as
                    ' 0.
                    Dim currentCNCHole As New cncHoles(Val(Replace(TextBoxX2.Text, ",", ".")), Val(Replace(TextBoxX3.Text, ",", ".")), Val(Replace(TextBoxX4.Text, ",", ".")), Val(Replace(TextBoxX5.Text, ",", ".")), Val(Replace(TextBoxX6.Text, ",", ".")), posQ, posMount, posConstellation, selectedWorkpiece)
                    ' A text that starts with "=" is kept as an expression in the Eval fields. The
                    ' matching below compares only the numeric X, Y, Z and diameter, not these
                    ' fields.
                    If TextBoxX2.Text.StartsWith("=") Then
                        currentCNCHole.holePosXEval = TextBoxX2.Text
                    Else
                        currentCNCHole.holePosXEval = ""
                    End If
                    If TextBoxX3.Text.StartsWith("=") Then
                        currentCNCHole.holePosYEval = TextBoxX3.Text
                    Else
                        currentCNCHole.holePosYEval = ""
                    End If
                    If TextBoxX4.Text.StartsWith("=") Then
                        currentCNCHole.holePosZEval = TextBoxX4.Text
                    Else
                        currentCNCHole.holePosZEval = ""
                    End If
                    ' Only drawers in the selected family lose holes. They are matched by position and diameter
                    ' against the hole built from the current inputs.
                    If drawerItem.drawerFamilyName = ComboBoxEx3.Text Then
                        drawerItem.drawerHoles.RemoveAll(
                            Function(a As cncHoles)
                                Return a.holePosX = currentCNCHole.holePosX And a.holePosY = currentCNCHole.holePosY And a.holePosZ = currentCNCHole.holePosZ And a.holeDiameter = currentCNCHole.holeDiameter
                            End Function)
                    End If

                Next
            End If
            ' The selected hole is removed from currentDrawer whether or not the family-wide
            ' removal above ran. holeSelected is then reset so it no longer points at a shifted
            ' index.
            currentDrawer.RemoveAt(holeSelected)
            holeSelected = -1
            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Saves the edited drawer, which is identified by family (ComboBoxEx3) and name (ComboBoxEx5).
    ''' It stops at the first entry with both values, so later duplicates are never updated.
    ''' </summary>
    Private Sub ButtonX5_Click(sender As Object, e As EventArgs) Handles ButtonX5.Click
        If drawID = 11 Then
            Dim indexOfCurrentDrawer As Integer
            Dim foundIt As Integer
            indexOfCurrentDrawer = -1
            foundIt = 0
            ' foundIt counts the list position, so indexOfCurrentDrawer stays -1 when no entry
            ' matches.
            For Each drawerItem As cncDrawers In cabCNCDrawersList
                If drawerItem.drawerFamilyName = ComboBoxEx3.Text And drawerItem.drawerName = ComboBoxEx5.Text Then
                    indexOfCurrentDrawer = foundIt
                    Exit For
                End If
                foundIt += 1
            Next

            ' OrElse skips the overwrite prompt for a new drawer. For an existing drawer,
            ' answering No leaves the list and the files untouched.
            If indexOfCurrentDrawer = -1 OrElse ShowYesNoTopMost(cabConstants.msgUeberschreibenJN) <> DialogResult.No Then
                If indexOfCurrentDrawer = -1 Then
                    ' The new drawer gets its own list of holes. The list is cleared and then
                    ' filled one hole at a time from currentDrawer.
                    cabCNCDrawersList.Add(New cncDrawers(ComboBoxEx3.Text))
                    cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerHoles.Clear()
                    For holeIndex As Integer = 0 To currentDrawer.Count - 1
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerHoles.Add(currentDrawer(holeIndex))
                    Next
                    ' drawerMake is read from the combo text with Val and then CInt, so "1"
                    ' selects the first set of distance fields below and any other number selects
                    ' the second set.
                    cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerMake = CInt(Val(Replace(ComboBoxEx4.Text, ",", ".")))
                    cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerMinDepth = Val(Replace(TextBoxX8.Text, ",", "."))
                    cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerMinHeight = Val(Replace(TextBoxX7.Text, ",", "."))
                    ' drawerType is 2 when CheckBoxX2 is ticked and 1 otherwise.
                    If CheckBoxX2.Checked = True Then
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerType = 2
                    Else
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerType = 1
                    End If
                    ' TextBoxX9, TextBoxX10 and TextBoxX11 feed different fields depending on
                    ' drawerMake. TextBoxX12 is read only when drawerMake is not 1.
                    If cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerMake = 1 Then
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerDistToSideWoodenDrawer = Val(Replace(TextBoxX9.Text, ",", "."))
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerLengthWoodenDrawer = Val(Replace(TextBoxX11.Text, ",", "."))
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerDistToElementBelow = Val(Replace(TextBoxX10.Text, ",", "."))
                    Else
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerDistToSideBackSystemDrawer = Val(Replace(TextBoxX9.Text, ",", "."))
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerDistToSideBottomSystemDrawer = Val(Replace(TextBoxX10.Text, ",", "."))
                        ' TextBoxX10 can hold two values split by "/". With "10/5", the side field
                        ' gets Val("10/5") = 10 and the bottom field gets 5. Without exactly one
                        ' "/", the bottom field is 0.
                        Dim splittetEl As String() = Split(TextBoxX10.Text, "/")
                        If splittetEl.Length = 2 Then
                            cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerDistToBottomBottomSystemDrawer = Val(Replace(splittetEl.Last, ",", "."))
                        Else
                            cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerDistToBottomBottomSystemDrawer = 0
                        End If
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerLengthBottomSystemDrawer = Val(Replace(TextBoxX11.Text, ",", "."))
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerHeightBackSystemDrawer = Val(Replace(TextBoxX12.Text, ",", "."))
                    End If
                    ' An empty name box keeps the name that the cncDrawers constructor set.
                    If ComboBoxEx5.Text <> "" Then
                        cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerName = ComboBoxEx5.Text
                    End If

                    cabCNCDrawersList(cabCNCDrawersList.Count - 1).drawerSafetyDistBottom = Val(Replace(TextBoxX13.Text, ",", "."))

                Else
                    ' Same assignments as the new-drawer branch, but aimed at the entry found
                    ' above. The holes are assigned from currentDrawer in one step instead of
                    ' being copied one by one.
                    cabCNCDrawersList(indexOfCurrentDrawer).drawerHoles = currentDrawer
                    cabCNCDrawersList(indexOfCurrentDrawer).drawerMake = CInt(Val(Replace(ComboBoxEx4.Text, ",", ".")))
                    cabCNCDrawersList(indexOfCurrentDrawer).drawerMinDepth = Val(Replace(TextBoxX8.Text, ",", "."))
                    cabCNCDrawersList(indexOfCurrentDrawer).drawerMinHeight = Val(Replace(TextBoxX7.Text, ",", "."))
                    If CheckBoxX2.Checked = True Then
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerType = 2
                    Else
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerType = 1
                    End If
                    If cabCNCDrawersList(indexOfCurrentDrawer).drawerMake = 1 Then
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerDistToSideWoodenDrawer = Val(Replace(TextBoxX9.Text, ",", "."))
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerLengthWoodenDrawer = Val(Replace(TextBoxX11.Text, ",", "."))
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerDistToElementBelow = Val(Replace(TextBoxX10.Text, ",", "."))
                    Else
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerDistToSideBackSystemDrawer = Val(Replace(TextBoxX9.Text, ",", "."))
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerDistToSideBottomSystemDrawer = Val(Replace(TextBoxX10.Text, ",", "."))
                        Dim splittetEl As String() = Split(TextBoxX10.Text, "/")
                        If splittetEl.Length = 2 Then
                            cabCNCDrawersList(indexOfCurrentDrawer).drawerDistToBottomBottomSystemDrawer = Val(Replace(splittetEl.Last, ",", "."))
                        Else
                            cabCNCDrawersList(indexOfCurrentDrawer).drawerDistToBottomBottomSystemDrawer = 0
                        End If
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerLengthBottomSystemDrawer = Val(Replace(TextBoxX11.Text, ",", "."))
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerHeightBackSystemDrawer = Val(Replace(TextBoxX12.Text, ",", "."))
                    End If
                    If ComboBoxEx5.Text <> "" Then
                        cabCNCDrawersList(indexOfCurrentDrawer).drawerName = ComboBoxEx5.Text
                    End If

                    cabCNCDrawersList(indexOfCurrentDrawer).drawerSafetyDistBottom = Val(Replace(TextBoxX13.Text, ",", "."))
                End If

                ' With the family box ticked, a value written as "old>new" changes every drawer of
                ' the family whose field still equals old. For example, TextBoxX9 "20>25" makes
                ' Val read 20, so each matching drawer with 20 gets 25, including the entry just
                ' saved with 20.
                If CheckBoxX3.Checked = True Then
                    If TextBoxX9.Text.Contains(">") Or TextBoxX10.Text.Contains(">") Or TextBoxX13.Text.Contains(">") Then
                        For Each drawerItem As cncDrawers In cabCNCDrawersList
                            If drawerItem.drawerFamilyName = ComboBoxEx3.Text Then
                                If drawerItem.drawerMake = 1 Then
                                    ' The new value is the text after the last ">". Fields that
                                    ' hold a different value are left as they are.
                                    If Val(Replace(TextBoxX10.Text, ",", ".")) = drawerItem.drawerDistToElementBelow And TextBoxX10.Text.Contains(">") = True Then
                                        Dim splittetEl As String() = Split(TextBoxX10.Text, ">")
                                        drawerItem.drawerDistToElementBelow = Val(Replace(splittetEl.Last, ",", "."))
                                    End If
                                    If Val(Replace(TextBoxX9.Text, ",", ".")) = drawerItem.drawerDistToSideWoodenDrawer And TextBoxX9.Text.Contains(">") = True Then
                                        Dim splittetEl As String() = Split(TextBoxX9.Text, ">")
                                        drawerItem.drawerDistToSideWoodenDrawer = Val(Replace(splittetEl.Last, ",", "."))
                                    End If
                                Else
                                    ' For drawerMake other than 1, the bottom value after "/" is
                                    ' recalculated from the whole TextBoxX10 text together with
                                    ' the side value.
                                    If Val(Replace(TextBoxX10.Text, ",", ".")) = drawerItem.drawerDistToSideBottomSystemDrawer And TextBoxX10.Text.Contains(">") = True Then
                                        Dim splittetEl As String() = Split(TextBoxX10.Text, ">")
                                        drawerItem.drawerDistToSideBottomSystemDrawer = Val(Replace(splittetEl.Last, ",", "."))
                                        Dim splittetEl2 As String() = Split(TextBoxX10.Text, "/")
                                        If splittetEl2.Length = 2 Then
                                            drawerItem.drawerDistToBottomBottomSystemDrawer = Val(Replace(splittetEl2.Last, ",", "."))
                                        Else
                                            drawerItem.drawerDistToBottomBottomSystemDrawer = 0
                                        End If
                                    End If
                                    If Val(Replace(TextBoxX9.Text, ",", ".")) = drawerItem.drawerDistToSideBackSystemDrawer And TextBoxX9.Text.Contains(">") = True Then
                                        Dim splittetEl As String() = Split(TextBoxX9.Text, ">")
                                        drawerItem.drawerDistToSideBackSystemDrawer = Val(Replace(splittetEl.Last, ",", "."))
                                    End If
                                End If
                                ' The safety distance is rewritten for both drawerMake cases.
                                If Val(Replace(TextBoxX13.Text, ",", ".")) = drawerItem.drawerSafetyDistBottom And TextBoxX13.Text.Contains(">") = True Then
                                    Dim splittetEl As String() = Split(TextBoxX13.Text, ">")
                                    drawerItem.drawerSafetyDistBottom = Val(Replace(splittetEl.Last, ",", "."))
                                End If

                            End If
                        Next
                    End If

                End If
                ' Saves the list first and then reloads it, so the form shows what was written.
                saveHardware()
                loadHardware()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes a drawer or, when the name box is empty, the whole family in ComboBoxEx3. A password
    ''' is asked for only when the stored one is longer than 5 characters. A wrong entry ends the
    ''' handler before anything is touched.
    ''' </summary>
    Private Sub ButtonX6_Click(sender As Object, e As EventArgs) Handles ButtonX6.Click
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 Then
            Dim myInput As String
            myInput = InputBox("Zum Löschen bitte PWD eingeben!", "PWD")
            If myInput <> INI.Lesen("PWD", "HW", iniTelteDex) Then
                MessageBox.Show("Falsches Passwort.")
                Exit Sub
            End If
        End If

        If drawID = 11 Then
            Dim indexOfCurrentDrawer As Integer
            Dim foundIt As Integer
            indexOfCurrentDrawer = -1
            foundIt = 0
            ' The loop has no Exit For, so the last matching entry wins. An entry matches either
            ' on family, name, minimum depth and minimum height together, or on family alone when
            ' the name, depth and height boxes are all empty.
            For Each drawerItem As cncDrawers In cabCNCDrawersList
                If drawerItem.drawerFamilyName = ComboBoxEx3.Text And drawerItem.drawerName = ComboBoxEx5.Text And drawerItem.drawerMinDepth = Val(Replace(TextBoxX8.Text, ",", ".")) And drawerItem.drawerMinHeight = Val(Replace(TextBoxX7.Text, ",", ".")) Then
                    indexOfCurrentDrawer = foundIt
                ElseIf drawerItem.drawerFamilyName = ComboBoxEx3.Text And ComboBoxEx5.Text = "" And TextBoxX8.Text = "" And TextBoxX7.Text = "" Then
                    indexOfCurrentDrawer = foundIt
                End If
                foundIt += 1
            Next
            ' An empty name deletes every drawer of the family at once, without using the index
            ' found above.
            If ComboBoxEx5.Text = "" Then
                If ShowYesNoTopMost(ComboBoxEx3.Text & cabConstants.msgLoeschenJN) = DialogResult.No Then

                Else
                    cabCNCDrawersList.RemoveAll(
                        Function(a As cncDrawers)
                            Return a.drawerFamilyName = ComboBoxEx3.Text
                        End Function)
                    saveHardware()
                    loadHardware()
                End If
            Else
                ' A named drawer that matched nothing is neither deleted nor reported.
                If indexOfCurrentDrawer <> -1 Then
                    If ShowYesNoTopMost(ComboBoxEx5.Text & cabConstants.msgLoeschenJN) = DialogResult.No Then

                    Else
                        ' ignoreTextChanged stays True while the list is reloaded and both combo
                        ' boxes are cleared, and is reset afterwards.
                        cabCNCDrawersList.RemoveAt(indexOfCurrentDrawer)
                        ignoreTextChanged = True
                        saveHardware()
                        loadHardware()
                        ComboBoxEx5.Items.Clear()
                        ComboBoxEx5.Text = ""
                        ComboBoxEx3.Text = ""
                        ignoreTextChanged = False
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Owns the message box with a temporary TopMost form so the Yes/No dialog shows above other
    ''' windows. Using disposes that form once the answer is returned.
    ''' </summary>
    Private Function ShowYesNoTopMost(text As String) As DialogResult
        Using owner As New Form With {.TopMost = True}
            Return MessageBox.Show(owner, text, "", MessageBoxButtons.YesNo)
        End Using
    End Function

    Private Sub ButtonX7_Click(sender As Object, e As EventArgs) Handles ButtonX7.Click


    End Sub

End Class
