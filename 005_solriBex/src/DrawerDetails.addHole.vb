' Handles the add-hole button of the drawer details form when drawID is 11, turning its combo
' boxes and text boxes into new cncHoles entries or edits on the shared cabCNCDrawersList and
' currentDrawer collections. The direction combo picks a unit direction vector plus a side index
' and an along-direction index, and the part combo picks a position index. One of three paths then
' runs: add the hole to every drawer of the chosen family, bulk-replace values written as
' "old>new" across that family, or add the hole to the current drawer only. Numbers are read with
' Val after commas become dots, text starting with "=" is also kept as a formula string on new
' holes, and redrawAll refreshes the view after whichever path ran.
Partial Public Class DrawerDetails
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Does nothing at all unless drawID is 11; every other drawID leaves the drawers untouched and
    ''' skips the redraw.
    ''' </summary>
    Private Sub ButtonX3_Click(sender As Object, e As EventArgs) Handles ButtonX3.Click

            If drawID = 11 Then
            ' If ComboBoxEx1 holds none of the six direction texts, this vector stays Nothing and
            ' both indices below stay 0, and those values are passed on unchanged to any hole
            ' created later.
            Dim loch_VectorPosPosDirX As vec3DTC
            Dim seitIndex As Integer
            Dim richtungEntlang As Integer

            ''lochposition direction
            If ComboBoxEx1.Text = "x+" Then
                loch_VectorPosPosDirX = New vec3DTC(1, 0, 0)
                ' Only "x+" and "x-" give different side and along values; every y and z direction
                ' shares side 2 and along 0 and differs only in its vector.
                seitIndex = 1
                richtungEntlang = 0
            ElseIf ComboBoxEx1.Text = "x-" Then
                loch_VectorPosPosDirX = New vec3DTC(-1, 0, 0)
                seitIndex = 2
                richtungEntlang = 1
            ElseIf ComboBoxEx1.Text = "y+" Then
                loch_VectorPosPosDirX = New vec3DTC(0, 1, 0)
                seitIndex = 2
                richtungEntlang = 0
            ElseIf ComboBoxEx1.Text = "y-" Then
                loch_VectorPosPosDirX = New vec3DTC(0, -1, 0)
                seitIndex = 2
                richtungEntlang = 0
            ElseIf ComboBoxEx1.Text = "z+" Then
                loch_VectorPosPosDirX = New vec3DTC(0, 0, 1)
                seitIndex = 2
                richtungEntlang = 0
            ElseIf ComboBoxEx1.Text = "z-" Then
                loch_VectorPosPosDirX = New vec3DTC(0, 0, -1)
                seitIndex = 2
                richtungEntlang = 0
            End If

            If drawID = 11 Then

                ' Stays 0 when the part text matches none of the names; the last case matches a
                ' composite text, the drawer front name followed by " : " and the
                ' language-specific free-pattern label.
                Dim positionIndex As Integer = 0
                If ComboBoxEx2.Text = cabConstants.nameDrawerboxFront Then
                    positionIndex = 1
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxFront Then
                    positionIndex = 2
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxBack Then
                    positionIndex = 3
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerFront Then
                    positionIndex = 4
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxSideLeft Then
                    positionIndex = 5
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxBottom Then
                    positionIndex = 6
                ElseIf ComboBoxEx2.Text = cabConstants.nameBodenUnten Then
                    positionIndex = 7
                ElseIf ComboBoxEx2.Text = cabConstants.nameBodenOben Then
                    positionIndex = 8
                ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerFront & " : " & useLanguage.SettingsFreePattern_UntenLinks Then
                    positionIndex = 9
                End If

                ' CheckBoxX1 shifts the index up by 20, so for example the drawer box back, index
                ' 3, is stored as 23.
                If CheckBoxX1.Checked Then positionIndex += 20

                'Anwenden auf alle
                If CheckBoxX3.Checked Then

                    ' Apply-to-all path: every drawer whose family name equals ComboBoxEx3 gets
                    ' its own new hole built from the same text boxes; unlike the single-drawer
                    ' path further down, no check for positive depth or diameter is made here.
                    For Each dra As cncDrawers In cabCNCDrawersList
                        If dra.drawerFamilyName = ComboBoxEx3.Text Then
                            ' Val stops at the first character it cannot read, so "8,5" becomes
                            ' 8.5 after the comma swap, "12>14" reads as 12, and a formula such as
                            ' "=a+5" reads as 0.
                            dra.drawerHoles.Add(New cncHoles(Val(Replace(TextBoxX2.Text, ",", ".")), Val(Replace(TextBoxX3.Text, ",", ".")), Val(Replace(TextBoxX4.Text, ",", ".")), Val(Replace(TextBoxX5.Text, ",", ".")), Val(Replace(TextBoxX6.Text, ",", ".")), loch_VectorPosPosDirX, seitIndex, richtungEntlang, positionIndex))
                            ' A text starting with "=" is stored as the formula string; otherwise
                            ' the string is emptied, so each new hole always has a defined value
                            ' in all three formula fields.
                            If TextBoxX2.Text.StartsWith("=") Then
                                dra.drawerHoles.Last.holePosXEval = TextBoxX2.Text
                            Else
                                dra.drawerHoles.Last.holePosXEval = ""
                            End If

                            If TextBoxX3.Text.StartsWith("=") Then
                                dra.drawerHoles.Last.holePosYEval = TextBoxX3.Text
                            Else
                                dra.drawerHoles.Last.holePosYEval = ""
                            End If

                            If TextBoxX4.Text.StartsWith("=") Then
                                dra.drawerHoles.Last.holePosZEval = TextBoxX4.Text
                            Else
                                dra.drawerHoles.Last.holePosZEval = ""
                            End If

                            ' Points currentDrawer at the hole list of the drawer named in
                            ' ComboBoxEx5 when it belongs to the chosen family, so the
                            ' single-drawer path afterwards works on that drawer's list.
                            If dra.drawerName = ComboBoxEx5.Text And dra.drawerFamilyName = ComboBoxEx3.Text Then currentDrawer = dra.drawerHoles
                        End If
                    Next

                ElseIf TextBoxX2.Text.Contains(">") Or TextBoxX3.Text.Contains(">") Or TextBoxX4.Text.Contains(">") Or TextBoxX5.Text.Contains(">") Or TextBoxX6.Text.Contains(">") Or TextBoxX9.Text.Contains(">") Or TextBoxX10.Text.Contains(">") Then

                ' Bulk-edit path, taken only when apply-to-all is off and any of the seven text
                ' boxes contains ">": each box is read as "old>new" and only values equal to old
                ' are replaced in the drawers of the chosen family.
                For Each dra As cncDrawers In cabCNCDrawersList
                    If dra.drawerFamilyName = ComboBoxEx3.Text Then
            For Each h As cncHoles In dra.drawerHoles
                ' The part before ">" must equal the hole's current diameter exactly, as a Double
                ' comparison; for "5>6", Val gives 5, so only 5 mm holes change.
                If Val(Replace(TextBoxX6.Text, ",", ".")) = h.holeDiameter And TextBoxX6.Text.Contains(">") Then
                    Dim splitsoll As String() = Split(TextBoxX6.Text, ">")

                    ' The text after the last ">" may carry a direction tag that limits the change
                    ' to holes facing that way; "5>6x-" upper-cases to "6X-", contains "X-", and
                    ' sets diameter 6 only where holeDirection.x is -1, since Val reads "6x-" as
                    ' 6.
                    If splitsoll.Last.ToUpper.Contains("X-") Then
                        If h.holeDirection.x = -1 Then h.holeDiameter = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("X+") Then
                        If h.holeDirection.x = 1 Then h.holeDiameter = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y-") Then
                        If h.holeDirection.y = -1 Then h.holeDiameter = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y+") Then
                        If h.holeDirection.y = 1 Then h.holeDiameter = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z-") Then
                        If h.holeDirection.z = -1 Then h.holeDiameter = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z+") Then
                        If h.holeDirection.z = 1 Then h.holeDiameter = Val(Replace(splitsoll.Last, ",", "."))

                    Else
                        ' Without any direction tag, every matching hole gets the new value
                        ' whatever its direction.
                        h.holeDiameter = Val(Replace(splitsoll.Last, ",", "."))
                    End If
                End If
                ' Depth, then Z, Y and X positions follow the same old-value match and direction
                ' filter as the diameter, each checked on its own, so one hole can have several
                ' fields changed in one click.
                If Val(Replace(TextBoxX5.Text, ",", ".")) = h.holeDepth And TextBoxX5.Text.Contains(">") Then
                    Dim splitsoll As String() = Split(TextBoxX5.Text, ">")

                    If splitsoll.Last.ToUpper.Contains("X-") Then
                        If h.holeDirection.x = -1 Then h.holeDepth = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("X+") Then
                        If h.holeDirection.x = 1 Then h.holeDepth = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y-") Then
                        If h.holeDirection.y = -1 Then h.holeDepth = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y+") Then
                        If h.holeDirection.y = 1 Then h.holeDepth = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z-") Then
                        If h.holeDirection.z = -1 Then h.holeDepth = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z+") Then
                        If h.holeDirection.z = 1 Then h.holeDepth = Val(Replace(splitsoll.Last, ",", "."))

                    Else
                        h.holeDepth = Val(Replace(splitsoll.Last, ",", "."))
                    End If
                End If
                If Val(Replace(TextBoxX4.Text, ",", ".")) = h.holePosZ And TextBoxX4.Text.Contains(">") Then
                    Dim splitsoll As String() = Split(TextBoxX4.Text, ">")

                    If splitsoll.Last.ToUpper.Contains("X-") Then
                        If h.holeDirection.x = -1 Then h.holePosZ = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("X+") Then
                        If h.holeDirection.x = 1 Then h.holePosZ = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y-") Then
                        If h.holeDirection.y = -1 Then h.holePosZ = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y+") Then
                        If h.holeDirection.y = 1 Then h.holePosZ = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z-") Then
                        If h.holeDirection.z = -1 Then h.holePosZ = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z+") Then
                        If h.holeDirection.z = 1 Then h.holePosZ = Val(Replace(splitsoll.Last, ",", "."))

                    Else
                        h.holePosZ = Val(Replace(splitsoll.Last, ",", "."))
                    End If
                End If
                If Val(Replace(TextBoxX3.Text, ",", ".")) = h.holePosY And TextBoxX3.Text.Contains(">") Then
                    Dim splitsoll As String() = Split(TextBoxX3.Text, ">")

                    If splitsoll.Last.ToUpper.Contains("X-") Then
                        If h.holeDirection.x = -1 Then h.holePosY = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("X+") Then
                        If h.holeDirection.x = 1 Then h.holePosY = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y-") Then
                        If h.holeDirection.y = -1 Then h.holePosY = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y+") Then
                        If h.holeDirection.y = 1 Then h.holePosY = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z-") Then
                        If h.holeDirection.z = -1 Then h.holePosY = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z+") Then
                        If h.holeDirection.z = 1 Then h.holePosY = Val(Replace(splitsoll.Last, ",", "."))

                    Else
                        h.holePosY = Val(Replace(splitsoll.Last, ",", "."))
                    End If
                End If
                If Val(Replace(TextBoxX2.Text, ",", ".")) = h.holePosX And TextBoxX2.Text.Contains(">") Then
                    Dim splitsoll As String() = Split(TextBoxX2.Text, ">")

                    If splitsoll.Last.ToUpper.Contains("X-") Then
                        If h.holeDirection.x = -1 Then h.holePosX = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("X+") Then
                        If h.holeDirection.x = 1 Then h.holePosX = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y-") Then
                        If h.holeDirection.y = -1 Then h.holePosX = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Y+") Then
                        If h.holeDirection.y = 1 Then h.holePosX = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z-") Then
                        If h.holeDirection.z = -1 Then h.holePosX = Val(Replace(splitsoll.Last, ",", "."))
                    ElseIf splitsoll.Last.ToUpper.Contains("Z+") Then
                        If h.holeDirection.z = 1 Then h.holePosX = Val(Replace(splitsoll.Last, ",", "."))

                    Else
                        h.holePosX = Val(Replace(splitsoll.Last, ",", "."))
                    End If
                End If

                ' These drawer-level checks sit inside the hole loop, so they run only for drawers
                ' that have at least one hole; after the first pass writes the new value, later
                ' passes no longer match the old one unless both are equal.
                If Val(Replace(TextBoxX9.Text, ",", ".")) = dra.drawerDistToSideBackSystemDrawer And TextBoxX9.Text.Contains(">") Then
                    Dim splitsoll As String() = Split(TextBoxX9.Text, ">")
                    dra.drawerDistToSideBackSystemDrawer = Val(Replace(splitsoll.Last, ",", "."))

                End If

                ' TextBoxX10 can carry a second value after "/": for "3>4/7", Val reads the whole
                ' text as 3 to match, the part after ">" is "4/7" and Val gives 4 for the
                ' side-bottom distance.
                If Val(Replace(TextBoxX10.Text, ",", ".")) = dra.drawerDistToSideBottomSystemDrawer And TextBoxX10.Text.Contains(">") Then
                    Dim splitsoll As String() = Split(TextBoxX10.Text, ">")
                    dra.drawerDistToSideBottomSystemDrawer = Val(Replace(splitsoll.Last, ",", "."))

                    ' Splitting "3>4/7" on "/" gives two parts, so the bottom-bottom distance
                    ' becomes 7; any text without exactly one "/" resets it to 0.
                    Dim splitsoll1 As String() = Split(TextBoxX10.Text, "/")
                    If splitsoll1.Count = 2 Then
                        dra.drawerDistToBottomBottomSystemDrawer = Val(Replace(splitsoll1.Last, ",", "."))
                    Else
                        dra.drawerDistToBottomBottomSystemDrawer = 0
                        End If

                End If
            Next
        End If
                Next
            Else
                ' Single-drawer path: a hole is added to currentDrawer only when both depth
                ' (TextBoxX5) and diameter (TextBoxX6) read as greater than 0; otherwise the click
                ' adds nothing but still redraws.
                If Val(Replace(TextBoxX5.Text, ",", ".")) > 0 And Val(Replace(TextBoxX6.Text, ",", ".")) > 0 Then
                    currentDrawer.Add(New cncHoles(Val(Replace(TextBoxX2.Text, ",", ".")), Val(Replace(TextBoxX3.Text, ",", ".")), Val(Replace(TextBoxX4.Text, ",", ".")), Val(Replace(TextBoxX5.Text, ",", ".")), Val(Replace(TextBoxX6.Text, ",", ".")), loch_VectorPosPosDirX, seitIndex, richtungEntlang, positionIndex))


                    ' The formula strings are set on the hole just added, which is the last item
                    ' of currentDrawer.
                    If TextBoxX2.Text.StartsWith("=") Then
                        currentDrawer.Last.holePosXEval = TextBoxX2.Text
                    Else
                        currentDrawer.Last.holePosXEval = ""
                    End If

                    If TextBoxX3.Text.StartsWith("=") Then
                        currentDrawer.Last.holePosYEval = TextBoxX3.Text
                    Else
                        currentDrawer.Last.holePosYEval = ""
                    End If

                    If TextBoxX4.Text.StartsWith("=") Then
                        currentDrawer.Last.holePosZEval = TextBoxX4.Text
                    Else
                        currentDrawer.Last.holePosZEval = ""
                    End If

                End If

            End If

            ' Runs after all three paths, including the bulk edit and a rejected single add, so
            ' the view always reflects the current hole lists.
            redrawAll()
            End If
            End If

    End Sub


End Class
