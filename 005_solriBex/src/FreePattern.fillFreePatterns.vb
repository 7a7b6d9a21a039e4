Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class FreePattern
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole editor from cabCNCFreePatternList. It sets which controls are shown,
    ''' fills every combo box, restores the previously chosen pattern name if it still exists, and
    ''' redraws the preview. ButtonX5_Click calls it again after saving, so it must leave the form
    ''' in a consistent state however often it runs.
    ''' </summary>
    Sub fillFreePatterns()

        Dim temp2 As String
        ' Seed for the duplicate check below. Every listed name is appended with a trailing ";",
        ' so each name in temp2 is framed by semicolons.
        temp2 = ";"

        TextBoxX1.Visible = True
        TextBoxX2.Visible = True
        TextBoxX3.Visible = True
        TextBoxX4.Visible = True
        TextBoxX5.Visible = True
        TextBoxX6.Visible = True
        TextBoxX7.Visible = False
        TextBoxX8.Visible = True

        ComboBoxEx1.Visible = True
        ComboBoxEx2.Visible = True
        ComboBoxEx3.Visible = True
        ComboBoxEx4.Visible = True
        ComboBoxEx5.Visible = True

        ButtonX2.Visible = False
        ButtonX3.Visible = True
        ButtonX4.Visible = True
        ButtonX5.Visible = True
        ButtonX6.Visible = False
        ButtonX7.Visible = False

        LabelX1.Visible = True
        LabelX2.Visible = True
        LabelX3.Visible = True
        LabelX4.Visible = True
        LabelX5.Visible = True
        LabelX6.Visible = False
        LabelX7.Visible = True

        CheckBoxX1.Visible = False
        CheckBoxX2.Visible = True

        ' Face choices. ButtonX3_Click compares ComboBoxEx1.Text against these exact strings, so
        ' any label added here needs a matching branch there.
        ComboBoxEx1.Items.Clear()
        ComboBoxEx1.Items.Add("x+")
        ComboBoxEx1.Items.Add("x-")
        ComboBoxEx1.Items.Add("y+")
        ComboBoxEx1.Items.Add("y-")
        ComboBoxEx1.Items.Add("z+")
        ComboBoxEx1.Items.Add("z-")

        If isProVersion = True Then
            isProVersion = True

            ComboBoxEx1.Items.Add("xy")
            ComboBoxEx1.Items.Add("xz")
            ComboBoxEx1.Items.Add("yz")
            ComboBoxEx1.Items.Add("yx")
            ComboBoxEx1.Items.Add("zx")
            ComboBoxEx1.Items.Add("zy")

            ' The groove and pocket labels join a localized word, a space and the axis.
            ' ButtonX3_Click builds the same strings to recognise them, so both places must stay
            ' in step.
            If checkVersionOK(202636) = True Then
                ComboBoxEx1.Items.Add(useLanguage.partListHeaderGrooveLanguage + " x+")
                ComboBoxEx1.Items.Add(useLanguage.partListHeaderGrooveLanguage + " x-")
                ComboBoxEx1.Items.Add(useLanguage.partListHeaderGrooveLanguage + " y+")
                ComboBoxEx1.Items.Add(useLanguage.partListHeaderGrooveLanguage + " y-")
                ComboBoxEx1.Items.Add(useLanguage.partListHeaderGrooveLanguage + " z+")
                ComboBoxEx1.Items.Add(useLanguage.partListHeaderGrooveLanguage + " z-")

                ComboBoxEx1.Items.Add(useLanguage.namePocket + " x+")
                ComboBoxEx1.Items.Add(useLanguage.namePocket + " x-")
                ComboBoxEx1.Items.Add(useLanguage.namePocket + " y+")
                ComboBoxEx1.Items.Add(useLanguage.namePocket + " y-")
                ComboBoxEx1.Items.Add(useLanguage.namePocket + " z+")
                ComboBoxEx1.Items.Add(useLanguage.namePocket + " z-")
            End If
        End If
        ' Default face. It is set after the items are filled so that it survives the Clear above.
        ComboBoxEx1.Text = "x-"

        ComboBoxEx2.Items.Clear()
        ComboBoxEx2.Items.Add(useLanguage.SettingsFreePattern_ObenLinks)
        ComboBoxEx2.Items.Add(useLanguage.SettingsFreePattern_ObenRechts)
        ComboBoxEx2.Items.Add(useLanguage.SettingsFreePattern_UntenLinks)
        ComboBoxEx2.Items.Add(useLanguage.SettingsFreePattern_UntenRechts)
        ComboBoxEx2.Items.Add(useLanguage.SettingsFreePattern_Mitte)
        ' nameHandle is offered as a reference corner. Patterns whose type is nameHandle are kept
        ' out of the name list below.
        ComboBoxEx2.Items.Add(nameHandle)
        ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenLinks

        ComboBoxEx5.Items.Clear()
        ComboBoxEx5.Items.Add(useLanguage.SettingsFreePattern_Vorn)
        ComboBoxEx5.Items.Add(useLanguage.SettingsFreePattern_RWInnen)
        ComboBoxEx5.Items.Add(useLanguage.SettingsFreePattern_Hinten)
        ComboBoxEx5.Items.Add(useLanguage.SettingsFreePattern_RWAussen)

        Dim temp3 As String
        ' Remember the current pattern name before Clear empties the list, so the same entry can
        ' be reselected afterwards.
        temp3 = ComboBoxEx3.Text
        Dim temp5 As Integer
        temp5 = -1
        Dim temp4 As Integer
        temp4 = 0
        ComboBoxEx3.Items.Clear()
        For Each zeile As cncFreePattern In cabCNCFreePatternList
            ' The search for ";name;" skips names already listed. For example, after "A" is added
            ' temp2 becomes ";A;", so a second pattern named "A" is not added again. temp4 counts
            ' only the names actually added, so temp5 ends up as the combo index of the remembered
            ' name.
            If InStr(temp2, ";" & zeile.freePatternName & ";") = 0 And zeile.freePatternType <> nameHandle Then
                ComboBoxEx3.Items.Add(zeile.freePatternName)
                temp2 = temp2 & zeile.freePatternName & ";"
                If zeile.freePatternName = temp3 Then temp5 = temp4
                temp4 = temp4 + 1
            End If
        Next

        ComboBoxEx4.Items.Clear()
        ComboBoxEx4.Items.Add("-")
        ComboBoxEx4.Items.Add(useLanguage.nameHaengeschrankLanguage)
        ComboBoxEx4.Items.Add(useLanguage.nameSchlossLanguage)

        If checkVersionOK(202533) = True Then
            ' Extra pattern types are read from the "Design"/"FreePattern" setting as a
            ' semicolon-separated list. Each entry becomes one type choice after the three
            ' built-in ones.
            Dim vorhanden() As String = Split(INI.Lesen("Design", "FreePattern", iniTelteDex), ";")
            For i As Integer = 0 To vorhanden.Length - 1
                ComboBoxEx4.Items.Add(CStr(vorhanden(i)))
            Next
        End If

        ComboBoxEx4.Text = "-"

        ' Done after the list is filled, because the index from temp5 is only valid once the items
        ' exist. If the old name is gone (-1), no selection is made.
        If temp5 >= 0 Then ComboBoxEx3.SelectedIndex = temp5

        markerPosX = 19
        markerPosY = 0
        markerPosZ = 800
        ' The old entities are removed before drawHingeDetails so the preview does not stack
        ' drawings from earlier calls.
        ViewportLayout1.Entities.Clear()

        drawHingeDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()

        ButtonX2.Text = ButtonItem2.Text
    End Sub

    Private Sub TextBoxX1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxX1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Commas are turned into dots because Val only reads a dot as the decimal separator.
            ' Without this, "1,5" would be read as 1. arrowName is cleared after the value is
            ' handed to takeTextFromTextBox.
            takeTextFromTextBox(Val(Replace(TextBoxX1.Text, ",", ".")))
            arrowName = ""
        End If
    End Sub

    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds one hole built from the input fields. The face gives the drill direction (drawStart)
    ''' and posDiff. The corner and side give the origin and diffZ. A test position in the preview
    ''' frame decides axisDiff, and the hole is stored only when depth and diameter are valid.
    ''' </summary>
    Private Sub ButtonX3_Click(sender As Object, e As EventArgs) Handles ButtonX3.Click
        If drawID = 12 Then
            Dim drawStart As vec3DTC
            Dim posDiff As Integer
            Dim axisDiff As Integer

            ' Each face label sets a unit direction vector and a posDiff code. Only "x-" and the
            ' groove and pocket faces start with axisDiff 1. The combined faces (xy, yx, xz, zx,
            ' yz, zy) reuse the normal of the plane they lie in.
            If ComboBoxEx1.Text = "x+" Then
                drawStart = New vec3DTC(1, 0, 0)
                posDiff = 1
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "x-" Then
                drawStart = New vec3DTC(-1, 0, 0)
                posDiff = 2
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = "y+" Then
                drawStart = New vec3DTC(0, 1, 0)
                posDiff = 2
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "y-" Then
                drawStart = New vec3DTC(0, -1, 0)
                posDiff = 2
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "z+" Then
                drawStart = New vec3DTC(0, 0, 1)
                posDiff = 2
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "z-" Then
                drawStart = New vec3DTC(0, 0, -1)
                posDiff = 2
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "xy" Then
                drawStart = New vec3DTC(0, 0, 1)
                posDiff = 5
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "yx" Then
                drawStart = New vec3DTC(0, 0, 1)
                posDiff = 6
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "xz" Then
                drawStart = New vec3DTC(0, 1, 0)
                posDiff = 7
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "zx" Then
                drawStart = New vec3DTC(0, 1, 0)
                posDiff = 8
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "yz" Then
                drawStart = New vec3DTC(1, 0, 0)
                posDiff = 9
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = "zy" Then
                drawStart = New vec3DTC(1, 0, 0)
                posDiff = 10
                axisDiff = 0
            ElseIf ComboBoxEx1.Text = useLanguage.partListHeaderGrooveLanguage + " x+" Then
                drawStart = New vec3DTC(1, 0, 0)
                posDiff = 11
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.partListHeaderGrooveLanguage + " x-" Then
                drawStart = New vec3DTC(-1, 0, 0)
                posDiff = 11
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.partListHeaderGrooveLanguage + " y+" Then
                drawStart = New vec3DTC(0, 1, 0)
                posDiff = 11
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.partListHeaderGrooveLanguage + " y-" Then
                drawStart = New vec3DTC(0, -1, 0)
                posDiff = 11
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.partListHeaderGrooveLanguage + " z+" Then
                drawStart = New vec3DTC(0, 0, 1)
                posDiff = 11
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.partListHeaderGrooveLanguage + " z-" Then
                drawStart = New vec3DTC(0, 0, -1)
                posDiff = 11
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.namePocket + " x+" Then
                drawStart = New vec3DTC(1, 0, 0)
                posDiff = 12
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.namePocket + " x-" Then
                drawStart = New vec3DTC(-1, 0, 0)
                posDiff = 12
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.namePocket + " y+" Then
                drawStart = New vec3DTC(0, 1, 0)
                posDiff = 12
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.namePocket + " y-" Then
                drawStart = New vec3DTC(0, -1, 0)
                posDiff = 12
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.namePocket + " z+" Then
                drawStart = New vec3DTC(0, 0, 1)
                posDiff = 12
                axisDiff = 1
            ElseIf ComboBoxEx1.Text = useLanguage.namePocket + " z-" Then
                drawStart = New vec3DTC(0, 0, -1)
                posDiff = 12
                axisDiff = 1
            End If

            If drawID = 12 Then
                Dim diffZ As Integer
                diffZ = 0
                Dim posX As Double
                Dim posY As Double
                Dim posZ As Double
                ' The reference corner sets diffZ from 1 to 6 and the origin the offsets are
                ' measured from. The two right-hand corners also force axisDiff to 1, overriding
                ' the value chosen for the face.
                If ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenLinks Then
                    diffZ = 1
                    posX = 19
                    posY = 0
                    posZ = 981
                ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_ObenRechts Then
                    diffZ = 2
                    axisDiff = 1
                    posX = 481
                    posY = 0
                    posZ = 981
                ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenLinks Then
                    diffZ = 3
                    posX = 19
                    posY = 0
                    posZ = 19
                ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_UntenRechts Then
                    diffZ = 4
                    axisDiff = 1
                    posX = 481
                    posY = 0
                    posZ = 19
                ElseIf ComboBoxEx2.Text = useLanguage.SettingsFreePattern_Mitte Then
                    diffZ = 5
                    posX = 250
                    posY = 0
                    posZ = 500
                ElseIf ComboBoxEx2.Text = nameHandle Then
                    diffZ = 6
                    posX = 19
                    posY = 0
                    posZ = 500
                End If

                ' The side adds 10, 20 or 30 to diffZ and moves the Y origin. For example,
                ' UntenRechts (4) with RWAussen gives diffZ 34 and posY 488. With Vorn or an empty
                ' choice, diffZ stays at the corner code and posY stays 0.
                If ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWInnen Then
                    diffZ = diffZ + 10
                    posY = 480
                ElseIf ComboBoxEx5.Text = useLanguage.SettingsFreePattern_Hinten Then
                    diffZ = diffZ + 20
                    posY = 500
                ElseIf ComboBoxEx5.Text = useLanguage.SettingsFreePattern_RWAussen Then
                    diffZ = diffZ + 30
                    posY = 488
                End If

                ' These fixed values replace $LX$, $LY$ and $LZ$ in formula input below.
                Dim placeX As Double = 468
                Dim placeY As Double = 19
                Dim placeZ As Double = 968

                Dim pX As Double
                Dim pY As Double
                Dim pZ As Double

                ' Test position used only for the region checks. It is the origin plus the entered
                ' offset plus half the depth along the drill direction. For example, top-left
                ' corner, "x+", X 10 and depth 12 give 19 + 10 + 1*12/2 = 35. It is never stored;
                ' the hole keeps the raw field values.
                pX = posX + valFromString(TextBoxX2.Text) + (drawStart.x * valFromString(TextBoxX5.Text) / 2)
                pY = posY + valFromString(TextBoxX3.Text) + (drawStart.y * valFromString(TextBoxX5.Text) / 2)
                pZ = posZ + valFromString(TextBoxX4.Text) + (drawStart.z * valFromString(TextBoxX5.Text) / 2)

                ' Input starting with "=" is a formula. The text is uppercased, $LX$ is replaced
                ' by 468 and the "=" is dropped before solving, so "=$LX$/2" gives 234 and pX =
                ' posX + 234. The result passes through ToString, so any comma is turned into a
                ' dot before valFromString.
                If TextBoxX2.Text.StartsWith("=") Then
                    Dim temp1 As Double
                    temp1 = solveEquation(Mid(Replace(UCase(TextBoxX2.Text), "$LX$", CStr(placeX)), 2))
                    pX = posX + valFromString(Replace(temp1.ToString(), ",", "."))
                End If
                If TextBoxX3.Text.StartsWith("=") Then
                    Dim temp1 As Double
                    temp1 = solveEquation(Mid(Replace(UCase(TextBoxX3.Text), "$LY$", CStr(placeY)), 2))
                    pY = posY + valFromString(Replace(temp1.ToString(), ",", "."))
                End If
                If TextBoxX4.Text.StartsWith("=") Then
                    Dim temp1 As Double
                    temp1 = solveEquation(Mid(Replace(UCase(TextBoxX4.Text), "$LZ$", CStr(placeZ)), 2))
                    pZ = posZ + valFromString(Replace(temp1.ToString(), ",", "."))
                End If

                ' The first box that contains the test position wins, so the order of these tests
                ' sets the priority. The fr box is skipped when the pattern name is "Sichtseite",
                ' which leaves axisDiff as set above. If no box matches, holes drilled along z
                ' fall back to checking only the Z ranges of the bo and bu boxes.
                If pX >= slXMin And pX <= slXMax And pY >= slYMin And pZ >= slZMin Then
                    axisDiff = 11
                ElseIf pX >= srXMin And pX <= srXMax And pY >= srYMin And pZ >= srZMin Then
                    axisDiff = 12
                ElseIf pX >= boXMin And pY >= boYMin And pZ >= boZMin And pZ <= boZMax Then
                    axisDiff = 13
                ElseIf pX >= buXMin And pY >= buYMin And pY <= buYMax And pZ >= buZMin And pZ <= buZMax Then
                    axisDiff = 14
                ElseIf pX >= rwXMin And pY >= rwYMin And pY <= rwYMax And pZ >= rwZMin Then
                    axisDiff = 15
                ElseIf pX >= frXMin And pX <= frXMax And pY >= frYMin And pY <= frYMax And pZ >= frZMin Then
                    If Not ComboBoxEx3.Text = "Sichtseite" Then
                        axisDiff = 16
                    End If
                ElseIf drawStart.z = 1 Or drawStart.z = -1 Then
                    If pZ >= boZMin And pZ <= boZMax Then
                        axisDiff = 13
                    ElseIf pZ >= buZMin And pZ <= buZMax Then
                        axisDiff = 14
                    End If
                End If

                ' Val returns 0 for text starting with "=", so formulas are accepted explicitly.
                ' Otherwise depth and diameter must be positive, and a hole failing either check
                ' is silently not added.
                If (TextBoxX5.Text.StartsWith("=") Or Val(TextBoxX5.Text) > 0) And (TextBoxX6.Text.StartsWith("=") Or Val(TextBoxX6.Text) > 0) Then
                    currentHinge.Add(New cncHoles(valFromString(TextBoxX2.Text), valFromString(TextBoxX3.Text), valFromString(TextBoxX4.Text), valFromString(TextBoxX5.Text), valFromString(TextBoxX6.Text), drawStart, posDiff, axisDiff, diffZ))

                    ' The original formula text is kept next to each numeric value, and an empty
                    ' string marks a plain number. This keeps the formulas with the hole when the
                    ' pattern is saved.
                    If TextBoxX2.Text.StartsWith("=") Then
                        currentHinge.Last.holePosXEval = TextBoxX2.Text
                    Else
                        currentHinge.Last.holePosXEval = ""
                    End If
                    If TextBoxX3.Text.StartsWith("=") Then
                        currentHinge.Last.holePosYEval = TextBoxX3.Text
                    Else
                        currentHinge.Last.holePosYEval = ""
                    End If
                    If TextBoxX4.Text.StartsWith("=") Then
                        currentHinge.Last.holePosZEval = TextBoxX4.Text
                    Else
                        currentHinge.Last.holePosZEval = ""
                    End If
                    If TextBoxX5.Text.StartsWith("=") Then
                        currentHinge.Last.holePosDepthEval = TextBoxX5.Text
                    Else
                        currentHinge.Last.holePosDepthEval = ""
                    End If
                    If TextBoxX6.Text.StartsWith("=") Then
                        currentHinge.Last.holePosDiameterEval = TextBoxX6.Text
                    Else
                        currentHinge.Last.holePosDiameterEval = ""
                    End If
                End If

            End If

            ' Runs whether or not a hole was added, so the preview always reflects currentHinge.
            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected hole. When the stored HW password is longer than five characters, the
    ''' user must type it first and a mismatch aborts. A shorter or empty stored value disables the
    ''' prompt.
    ''' </summary>
    Private Sub ButtonX4_Click(sender As Object, e As EventArgs) Handles ButtonX4.Click
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 Then
            If InputBox("Zum Löschen bitte PWD eingeben!", "PWD") <> INI.Lesen("PWD", "HW", iniTelteDex) Then
                MessageBox.Show("Falsches Passwort.")
                Exit Sub
            End If
        End If

        If drawID = 12 And holeSelected > -1 Then
            ' holeSelected is reset so that a second click cannot remove whichever hole has moved
            ' into the same index.
            currentHinge.RemoveAt(holeSelected)
            holeSelected = -1
            redrawAll()
        End If

    End Sub

    ''' <summary>
    ''' Writes currentHinge and the type and part-list settings under the name in ComboBoxEx3. It
    ''' then saves, reloads and refills the form, keeping the chosen name.
    ''' </summary>
    Private Sub ButtonX5_Click(sender As Object, e As EventArgs) Handles ButtonX5.Click

        ' An empty type is stored as "-", the same as the "no type" entry in ComboBoxEx4.
        If ComboBoxEx4.Text = "" Then ComboBoxEx4.Text = "-"

        Dim temp1 As String
        ' Kept because fillFreePatterns clears ComboBoxEx3, so the name has to be written back
        ' once the list is rebuilt.
        temp1 = ComboBoxEx3.Text

        If drawID = 12 Then
            Dim temp4 As Integer
            Dim temp5 As Integer
            temp4 = -1
            temp5 = 0
            ' The loop has no early exit, so when several entries share the name, temp4 ends on
            ' the last one and that entry is updated.
            For Each zeile As cncFreePattern In cabCNCFreePatternList
                If zeile.freePatternName = ComboBoxEx3.Text Then
                    temp4 = temp5
                End If
                temp5 = temp5 + 1
            Next
            If temp4 = -1 Then
                ' A new name creates a new entry whose hole list is cleared and then filled one
                ' hole at a time from currentHinge.
                cabCNCFreePatternList.Add(New cncFreePattern(ComboBoxEx3.Text))
                cabCNCFreePatternList.Last.freePatternHoles.Clear()
                For i As Integer = 0 To currentHinge.Count - 1
                    cabCNCFreePatternList.Last.freePatternHoles.Add(currentHinge(i))
                Next
                cabCNCFreePatternList.Last.freePatternType = ComboBoxEx4.Text
                cabCNCFreePatternList.Last.freePatternPartList = CheckBoxX2.Checked
                cabCNCFreePatternList.Last.freePatternAmountInPartList = TextBoxX8.Text
                temp4 = cabCNCFreePatternList.Count - 1
            Else
                cabCNCFreePatternList(temp4).freePatternType = ComboBoxEx4.Text
                cabCNCFreePatternList(temp4).freePatternHoles = currentHinge
                cabCNCFreePatternList(temp4).freePatternPartList = CheckBoxX2.Checked
                cabCNCFreePatternList(temp4).freePatternAmountInPartList = TextBoxX8.Text
            End If
            ' The two built-in localized labels are stored as the fixed keys
            ' "Haengeschrankbeschlag" and "Schloss" instead of the shown text. Any other type is
            ' stored as entered.
            If ComboBoxEx4.Text = useLanguage.nameHaengeschrankLanguage Then
                cabCNCFreePatternList(temp4).freePatternType = "Haengeschrankbeschlag"
            ElseIf ComboBoxEx4.Text = useLanguage.nameSchlossLanguage Then
                cabCNCFreePatternList(temp4).freePatternType = "Schloss"
            End If
            ' Save comes before load so that the reload reads back the entry just written.
            ' fillFreePatterns then rebuilds the lists from the reloaded data.
            saveHardware()
            loadHardware()
            fillFreePatterns()
            ComboBoxEx3.Text = temp1
        End If
    End Sub

End Class
