' Writes a part's CNC export files: a top file, a bottom file and horizontal-drill files. Each
' writer picks a layout file, loads it with ParaLesen, picks an output path, opens the shared fs
' and w streams and calls writeCNCFile with a side code. It then reads a work counter (workCTop,
' workCBottom or workCHDrill) that it had reset to zero, and deletes the file when the counter is
' still zero. Module-level state links the calls: writeBottom reads hDrillfound, workCTop and
' outPathTop left by writeTop, so writeTop must run first, as writeAllInOne does. writeBottom may
' also move files into a Nest folder, append batch lines, and strip $CNCFILE2$ markers from its
' output.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Partial Module tcCNC
    ''' <summary>
    ''' Reset to 0 at the start of each writeTop, writeBottom and writeHDrill call.
    ''' </summary>
    Private rowC As Integer
    Private tlfC As Integer

    Private delete3dc As String

    Private XMirror As String
    Private addStr3dc As String
    Private LWork As String
    Private RWork As String
    Private LWork1 As String
    Private RWork1 As String
    Private LWork2 As String
    Private RWork2 As String
    Private xDistLaser As String
    Private TDiameter As String
    Private repetitionHoleOff As String

    Private sawThickness As String
    Private sawThicknessU As String

    Private routerGrooveThickness As String

    ''' <summary>
    ''' Set True by writeBottom just before it calls writeCNCFile(1).
    ''' </summary>
    Private cncBottom As Boolean = False
    Private panelLength As Double
    Private panelWidth As Double

    Private panelOffsetEdgeLeft As Double
    Private panelOffsetEdgeFront As Double

    ''' <summary>
    ''' Reset by writeHDrill, once per call and once per part when hDrillSeparated is 1; a zero
    ''' after writeCNCFile deletes the horizontal-drill file.
    ''' </summary>
    Dim workCHDrill As Integer
    Dim workCAngular As Integer
    Dim workCMitreLast As Integer
    Dim workSideAngular As Integer


    Private writeEmptyStringOff As String = "0"
    ''' <summary>
    ''' LenEndOfParaStr must stay equal to the length of this marker, which is 2 for "&lt;/".
    ''' </summary>
    Private EndOfParaStr As String = "</"
    Private LenEndOfParaStr As Integer = 2
    Private changeDirection As Integer = 0

    Private logFileCNC As String = ""
    Private ODBCStr As String = ""
    Private cncNextNumber As Double = -1

    Private cncHorizontalOnly As Boolean = False
    Private cncAngularSawOnly As Boolean = False
    Private cncHDrillClamexOnly As Boolean = False
    Private cncRotate180Always As Integer = 0

    Private startBottomRight As Integer = 0
    Private startOnSide As Integer = 0
    Private startOnSideLY As Integer = 0

    Private wzgKorr(2) As String
    Private batLine(10) As String
    Private useHOPSDLL As Integer = 0
    Private header2 As Integer = 0

    Private hDrillFirst As Integer = 0
    Private drillSortByDiameter As Integer = 0
    Private hDrillSeparated As Integer = 0

    Private hDrillEdgeID As Integer = 0
    Private useASaw As Integer = 0
    Private useEvoAlt As Integer = 0

    ''' <summary>
    ''' writeTop clears all three format flags, while writeBottom and writeHDrill clear only the
    ''' Bottom and InThisFile flags.
    ''' </summary>
    Private isFormatted As Boolean = False
    Private isFormattedBottom As Boolean = False
    Private isFormattedInThisFile As Boolean = False

    Private formatPart As Boolean = False
    Private formatAlone As Boolean = False

    Private premillEdge As Boolean = False
    Private premillEdgeMM As Double = 0
    Private CNC2NoEdgesWithPremillEdgeMM As Boolean = False

    Private mitreFirst As Integer = 0
    Private mitrePositiv As Integer = 0
    Private formatLast As Integer = 0
    Private cutoutLast As Integer = 0
    Private usePBNoEdge As Double = -1

    Private listLayout As New List(Of String)
    Private drillTopSet As Boolean = False
    Private drillLeftSet As Boolean = False
    Private drillRightSet As Boolean = False
    Private drillFrontSet As Boolean = False
    Private drillBackSet As Boolean = False
    Private drillBottomSet As Boolean = False

    Private hDrillfound As Boolean = False

    Private lastHDrillDia As Double = -1
    Private lastDrillFace As Double = -1
    Private lastVDrillDia As Double = -1

    Private partWasRotated As Boolean = False
    Private partIsFront As Integer = 0

    Private CAMIDcnc As Integer = 0

    Private INIFormat As String
    Private INIFormatShapesOnly As String
    Private INIExportOnlyWithHoles As String
    Private useINICNC2NoEdges As String
    Private INIFormatAllFirst As String
    Private INIHDrillInTop As String
    Private INIHDrillInBottom As String
    Private INIFormat3Sides As String
    Private INIOffsetFormatCutouts As String
    Private INIGrooveType As String
    Private INIOffsetGroove As String
    Private INITriggerDistGroove As String
    Private INITriggerDistRebate As String
    Private INIOffsetForDiameterSaw As String
    Private INIExportLayout As String
    Private INIExportLayoutBottom As String
    Private INIExportLayoutHDrill As String
    Private INIExportLayoutASaw As String
    Private INIExportLayoutBottomHDrill As String
    Private INISortMaterial As String
    Private ININoSubDirectories As String
    Private ININextNumber As String
    Private INIFormatCutoutsOnly As String
    Private INIRouterToolNo As String
    Private INIGrooveToolSaw As String
    Private INIGrooveToolMill As String
    Private INIGrooveToolMillPocket As String
    Private INIGrooveAddWidth As String

    Private INIGrooveTypeRouter As String
    Private INIGrooveTypePocket As String
    Private INIRebateFirst As String
    Private INISawBeforeDrill As String

    ''' <summary>
    ''' Used for every stream in this file, including the batch file and the read-back of the bottom
    ''' file, so reading and writing use the same encoding.
    ''' </summary>
    Public useEncoding As Encoding = Encoding.Default

    Private varsName(100) As String
    Private varsWert(100) As String
    Private holeParaCheck As String = ""
    Private writeBereichInFile As Boolean = False

    ''' <summary>
    ''' writeBottom runs only when writeTop left workCTop at 0. With non-empty names, both writers
    ''' skip the save dialog.
    ''' </summary>
    Public Sub writeAllInOne(fileNameTop As String, fileNameBottom As String)
        writeTop(fileNameTop, "")
        If workCTop = 0 Then
            writeBottom(fileNameBottom, "")
        End If
    End Sub

    Public Sub writeTop(Optional fileName As String = "", Optional layoutNameTop As String = "")
        ' Per-file counters and flags are cleared first. hDrillfound is cleared here but not in
        ' writeBottom, which reads it to choose the bottom layout.
        rowC = 0
        workCTop = 0
        workCMitreLast = 0
        CAMIDcnc = 0
        isFormatted = False
        isFormattedBottom = False
        isFormattedInThisFile = False
        hDrillfound = False
        ' Layout priority: layoutNameTop when that file exists, else INIExportLayout, else the
        ' Export_layout value from the CNC section. If all of these are empty, nothing is written.
        inDat = INIExportLayout
        If File.Exists(layoutNameTop) And layoutNameTop <> "" Then
            inDat = layoutNameTop
        End If
        If inDat = "" Then
            inDat = INI.Lesen("CNC", "Export_layout", globalVars.iniTelteDex)
            If inDat = "" Then
                Exit Sub
            End If
        End If
        ' The chosen layout is loaded with ParaLesen before the output path is chosen and before
        ' any stream is opened.
        ParaLesen(inDat)
        Dim outFile As String
        Dim saveDialog As New SaveFileDialog()
        ' If the export folder is missing and cannot be created, the method returns without
        ' writing anything.
        If Not Directory.Exists(My.Forms.partDisplay.tccncExportPath) Then
            Try
                MkDir(My.Forms.partDisplay.tccncExportPath)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        ' An empty fileName opens a save dialog, and cancelling it ends the export. Otherwise
        ' findFileNameExists turns the requested name into the output path.
        If fileName = "" Then
            saveDialog.InitialDirectory = My.Forms.partDisplay.tccncExportPath
            saveDialog.Filter = ext3dc & " Files (*." & ext3dc & ")|*." & ext3dc
            If saveDialog.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            outFile = saveDialog.FileName
        Else
            outFile = findFileNameExists(fileName, ext3dc)
        End If
        ' Two passes. The first writes to a name with "1" before the extension, so "C:\out\A.ext"
        ' becomes "C:\out\A1.ext" when ext3dc is "ext". It runs with formatAlone True and records
        ' that path in outPathFormat. The second pass writes the original name with formatPart and
        ' formatAlone both False.
        If INIFormatAllFirst = "1" Then
            formatAlone = True
            Dim origFile As String = outFile
            outFile = Replace(outFile, "." & ext3dc, "1." & ext3dc)
            My.Forms.partDisplay.outPathFormat = outFile
            For i As Integer = 0 To 1
                fs = New FileStream(outFile, FileMode.Create, FileAccess.Write)
                w = New StreamWriter(fs, useEncoding)
                cncAngularSawOnly = False
                tcnC = 0
                contourC = 0
                TLFWorks = ""
                workSide = 0
                ' workCTop is zeroed before each pass, so the checks below see only the second
                ' pass's count.
                workCTop = 0
                writeCNCFile(0)
                ' w and fs are shared module streams, so they must be closed before the next pass
                ' reopens them or before the file can be deleted.
                w.Close()
                fs.Close()
                outFile = origFile
                formatPart = False
                formatAlone = False
            Next
        Else
            fs = New FileStream(outFile, FileMode.Create, FileAccess.Write)
            w = New StreamWriter(fs, useEncoding)
            cncAngularSawOnly = False
            tcnC = 0
            contourC = 0
            TLFWorks = ""
            workSide = 0
            writeCNCFile(0)
            w.Close()
            fs.Close()
        End If
        ' outPathTop is set before the keep-or-delete checks and is cleared again if the file is
        ' deleted.
        My.Forms.partDisplay.outPathTop = outFile
        ' KeepCNCTop is a semicolon-separated list of part names. Wrapping both sides in ";"
        ' matches whole names only: with "A;B", part "A" matches but part "AB" does not.
        If (";" & INI.Lesen("CNC", "KeepCNCTop", globalVars.iniTelteDex) & ";").Contains(";" & partCNCUse.partName & ";") Then
            workCTop = 1
        End If
        ' Under startPelraTo, parts with a left or right angle keep their top file even without
        ' counted work.
        If globalVars.startPelraTo AndAlso (partCNCUse.angleLeftprop <> 0 Or partCNCUse.angleRightprop <> 0) Then
            workCTop = 1
        End If
        ' A top file with no work is deleted when formatPart is False or INIExportOnlyWithHoles is
        ' "TRUE" in any letter case. After the two-pass branch formatPart is always False here, so
        ' such a file is always deleted.
        If workCTop = 0 And (Not formatPart Or UCase(INIExportOnlyWithHoles) = "TRUE") Then
            Kill(outFile)
            My.Forms.partDisplay.outPathTop = ""
            workCMitreLast = 0
            Exit Sub
        End If
        ' A file with no work is also deleted when formatPart is True and TLFDXF is "1". Otherwise
        ' a zero-work file is kept only while formatPart is True.
        If workCTop = 0 And formatPart And INI.Lesen("CNC", "TLFDXF", globalVars.iniTelteDex) = "1" Then
            Kill(outFile)
            My.Forms.partDisplay.outPathTop = ""
            workCMitreLast = 0
            Exit Sub
        End If
        If workCTop = 0 Then
            workCMitreLast = 0
        End If
    End Sub

    Public Sub writeBottom(Optional fileName As String = "", Optional layoutNameBottom As String = "")
        ' Only the bottom-side state is reset, so writeTop's workCTop, hDrillfound and outPathTop
        ' survive for the checks below.
        rowC = 0
        workCBottom = 0
        CAMIDcnc = 0
        isFormattedBottom = False
        isFormattedInThisFile = False
        ' Layout priority: INIExportLayoutBottom, then layoutNameBottom when it exists.
        ' INIExportLayoutBottomHDrill overrides both when writeTop found horizontal drills and
        ' that file exists. INIExportLayout is the fallback when the result is still empty.
        inDat = INIExportLayoutBottom
        If File.Exists(layoutNameBottom) And layoutNameBottom <> "" Then
            inDat = layoutNameBottom
        End If
        If hDrillfound And File.Exists(INIExportLayoutBottomHDrill) Then
            inDat = INIExportLayoutBottomHDrill
        End If
        If inDat = "" Then
            inDat = INIExportLayout
        End If
        ParaLesen(inDat)
        Dim outFile As String
        Dim saveDialog As New SaveFileDialog()
        Dim pathParts() As String
        Dim nestDir As String, nestFile As String
        If Not Directory.Exists(My.Forms.partDisplay.tccncExportPath) Then
            Try
                MkDir(My.Forms.partDisplay.tccncExportPath)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        If fileName = "" Then
            saveDialog.InitialDirectory = My.Forms.partDisplay.tccncExportPath
            saveDialog.Filter = ext3dc & " Files (*." & ext3dc & ")|*." & ext3dc
            If saveDialog.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            outFile = saveDialog.FileName
        Else
            outFile = findFileNameExists(fileName, ext3dc)
        End If
        ' Unlike writeTop, the bottom pass always writes a single file, using side code 1 and
        ' workSide 1.
        fs = New FileStream(outFile, FileMode.Create, FileAccess.Write)
        w = New StreamWriter(fs, useEncoding)
        cncAngularSawOnly = False
        cncBottom = True
        tcnC = 0
        contourC = 0
        TLFWorks = ""
        workSide = 1
        writeCNCFile(1)
        w.Close()
        fs.Close()
        ' nestDir comes from the requested fileName, or from outFile when the name was picked in
        ' the dialog. "D:\cnc\oak\part.ext" gives "D:\cnc\oak\Nest".
        pathParts = Split(If(fileName <> "", fileName, outFile), "\")
        ' The Nest folder is built from the requested fileName, not from the findFileNameExists
        ' result, so both paths share a folder but may differ in file name.
        nestDir = pathParts(0)
        nestFile = ""
        For s As Integer = 1 To pathParts.Length - 2
            nestDir = nestDir & "\" & pathParts(s)
        Next
        nestDir &= "\Nest"
        My.Forms.partDisplay.outPathBottom = outFile
        ' A name starting with CNCVARSUNTEN in any letter case is never deleted or moved.
        ' Otherwise, when there is no bottom work, the bottom file is deleted and, with material
        ' sorting on and subdirectories allowed, the top file is moved into Nest.
        If Not (workCBottom = 0 And pathParts.Last().ToUpper().StartsWith("CNCVARSUNTEN")) Then
            If workCBottom = 0 And Not pathParts.Last().ToUpper().StartsWith("CNCVARSUNTEN") Then
                Kill(outFile)
                My.Forms.partDisplay.outPathBottom = ""
                If INISortMaterial = "True" And ININoSubDirectories <> "True" And File.Exists(My.Forms.partDisplay.outPathTop) And My.Forms.partDisplay.outPathTop <> "" Then
                    Dim topParts() As String = Split(My.Forms.partDisplay.outPathTop, "\")
                    ' An existing copy in Nest is removed first because File.Copy without the
                    ' overwrite argument throws when the target exists. Copy and Kill together act
                    ' as a move.
                    If File.Exists(nestDir & "\" & topParts.Last()) Then
                        Kill(nestDir & "\" & topParts.Last())
                    End If
                    File.Copy(My.Forms.partDisplay.outPathTop, nestDir & "\" & topParts.Last())
                    Kill(My.Forms.partDisplay.outPathTop)
                    My.Forms.partDisplay.outPathTop = nestDir & "\" & topParts.Last()
                    nestFile = My.Forms.partDisplay.outPathTop
                End If
            ElseIf Not pathParts.Last().ToUpper().StartsWith("CNCVARSUNTEN") Then
                If workCTop = 0 And formatPart And File.Exists(My.Forms.partDisplay.outPathTop) Then
                    Kill(My.Forms.partDisplay.outPathTop)
                    My.Forms.partDisplay.outPathTop = ""
                    If INISortMaterial = "True" And ININoSubDirectories <> "True" And File.Exists(My.Forms.partDisplay.outPathBottom) And My.Forms.partDisplay.outPathBottom <> "" Then
                        Dim bottomParts() As String = Split(My.Forms.partDisplay.outPathBottom, "\")
                        If File.Exists(nestDir & "\" & bottomParts.Last()) Then
                            Kill(nestDir & "\" & bottomParts.Last())
                        End If
                        File.Copy(My.Forms.partDisplay.outPathBottom, nestDir & "\" & bottomParts.Last())
                        Kill(My.Forms.partDisplay.outPathBottom)
                        My.Forms.partDisplay.outPathBottom = nestDir & "\" & bottomParts.Last()
                        nestFile = My.Forms.partDisplay.outPathBottom
                    End If
                ElseIf INISortMaterial = "True" And ININoSubDirectories <> "True" And File.Exists(My.Forms.partDisplay.outPathTop) And My.Forms.partDisplay.outPathTop <> "" Then
                    Dim topParts() As String = Split(My.Forms.partDisplay.outPathTop, "\")
                    If File.Exists(nestDir & "\" & topParts.Last()) Then
                        Kill(nestDir & "\" & topParts.Last())
                    End If
                    File.Copy(My.Forms.partDisplay.outPathTop, nestDir & "\" & topParts.Last())
                    Kill(My.Forms.partDisplay.outPathTop)
                    My.Forms.partDisplay.outPathTop = nestDir & "\" & topParts.Last()
                    nestFile = My.Forms.partDisplay.outPathTop
                End If
                ' Marks the part as having only a bottom program when the top pass counted no
                ' work.
                If workCTop = 0 Then
                    partCNCUse.partHasOnlyBottomCNC = True
                End If
            End If
        End If
        ' Runs whether or not the bottom file was deleted above, and passes the path with type "2"
        ' and the bottom work count.
        writeCNCFILE2(outFile, "2", workCBottom)
        ' Batch lines are written only after a file was moved to Nest. Each non-empty template
        ' from index 0 to 9 is appended to convertNest.bat in the startup folder. $cncName$
        ' becomes the full path and $cncNameoe$ becomes the path without ".ext", e.g.
        ' "D:\cnc\Nest\A.ext" becomes "D:\cnc\Nest\A".
        If batLine(0) <> "" And File.Exists(nestFile) And nestFile <> "" Then
            Dim batPath As String = Replace(Application.StartupPath & "\convertNest.bat", "\\", "\")
            cncName = nestFile
            Dim batText As String
            ' Append mode makes lines accumulate across parts instead of replacing the batch file.
            Dim batStream As New FileStream(batPath, FileMode.Append, FileAccess.Write)
            Dim batWriter As New StreamWriter(batStream, useEncoding)
            batText = Replace(batLine(0), "$cncName$", cncName)
            batText = Replace(batText, "$cncNameoe$", Replace(nestFile, "." & ext3dc, ""))
            batWriter.WriteLine(batText)
            For i As Integer = 1 To 9
                If batLine(i) <> "" Then
                    batText = Replace(batLine(i), "$cncName$", cncName)
                    batText = Replace(batText, "$cncNameoe$", Replace(nestFile, "." & ext3dc, ""))
                    batWriter.WriteLine(batText)
                End If
            Next
            batWriter.Close()
            batStream.Close()
        End If
        ' Runs after any moves, so it uses the final top and bottom paths, skipping any that were
        ' deleted.
        If useHOPSDLL > 0 Then
            If File.Exists(My.Forms.partDisplay.outPathTop) Then
                HOPMitDLLErzeugen(My.Forms.partDisplay.outPathTop)
            End If
            If File.Exists(My.Forms.partDisplay.outPathBottom) Then
                HOPMitDLLErzeugen(My.Forms.partDisplay.outPathBottom)
            End If
        End If
        ' Post-pass on the bottom file only: every line is trimmed and all $CNCFILE2$ markers are
        ' removed through a temporary file named outFile & "__", which is then copied back.
        If File.Exists(outFile) Then
            ' The temporary file is opened in Append mode, so a leftover one must be deleted first
            ' or old lines would be kept.
            If File.Exists(outFile & "__") Then
                Kill(outFile & "__")
            End If
            Dim tempStream As New FileStream(outFile & "__", FileMode.Append, FileAccess.Write)
            Dim reader As StreamReader
            Dim line As String
            Dim writer As StreamWriter
            Try
                reader = New StreamReader(outFile, useEncoding)
            Catch ex As Exception
                ' The error is shown only outside startPelraToCustomer. The export then stops with
                ' outFile unchanged.
                If Not globalVars.startPelraToCustomer Then
                    MessageBox.Show(New Form() With {.TopMost = True}, ex.Message)
                End If
                Exit Sub
            End Try
            writer = New StreamWriter(tempStream, useEncoding)
            While Not reader.EndOfStream
                line = Trim(reader.ReadLine())
                line = Replace(line, "$CNCFILE2$", "")
                writer.WriteLine(line)
            End While
            writer.Close()
            tempStream.Close()
            reader.Dispose()
            reader = Nothing
            ' The original is deleted before FileCopy writes the cleaned text back under the same
            ' name, and then the temporary file is removed.
            If File.Exists(outFile & "__") Then
                If File.Exists(outFile) Then
                    Kill(outFile)
                End If
                FileCopy(outFile & "__", outFile)
                Kill(outFile & "__")
            End If
        End If
    End Sub

    Public Sub writeHDrill(Optional fileName As String = "", Optional layoutNameHDrill As String = "")
        rowC = 0
        workCHDrill = 0
        CAMIDcnc = 0
        isFormattedBottom = False
        isFormattedInThisFile = False
        Dim outFile As String
        ' The target folder is fileName without its last segment, plus "\Horizontal" when
        ' HDrillInOwnFile is "True": "D:\cnc\A.ext" gives "D:\cnc\Horizontal".
        Dim pathParts() As String = Split(fileName, "\")
        Dim targetDir As String = pathParts(0)
        Dim saveDialog As SaveFileDialog
        For i As Integer = 1 To pathParts.Length - 2
            targetDir = targetDir & "\" & pathParts(i)
        Next
        If INI.Lesen("CNC", "HDrillInOwnFile", globalVars.iniTelteDex) = "True" Then
            targetDir &= "\Horizontal"
        End If
        ' Layout priority: INIExportLayoutHDrill, then layoutNameHDrill when it exists, then
        ' INIExportLayout if still empty.
        inDat = INIExportLayoutHDrill
        If File.Exists(layoutNameHDrill) And layoutNameHDrill <> "" Then
            inDat = layoutNameHDrill
        End If
        If inDat = "" Then
            inDat = INIExportLayout
        End If
        ParaLesen(inDat)
        ' Set after ParaLesen and only when the INI value is not "True". When that INI value is
        ' "True", INIHDrillInOwnFile keeps whatever value it already held.
        If INI.Lesen("CNC", "HDrillInOwnFile", globalVars.iniTelteDex) <> "True" Then
            INIHDrillInOwnFile = "True"
        End If
        saveDialog = New SaveFileDialog()
        If Not Directory.Exists(My.Forms.partDisplay.tccncExportPath) Then
            Try
                MkDir(My.Forms.partDisplay.tccncExportPath)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        ' The target folder is created only for a given file name, and a failure ends the export.
        If fileName <> "" AndAlso Not Directory.Exists(targetDir) Then
            Try
                MkDir(targetDir)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        If fileName = "" Then
            saveDialog.InitialDirectory = My.Forms.partDisplay.tccncExportPath
            saveDialog.Filter = ext3dc & " Files (*." & ext3dc & ")|*." & ext3dc
            If saveDialog.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            outFile = saveDialog.FileName
        Else
            ' The final name joins targetDir with the last segment of the requested name, so the
            ' file lands in the Horizontal folder when that option is on.
            outFile = findFileNameExists(targetDir & "\" & pathParts.Last(), ext3dc)
        End If
        ' Writes four files with suffixes _1 to _4 and side codes 3 to 6, so "A.ext" part 2
        ' becomes "A_2.ext" with writeCNCFile(4). Each empty part is deleted and reported with an
        ' empty path. outPathHDrill ends as the last kept part, or "" if part 4 was empty.
        If hDrillSeparated = 1 Then
            For partNo As Integer = 1 To 4
                Dim partFile As String = Replace(outFile, "." & ext3dc, "_" & partNo.ToString() & "." & ext3dc)
                fs = New FileStream(partFile, FileMode.Create, FileAccess.Write)
                w = New StreamWriter(fs, useEncoding)
                cncAngularSawOnly = False
                cncHorizontalOnly = True
                tcnC = 0
                contourC = 0
                TLFWorks = ""
                workSide = 2
                workCHDrill = 0
                writeCNCFile(partNo + 2)
                w.Close()
                fs.Close()
                My.Forms.partDisplay.outPathHDrill = partFile
                If workCHDrill = 0 Then
                    Kill(partFile)
                    My.Forms.partDisplay.outPathHDrill = ""
                    writeCNCFILE2("", "3", workCHDrill)
                Else
                    writeCNCFILE2(partFile, "3", workCHDrill)
                End If
            Next
            ' In separated mode the single-file path below never runs.
            Exit Sub
        End If
        ' Single-file mode uses side code 2. An empty result is deleted and reported to
        ' writeCNCFILE2 with an empty path, just as in separated mode.
        fs = New FileStream(outFile, FileMode.Create, FileAccess.Write)
        w = New StreamWriter(fs, useEncoding)
        cncAngularSawOnly = False
        cncHorizontalOnly = True
        tcnC = 0
        contourC = 0
        TLFWorks = ""
        workSide = 2
        writeCNCFile(2)
        w.Close()
        fs.Close()
        My.Forms.partDisplay.outPathHDrill = outFile
        If workCHDrill = 0 Then
            Kill(outFile)
            My.Forms.partDisplay.outPathHDrill = ""
            writeCNCFILE2("", "3", workCHDrill)
            Exit Sub
        End If
        writeCNCFILE2(outFile, "3", workCHDrill)
    End Sub

End Module
