' Exports each eligible cabinet part to CNC files in one pass from the main form. First it settles
' an output folder, either from partDisplay or, in startPelraTo mode, a folder under FMC. If that
' folder or the configured export layout is missing, it opens partDisplay on SuperTabItem2 and
' stops. It then walks each selected cabinet's part list and highlights each part in model1. A
' part may reuse the program fields of an identical earlier part; otherwise it goes to
' partDisplay.cncWriteTopBottom with first-part and final-part flags. Afterwards it copies side
' CSV files, writes a timing log, starts converter batch files, optionally saves project and
' screenshots, and records an export check string.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar2
Imports System.Data.OleDb
Imports devDept.Graphics
Imports devDept.Serialization
Imports System.Drawing.Bitmap
Imports System.IO
Imports Newtonsoft.Json
Imports System.Text


Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm
    Public Sub writeCNC()
        If SwitchButtonItem1.Value = False Then
            SwitchButtonItem1.Value = True
        End If

        ' Button5 serves as a running part counter during the export; its caption is kept here and
        ' put back after the loop.
        Dim buttonSaveText As String = Button5.Text

        Dim bottomFound As Boolean
        Dim topFound As Boolean

        ' Default output folder; Nothing or a folder that does not exist aborts the export further
        ' down.
        Dim cncPath As String = partDisplay.cncWriteFindCNCPath

        If startPelraTo Then
            cncPath = Replace(Arbeitsverzeichnis_Text, "TCX", "FMC\" & Replace(Replace(ProjektAnschrift_Text, ".tc3d", ""), "\\", "\"))
            ' "TCX" is removed from ValmetraVerz and the job name is appended under FMC. The
            ' doubled backslash this leaves is collapsed below. Example: "C:\App\TCX" and "Job1"
            ' become "C:\App\FMC\Job1".
            cncPath = Replace(ValmetraVerz, "TCX", "") & "\FMC\" & TextBoxX23.Text
            cncPath = Replace(cncPath, "\\", "\")
            ' If the folder cannot be created, the user sees the error and the INI Export_Path is
            ' used instead; that path still has to pass the existence check below.
            Try
                If Not Directory.Exists(cncPath) Then
                    MkDir(cncPath)
                End If
            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & "Fehler beim Pfad (" & cncPath & ")" & vbNewLine & Arbeitsverzeichnis_Text & vbNewLine & ProjektAnschrift_Text)
                cncPath = INI.Lesen("CNC", "Export_Path", iniTelteDex)
            End Try
        End If

        If startPelraTo Then
            ' Customer mode hides these editing and export controls on partDisplay before any of
            ' the checks below may show partDisplay.
            If startPelraToCustomer Then
                partDisplay.SuperTabItem1.Visible = False
                partDisplay.ComboBoxEx3.Visible = False
                partDisplay.ComboBoxEx4.Visible = False
                partDisplay.LabelX18.Visible = False
                partDisplay.ComboBoxEx5.Visible = False
                partDisplay.ComboBoxEx6.Visible = False
                partDisplay.LabelX19.Visible = False
                partDisplay.ButtonX1.Visible = False
                partDisplay.ButtonX2.Visible = False
                partDisplay.ButtonX9.Visible = False
                partDisplay.ButtonX6.Visible = False
                partDisplay.ButtonX7.Visible = False
                partDisplay.ButtonX8.Visible = False
                partDisplay.ButtonX11.Visible = False
                partDisplay.TextBoxX22.Visible = False
                partDisplay.SuperTabItem2.Visible = False
            End If
        End If

        ' Both folder checks open partDisplay on its second tab and leave without exporting
        ' anything.
        If cncPath Is Nothing Then
            MessageBox.Show(New Form With {.TopMost = True}, msgCNCNichtGefunden)
            partDisplay.TopMost = True
            partDisplay.SuperTabControl1.SelectedTab = partDisplay.SuperTabItem2
            partDisplay.Show()
            Exit Sub
        End If
        If Not Directory.Exists(cncPath) Then
            MessageBox.Show(New Form With {.TopMost = True}, msgCNCNichtGefunden)
            partDisplay.TopMost = True
            partDisplay.SuperTabControl1.SelectedTab = partDisplay.SuperTabItem2
            partDisplay.Show()
            Exit Sub
        End If
        ' Outside customer mode the INI Export_Layout file must exist; an empty setting also
        ' aborts.
        If startPelraToCustomer = False Then
            If Not File.Exists(INI.Lesen("CNC", "Export_Layout", iniTelteDex)) Or INI.Lesen("CNC", "Export_Layout", iniTelteDex) = "" Then
                MessageBox.Show(New Form With {.TopMost = True}, INI.Lesen("CNC", "Export_Layout", iniTelteDex) & vbNewLine & msgNichtGefunden)
                partDisplay.TopMost = True
                partDisplay.SuperTabControl1.SelectedTab = partDisplay.SuperTabItem2
                partDisplay.Show()
                Exit Sub
            End If
        End If
        Dim pointWert As Integer = 0
        pointWert = 0

        If cabParameterList(0).cabPointsCheckChangeCNC = INI.Lesen("CNC", "Export", iniTelteDex) & createCheckStr() Then
        End If

        ' The export runs unless goOnly or noCNC is set; in that case handleGoOnly gets the part
        ' count times factorCNCExport as points, and only a non-zero answer lets it go ahead.
        ' Because of OrElse, handleGoOnly is called only when goOnly or noCNC is set.
        If pointWert <> 0 OrElse Not (goOnly Or noCNC) OrElse Not handleGoOnly(partCountExport * factorCNCExport, "CNC : Parts : " & partCountExport & ";BrararioPOINTS : " & partCountExport * factorCNCExport) = 0 Then
            ' Leftover batch files are removed first, so the launch step after the loop only finds
            ' batch files written during this export.
            If Dir(Replace(Application.StartupPath & "\convert.bat", "\\", "\")) <> "" Then
                Kill(Replace(Application.StartupPath & "\convert.bat", "\\", "\"))
            End If
            If Dir(Replace(Application.StartupPath & "\convertNest.bat", "\\", "\")) <> "" Then
                Kill(Replace(Application.StartupPath & "\convertNest.bat", "\\", "\"))
            End If

            ' topFound stays True until the first part of the whole run is written; bottomFound is
            ' reset per cabinet, so it is True for the first written part of each cabinet.
            bottomFound = True
            topFound = True
            Dim changeVOBeforeFinalPoint As Boolean = False
            Dim noOfPart As Integer = 0
            LabelX4.Text = ""
            LabelX4.Refresh()
            LabelX4.Visible = True
            ' The progress bar covers the right half of LabelX4, leaving the left half for the
            ' status text.
            ProgressBarX1.Left = LabelX4.Left + LabelX4.Width / 2
            ProgressBarX1.Width = LabelX4.Width / 2
            ProgressBarX1.Height = LabelX4.Height
            ProgressBarX1.Top = LabelX4.Top
            ProgressBarX1.Visible = True
            Panel3.Refresh()
            ' timeStr, collected through addToTimeStr, is written to TimerDrawCNC.log after the
            ' loop.
            addToTimeStr("")
            useOldPath = "0"
            Dim combotext As String = ComboBox2.Text
            ' The prompt about reusing a cabinet's previous output folder is shown at most once
            ' per run.
            Dim askForCNCPath As Boolean = True
            For i = 0 To maxCab
                ProgressBarX1.Maximum = cabParameterList(i).cabPartList.Count
                ' With Slider1 visible only the active cabinet is exported; otherwise every
                ' cabinet with a positive amount.
                If (cabParameterList(i).cabAmount > 0 And Not Slider1.Visible) Or (Slider1.Visible And i = cabParameterActive) Then

                    bottomFound = True
                    changeVOBeforeFinalPoint = False
                    noOfPart = 0
                    ' Holds the 1-based position of the last part with a bottom polygon of more
                    ' than two points that is not partOfRoom. In startBox mode it skips nameSockel
                    ' parts not 24 thick and nameHerd parts. Example: if parts 3 and 7 qualify it
                    ' is 7; -1 means none.
                    Dim finalPointSetBefore As Integer = -1
                    For ii = 0 To cabParameterList(i).cabPartList.Count - 1
                        If Not cabParameterList(i).cabPartList(ii).partPolygonBottom Is Nothing Then
                            If ((cabParameterList(i).cabPartList(ii).partName = nameSockel And Not cabParameterList(i).cabPartList(ii).partThickness = 24) Or cabParameterList(i).cabPartList(ii).partName = nameHerd) And startBox = True Then
                            Else
                                If cabParameterList(i).cabPartList(ii).partPolygonBottom.Count > 2 And Not cabParameterList(i).cabPartList(ii).partOfRoom Then
                                    finalPointSetBefore = ii + 1
                                End If
                            End If
                        End If
                    Next
                    For Each cabPart In cabParameterList(i).cabPartList
                        noOfPart += 1
                        ' Only in the last cabinet; once set, the flag stays True for that part
                        ' and every later part of the cabinet.
                        If noOfPart = finalPointSetBefore And i = maxCab Then
                            changeVOBeforeFinalPoint = True
                        End If
                        If Not cabPart.partPolygonBottom Is Nothing Then
                            ' Guards the index into model1.Entities used for highlighting the
                            ' part.
                            If model1.Entities.Count > cabPart.idPartCAD Then
                                ' In startBox mode, nameSockel parts whose lengthZprop is none of
                                ' the listed values (24, 17, 100, or 0.75, 1.5, 3.5, 5.5 times
                                ' cabConstants.defInch) and nameHerd parts are not exported. Parts
                                ' named with strEinzelteilMarker and lengthXprop below 10 are also
                                ' skipped.
                                If ((cabPart.partName = nameSockel And Not cabPart.lengthZprop = 24 And Not cabPart.lengthZprop = 17 And Not cabPart.lengthZprop = 100 And Not cabPart.lengthZprop = Math.Round(0.75 * cabConstants.defInch, 2) And Not cabPart.lengthZprop = Math.Round(1.5 * cabConstants.defInch, 2) And Not cabPart.lengthZprop = Math.Round(3.5 * cabConstants.defInch, 2) And Not cabPart.lengthZprop = Math.Round(5.5 * cabConstants.defInch, 2)) Or cabPart.partName = nameHerd) And startBox = True Then
                                    'nothing to do
                                ElseIf cabPart.partName.StartsWith(strEinzelteilMarker) And cabPart.lengthXprop < 10 And startBox = True Then
                                    'nothing to do
                                Else
                                    If cabPart.partPolygonBottom.Count > 2 And cabPart.lengthXprop > 0 Then
                                        ' The entity is selected while its part is written and
                                        ' deselected afterwards, so the viewport shows which part
                                        ' is in progress.
                                        model1.Entities(cabPart.idPartCAD).Selected = True
                                        model1.Entities.Regen()
                                        model1.Invalidate()
                                        model1.Refresh()
                                        LabelX4.Text = "Korpus" & i + 1 & "/" & maxCab + 1 & "    " & noOfPart.ToString & "/" & cabParameterList(i).cabPartList.Count & "    " & cabPart.partName
                                        LabelX4.Refresh()
                                        ProgressBarX1.Value = noOfPart
                                        ProgressBarX1.Refresh()
                                        ProgressBarX1.Update()
                                        If cabPart.partName = nameFachBoden Then
                                            cabPart.partName = cabPart.partName
                                        End If
                                        Dim doIt As Boolean = True
                                        ' Identical-part filter: field 32 of the current part is
                                        ' cleared first, so it can only hold a value inherited
                                        ' from a match, not one left from a previous export.
                                        If INI.Lesen("CNC", "FilterIdentical", iniTelteDex) = "True" And cabMath.checkVersionOK(202133) And isProVersion Then
                                            cabPart.partListArray(32) = ""
                                            ' Candidates share field 36, the bottom polygon point
                                            ' count and the cutout count with this part; the part
                                            ' itself is in the list, so more than one entry means
                                            ' at least one other.
                                            Dim cpartPoly = (From cabPart1 In cabParameterList(i).cabPartList Where Not cabPart1.partPolygonBottom Is Nothing AndAlso (cabPart1.partListArray(36) = cabPart.partListArray(36) And cabPart1.partPolygonBottom.Count = cabPart.partPolygonBottom.Count And cabPart1.partCutouts.Count = cabPart.partCutouts.Count)).ToList
                                            If cpartPoly.Count > 1 Then
                                                Dim foundIdent As Integer = -1
                                                ' The scan stops at the current part itself (outer
                                                ' Else) or right after the first match, so only
                                                ' parts earlier in the cabinet list, already handled
                                                ' in this run, are compared.
                                                For j = 0 To cpartPoly.Count - 1
                                                    If Not cpartPoly(j) Is cabPart And cabPart.partPolygonBottom.Count = cpartPoly(j).partPolygonBottom.Count And cabPart.partCutouts.Count = cpartPoly(j).partCutouts.Count Then
                                                        If foundIdent = -1 Then
                                                            foundIdent = j
                                                            ' A candidate matches only if each drilling and
                                                            ' groove of this part has one at the same X/Y, each
                                                            ' cutout has one with the same cutoutString, and
                                                            ' both parts have equally many drillings.
                                                            For Each checkDrill In cabPart.partDrillings
                                                                If (From cpartDrill In cpartPoly(j).partDrillings Where cpartDrill.drillPosX = checkDrill.drillPosX And cpartDrill.drillPosY = checkDrill.drillPosY).ToList.Count = 0 Then
                                                                    foundIdent = -1
                                                                    Exit For
                                                                End If
                                                            Next
                                                            For Each checkGroove In cabPart.partGrooves
                                                                If (From cpartGroove In cpartPoly(j).partGrooves Where cpartGroove.groovePosX = checkGroove.groovePosX And cpartGroove.groovePosY = checkGroove.groovePosY).ToList.Count = 0 Then
                                                                    foundIdent = -1
                                                                    Exit For
                                                                End If
                                                            Next
                                                            For Each checkCutout In cabPart.partCutouts
                                                                If (From cpartCutout In cpartPoly(j).partCutouts Where cpartCutout.cutoutString = checkCutout.cutoutString).ToList.Count = 0 Then
                                                                    foundIdent = -1
                                                                    Exit For
                                                                End If
                                                            Next
                                                            If Not cabPart.partDrillings.Count = cpartPoly(j).partDrillings.Count Then
                                                                foundIdent = -1
                                                                Continue For
                                                            End If
                                                        Else
                                                            Exit For
                                                        End If
                                                    Else
                                                        Exit For
                                                    End If
                                                Next
                                                ' A match whose field 32 is empty is not reused;
                                                ' otherwise fields 32 to 34 and 70 to 72 are copied
                                                ' and no program is written for this part.
                                                If foundIdent >= 0 Then
                                                    If Not cpartPoly(foundIdent).partListArray(32) = "" Then
                                                        If foundIdent >= 0 Then
                                                            cabPart.partListArray(32) = cpartPoly(foundIdent).partListArray(32)
                                                            cabPart.partListArray(33) = cpartPoly(foundIdent).partListArray(33)
                                                            cabPart.partListArray(34) = cpartPoly(foundIdent).partListArray(34)
                                                            cabPart.partListArray(70) = cpartPoly(foundIdent).partListArray(70)
                                                            cabPart.partListArray(71) = cpartPoly(foundIdent).partListArray(71)
                                                            cabPart.partListArray(72) = cpartPoly(foundIdent).partListArray(72)
                                                            doIt = False
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' A nameFachBoden part with iniFBInvido "1" is only
                                        ' written if a drilling lies off the two default rows: 44
                                        ' from each edge when partWidth is at least 185, else 20.
                                        ' Example: posYprop 0 and width 300 give rows 44 and 256,
                                        ' so a drilling at Y 150 sets doIt; no drillings means no
                                        ' output.
                                        If cabPart.partName = nameFachBoden And iniFBInvido = "1" Then
                                            doIt = False
                                            For Each cabDrill In cabPart.partDrillings
                                                If cabPart.partWidth >= 185 Then
                                                    If Not cabDrill.drillPosY = cabPart.posYprop + cabPart.partWidth - 44 And Not cabDrill.drillPosY = cabPart.posYprop + 44 Then
                                                        doIt = True
                                                    End If
                                                Else
                                                    If Not cabDrill.drillPosY = cabPart.posYprop + cabPart.partWidth - 20 And Not cabDrill.drillPosY = cabPart.posYprop + 20 Then
                                                        doIt = True
                                                    End If
                                                End If
                                            Next
                                        End If
                                        If doIt Then
                                            ' If this cabinet was last exported elsewhere and
                                            ' checkCNCPath is "1", the user may switch to that
                                            ' folder for the rest of the run, including CSV copies
                                            ' and the final message. Directory.Delete without the
                                            ' recursive flag only removes an empty folder; errors
                                            ' are ignored.
                                            If Not cabParameterList(i).cablastCNCPath = "" And Not cabParameterList(i).cablastCNCPath = cncPath And askForCNCPath Then
                                                If INI.Lesen("CNC", "checkCNCPath", iniTelteDex) = "1" Then
                                                    useOldPath = InputBox("Alten Pfad für Ausgabe benutzen? (j=1/n=0)", cabParameterList(i).cablastCNCPath, "1")
                                                    If useOldPath = "1" Then
                                                        cncPath = cabParameterList(i).cablastCNCPath
                                                        Try
                                                            Directory.Delete(cncPath)
                                                        Catch ex As Exception
                                                        End Try
                                                    Else
                                                        useOldPath = "0"
                                                    End If
                                                End If
                                                askForCNCPath = False
                                            End If
                                            ' The cabinet remembers the folder it was written to,
                                            ' which the prompt above compares on the next export.
                                            partDisplay.cncWriteTopBottom(cabPart, cncPath, topFound, changeVOBeforeFinalPoint, bottomFound)
                                            cabParameterList(i).cablastCNCPath = cncPath
                                        End If
                                        ' Counts every processed part, written or not.
                                        Button5.Text = Val(Button5.Text) + 1
                                        ' Only a written part clears the first-part flags, so a
                                        ' skipped duplicate does not use them up.
                                        If doIt Then
                                            topFound = False
                                            bottomFound = False
                                        End If
                                        model1.Entities(cabPart.idPartCAD).Selected = False
                                        model1.Entities.Regen()
                                        model1.Invalidate()
                                        model1.Refresh()

                                    End If
                                End If
                            End If
                        End If

                    Next


                End If

            Next

            ' With HHPDE CSVCopy set, HHPDEcsv.csv from the application folder is copied there
            ' under the output folder's last name. Example: cncPath C:\Out\Job1 gives Job1.csv. An
            ' existing target is deleted first and copy errors are ignored.
            If Not INI.Lesen("HHPDE", "CSVCopy", iniTelteDex) = "" Then
                Dim mySubStr() As String
                Dim mystr As String
                mystr = cncPath
                mySubStr = Split(mystr, "\")
                mystr = cncPath & "\" & mySubStr(mySubStr.Count - 1) & ".csv"
                Dim csvSource As String = Application.StartupPath & "\HHPDEcsv.csv"
                Dim csvDest As String
                csvDest = Replace(INI.Lesen("HHPDE", "CSVCopy", iniTelteDex) & "\" & mySubStr(mySubStr.Count - 1) & ".csv", "\\", "\")
                If File.Exists(csvDest) Then
                    Kill(csvDest)
                End If
                Try
                    File.Copy(csvSource, csvDest)
                Catch exp As Exception
                End Try
            End If
            ' In startBox mode with metric units, NailsPos.csv is copied next to the programs as
            ' TextBoxItem8-PAL.csv; File.Copy does not overwrite, so an existing file makes the
            ' copy fail silently.
            If startBox And Not iniIsInch = "INCH" Then
                Dim mySubStr() As String
                Dim mystr As String
                mystr = cncPath
                mySubStr = Split(mystr, "\")
                mystr = cncPath & "\" & TextBoxItem8.Text & "-PAL.csv"
                Dim csvSourcePal As String = Application.StartupPath & "\NailsPos.csv"
                Dim csvDestPal As String = cncPath & "\" & TextBoxItem8.Text & "-PAL.csv"
                Try
                    File.Copy(csvSourcePal, csvDestPal)
                Catch exp As Exception
                End Try
            End If

            ' The timing log is replaced on every export because of FileMode.Create.
            Dim rausFile As String = Application.StartupPath & "\TimerDrawCNC.log"
            Dim hFile As FileStream = New FileStream(rausFile, FileMode.Create, FileAccess.Write)
            Dim sw As StreamWriter = New StreamWriter(hFile, System.Text.Encoding.Default)
            sw.WriteLine(timeStr)
            sw.Close()
            hFile.Close()
            LabelX4.Visible = False
            ProgressBarX1.Visible = False
            ' Any batch file found now was written during this run; each is started without
            ' waiting for it to finish.
            If Dir(Replace(Application.StartupPath & "\convert.bat", "\\", "\")) <> "" Then
                Dim _Startinfo As New ProcessStartInfo
                _Startinfo.FileName = Replace(Application.StartupPath & "\convert.bat", "\\", "\")
                System.Diagnostics.Process.Start(_Startinfo)
            End If
            If Dir(Replace(Application.StartupPath & "\convertNest.bat", "\\", "\")) <> "" Then
                Dim _Startinfo As New ProcessStartInfo
                _Startinfo.FileName = Replace(Application.StartupPath & "\convertNest.bat", "\\", "\")
                System.Diagnostics.Process.Start(_Startinfo)
            End If
            Button5.Text = buttonSaveText
            fillPartlist()

            If isBrararioCUP2020 Then
                showMsgTelteDex(useLanguage.msgWettbewerbCNCExport, "", True)
            End If
            ' When the form is closing in startCorpora mode, screenshots, the folder prompt and
            ' the export bookkeeping are skipped.
            If formIsClosing = True And startCorpora Then

            Else
                ' Saves the session, a part CSV and two renders at four times the viewport size on
                ' white. One is as drawn; one, _1.jpg, is redrawn with fronts open and hidden.
                ' Afterwards the grey background, front flags and ComboBox2 text are restored and
                ' the cabinet redrawn.
                If startBox = True And UCase(INI.Lesen("CNC", "SaveScreens", iniTelteDex)) = "1" Then

                    Dim projectName As String = cncPath & "\project"
                    ' A project name of one character or less falls back to "project".
                    If TextBoxItem8.Text.Length > 1 Then
                        projectName = cncPath & "\" & TextBoxItem8.Text
                    End If
                    session.Save(projectName & ".tc3d")
                    writeCSV(projectName & ".csv")
                    model1.ActiveViewport.Background.TopColor = Color.White
                    model1.ActiveViewport.Background.BottomColor = Color.White
                    Using bmpFull = model1.RenderToBitmap(New Size(model1.Width * 4, model1.Height * 4))
                        bmpFull.Save(projectName & ".jpg", Drawing.Imaging.ImageFormat.Jpeg)
                    End Using

                    visibleFront = False
                    openFront = True
                    drawCabinetLocal(0)
                    Using bmpOpen = model1.RenderToBitmap(New Size(model1.Width * 4, model1.Height * 4))
                        bmpOpen.Save(projectName & "_1.jpg", Drawing.Imaging.ImageFormat.Jpeg)
                    End Using
                    model1.ActiveViewport.Background.TopColor = Color.LightGray
                    model1.ActiveViewport.Background.BottomColor = Color.DarkGray
                    visibleFront = True
                    openFront = False
                    ComboBox2.Text = combotext
                    drawCabinetLocal(0)
                Else
                    If startBox = True Then
                        ComboBox2.Text = combotext
                    End If
                End If

                ' Process.Start on a folder path opens it in the shell's file browser.
                If MessageBox.Show(New Form With {.TopMost = True}, partDisplay.ButtonX6.Text & msgExportIn & cncPath & vbNewLine & msgVerzeichnisAnzeigen, "", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Process.Start(cncPath)
                End If

                ' Stores the export count and the check string that the next export compares
                ' against the INI Export value plus createCheckStr().
                cabParameterList(0).cabPointsCNC = protectAPP.getNoOfExports()
                cabParameterList(0).cabPointsCheckChangeCNC = INI.Lesen("CNC", "Export", iniTelteDex) & createCheckStr()
            End If

        End If

    End Sub

End Class
