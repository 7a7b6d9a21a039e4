' Handles the part-detail form's viewport display mode, the CNC and CAD settings, and the
' single-part CNC export for the top and bottom faces. The settings handlers write each choice to
' the iniTelteDex file with INI_Schreiben and, where a module field exists, update that field too,
' so later exports see the change without rereading the file. Each export first runs the optional
' handleGoOnly gate and then branches on the "Export" value read from the ini file. For HOP or
' MPR, a save dialog hands the chosen name to the hops or mpr writer. For any other value, the
' current cabinet part is written to the startup folder, a prepared file is copied to the target
' name, and convert.bat and the configured ExportEXE are launched.
Imports System.IO

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    '***************************************************************************************************
    'Teil anzeige Allgemein
    '***************************************************************************************************

    '*************************
    'Print Preview
    '*************************
    Private Sub ButtonX1_Click(ByVal sender As Object, ByVal e As EventArgs)
        '***********************************************
        'PrintPreview
        '***********************************************
        Me.ViewportLayout1Detail.PrintPreview(New System.Drawing.Size(500, 300), False)
    End Sub
    '***************************
    'Visualisierung Wireframe/Shaded ändern
    '***************************
    Private Sub CheckBoxX1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX1.CheckedChanged
        '##############################################################################
        'Prüft die Ansicht des Teiles Wireframe / Shaded
        '##############################################################################
        If CheckBoxX1.Checked = True Then
            ' Checked means wireframe and unchecked means shaded, so the checkbox state alone
            ' decides the mode on every change.
            Me.ViewportLayout1Detail.ActiveViewport.DisplayMode = devDept.Eyeshot.displayType.Wireframe
        Else
            Me.ViewportLayout1Detail.ActiveViewport.DisplayMode = devDept.Eyeshot.displayType.Shaded
        End If
        ' The entities are regenerated for the new mode first, and Invalidate then makes the
        ' control repaint with the result.
        Me.ViewportLayout1Detail.Entities.Regen()
        Me.ViewportLayout1Detail.Invalidate()
    End Sub
    '*************************
    'Arbeitsverzeichnis CNC Teile/Dateien Export ändern
    '*************************
    Private Sub ButtonX6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX6.Click
        '###################################################################################################
        'wählen der tccnc datei für export
        'fester dateityp tccnc wird weitergeschrieben
        '###################################################################################################
        Dim ofd As New OpenFileDialog
        ofd.InitialDirectory = tccncPath
        ofd.Filter = "TCCNC (*.TCCNC)|*.TCCNC"

        If (ofd.ShowDialog = DialogResult.OK) Then
            ButtonX6.Tooltip = ofd.FileName
            ' Both strings are uppercased, so the prefix is removed whatever the case. For
            ' example, with tccncPath "C:\Cnc", picking "c:\cnc\Layout.tccnc" gives
            ' "LAYOUT.TCCNC". A file outside that folder keeps its full uppercased path.
            ButtonX6.Text = Replace(UCase(ofd.FileName), UCase(ofd.InitialDirectory & "\"), "")
            ' The short name is stored under "Export", which the export handlers below read to
            ' choose the HOP, MPR or other branch. The full path goes to the layout key.
            INI_Schreiben("CNC", "Export", ButtonX6.Text, iniTelteDex, True)
            INI_Schreiben("CNC", "Export_Layout", ButtonX6.Tooltip, iniTelteDex, True)
            'oberseite
            Me.CheckBoxItem1.Text = "Oben: " & ButtonX6.Text
            'unterseite
            INI_Schreiben("CNC", "Export_Layout_Bottom", ButtonX6.Tooltip, iniTelteDex, True)
            ' The same full path is stored for the top, bottom and horizontal layout keys, so one
            ' choice sets all three checkbox items.
            Me.CheckBoxItem2.Text = "Unten: " & ButtonX6.Text
            'Horizontal
            INI_Schreiben("CNC", "Export_Layout_HDrill", ButtonX6.Tooltip, iniTelteDex, True)
            Me.CheckBoxItem3.Text = "Horizontal: " & ButtonX6.Text
        End If
    End Sub
    ''' <summary>
    ''' Arbeitsverzeichnis CNC Teile/Dateien Export ändern
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonX10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX10.Click
        '***********************************************
        'Arbeitsverzeichnis der TCCNC Dateien ändern
        '***********************************************
        Dim ofd As New FolderBrowserDialog
        ofd.SelectedPath = tccncExportPath
        ofd.Description = "Verzeichnis wählen..."
        ' ShowDialog blocks until the dialog closes, so the keystrokes are queued before it. The
        ' dialog's message loop then processes them once it is open.
        SendKeys.Send("{TAB}{TAB}{RIGHT}") ' Set focus To TreeView

        If (ofd.ShowDialog = DialogResult.OK) Then
            TextBoxX18.Text = ofd.SelectedPath
            INI_Schreiben("CNC", "Export_Path", TextBoxX18.Text, iniTelteDex, True)
            ' The module field is updated along with the ini entry, so the next export uses the
            ' new folder in this session.
            tccncExportPath = TextBoxX18.Text
        End If
    End Sub
    'CAD Programm ändern
    ''' <summary>
    ''' CAD Programm ändern
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonX11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX11.Click
        '######################################################################################################
        'Ändern des CAD Export Programmes
        '######################################################################################################
        Dim ofd As New OpenFileDialog
        ' When an executable is already configured, the dialog opens in its folder. Otherwise the
        ' unset value is passed through unchanged.
        ofd.InitialDirectory = If(tc2DCAD_EXE <> "", Path.GetDirectoryName(tc2DCAD_EXE), tc2DCAD_EXE)
        ofd.Filter = "EXE (*.EXE)|*.EXE"
        If (ofd.ShowDialog = DialogResult.OK) Then
            TextBoxX22.Text = ofd.FileName
            INI_Schreiben("CAD", "2DEXE", TextBoxX22.Text, iniTelteDex, True)
            ' The module field is kept in step with the ini entry and the text box.
            tc2DCAD_EXE = TextBoxX22.Text
        End If
    End Sub
    ''' <summary>
    ''' Export 3D Teile CNC Files Top Layer
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem1.Click
        '####################################################################################################
        'Einzelteilexport
        '####################################################################################################
        If goOnly = True Or noCNC = True Then
            ' The gate is only consulted when goOnly or noCNC is set. A result of 0 shows the
            ' purchase message and ends the export before any file is touched.
            If handleGoOnly(factorCNCExport, "Export Single Part CNC : BrararioPOINTS :" & factorCNCExport) = 0 Then
                ShowMessageErwerben()
                Exit Sub
            End If
        End If

        '##########################################################################################
        'Abfrage TopDatei
        '##########################################################################################
        Dim FD As New SaveFileDialog

        ' HOP and MPR only prepare the dialog and then fall through to the common save step at the
        ' end. Every path of the other branch ends with Exit Sub, so it never reaches that step.
        If UCase(INI.Lesen("CNC", "Export", iniTelteDex)) = "HOP" Then
            If Not System.IO.Directory.Exists(hopPath) Then
                ' The folder is created so the dialog can open in it.
                MkDir(hopPath)
            End If
            FD.InitialDirectory = hopPath
            FD.Filter = "HOP Files (*.hop)|*.hop"
        ElseIf UCase(INI.Lesen("CNC", "Export", iniTelteDex)) = "MPR" Then

            If Not System.IO.Directory.Exists(mprPath) Then
                MkDir(mprPath)
            End If

            FD.InitialDirectory = mprPath
            FD.Filter = "MPR Files (*.mpr)|*.mpr"
        Else

            ' A leftover convert.bat is removed first, so the run near the end only finds a batch
            ' file that exists after this point. Replacing "\\" covers a startup path that already
            ' ends in a backslash: "C:\" & "\convert.bat" becomes "C:\convert.bat".
            If Dir(Replace(Application.StartupPath & "\convert.bat", "\\", "\"), vbNormal) <> "" Then
                Kill(Replace(Application.StartupPath & "\convert.bat", "\\", "\"))
            End If

            'Filenames zur Bearbeitung definieren!
            Dim CNCONE As String = INI.Lesen("CNC", "ExportFileName", iniTelteDex)

            Dim CABcurrent As Integer
            Dim partIndexCurrent As Integer
            Dim fileExportAt() As String
            Dim fileExportAtLast As String
            Dim fileNameOrginial As String
            Dim fileNameSecond As String

            ' A stale export file is removed before the new one is produced. A failed delete is
            ' ignored and the export continues.
            If System.IO.File.Exists(CNCONE) Then

                Try
                    'Datei löschen und erstellen
                    Kill(CNCONE)
                Catch ex As Exception

                End Try
            End If

            'Write Current Cabinet Part
            tcCNC.partCNCUse = partCNC
            ' partCabinetActive is zero-based, but the list entry 36 uses a one-based cabinet
            ' prefix. For example, cabinet 2 gives CABcurrent 3; "3_12" minus "3_" is 12, and
            ' minus 1 gives index 11. The part read is then cabParameterList(2).cabPartList(11).
            CABcurrent = partCNC.partCabinetActive + 1
            partIndexCurrent = Val(Replace(partCNC.partListArray(36), CABcurrent & "_", "")) - 1
            ' The shared tcCNC object receives partCNC just before this write of the cabinet part
            ' into the startup folder.
            cncWriteTopBottom(cabParameterList(CABcurrent - 1).cabPartList(partIndexCurrent), Application.StartupPath, True, True, True)


            ' If the export folder cannot be created, the export ends with a message.
            If Not System.IO.Directory.Exists(tccncExportPath) Then
                Try
                    MkDir(tccncExportPath)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
            End If


            ' Entry 32 holds the prepared file name, and its text after the last dot is taken as
            ' the extension. For example, "C:\out\side.tcn" gives "tcn", which also drives the
            ' dialog filter.
            fileExportAt = Split(partCNC.partListArray(32), ".")
            fileNameOrginial = (partCNC.partListArray(32))
            fileNameSecond = (partCNC.partListArray(33))
            If fileExportAt.Length > 0 Then
                fileExportAtLast = (fileExportAt.Last)
                'Dialog Vorbelegt übergeben
                FD.InitialDirectory = tccncExportPath
                FD.Filter = fileExportAtLast & " Files (*." & fileExportAtLast & ")|*." & fileExportAtLast

                ' If the configured export name already has that extension, it becomes the target
                ' without asking. Otherwise the user picks the target in the dialog.
                If CNCONE.EndsWith("." & fileExportAtLast) Then

                    Dim filenewSelect As String = CNCONE
                    If System.IO.File.Exists(filenewSelect) Then
                        'Datei löschen und erstellen
                        Try
                            ' The target is deleted before the File.Copy below, which does not
                            ' overwrite. If the delete fails, the export ends silently, with
                            ' nothing launched.
                            Kill(filenewSelect)
                        Catch ex As Exception
                            Exit Sub
                        End Try
                    End If

                    ' A name ending in "_2.ext" is cleared, so the top export copies nothing from
                    ' it. The bottom export uses such a file as its source instead.
                    If fileNameOrginial.EndsWith("_2." & fileExportAtLast) Then
                        fileNameOrginial = ""
                    End If

                    ' Both conditions are evaluated (And, not AndAlso), and a copy happens only
                    ' for a non-empty name that exists.
                    If System.IO.File.Exists((fileNameOrginial)) And fileNameOrginial <> "" Then
                        'Datei löschen und erstellen
                        File.Copy(fileNameOrginial, filenewSelect)
                        ' CNCONE moves to the new file only if the copy produced it, because
                        ' CNCONE is the argument passed to ExportEXE below.
                        If System.IO.File.Exists(filenewSelect) Then
                            CNCONE = filenewSelect
                        End If
                    End If
                Else

                    If FD.ShowDialog = DialogResult.OK Then

                        Dim filenewSelect = FD.FileName
                        If System.IO.File.Exists(filenewSelect) Then
                            'Datei löschen und erstellen
                            Try
                                Kill(filenewSelect)
                            Catch ex As Exception
                                Exit Sub
                            End Try
                        End If

                        If fileNameOrginial.EndsWith("_2." & fileExportAtLast) Then
                            fileNameOrginial = ""
                        End If

                        If System.IO.File.Exists((fileNameOrginial)) And fileNameOrginial <> "" Then
                            'Datei löschen und erstellen
                            File.Copy(fileNameOrginial, filenewSelect)
                            If System.IO.File.Exists(filenewSelect) Then
                                CNCONE = filenewSelect
                            End If
                        End If

                    Else
                        Exit Sub

                    End If

                End If

            End If

            '##########################################################################################
            'Execute Convert BAT FIle
            '##########################################################################################
            If Dir(Replace(Application.StartupPath & "\convert.bat", "\\", "\"), vbNormal) <> "" Then

                ' The batch file is started without waiting for it, so it runs alongside the
                ' program launched next.
                Dim PROC As New System.Diagnostics.ProcessStartInfo
                PROC.FileName = Replace(Application.StartupPath & "\convert.bat", "\\", "\")
                System.Diagnostics.Process.Start(PROC)
            End If


            Dim CNCEXE As String = INI.Lesen("CNC", "ExportEXE", iniTelteDex)
            ' The program is launched only when ExportEXE names an existing file. Otherwise the
            ' export ends having only written and copied files.
            If System.IO.File.Exists(CNCEXE) And CNCEXE <> "" Then
                Dim PROC As New System.Diagnostics.ProcessStartInfo
                PROC.FileName = CNCEXE
                ' The path is wrapped in quotes, so a name with spaces arrives as a single
                ' argument.
                PROC.Arguments = """" & CNCONE & """"
                System.Diagnostics.Process.Start(PROC)
                Exit Sub
            End If

            ' This ends the non-HOP/MPR branch, so it never reaches the common save dialog below.
            Exit Sub
            '##############################################################################################

        End If

        ' This step is reached only for the HOP and MPR settings. An existing file of the chosen
        ' name is deleted before the matching writer runs.
        If FD.ShowDialog = DialogResult.OK Then
            Dim filename = FD.FileName
            If System.IO.File.Exists(filename) Then
                System.IO.File.Delete(filename)
            End If

            ' The extension test ignores case; only names ending in ".hop" or
            ' ".mpr" reach a writer.
            If filename.EndsWith(".hop", StringComparison.OrdinalIgnoreCase) Then
                hops.writeTop(filename)
            ElseIf filename.EndsWith(".mpr", StringComparison.OrdinalIgnoreCase) Then
                mpr.writeTop(filename)
            End If

        End If

    End Sub
    'TCCNC Files Import
    Private Sub writeCNCAllInOne(ByVal fileNameTop As String, ByVal fileNameBottom As String)
        'CNC Top File Import 
        tcCNC.writeAllInOne(fileNameTop, fileNameBottom)
        Exit Sub
    End Sub
    'TCCNC Files Import
    Private Sub writeCNCTop(ByVal fileName As String)
        'CNC Top File Import 
        tcCNC.writeTop(fileName, "")
        ' The one-argument overloads pass an empty layout name to tcCNC, and the two-argument ones
        ' below forward the caller's layout.
        Exit Sub
    End Sub
    'TCCNC Files Import
    Private Sub writeCNCBottom(ByVal fileName As String)
        'CNC Bottom File Import
        tcCNC.writeBottom(fileName, "")
        Exit Sub
    End Sub
    'TCCNC Files Import
    Private Sub writeCNCHDrill(ByVal fileName As String)
        'CNC H File Import
        tcCNC.writeHDrill(fileName, "")
        Exit Sub
    End Sub
    'TCCNC Files Import
    Private Sub writeCNCTop(ByVal fileName As String, layoutName As String)
        'CNC Top File Import
        tcCNC.writeTop(fileName, layoutName)
        ' The forwarding is the same as in the overload without a layout, except that the given
        ' layout name reaches tcCNC.writeTop.
        Exit Sub
    End Sub
    'TCCNC Files Import
    Private Sub writeCNCBottom(ByVal fileName As String, layoutName As String)
        'CNC Bottom File Import
        tcCNC.writeBottom(fileName, layoutName)
        Exit Sub
    End Sub
    'TCCNC Files Import
    Private Sub writeCNCHDrill(ByVal fileName As String, layoutName As String)
        'CNC H File Import
        tcCNC.writeHDrill(fileName, layoutName)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Export 3D Teile CNC Files Bottom Layer
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem2.Click
        '####################################################################################################
        'Einzelteilexport
        '####################################################################################################
        If goOnly = True Or noCNC = True Then
            ' This is the same gate as the top export. A result of 0 stops the export before any
            ' file work.
            If handleGoOnly(factorCNCExport, "Export Single Part CNC : BrararioPOINTS :" & factorCNCExport) = 0 Then
                ShowMessageErwerben()
                Exit Sub
            End If
        End If

        Dim filenameBottomF As String
        '##########################################################################################
        'Abfrage BottomDatei
        '##########################################################################################
        Dim FD As New SaveFileDialog

        ' Unlike the top export, these two branches set only the filter and create no folder, so
        ' the dialog starts in its default location.
        If UCase(INI.Lesen("CNC", "Export", iniTelteDex)) = "HOP" Then
            FD.Filter = "HOP Files (*.hop)|*.hop"
        ElseIf UCase(INI.Lesen("CNC", "Export", iniTelteDex)) = "MPR" Then
            FD.Filter = "MPR Files (*.mpr)|*.mpr"
        Else

            ' A stale convert.bat is removed here too, so only a batch file present after the part
            ' write gets run.
            If Dir(Replace(Application.StartupPath & "\convert.bat", "\\", "\"), vbNormal) <> "" Then
                Kill(Replace(Application.StartupPath & "\convert.bat", "\\", "\"))
            End If

            'Filenames zur Bearbeitung definieren!
            Dim CNCONE As String = INI.Lesen("CNC", "ExportFileName", iniTelteDex)

            Dim CABcurrent As Integer
            Dim partIndexCurrent As Integer
            Dim fileExportAt() As String
            Dim fileExportAtLast As String
            Dim fileNameOrginial As String
            Dim fileNameSecond As String

            If System.IO.File.Exists(CNCONE) Then

                Try
                    'Datei löschen und erstellen
                    Kill(CNCONE)
                Catch ex As Exception

                End Try
            End If

            'Write Current Cabinet Part
            tcCNC.partCNCUse = partCNC
            CABcurrent = partCNC.partCabinetActive + 1
            ' The index math matches the top export: a one-based cabinet prefix is stripped from
            ' entry 36, and both indexes become zero-based.
            partIndexCurrent = Val(Replace(partCNC.partListArray(36), CABcurrent & "_", "")) - 1
            cncWriteTopBottom(cabParameterList(CABcurrent - 1).cabPartList(partIndexCurrent), Application.StartupPath, True, True, True)


            If Not System.IO.Directory.Exists(tccncExportPath) Then
                Try
                    MkDir(tccncExportPath)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
            End If


            ' Entry 32 supplies the extension, and entry 33 is the default bottom source.
            fileExportAt = Split(partCNC.partListArray(32), ".")
            fileNameOrginial = (partCNC.partListArray(32))
            fileNameSecond = (partCNC.partListArray(33))
            If fileExportAt.Length > 0 Then
                fileExportAtLast = (fileExportAt.Last)
                'Dialog Vorbelegt übergeben
                FD.InitialDirectory = tccncExportPath
                FD.Filter = fileExportAtLast & " Files (*." & fileExportAtLast & ")|*." & fileExportAtLast

                If CNCONE.EndsWith("." & fileExportAtLast) Then

                    Dim filenewSelect As String = CNCONE
                    If System.IO.File.Exists(filenewSelect) Then
                        'Datei löschen und erstellen
                        Try
                            Kill(filenewSelect)
                        Catch ex As Exception
                            Exit Sub
                        End Try
                    End If

                    ' A "_2" file in entry 32 replaces entry 33 as the source. For example, with
                    ' "panel_2.tcn" in entry 32, that file is copied instead of entry 33.
                    If fileNameOrginial.EndsWith("_2." & fileExportAtLast) Then
                        fileNameSecond = fileNameOrginial
                    End If

                    ' Only a non-empty, existing source is copied. Without one, CNCONE keeps the
                    ' configured name.
                    If System.IO.File.Exists((fileNameSecond)) And fileNameSecond <> "" Then
                        'Datei löschen und erstellen
                        File.Copy(fileNameSecond, filenewSelect)
                        If System.IO.File.Exists(filenewSelect) Then
                            CNCONE = filenewSelect
                        End If
                    End If
                Else

                    ' The dialog is shown only when the configured name lacks the extension.
                    ' Cancelling ends the export without launching anything.
                    If FD.ShowDialog = DialogResult.OK Then

                        Dim filenewSelect = FD.FileName
                        If System.IO.File.Exists(filenewSelect) Then
                            'Datei löschen und erstellen
                            Try
                                Kill(filenewSelect)
                            Catch ex As Exception
                                Exit Sub
                            End Try
                        End If

                        If fileNameOrginial.EndsWith("_2." & fileExportAtLast) Then
                            fileNameSecond = fileNameOrginial
                        End If

                        If System.IO.File.Exists((fileNameSecond)) And fileNameSecond <> "" Then
                            'Datei löschen und erstellen
                            File.Copy(fileNameSecond, filenewSelect)
                            If System.IO.File.Exists(filenewSelect) Then
                                CNCONE = filenewSelect
                            End If
                        End If

                    Else
                        Exit Sub

                    End If

                End If

            End If

            '##########################################################################################
            'Execute Convert BAT FIle
            '##########################################################################################
            If Dir(Replace(Application.StartupPath & "\convert.bat", "\\", "\"), vbNormal) <> "" Then

                Dim PROC As New System.Diagnostics.ProcessStartInfo
                PROC.FileName = Replace(Application.StartupPath & "\convert.bat", "\\", "\")
                System.Diagnostics.Process.Start(PROC)
            End If


            Dim CNCEXE As String = INI.Lesen("CNC", "ExportEXE", iniTelteDex)
            ' The bottom file is handed over in the same way as the top file: CNCONE, quoted, goes
            ' to the configured program.
            If System.IO.File.Exists(CNCEXE) And CNCEXE <> "" Then
                Dim PROC As New System.Diagnostics.ProcessStartInfo
                PROC.FileName = CNCEXE
                PROC.Arguments = """" & CNCONE & """"
                System.Diagnostics.Process.Start(PROC)
                Exit Sub
            End If

            Exit Sub
            '##############################################################################################

        End If

        ' The bottom file name is kept in a variable declared at the start of the method and is
        ' used only by this HOP/MPR step.
        If FD.ShowDialog = DialogResult.OK Then
            filenameBottomF = FD.FileName
            If System.IO.File.Exists(filenameBottomF) Then
                System.IO.File.Delete(filenameBottomF)
            End If

            ' The extension test ignores case, and a name with neither extension is deleted but
            ' never written.
            If filenameBottomF.EndsWith(".hop", StringComparison.OrdinalIgnoreCase) Then
                hops.writeBottom(filenameBottomF)
            ElseIf filenameBottomF.EndsWith(".mpr", StringComparison.OrdinalIgnoreCase) Then
                mpr.writeBottom(filenameBottomF)
            End If

        End If

    End Sub  'BottomTop

End Class
