Partial Public Class FreePattern
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places the marker at the chosen corner, then moves it onto the chosen face. For example,
    ''' ObenRechts with Hinten gives (481, 500, 981). Vorn matches no face branch, so Y keeps the 0
    ''' set by the corner step.
    ''' </summary>
    Private Sub ComboBoxEx2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx2.SelectedIndexChanged

        If drawID = 12 Then
            'Fill Hole Position
            If ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenLinks Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 981

            ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenRechts Then
                markerPosX = 481
                markerPosY = 0
                markerPosZ = 981

            ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenLinks Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19

            ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenRechts Then
                markerPosX = 481
                markerPosY = 0
                markerPosZ = 19

            ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_Mitte Then
                markerPosX = 250
                markerPosY = 0
                markerPosZ = 500

            ElseIf ComboBoxEx2.Text = nameHandle Then
                markerPosX = 20
                markerPosY = 0
                markerPosZ = 500
            End If

            ' The face step runs after the corner step because every corner branch resets Y to 0.
            ' Running it first would be overwritten.
            If ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWInnen Then
                markerPosY = 480

            ElseIf ComboBoxEx5.Text = useLanguage.SettingsFreePattern_Hinten Then
                markerPosY = 500

            ElseIf ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWAussen Then
                markerPosY = 488
            End If
            redrawAll()
        End If
    End Sub
    ''' <summary>
    ''' Finds the pattern whose name equals the combo text and loads its part-list flag, amount,
    ''' type and first hole into the form. If several patterns share that name, the last match in
    ''' the list wins. If none matches, the fields keep their old values. redrawAll runs in every
    ''' case, even when drawID is not 12.
    ''' </summary>
    Private Sub ComboBoxEx3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx3.SelectedIndexChanged
        Dim cPos As String

        If drawID = 12 Then
            'Find corresponding hinge
            For Each elem As cncFreePattern In cabCNCFreePatternList
                If elem.freePatternName = ComboBoxEx3.Text Then

                    'Textboxes ausfüllen
                    CheckBoxX2.Checked = elem.freePatternPartList
                    TextBoxX8.Text = elem.freePatternAmountInPartList

                    ' The two stored type keys are shown through their language texts. Any other
                    ' non-empty type is shown as stored, and an empty type shows "-".
                    If elem.freePatternType = "Haengeschrankbeschlag" Then
                        ComboBoxEx4.Text = useLanguage.nameHaengeschrankLanguage
                    ElseIf elem.freePatternType = "Schloss" Then
                        ComboBoxEx4.Text = useLanguage.nameSchlossLanguage
                    ElseIf elem.freePatternType <> "" Then
                        ComboBoxEx4.Text = elem.freePatternType
                    Else
                        ComboBoxEx4.Text = "-"
                    End If

                    'Create holes of current inner or outer hinge
                    currentHinge = New List(Of cncHoles)(elem.freePatternHoles)
                    holeSelected = -1

                    ' For an empty hole list, the hole fields keep the previous pattern's values.
                    If currentHinge.Count > 0 Then

                        'Fill Hole Values
                        holeSelected = 0
                        ' Always shows the numeric values here, even for holes that carry a
                        ' formula in their Eval fields. The list-box path shows the formula
                        ' instead.
                        TextBoxX2.Text = currentHinge(holeSelected).holePosX
                        TextBoxX3.Text = currentHinge(holeSelected).holePosY
                        TextBoxX4.Text = currentHinge(holeSelected).holePosZ

                        TextBoxX5.Text = currentHinge(holeSelected).holeDepth
                        TextBoxX6.Text = currentHinge(holeSelected).holeDiameter
                        ' The axes are tested in x, y, z order, and the first component equal to
                        ' ±1 decides the text. If no component is exactly ±1, cPos is never
                        ' assigned and stays Nothing.
                        If currentHinge(holeSelected).holeDirection.x = 1 Then
                            cPos = "x+"
                        ElseIf currentHinge(holeSelected).holeDirection.x = -1 Then
                            cPos = "x-"
                        ElseIf currentHinge(holeSelected).holeDirection.y = 1 Then
                            cPos = "y+"
                        ElseIf currentHinge(holeSelected).holeDirection.y = -1 Then
                            cPos = "y-"
                        ElseIf currentHinge(holeSelected).holeDirection.z = 1 Then
                            cPos = "z+"
                        ElseIf currentHinge(holeSelected).holeDirection.z = -1 Then
                            cPos = "z-"
                        End If
                        ComboBoxEx1.Text = cPos

                        ' The units digit of holeReferenceID picks the corner, 1 to 6. For
                        ' example, 23 gives UntenLinks. IDs 31–36, or any other units digit, match
                        ' no branch, so ComboBoxEx2 keeps its previous text.
                        If currentHinge(holeSelected).holeReferenceID = 1 Or currentHinge(holeSelected).holeReferenceID = 11 Or currentHinge(holeSelected).holeReferenceID = 21 Then
                            ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenLinks
                        ElseIf currentHinge(holeSelected).holeReferenceID = 2 Or currentHinge(holeSelected).holeReferenceID = 12 Or currentHinge(holeSelected).holeReferenceID = 22 Then
                            ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenRechts
                        ElseIf currentHinge(holeSelected).holeReferenceID = 3 Or currentHinge(holeSelected).holeReferenceID = 13 Or currentHinge(holeSelected).holeReferenceID = 23 Then
                            ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenLinks
                        ElseIf currentHinge(holeSelected).holeReferenceID = 4 Or currentHinge(holeSelected).holeReferenceID = 14 Or currentHinge(holeSelected).holeReferenceID = 24 Then
                            ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenRechts
                        ElseIf currentHinge(holeSelected).holeReferenceID = 5 Or currentHinge(holeSelected).holeReferenceID = 15 Or currentHinge(holeSelected).holeReferenceID = 25 Then
                            ComboBoxEx2.Text = useLanguage.SettingsFreePattern_Mitte
                        ElseIf currentHinge(holeSelected).holeReferenceID = 6 Or currentHinge(holeSelected).holeReferenceID = 16 Or currentHinge(holeSelected).holeReferenceID = 26 Then
                            ComboBoxEx2.Text = nameHandle

                        End If

                        ' The tens decade picks the face: 0–9 Vorn, 10–19 RWInnen, 20–29 Hinten,
                        ' 30–39 RWAussen. For example, 23 gives Hinten. IDs of 40 or more leave
                        ' ComboBoxEx5 unchanged.
                        If currentHinge(holeSelected).holeReferenceID < 10 Then
                            ComboBoxEx5.Text = useLanguage.SettingsFreePattern_Vorn
                        ElseIf currentHinge(holeSelected).holeReferenceID < 20 Then
                            ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWInnen
                        ElseIf currentHinge(holeSelected).holeReferenceID < 30 Then
                            ComboBoxEx5.Text = useLanguage.SettingsFreePattern_Hinten
                        ElseIf currentHinge(holeSelected).holeReferenceID < 40 Then
                            ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWAussen
                        End If
                    End If

                End If
            Next

        End If
        redrawAll()
    End Sub
    Private Sub ComboBoxEx4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx4.SelectedIndexChanged

        If drawID = 12 Then
        End If
    End Sub
    ''' <summary>
    ''' Computes the marker exactly as ComboBoxEx2_SelectedIndexChanged does. Changing either the
    ''' corner or the face therefore gives the same position for the same pair of choices.
    ''' </summary>
    Private Sub ComboBoxEx5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx5.SelectedIndexChanged

        If drawID = 12 Then
            If ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenLinks Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 981

            ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenRechts Then
                markerPosX = 481
                markerPosY = 0
                markerPosZ = 981

            ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenLinks Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19

            ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenRechts Then
                markerPosX = 481
                markerPosY = 0
                markerPosZ = 19

            ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_Mitte Then
                markerPosX = 250
                markerPosY = 0
                markerPosZ = 500

            ElseIf ComboBoxEx2.Text = nameHandle Then
                markerPosX = 20
                markerPosY = 0
                markerPosZ = 500

            End If

            ' The face overrides the Y of 0 set by every corner branch. Vorn has no branch, so Y
            ' stays 0.
            If ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWInnen Then
                markerPosY = 480

            ElseIf ComboBoxEx5.Text = useLanguage.SettingsFreePattern_Hinten Then
                markerPosY = 500

            ElseIf ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWAussen Then
                markerPosY = 488

            End If
            redrawAll()

        End If

    End Sub

    Private Sub ComboBoxEx1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.SelectedIndexChanged


    End Sub

    Private Sub ComboBoxEx1_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.TextChanged

    End Sub

    Private Sub ComboBoxEx2_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx2.TextChanged

    End Sub

    ''' <summary>
    ''' Any change of the part-list check box triggers a full redraw.
    ''' </summary>
    Private Sub CheckBoxX2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX2.CheckedChanged
        redrawAll()
    End Sub

    Private Sub TextBoxX8_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX8.TextChanged
        ' Val reads only the leading number. "60mm" gives 60 and "abc" gives 0, so only amounts
        ' above 50 trigger a redraw.
        If Val(TextBoxX8.Text) > 50 Then
            redrawAll()
        End If
    End Sub

    Private Sub TextBoxX7_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX7.TextChanged
        ' Redraws only for a positive leading number. Empty, zero, negative or non-numeric text
        ' causes no redraw.
        If Val(TextBoxX7.Text) > 0 Then
            redrawAll()
        End If
    End Sub
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click

    End Sub

    ''' <summary>
    ''' Deletes the pattern named in ComboBoxEx3 after an optional password prompt and a
    ''' confirmation. It then saves and reloads the hardware data and refills the pattern combo.
    ''' </summary>
    Private Sub ButtonX8_Click(sender As Object, e As EventArgs) Handles ButtonX8.Click
        Dim i As Integer
        Dim x As Integer
        ' The password prompt appears only when the stored value is longer than 5 characters.
        ' Shorter or empty values allow deletion without a prompt. The entered text must match the
        ' stored text exactly.
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 Then
            If InputBox("Zum Löschen bitte PWD eingeben!", "PWD", "") = INI.Lesen("PWD", "HW", iniTelteDex) Then
            Else
                MessageBox.Show("Falsches Passwort.")
                Return
            End If
        End If

        If drawID = 12 Then
            Dim selectedPosID As Integer
            Dim currentImport As cncFreePattern
            selectedPosID = -1

            i = 0
            ' Records the index of the matching name. When names repeat, the last match is the one
            ' removed, and only one entry is removed per click.
            For Each currentImport In cabCNCFreePatternList
                If currentImport.freePatternName = ComboBoxEx3.Text Then
                    selectedPosID = i
                End If
                i = i + 1
            Next

            If selectedPosID <> -1 Then
                ' The confirmation is owned by a new TopMost form, so it appears above other
                ' windows.
                Using topForm As New Form With {.TopMost = True}
                    x = MessageBox.Show(topForm, ComboBoxEx3.Text & msgLoeschenJN, "", MessageBoxButtons.YesNo)
                End Using
                ' Any answer other than No deletes. With YesNo buttons, that means only Yes.
                If x <> DialogResult.No Then
                    ' The removal must happen before saveHardware, so the saved data no longer
                    ' holds the pattern. loadHardware then reloads from what was saved.
                    cabCNCFreePatternList.RemoveAt(selectedPosID)
                    ignoreTextChanged = True
                    changeVarsUI.saveHardware()
                    changeVarsUI.loadHardware()


                    ' The combo is emptied before fillFreePatterns, so the removed name does not
                    ' remain among the items or in the text.
                    ComboBoxEx3.Items.Clear()
                    ComboBoxEx3.Text = ""

                    fillFreePatterns()
                    ignoreTextChanged = False

                End If
            End If
        End If

    End Sub
    Private Sub ButtonItem2_Click(sender As Object, e As EventArgs) Handles ButtonItem2.Click
        ' Copies the chosen menu item's caption onto ButtonX2.
        ButtonX2.Text = ButtonItem2.Text
    End Sub

    Private Sub ButtonItem3_Click(sender As Object, e As EventArgs) Handles ButtonItem3.Click
        ButtonX2.Text = ButtonItem3.Text
    End Sub

    Private Sub ButtonX10_Click(sender As Object, e As EventArgs) Handles ButtonX10.Click
        Dim importDialog As New OpenFileDialog
        ' Only files with the tcHW extension are offered. The chosen path is only stored in
        ' TextBoxX1 and is not read here.
        importDialog.Filter = "tcHW Files (*.tcHW)|*.tcHW"
        If importDialog.ShowDialog() = DialogResult.OK Then
            TextBoxX1.Text = importDialog.FileName
        End If
    End Sub

    Private Sub ButtonX9_Click(sender As Object, e As EventArgs) Handles ButtonX9.Click
        ' Imports from whatever path TextBoxX1 holds at click time, whether chosen, typed or
        ' empty. The import runs before the ImportHardware form is shown, so the form opens with
        ' the imported data already handed over.
        ImportHardware.ImportFreePattern_TCHW(TextBoxX1.Text)
        ImportHardware.ButtonX1.Text = useLanguage.detailsImport
        ImportHardware.Show()
    End Sub

    ''' <summary>
    ''' Shows the hole picked in ListBox1. For each of position, depth and diameter, it shows the
    ''' stored formula when the Eval text starts with "=", and the numeric value otherwise.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim cPos As String

        If Not listBoxChangeAcctive Then
            listBoxChangeAcctive = True

            ' currentHinge must already hold a pattern's holes. It is set by
            ' ComboBoxEx3_SelectedIndexChanged.
            If currentHinge.Count > 0 AndAlso ListBox1.SelectedItem IsNot Nothing Then

                'Fill Hole Values

                holeSelected = CInt(Val(ListBox1.SelectedItem) - Val(ListBox1.Items(0)))
                ' The redraw runs once, after holeSelected is set and before the fields are
                ' updated. Field changes made below happen while the guard is set, so they do not
                ' re-run this handler.
                redrawAll()

                ' A value such as "=A+10" is shown as the formula text. Any Eval text not starting
                ' with "=" falls back to the numeric field.
                If currentHinge(holeSelected).holePosXEval.StartsWith("=") Then
                    TextBoxX2.Text = currentHinge(holeSelected).holePosXEval
                Else
                    TextBoxX2.Text = currentHinge(holeSelected).holePosX
                End If
                If currentHinge(holeSelected).holePosYEval.StartsWith("=") Then
                    TextBoxX3.Text = currentHinge(holeSelected).holePosYEval
                Else
                    TextBoxX3.Text = currentHinge(holeSelected).holePosY
                End If
                If currentHinge(holeSelected).holePosZEval.StartsWith("=") Then
                    TextBoxX4.Text = currentHinge(holeSelected).holePosZEval
                Else
                    TextBoxX4.Text = currentHinge(holeSelected).holePosZ
                End If
                If currentHinge(holeSelected).holePosDepthEval.StartsWith("=") Then
                    TextBoxX5.Text = currentHinge(holeSelected).holePosDepthEval
                Else
                    TextBoxX5.Text = currentHinge(holeSelected).holeDepth
                End If
                If currentHinge(holeSelected).holePosDiameterEval.StartsWith("=") Then
                    TextBoxX6.Text = currentHinge(holeSelected).holePosDiameterEval
                Else
                    TextBoxX6.Text = currentHinge(holeSelected).holeDiameter
                End If

                ' This uses the same axis order and Nothing fallback as the pattern-selection
                ' handler.
                If currentHinge(holeSelected).holeDirection.x = 1 Then
                    cPos = "x+"
                ElseIf currentHinge(holeSelected).holeDirection.x = -1 Then
                    cPos = "x-"
                ElseIf currentHinge(holeSelected).holeDirection.y = 1 Then
                    cPos = "y+"
                ElseIf currentHinge(holeSelected).holeDirection.y = -1 Then
                    cPos = "y-"
                ElseIf currentHinge(holeSelected).holeDirection.z = 1 Then
                    cPos = "z+"
                ElseIf currentHinge(holeSelected).holeDirection.z = -1 Then
                    cPos = "z-"
                End If
                ComboBoxEx1.Text = cPos

                ' The units digit of the reference ID picks the corner. For example, 14 gives
                ' UntenRechts.
                If currentHinge(holeSelected).holeReferenceID = 1 Or currentHinge(holeSelected).holeReferenceID = 11 Or currentHinge(holeSelected).holeReferenceID = 21 Then
                    ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenLinks
                ElseIf currentHinge(holeSelected).holeReferenceID = 2 Or currentHinge(holeSelected).holeReferenceID = 12 Or currentHinge(holeSelected).holeReferenceID = 22 Then
                    ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenRechts
                ElseIf currentHinge(holeSelected).holeReferenceID = 3 Or currentHinge(holeSelected).holeReferenceID = 13 Or currentHinge(holeSelected).holeReferenceID = 23 Then
                    ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenLinks
                ElseIf currentHinge(holeSelected).holeReferenceID = 4 Or currentHinge(holeSelected).holeReferenceID = 14 Or currentHinge(holeSelected).holeReferenceID = 24 Then
                    ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenRechts
                ElseIf currentHinge(holeSelected).holeReferenceID = 5 Or currentHinge(holeSelected).holeReferenceID = 15 Or currentHinge(holeSelected).holeReferenceID = 25 Then
                    ComboBoxEx2.Text = useLanguage.SettingsFreePattern_Mitte
                ElseIf currentHinge(holeSelected).holeReferenceID = 6 Or currentHinge(holeSelected).holeReferenceID = 16 Or currentHinge(holeSelected).holeReferenceID = 26 Then
                    ComboBoxEx2.Text = nameHandle

                End If

                ' The decade picks the face. For example, 14 gives RWInnen, and 5 gives Vorn.
                If currentHinge(holeSelected).holeReferenceID < 10 Then
                    ComboBoxEx5.Text = useLanguage.SettingsFreePattern_Vorn
                ElseIf currentHinge(holeSelected).holeReferenceID < 20 Then
                    ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWInnen
                ElseIf currentHinge(holeSelected).holeReferenceID < 30 Then
                    ComboBoxEx5.Text = useLanguage.SettingsFreePattern_Hinten
                ElseIf currentHinge(holeSelected).holeReferenceID < 40 Then
                    ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWAussen
                End If

            End If

            ' The guard is cleared only on this path. The handler is ready again once all fields
            ' are filled.
            listBoxChangeAcctive = False
        End If
    End Sub

    ''' <summary>
    ''' Toggles the hole list between hidden (width 0) and 200 pixels wide. The button is moved to
    ''' the list's right edge and its arrows are flipped.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.Width = 0 Then
            ListBox1.Width = 200
            Button1.Text = "<<<<"
            Button1.Left = 200
        Else
            ListBox1.Width = 0
            Button1.Text = ">>>>"
            Button1.Left = 0
        End If
        ' Clearing the selection means the next click on any item, even the same one as before,
        ' raises a selection change.
        ListBox1.SelectedItem = Nothing
    End Sub

End Class
