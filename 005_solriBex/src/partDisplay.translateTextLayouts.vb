' Event handlers and helpers for the part display form. The connector handlers store one value in
' the per-part backup entry, which is matched by the active cabinet parameter and part ID, and
' then redraw partCNC. Other handlers write settings to the INI file, and the shared formLoading
' flag stops several of them from redrawing or saving while the form is being filled. Layout files
' picked with the file dialogs are stored under INI keys: findEntriesInLayout reads the
' Export_Layout file to list a section's lines, and picking a condition lists the lines under it.
' The editor tab draws the part with INI settings temporarily overridden and then restored, and a
' private routine writes a material macro file sized from the first matching panel.
Imports System.IO
Imports devDept.Eyeshot

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Stores the chosen right-side connector in the current part's backup entry, creating the
    ''' entry when none exists yet for this cabinet parameter and part ID.
    ''' </summary>
    Private Sub ComboBoxEx13_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx13.SelectedIndexChanged
        Dim usenewConnectorsRight As String = ComboBoxEx13.Text
        ' "---" means no connector, but it is cleared to an empty value only when startPelraTo is
        ' True.
        If usenewConnectorsRight = "---" And startPelraTo = True Then
            usenewConnectorsRight = ""
        End If
        ' Entries must match both the active cabinet parameter ID and the part ID string; only the
        ' first match is updated, so any later duplicate keeps its old value.
        Dim backupListCab As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(o) o.cabParameterActiveID = cabParameterActive And o.partIDStr = partCNC.idPartStr).ToList()
        Dim listCab As New cabPartsParameter
        listCab.partIDStr = partCNC.idPartStr
        listCab.cabParameterActiveID = cabParameterActive
        listCab.newConnectorsRight = usenewConnectorsRight
        ' With no match, a new entry carrying only the two IDs and this one field is handed to
        ' cabPartsBackup, and its other fields keep their defaults.
        If backupListCab.Count = 0 Then
            cabPartsBackup(listCab)
        Else
            backupListCab(0).newConnectorsRight = usenewConnectorsRight
        End If

        ' formLoading suppresses the redraw while controls are being filled, so loading values
        ' does not redraw once per control.
        If formLoading = False Then
            reDrawAll(partCNC)
        End If

    End Sub

    ''' <summary>
    ''' Same lookup-or-create pattern as the connector combo, here for the rotated-connectors flag.
    ''' </summary>
    Private Sub CheckBoxX19_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX19.CheckedChanged
        Dim backupListCab As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(o) o.cabParameterActiveID = cabParameterActive And o.partIDStr = partCNC.idPartStr).ToList()
        Dim listCab As New cabPartsParameter
        listCab.partIDStr = partCNC.idPartStr
        listCab.cabParameterActiveID = cabParameterActive
        listCab.newConnectorsRotated = CheckBoxX19.Checked
        If backupListCab.Count = 0 Then
            cabPartsBackup(listCab)
        Else
            backupListCab(0).newConnectorsRotated = CheckBoxX19.Checked
        End If

        If formLoading = False Then
            reDrawAll(partCNC)
        End If


    End Sub


    ''' <summary>
    ''' Saved on every text change, including while the form loads, because there is no formLoading
    ''' check here.
    ''' </summary>
    Private Sub TextBoxX18_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX18.TextChanged
        INI_Schreiben("CNC", "Export_Path", DirectCast(TextBoxX18, Control).Text, iniTelteDex, True)
        tccncExportPath = DirectCast(TextBoxX18, Control).Text
        ' Single .hop and .mpr programs are saved into the same export folder.
        hopPath = tccncExportPath : mprPath = tccncExportPath

    End Sub

    ''' <summary>
    ''' Picks the layout file and keeps its full path in the tooltip. The path is written under both
    ''' "Export" and "Export_Layout", and "Export_Layout" is the key findEntriesInLayout and the
    ''' condition list read.
    ''' </summary>
    Private Sub CheckBoxItem1_Click(sender As Object, e As EventArgs) Handles CheckBoxItem1.Click
        Dim openfile As OpenFileDialog = New OpenFileDialog()

        openfile.InitialDirectory = tccncPath
        openfile.Filter = "TCCNC (*.TCCNC)|*.TCCNC"
        If (openfile.ShowDialog() = DialogResult.OK) Then
            CheckBoxItem1.Tooltip = openfile.FileName
            ' Both strings are upper-cased so the folder prefix is removed whatever its case:
            ' folder "C:\Cnc" and file "c:\cnc\top.x" give "Oben: TOP.X". A file picked from
            ' another folder keeps its full path.
            CheckBoxItem1.Text = "Oben: " &
                Replace(UCase(openfile.FileName), UCase(openfile.InitialDirectory & "\"), "")
            INI_Schreiben("CNC", "Export", CheckBoxItem1.Tooltip, iniTelteDex, True)
            INI_Schreiben("CNC", "Export_Layout", CheckBoxItem1.Tooltip, iniTelteDex, True)
            ' ButtonX6 shows the same caption as this item.
            ButtonX6.Text = CheckBoxItem1.Text
        End If
    End Sub
    ''' <summary>
    ''' Same as the top layout picker, but only "Export_Layout_Bottom" is written and ButtonX6 is
    ''' left unchanged.
    ''' </summary>
    Private Sub CheckBoxItem2_Click(sender As Object, e As EventArgs) Handles CheckBoxItem2.Click

        Dim openfile As OpenFileDialog = New OpenFileDialog()
        openfile.InitialDirectory = tccncPath
        openfile.Filter = "TCCNC (*.TCCNC)|*.TCCNC"
        If (openfile.ShowDialog() = DialogResult.OK) Then
            CheckBoxItem2.Tooltip = openfile.FileName
            CheckBoxItem2.Text = "Unten: " &
                Replace(UCase(openfile.FileName), UCase(openfile.InitialDirectory & "\"), "")
            INI_Schreiben("CNC", "Export_Layout_Bottom", CheckBoxItem2.Tooltip, iniTelteDex, True)
        End If
    End Sub

    ''' <summary>
    ''' Horizontal-drilling variant of the picker; it writes only "Export_Layout_HDrill".
    ''' </summary>
    Private Sub CheckBoxItem3_Click(sender As Object, e As EventArgs) Handles CheckBoxItem3.Click
        Dim openfile As OpenFileDialog = New OpenFileDialog()
        openfile.InitialDirectory = tccncPath
        openfile.Filter = "TCCNC (*.TCCNC)|*.TCCNC"
        If (openfile.ShowDialog() = DialogResult.OK) Then
            CheckBoxItem3.Tooltip = openfile.FileName
            CheckBoxItem3.Text = "Horizontal: " &
                Replace(UCase(openfile.FileName), UCase(openfile.InitialDirectory & "\"), "")
            INI_Schreiben("CNC", "Export_Layout_HDrill", CheckBoxItem3.Tooltip, iniTelteDex, True)
        End If
    End Sub


    ''' <summary>
    ''' Written only after loading, so filling the box during load does not write the value back.
    ''' </summary>
    Private Sub TextBoxX28_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX28.TextChanged
        If formLoading = False Then
            INI_Schreiben("CNC", "RotateToXUpToMM", DirectCast(TextBoxX28, Control).Text, iniTelteDex, True)
        End If
    End Sub

    ''' <summary>
    ''' Sets captions from the current useLanguage object. It can be called again after a language
    ''' change because the only list it fills is cleared first.
    ''' </summary>
    Public Sub translateText()


        'Tabs
        SuperTabItem1.Text = useLanguage.MetroTabItem6_Material
        SuperTabItem2.Text = useLanguage.PartDisplayCNCLanguage
        SuperTabItem6.Text = useLanguage.PartDisplayPartlistLanguage
        SuperTabItem8.Text = useLanguage.PartDisplayEditorLanguage
        SuperTabItem7.Text = useLanguage.PartDisplayAllgemeinLanguage
        SuperTabItem3.Text = useLanguage.PartDisplayFormatLanguage
        SuperTabItem4.Text = useLanguage.PartDisplayNutLanguage
        SuperTabItem5.Text = useLanguage.PartDisplayBohrungLanguage

        'Groupboxen
        CheckBoxX4.Text = useLanguage.PartDisplayHBohrungObenLanguage

        CheckBoxX8.Text = useLanguage.PartDisplayHBohrungUntenLanguage
        CheckBoxX9.Text = useLanguage.PartDisplayHBohrungSeparatLanguage
        CheckBoxX11.Text = useLanguage.PartDisplaySortNachMaterialLanguage
        CheckBoxX26.Text = useLanguage.checkboxAngularSawOwnFile
        CheckBoxX12.Text = useLanguage.PartDisplayLangeSeiteAnXLanguage
        CheckBoxX14.Text = useLanguage.PartDisplayKeineUnterverzeichnisseLanguage
        LabelX28.Text = useLanguage.PartDisplayNaechsteNummerLanguage
        ButtonX1.Text = useLanguage.PartDisplayDruckenLanguage


        CheckBoxX2.Text = useLanguage.PartDisplayFormatCNCLanguage
        CheckBoxX5.Text = useLanguage.PartDisplayVorfraesenKAMLanguage
        CheckBoxX13.Text = useLanguage.PartDisplayNurTeileMitBearbeitungLanguage


        LabelX1.Text = useLanguage.PartDisplayMMZugabeLLanguage
        LabelX2.Text = useLanguage.PartDisplayMMZugabeBLanguage
        LabelX3.Text = useLanguage.PartDisplayWerkzeugnummerFraeserLanguage
        LabelX7.Text = useLanguage.PartDisplayGroesseFertigteilLanguage
        LabelX8.Text = useLanguage.PartDisplayZuschnittmassLanguage
        LabelX12.Text = useLanguage.PartDisplayZugabeBreiteLanguage
        LabelX11.Text = useLanguage.PartDisplayZugabeTiefeLanguage
        LabelX5.Text = useLanguage.PartDisplayToolNoSawLanguage
        LabelX30.Text = useLanguage.PartDisplayDiameterSawLanguage
        CheckBoxX15.Text = useLanguage.PartDisplayCornerContourSawLanguage
        LabelX6.Text = useLanguage.PartDisplayToolNoRouterLanguage
        LabelX40.Text = useLanguage.PartDisplayToolNoRouterLanguage & " (" & useLanguage.namePocket & ")"
        LabelX4.Text = useLanguage.PartDisplayToolNoRebateRouterLanguage
        LabelX25.Text = useLanguage.PartDisplayJoinTogetherUntilLanguage
        LabelX26.Text = useLanguage.PartDisplayPocketInsteadOfDrillLanguage
        LabelX27.Text = useLanguage.PartDisplayToolNoRouterPocketLanguage

        ' The order of items decides their indexes. Circle and rectangle are always 0 and 1; when
        ' checkVersionOK passes, two more follow and addIDComboTasche becomes 2. The four
        ' isProVersion entries therefore sit at indexes 4 to 7 in that case, and at 2 to 5
        ' otherwise.
        ComboBoxEx1.Items.Clear()
        ComboBoxEx1.Items.Add(useLanguage.PartDisplayCircleLanguage)
        ComboBoxEx1.Items.Add(useLanguage.PartDisplayRectangleLanguage)
        If checkVersionOK(202305) = True Then
            ComboBoxEx1.Items.Add(useLanguage.PartDisplayBohrungLanguage)
            ComboBoxEx1.Items.Add(useLanguage.PartDisplayNutLanguage)
            addIDComboTasche = 2
        End If
        If isProVersion = True Then

            ComboBoxEx1.Items.Add(useLanguage.SettingsCabinetText_UeberstandVorn)
            ComboBoxEx1.Items.Add(useLanguage.SettingsCabinetText_UeberstandHinten)
            ComboBoxEx1.Items.Add(useLanguage.SettingsFrontText_UeberstandRechts)
            ComboBoxEx1.Items.Add(useLanguage.SettingsFrontText_UeberstandLinks)
        End If

        LabelX13.Text = useLanguage.PartDisplayPosXLanguage
        LabelX14.Text = useLanguage.PartDisplayPosYLanguage
        LabelX15.Text = useLanguage.PartDisplayRadiusLanguage
        LabelX16.Text = useLanguage.PartDisplayDYLanguage
        LabelX29.Text = useLanguage.PartDisplayTiefeLanguage
        CheckBoxX1.Text = useLanguage.PartDisplayWireframeLanguage

        ' These texts are kept in fields rather than set on controls; nothing in this method
        ' displays them.
        labelRadius = useLanguage.PartDisplayRadiusLanguage
        labelDX = useLanguage.PartDisplayDXLanguage
        ButtonDatenExport = useLanguage.ButtonDatenExportLanguage

        CheckBoxX20.Text = useLanguage.PartDisplayTopfbandvornLanguage
        CheckBoxX21.Text = useLanguage.PartDisplayTopfbandHintenLanguage
        CheckBoxX16.Text = useLanguage.PartDisplayIDDateinameLanguage
        CheckBoxX22.Text = useLanguage.PartDisplaySonderformenLanguage
        CheckBoxX18.Text = useLanguage.PartDisplayTuerErstFormatLanguage
        ButtonX7.Text = useLanguage.PartDisplayLoeschenLanguage
        LabelX31.Text = useLanguage.PartDisplayLinksLanguage
        LabelX32.Text = useLanguage.PartDisplayRechtsLanguage
        CheckBoxX19.Text = useLanguage.PartDisplayRotateConnectorsLanguage
        CheckBoxX25.Text = useLanguage.CutoutsSeparately
        CheckBoxX3.Text = useLanguage.Saw
        CheckBoxX6.Text = useLanguage.Router
        CheckBoxX7.Text = useLanguage.namePocket
        CheckBoxX23.Text = useLanguage.horizontalDrillWithEdge
        CheckBoxX17.Text = useLanguage.horizontalDrillBelowNesting
        CheckBoxX24.Text = useLanguage.noEdgeForSecondCNC
        CheckBoxX27.Text = useLanguage.FilterSameparts

    End Sub

    ''' <summary>
    ''' Refills the condition list each time a section name is chosen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        findEntriesInLayout(ComboBox1.Text)

    End Sub
    ''' <summary>
    ''' Lists the lines of the section whose opening tag equals ComboBox1Text and returns the total
    ''' number of entries found. It returns 0 when the Export_Layout file does not exist.
    ''' </summary>
    Public Function findEntriesInLayout(ByVal ComboBox1Text As String) As Integer
        ' ComboBox2 is cleared even when the file is missing, so a condition list from a previous
        ' section is never left behind.
        ComboBox2.Items.Clear()
        ComboBox2.Text = ""
        Dim if1 As String = ""
        Dim findEntries As Integer = 0
        ' The path is read from the INI file on each call, so a newly picked layout takes effect
        ' without reloading the form.
        If File.Exists(INI.Lesen("CNC", "Export_Layout", iniTelteDex)) Then
            Dim myStreamReader As StreamReader = New StreamReader(INI.Lesen("CNC", "Export_Layout", iniTelteDex), System.Text.Encoding.Default)
            Dim myLine As String
            While Not myStreamReader.EndOfStream
                myLine = Trim(myStreamReader.ReadLine())
                ' An opening tag such as "<Door>" makes "Door" the current section. In this pass a
                ' closing tag does not end the section, so if1 stays set until the next opening
                ' tag.
                If myLine.StartsWith("<") And myLine.EndsWith(">") And myLine.StartsWith("</") = False Then
                    if1 = Replace(Replace(myLine, "<", ""), ">", "")
                ElseIf myLine.ToUpper.StartsWith("IF ") And if1 = ComboBox1Text Then
                    ComboBox2.Items.Add(myLine)
                ElseIf myLine.ToUpper.StartsWith("ELSEIF ") And if1 = ComboBox1Text Then
                    ComboBox2.Items.Add(myLine)
                ElseIf myLine.ToUpper.StartsWith("ELSE") And if1 = ComboBox1Text Then
                    ComboBox2.Items.Add(myLine)
                ElseIf if1 = ComboBox1Text Then
                    ComboBox2.Items.Add(myLine)
                End If
            End While
            myStreamReader.Close()
            myStreamReader = Nothing
            ListBox1.Items.Clear()
            ' The second pass runs only when the first found nothing, and it fills ListBox1
            ' directly with the section's non-blank lines.
            If ComboBox2.Items.Count = 0 Then
                myStreamReader = New StreamReader(INI.Lesen("CNC", "Export_Layout", iniTelteDex), System.Text.Encoding.Default)
                While Not myStreamReader.EndOfStream
                    myLine = Trim(myStreamReader.ReadLine())
                    ' Here an opening tag only needs to start with "<", and a closing tag clears
                    ' if1, so only lines between the matching tags are listed.
                    If myLine.StartsWith("<") And myLine.StartsWith("</") = False Then
                        if1 = Replace(Replace(myLine, "<", ""), ">", "")
                    ElseIf myLine.StartsWith("</") Then
                        if1 = ""
                    ElseIf if1 = ComboBox1Text AndAlso myLine.Trim <> "" Then
                        ListBox1.Items.Add(myLine)

                    End If
                End While
                myStreamReader.Close()
                myStreamReader = Nothing
            End If
            ' For example, a section with three lines puts 3 items in ComboBox2 and leaves
            ' ListBox1 empty, so 3 is returned; an unknown section name gives 0.
            findEntries = ComboBox2.Items.Count + ListBox1.Items.Count
        End If
        Return findEntries
    End Function

    ''' <summary>
    ''' Runs only when ComboBox2 has items, and in this form's code findEntriesInLayout adds them
    ''' only after finding the layout file. The file is opened here without its own existence check.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged

        If (ComboBox2.Items.Count > 0) Then
            Dim myStreamReader As StreamReader
            Dim myLine As String
            ' if1 tracks the current section; if2 holds the last IF, ELSEIF or ELSE line seen in
            ' the selected section.
            Dim if1 As String = "", if2 As String = ""

            myStreamReader = New StreamReader(INI.Lesen("CNC", "Export_Layout", iniTelteDex), System.Text.Encoding.Default)

            ListBox1.Items.Clear()

            While Not myStreamReader.EndOfStream
                myLine = Trim(myStreamReader.ReadLine())

                If myLine.StartsWith("<") And myLine.StartsWith("</") = False Then
                    if1 = Replace(Replace(myLine, "<", ""), ">", "")
                ElseIf myLine.ToUpper.StartsWith("IF ") And if1 = ComboBox1.Text Then
                    if2 = myLine
                ElseIf myLine.ToUpper.StartsWith("ELSEIF ") And if1 = ComboBox1.Text Then
                    if2 = myLine
                ElseIf myLine.ToUpper.StartsWith("ELSE") And if1 = ComboBox1.Text Then
                    if2 = myLine
                ElseIf if1 = ComboBox1.Text And if2 = ComboBox2.Text And myLine.StartsWith("</") = False Then
                    ListBox1.Items.Add(myLine)

                End If
            End While
            myStreamReader.Close()
            myStreamReader = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Adds an individual part to the active cabinet as a single record of 17 fields joined by ";",
    ''' with the ID from TextBoxX38 first.
    ''' </summary>
    Private Sub ButtonX13_Click(sender As Object, e As EventArgs) Handles ButtonX13.Click

        Dim idexisting As Boolean

        idexisting = False

        ' Duplicates are found by prefix plus separator, so ID "A" does not clash with an existing
        ' "A1;..." record, while "A1" does.
        For iex As Integer = 0 To cabParameterList(cabParameterActive).cabIndividualPartsList.Count - 1

            If cabParameterList(cabParameterActive).cabIndividualPartsList(iex).StartsWith(TextBoxX38.Text & ";") Then

                idexisting = True

            End If

        Next

        If idexisting = False Then
            cabParameterList(cabParameterActive).cabIndividualPartsList.Add(TextBoxX38.Text & ";" & TextBoxX35.Text & ";" & TextBoxX36.Text & ";" &
            ComboBoxEx2.Text & ";" & ComboBoxEx3.Text & ";" & ComboBoxEx4.Text & ";" & ComboBoxEx6.Text & ";" &
            ComboBoxEx5.Text & ";" & ComboBoxEx8.Text & ";" & ComboBoxEx7.Text & ";" & ComboBoxEx9.Text & ";" & ComboBoxEx10.Text & ";" &
            TextBoxX14.Text & ";" & TextBoxX16.Text & ";" & TextBoxX15.Text & ";" & TextBoxX17.Text & ";" & TextBoxX37.Text)

            ' The note that part counts multiply with the cabinet amount appears only when more
            ' than one cabinet is set and startPelraTo is True.
            If cabParameterList(cabParameterActive).cabAmount > 1 And startPelraTo = True Then

                My.Forms.TelteDex2017.showMsgTelteDex("Beachten Sie bitte, dass sich die Anzahl der Einzelteile mit der Anzahl des Korpus multipliziert.", "Achtung!", True)

            End If
        Else
            MsgBox(useLanguage.individualpartUniqueName)
        End If

        ' The view is redrawn in every case, including after a rejected duplicate.
        If startPelraTo = True Then

            reDrawAll(partCNC)
        Else
            reDrawAll(partCNC)
        End If

    End Sub

    ''' <summary>
    ''' Draws the part for the editor tab with some INI settings overridden, then restores them.
    ''' Nothing happens when there is no part, when the ID list is "NewPart", or when it is only
    ''' ";".
    ''' </summary>
    Private Sub SuperTabItem8_Click(sender As Object, e As EventArgs) Handles SuperTabItem8.Click
        If partCNC Is Nothing Or partActiveIDs = "NewPart" Or partActiveIDs = ";" Then

            Exit Sub
        Else


            ' The original values are saved first so the overrides below can be undone after
            ' drawing.
            Dim formatDoorFirstTemp As String
            Dim hingePositionTemp As String
            Dim rotate180Temp As String

            formatDoorFirstTemp = INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)
            hingePositionTemp = INI.Lesen("CNC", "HingePosition", iniTelteDex)
            rotate180Temp = INIRotate180

            ' Doors and fronts get FormatDoorFirst written as "False" when it reads "TRUE" in any
            ' letter case.
            If (partCNC.partName = nameDoorLeft Or partCNC.partName = nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then

                INI.Schreiben("CNC", "FormatDoorFirst", "False", iniTelteDex)

            ElseIf checkPartIsFront(partCNC) = True And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then

                INI.Schreiben("CNC", "FormatDoorFirst", "False", iniTelteDex)

            End If

            ' This test uses StartsWith, unlike the equality test above, so any name beginning
            ' with a door name also matches. HingePosition "2" for left doors and "1" for right
            ' doors is reset to "0".
            If partCNC.partName.StartsWith(nameDoorLeft) = True And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "2" Then

                INI.Schreiben("CNC", "HingePosition", "0", iniTelteDex)

            ElseIf partCNC.partName.StartsWith(nameDoorRight) = True And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "1" Then

                INI.Schreiben("CNC", "HingePosition", "0", iniTelteDex)

            End If

            ' All three branches draw the parts that share partCNC's CAD ID. They differ only in
            ' what is changed first: useRotateToX is set False when rotateOnCNC is 1, and
            ' otherwise INIRotate180 is cleared when it is "1".
            If partCNC.rotateOnCNC = 1 Then
                useRotateToX = False

                Dim partListDraw As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(o) o.idPartCAD = partCNC.idPartCAD).ToList()
                drawPart(partListDraw, 0)


            ElseIf INIRotate180 = "1" Then

                INIRotate180 = "0"

                Dim partListDraw As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(o) o.idPartCAD = partCNC.idPartCAD).ToList()
                drawPart(partListDraw, 0)

            Else

                Dim partListDraw As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(o) o.idPartCAD = partCNC.idPartCAD).ToList()
                drawPart(partListDraw, 0)

            End If
            ' The restores come after drawPart so the overrides are in place only while drawing.
            ' The INI values are written back even when they were never changed.
            INIRotate180 = rotate180Temp

            INI.Schreiben("CNC", "FormatDoorFirst", formatDoorFirstTemp, iniTelteDex)
            INI.Schreiben("CNC", "HingePosition", hingePositionTemp, iniTelteDex)

        End If
    End Sub

    ''' <summary>
    ''' Written only after loading, as with TextBoxX28.
    ''' </summary>
    Private Sub CheckBoxX29_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX29.CheckedChanged


        If formLoading = False Then
            INI_Schreiben("CNC", "Rotate90", CStr(CheckBoxX29.Checked), iniTelteDex, True)
        End If
    End Sub

    ''' <summary>
    ''' Redraws the current part on every change, also while the form loads, without saving any
    ''' setting.
    ''' </summary>
    Private Sub CheckBoxX28_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX28.CheckedChanged
        Dim partListDraw As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(o) o.idPartCAD = partCNC.idPartCAD).ToList()
        drawPart(partListDraw, 0)
    End Sub

    Private Sub model1_WorkCompleted(sender As Object, e As WorkCompletedEventArgs) Handles ViewportLayout1Detail.WorkCompleted

    End Sub

    ''' <summary>
    ''' Opens a print preview of PrintDocument1. OriginAtMargins makes drawing coordinates start at
    ''' the page margins instead of the page corner, and any exception while showing the dialog is
    ''' shown in a message box instead of being passed on.
    ''' </summary>
    Public Sub Print()
        Dim vpd As New PrintPreviewDialog
        vpd.Document = PrintDocument1
        PrintDocument1.OriginAtMargins = True


        Try
            vpd.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes a material macro for the given material to the given file with one appendToFile call
    ''' per line, in order: the ";" header, the VARS block, and START with a single Fertigteil call
    ''' using DX, DY and DZ.
    ''' </summary>
    Private Sub writeBetternestMat(usePartMaterialFile As String, usePartMaterialMat As String)


        Dim im As New NestingMaterialFilter
        im.materialName = usePartMaterialMat
        ' Doubled backslashes in the path are collapsed, so "C:\\Mat\\a" becomes "C:\Mat\a".
        usePartMaterialFile = Replace(usePartMaterialFile, "\\", "\")

        ' Fallback size, thickness and grain used when no panel matches the material.
        Dim materialDX As Double = CInt(2800)
        Dim materialDY As Double = CInt(2070)
        Dim materialDZ As Double = CDbl(19)
        Dim fasertrichtung As Double = CDbl(1)
        Dim saummass As Double
        ' An empty "Saummass" setting gives 10. A non-empty one must convert with CDbl, or the
        ' call throws.
        If INI.Lesen("BrararioOPT", "Saummass", iniTelteDex) = "" Then
            saummass = 10
        Else
            saummass = CDbl(INI.Lesen("BrararioOPT", "Saummass", iniTelteDex))
        End If

        ' Panels are filtered with the filter object's matchesMaterial, and only the first match
        ' supplies size, thickness and the grain flag.
        Dim usePanelList As List(Of Panels) = cabPanelList.Where(AddressOf im.matchesMaterial).ToList

        If usePanelList.Count > 0 Then

            materialDX = CDbl(usePanelList(0).panelRawLength)
            materialDY = CDbl(usePanelList(0).panelRawWidth)
            materialDZ = CDbl(usePanelList(0).panelThickness)
            ' A rotatable panel (panelRotateable = 1) leads to "Faserrichtung := 0;" below; any
            ' other value leads to 1.
            If usePanelList(0).panelRotateable = 1 Then
                fasertrichtung = CDbl(0) 'Faserrichtung = 0 = nicht beachten
            Else
                fasertrichtung = CDbl(1) 'Faserrichtung = 1 = in Y-Richtung
            End If

        End If


        appendToFile(usePartMaterialFile, ";INSTVERSION=5.5.1.2_Patch_W32_I")
        appendToFile(usePartMaterialFile, ";EXEVERSION=5.5.2.142[HOPS.exe]")
        appendToFile(usePartMaterialFile, ";MAKROTYP=0")
        appendToFile(usePartMaterialFile, ";BILD=")
        appendToFile(usePartMaterialFile, ";INFO=" & im.materialName)
        appendToFile(usePartMaterialFile, ";WZGV=")
        appendToFile(usePartMaterialFile, ";WZGVCONFIG=")
        appendToFile(usePartMaterialFile, ";MASCHINE=")
        appendToFile(usePartMaterialFile, ";NCNAME=")
        appendToFile(usePartMaterialFile, ";KOMMENTAR=")
        appendToFile(usePartMaterialFile, ";DX=0")
        appendToFile(usePartMaterialFile, ";DY=0")
        appendToFile(usePartMaterialFile, ";DZ=0")
        appendToFile(usePartMaterialFile, ";DIALOGDLL=Dialoge.Dll")
        appendToFile(usePartMaterialFile, ";DIALOGPROC=StandardFormAnzeigen")
        appendToFile(usePartMaterialFile, ";AUTOSCRIPTSTART=1")
        appendToFile(usePartMaterialFile, ";BUTTONBILD=")
        appendToFile(usePartMaterialFile, ";DIMENSION_UNIT=0")
        appendToFile(usePartMaterialFile, "VARS")
        ' A decimal comma of the current culture is replaced to give the "." the macro uses. For
        ' example, 18.5 is written as "18.5" under a German locale too.
        appendToFile(usePartMaterialFile, "   DX := " & Replace(materialDX.ToString, ",", ".") & ";*VAR*")
        appendToFile(usePartMaterialFile, "   DY := " & Replace(materialDY.ToString, ",", ".") & ";*VAR*")
        appendToFile(usePartMaterialFile, "   DZ := " & Replace(materialDZ.ToString, ",", ".") & ";")
        appendToFile(usePartMaterialFile, "   Werkstoff := '';")
        appendToFile(usePartMaterialFile, "   Lagerbezeichnung := '';")
        appendToFile(usePartMaterialFile, "   Anzahl := 100;")
        appendToFile(usePartMaterialFile, "   Faserrichtung := " & fasertrichtung & ";") 'Faserrichtung = 1 = in Y-Richtung
        appendToFile(usePartMaterialFile, "   Orientierung := 0;")
        appendToFile(usePartMaterialFile, "   Richtung := 0;")
        appendToFile(usePartMaterialFile, "   Randabstand := " & saummass & ";")
        appendToFile(usePartMaterialFile, "   WendenUmAchse := 0;")
        ' The material name is placed between single quotes here, and it also appears in the INFO
        ' header line.
        appendToFile(usePartMaterialFile, "   Material := '" & im.materialName & "';")
        appendToFile(usePartMaterialFile, "START")
        appendToFile(usePartMaterialFile, "Fertigteil (DX,DY,DZ,0,0,0,0,0,'',0,0,0)")

    End Sub


End Class
