' Writes a plain-text dump of every cabinet's parts, drillings, grooves and outline vertices, and
' uses that dump as a regression check. writeCheckFile writes the reference .tcLOG on a model's
' first save and a .tcCheck on later runs. checkFiles reloads each registered model, rebuilds the
' dump and compares it line by line with the stored reference. The registry checkFiles.tc3d in the
' startup folder's checkFiles subfolder links the two: writeCheckFile appends a model's file name
' when asked to copy its hardware and material files, and checkFiles reads those names back,
' temporarily pointing the shared hardware and material globals at the copies. The two
' addConnectionAreaTwoParts overloads build a connection area on the active cabinet from the
' second part's box and both parts' thickness and rotation, then align it with
' cabDrawing.rotateConnectionAreaToWall.
Imports System.Data.OleDb
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Serialization
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Math
Imports System.Diagnostics

Partial Public Module changeVarsUI
    ''' <summary>
    ''' The dump goes to the .tcLOG name while no such file exists, so the first run becomes the
    ''' reference; once a .tcLOG exists the same dump goes to .tcCheck, and the reference is never
    ''' overwritten. With copyMat other than 0, the loaded hardware and material files are copied
    ''' beside the model and its file name is added to the checkFiles registry; checkFiles passes 0,
    ''' so a verification run registers nothing.
    ''' </summary>
    Public Sub writeCheckFile(ByVal save3DPath As String, copyMat As Integer)
        ' Sibling file names come from swapping the extension, e.g. "model.tc3D" gives
        ' "model.tcLOG", "model.tcMAT" and "model.tcHW".
        ' The extension is matched in any spelling.
        Dim logFileName As String = Replace(save3DPath, ".tc3D", ".tcLOG", Compare:=CompareMethod.Text)
        Dim matFileName As String = Replace(save3DPath, ".tc3D", ".tcMAT", Compare:=CompareMethod.Text)
        Dim hardFileName As String = Replace(save3DPath, ".tc3D", ".tcHW", Compare:=CompareMethod.Text)
        ' The case-sensitive replace of ".tcLOG" is enough here because the name above was built
        ' with exactly that spelling. An older .tcCheck is removed before the new one is written.
        If System.IO.File.Exists(logFileName) Then
            logFileName = Replace(logFileName, ".tcLOG", ".tcCheck")
            If System.IO.File.Exists(logFileName) Then
                Kill(logFileName)
            End If
        End If


        ' The writer here and the readers in checkFiles all use Encoding.Default, so both dumps
        ' are written and read with the same encoding.
        Dim writeCheckFileStream As New System.IO.FileStream(logFileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim writeCheckFileStreamSW As New System.IO.StreamWriter(writeCheckFileStream, System.Text.Encoding.Default)
        writeCheckFileStreamSW.WriteLine(globalVars.lastCabCheckStr)
        Dim maxCab As Integer = globalVars.maxCab
        Dim actCab As Integer = 0
        Dim ii As Integer = 0
        ' Cabinets run from index 0 to maxCab inclusive, e.g. maxCab 2 dumps cabinets 0, 1 and 2.
        Do Until actCab > maxCab
            ii = 0
            ' The start and end markers are written once per part, not once per cabinet, so a
            ' cabinet with three parts yields three Start/End pairs. ii numbers the parts within a
            ' cabinet and restarts at 0 for each one, giving keys such as "1_0" and "1_1".
            For Each destPart In globalVars.cabParameterList(actCab).cabPartList
                writeCheckFileStreamSW.WriteLine("-------Start Cabinet " & CStr(actCab))
                ' Values are joined with single spaces through implicit string conversion, so
                ' numbers are formatted in the current culture; a dump written under a different
                ' number format would differ on every such line.
                writeCheckFileStreamSW.WriteLine(CStr(actCab) & "_" & ii & " " & destPart.partName & " " & destPart.idPartprop & " " & destPart.idPartStr & " " & destPart.lengthXprop & " " & destPart.lengthYprop & " " & destPart.lengthZprop & " " & destPart.partLength & " " & destPart.partThickness & " " & destPart.partWidth & " " & destPart.posXprop & " " & destPart.posYprop & " " & destPart.posZprop)

                writeCheckFileStreamSW.WriteLine("-------Drillings")
                For Each partDrilling In destPart.partDrillings
                    writeCheckFileStreamSW.WriteLine("    " & partDrilling.drillPatternName & " " & partDrilling.drillPosX & " " & partDrilling.drillPosX1 & " " & partDrilling.drillPosY & " " & partDrilling.drillPosY1 & " " & partDrilling.drillPosZ & " " & partDrilling.drillPosZ1 & " " & partDrilling.drillRepeatX & " " & partDrilling.drillRepeatDistX & " " & partDrilling.drillType & " " & partDrilling.drillFace & " " & partDrilling.drillFaceAngle)
                Next
                writeCheckFileStreamSW.WriteLine("-------Grooves")
                For Each partGroove In destPart.partGrooves
                    writeCheckFileStreamSW.WriteLine("    " & partGroove.groovePatternName & " " & partGroove.groovePosX & " " & partGroove.groovePosX1 & " " & partGroove.groovePosY & " " & partGroove.groovePosY1 & " " & partGroove.groovePosZ & " " & partGroove.groovePosZ1 & " " & partGroove.grooveWidth & " " & partGroove.grooveLength & " " & partGroove.grooveDepth & " " & partGroove.grooveAngle)
                Next
                writeCheckFileStreamSW.WriteLine("-------Vertices")
                ' The vertices header is written even when a part has no bottom polygon, so every
                ' part keeps the same block layout.
                If Not (destPart.partPolygonBottom Is Nothing) Then
                    For Each partVertice In destPart.partPolygonBottom
                        writeCheckFileStreamSW.WriteLine("    " & partVertice.x & " " & partVertice.y & " " & partVertice.z & " " & partVertice.r & " " & partVertice.edgeName & " " & partVertice.edgePosition & " " & partVertice.edgeThickness)
                    Next
                End If
                writeCheckFileStreamSW.WriteLine("-------End Cabinet " & CStr(actCab))
                ii += 1
            Next
            actCab += 1
        Loop
        ' Disposing the writer before the stream flushes the buffered text into the file;
        ' checkFiles reads this file right after the call returns.
        writeCheckFileStreamSW.Dispose()
        writeCheckFileStream.Dispose()
        If Not copyMat = 0 Then
            ' Copying is skipped when the loaded hardware file already is the target file. Only
            ' the hardware path is compared, and the material copy and the registry entry follow
            ' the same decision.
            If Not globalVars.hardwarePathName & "\" & globalVars.hardwareFileName = hardFileName Then
                FileCopy(globalVars.hardwarePathName & "\" & globalVars.hardwareFileName, hardFileName)
                FileCopy(globalVars.materialPathName & "\" & globalVars.materialFileName, matFileName)
                ' The registry is opened in Append mode, so each registration adds a line and
                ' keeps the older ones; a model registered twice is listed twice and is checked
                ' twice.
                writeCheckFileStream = New System.IO.FileStream(Application.StartupPath & "\checkFiles\checkFiles.tc3d", System.IO.FileMode.Append, System.IO.FileAccess.Write)
                writeCheckFileStreamSW = New System.IO.StreamWriter(writeCheckFileStream, System.Text.Encoding.Default)
                Dim str() As String
                ' Separators are normalised to backslashes so the split leaves the bare file name
                ' as the last element, e.g. "D:\jobs\kitchen.tc3D" gives "kitchen.tc3D".
                str = Split(save3DPath.Replace(IO.Path.DirectorySeparatorChar, "\"c), "\")
                ' The leading CrLf puts an empty line before each name. checkFiles turns such a
                ' line into the bare folder path, which File.Exists reports as missing, so the
                ' line is skipped.
                writeCheckFileStreamSW.WriteLine(ControlChars.CrLf & str.Last)
                writeCheckFileStreamSW.Dispose()
                writeCheckFileStream.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when the registry file is absent. Each registered name is resolved inside the
    ''' checkFiles folder, so the model and its .tcLOG, .tcHW and .tcMAT must lie there; names
    ''' without a .tcLOG are skipped. The result file checkFiles_tcDIFF.txt is recreated on every
    ''' run.
    ''' </summary>
    Public Sub checkFiles()
        Dim pathName As String = Application.StartupPath & "\checkFiles\"
        Dim checkFileName As String = Application.StartupPath & "\checkFiles\checkFiles.tc3d"
        Dim checkFileNameResult As String = Application.StartupPath & "\checkFiles\checkFiles_tcDIFF.txt"
        If System.IO.File.Exists(checkFileName) Then
            Dim singChkFile As String
            Dim singChkFileTrim As String
            Dim readChkFileStream As New System.IO.StreamReader(checkFileName, System.Text.Encoding.Default)
            Dim checkFileNameResultStream As System.IO.FileStream
            Dim checkFileNameResultStreamSW As System.IO.StreamWriter
            ' diffLines totals the differences over all files and only decides between opening the
            ' report and showing the success message; checkDiffString collects the report line of
            ' the current file and is reset for each one.
            Dim diffLines As Integer = 0
            Dim checkDiffString As String = ""
            checkFileNameResultStream = New System.IO.FileStream(checkFileNameResult, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            checkFileNameResultStreamSW = New System.IO.StreamWriter(checkFileNameResultStream, System.Text.Encoding.Default)
            ' The user's current hardware and material file names and folders are kept here and
            ' restored after the run.
            Dim hardwareSpeed As String = globalVars.hardwareFileName
            Dim materialSpeed As String = globalVars.materialFileName
            Dim hardwarePathSpeed As String = globalVars.hardwarePathName
            Dim materialPathSpeed As String = globalVars.materialPathName
            Do Until readChkFileStream.EndOfStream
                ' Names are trimmed, so spaces around an entry in the registry do not matter.
                singChkFileTrim = Trim(readChkFileStream.ReadLine)
                singChkFile = pathName & singChkFileTrim
                If System.IO.File.Exists(Replace(singChkFile, ".tc3d", ".tcLOG", Compare:=CompareMethod.Text)) Then
                    ' The order matters: the model is loaded first, then the hardware and material
                    ' globals are pointed at the copies stored with it and loaded, and only then
                    ' is the dump rebuilt. This way the new dump comes from the same model,
                    ' hardware and material files as the reference.
                    loadTC3D(singChkFile)
                    globalVars.hardwarePathName = Application.StartupPath & "\checkFiles"
                    globalVars.materialPathName = Application.StartupPath & "\checkFiles"
                    globalVars.hardwareFileName = Replace(singChkFileTrim, ".tc3d", ".tcHW", Compare:=CompareMethod.Text)
                    globalVars.materialFileName = Replace(singChkFileTrim, ".tc3d", ".tcMAT", Compare:=CompareMethod.Text)
                    loadHardware()
                    loadMaterial()
                    ' Because the .tcLOG exists, writeCheckFile writes to .tcCheck here, and
                    ' copyMat 0 keeps it from copying files or adding registry entries.
                    writeCheckFile(singChkFile, 0)
                    ' Line numbers start at 1 and include the header line, so "3" in the report
                    ' means the third line of both files.
                    Dim lineNr As Integer = 1
                    Dim singCompareLine As String
                    Dim readStoredfileStream As New System.IO.StreamReader(Replace(singChkFile, ".tc3d", ".tcLOG", Compare:=CompareMethod.Text), System.Text.Encoding.Default)
                    Dim readCompareFileStream As New System.IO.StreamReader(Replace(singChkFile, ".tc3d", ".tcCheck", Compare:=CompareMethod.Text), System.Text.Encoding.Default)
                    checkDiffString = singChkFile
                    ' The stored file drives the loop. If the new dump is shorter, ReadLine
                    ' returns Nothing, which Trim turns into an empty string, so every remaining
                    ' non-blank stored line counts as a difference. Both sides are trimmed, so a
                    ' change in indentation alone is not reported.
                    Do Until readStoredfileStream.EndOfStream
                        Dim singStoredLine As String = Trim(readStoredfileStream.ReadLine)
                        singCompareLine = Trim(readCompareFileStream.ReadLine)
                        If Not singStoredLine = singCompareLine Then
                            diffLines += 1
                            checkDiffString = checkDiffString & ";" & lineNr
                        End If
                        lineNr += 1
                    Loop
                    ' Extra lines at the end of the new dump are reported once as "EOF" and count
                    ' as a single difference, however many there are.
                    If Not readCompareFileStream.EndOfStream Then
                        diffLines += 1
                        checkDiffString = checkDiffString & ";EOF"
                    End If
                    ' A file appears in the report only when something was appended to its path,
                    ' e.g. "...\checkFiles\kitchen.tc3d;3;17;EOF"; a file that matches leaves no
                    ' line.
                    If Not checkDiffString = singChkFile Then
                        checkFileNameResultStreamSW.WriteLine(checkDiffString)
                    End If
                    ' Both readers are closed for each file, so the .tcCheck is no longer held
                    ' open by the next run.
                    readStoredfileStream.Dispose()
                    readCompareFileStream.Dispose()
                End If
            Loop
            readChkFileStream.Dispose()
            checkFileNameResultStreamSW.Dispose()
            checkFileNameResultStream.Dispose()
            ' Any difference hands the report file to Process.Start for viewing. Otherwise the
            ' message box gets a new TopMost form as its owner, so it appears in front of other
            ' windows.
            If diffLines > 0 Then
                Process.Start(checkFileNameResult)
            Else
                MessageBox.Show(New System.Windows.Forms.Form With {.TopMost = True}, "Alles ok!")
            End If
            ' Only hardware and material are restored and reloaded; the model loaded last inside
            ' the loop stays loaded. The restore runs only when the registry existed, which is
            ' also the only case in which the globals were changed.
            globalVars.hardwareFileName = hardwareSpeed
            globalVars.materialFileName = materialSpeed
            globalVars.hardwarePathName = hardwarePathSpeed
            globalVars.materialPathName = materialPathSpeed
            loadHardware()
            loadMaterial()
        End If
    End Sub
    ''' <summary>
    ''' Each part's box in the active cabinet runs from pos to pos + length on every axis. Only part
    ''' 2's corners set the area's geometry; part 1 contributes its index, its part type's thickness
    ''' and its rotateYprop. The mirror flag is always False here. The overload below is the same
    ''' except that it passes the flag through, so any change must be made in both.
    ''' </summary>
    Public Sub addConnectionAreaTwoParts(partID1 As Integer, partID2 As Integer, conAngle As Double, conLength As Double, conWidth As Double, conOrientation As String)
        '#####################################################################################################################
        '    Schrauben-Linien speichern                                                            *
        '#####################################################################################################################
        Dim partLength2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posXprop
        Dim partWidth2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posYprop
        Dim partHeight2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posZprop
        Dim partLength2a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).lengthXprop
        Dim partWidth2a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).lengthYprop
        Dim partHeight2a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).lengthZprop
        Dim partLength1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posXprop
        Dim partWidth1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posYprop
        Dim partHeight1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posZprop
        Dim partLength1a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).lengthXprop
        Dim partWidth1a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).lengthYprop
        Dim partHeight1a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).lengthZprop
        cabDrawing.rotatePartBackToWallMiddle(partLength1, partWidth1, partHeight1, partLength1a, partWidth1a, partHeight1a, conAngle)
        cabDrawing.rotatePartBackToWallMiddle(partLength2, partWidth2, partHeight2, partLength2a, partWidth2a, partHeight2a, conAngle)
        ' Each orientation flattens part 2's box into a plane on one axis. For a box from
        ' (100,0,50) to (700,18,350), XY at angle 0 gives (100,0,50)-(700,18,50) on the low z
        ' face, and any other angle uses the high face z = 350. Orientation strings other than
        ' "XY", "XZ" and "YZ" add no area.
        If conOrientation = "XY" Then
            If conAngle = 0 Then
                ' After the six corner values come part 2's index, the thickness of its part type
                ' and its rotateYprop, then the same three for part 1, followed by conAngle, 0,
                ' the mirror flag, the orientation, conLength, conWidth, 0 and 0.
                cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2, partWidth2, partHeight2, partLength2a, partWidth2a, partHeight2,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, False, conOrientation, conLength, conWidth, 0, 0))
                ' Count - 1 addresses the area just added, which relies on the add helper
                ' appending to the end of cabConnectionAreas.
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            Else
                cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2, partWidth2, partHeight2a, partLength2a, partWidth2a, partHeight2a,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, False, conOrientation, conLength, conWidth, 0, 0))
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)

            End If
        ElseIf conOrientation = "XZ" Then
            ' XZ ignores the angle and always uses the low y face, e.g. y = 0 for the example box,
            ' spanning its full x and z range.
            cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2, partWidth2, partHeight2, partLength2a, partWidth2, partHeight2a,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, False, conOrientation, conLength, conWidth, 0, 0))
            cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
        ElseIf conOrientation = "YZ" Then
            ' YZ places the plane on the low x face at angle 0 (x = 100 in the example) and on the
            ' high face otherwise (x = 700).
            If conAngle = 0 Then
                cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2, partWidth2, partHeight2, partLength2, partWidth2a, partHeight2a,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, False, conOrientation, conLength, conWidth, 0, 0))
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            Else
                cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2a, partWidth2, partHeight2, partLength2a, partWidth2a, partHeight2a,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, False, conOrientation, conLength, conWidth, 0, 0))
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Identical to the overload above in how it picks corners for each orientation and angle; the
    ''' only difference is that conMirror reaches the constructor instead of False.
    ''' </summary>
    Public Sub addConnectionAreaTwoParts(partID1 As Integer, partID2 As Integer, conAngle As Double, conLength As Double, conWidth As Double, conOrientation As String, conMirror As Boolean)
        '#####################################################################################################################
        '    Schrauben-Linien speichern                                                            *
        '#####################################################################################################################
        Dim partLength2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posXprop
        Dim partWidth2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posYprop
        Dim partHeight2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posZprop
        Dim partLength2a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).lengthXprop
        Dim partWidth2a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).lengthYprop
        Dim partHeight2a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).lengthZprop
        Dim partLength1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posXprop
        Dim partWidth1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posYprop
        Dim partHeight1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posZprop
        Dim partLength1a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).lengthXprop
        Dim partWidth1a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).lengthYprop
        Dim partHeight1a As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).lengthZprop
        cabDrawing.rotatePartBackToWallMiddle(partLength1, partWidth1, partHeight1, partLength1a, partWidth1a, partHeight1a, conAngle)
        cabDrawing.rotatePartBackToWallMiddle(partLength2, partWidth2, partHeight2, partLength2a, partWidth2a, partHeight2a, conAngle)
        If conOrientation = "XY" Then
            If conAngle = 0 Then
                ' conMirror sits in the position where the first overload passes False; all other
                ' arguments match.
                cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2, partWidth2, partHeight2, partLength2a, partWidth2a, partHeight2,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, conMirror, conOrientation, conLength, conWidth, 0, 0))
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            Else
                cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2, partWidth2, partHeight2a, partLength2a, partWidth2a, partHeight2a,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, conMirror, conOrientation, conLength, conWidth, 0, 0))
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)

            End If
        ElseIf conOrientation = "XZ" Then
            cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2, partWidth2, partHeight2, partLength2a, partWidth2, partHeight2a,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, conMirror, conOrientation, conLength, conWidth, 0, 0))
            cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
        ElseIf conOrientation = "YZ" Then
            If conAngle = 0 Then
                cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2, partWidth2, partHeight2, partLength2, partWidth2a, partHeight2a,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, conMirror, conOrientation, conLength, conWidth, 0, 0))
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            Else
                ' As in the first overload, a nonzero angle moves the YZ plane to part 2's high x
                ' face.
                cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(partLength2a, partWidth2, partHeight2, partLength2a, partWidth2a, partHeight2a,
                                                                            partID2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID2).rotateYprop,
                                                                            partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, conAngle, 0, conMirror, conOrientation, conLength, conWidth, 0, 0))
                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            End If
        End If
    End Sub
End Module
