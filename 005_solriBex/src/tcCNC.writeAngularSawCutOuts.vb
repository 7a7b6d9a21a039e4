' Writes the angular-saw and cut-out CNC files for the current part, then records each written
' path in a companion output file by filling $CNCFILE placeholders. writeAngularSaw and
' writeCutOuts share module-level state: counters, the stream fs and writer w, partCNCUse and
' partDisplay. Each one resets its counters, loads a layout with ParaLesen, picks a target file,
' has writeCNCFile fill it, and deletes the file again if no work was counted. Both finish by
' calling writeCNCFILE2, which rewrites the top or bottom output file through a temporary "__"
' copy.
Imports System.IO

Partial Module tcCNC

    Public Sub writeAngularSaw(Optional ByVal fileName As String = "")
        ' These counters are module-level and grow during writeCNCFile, so resetting them here
        ' limits the emptiness check after writing to this export.
        rowC = 0
        workCHDrill = 0
        workCAngular = 0
        CAMIDcnc = 0
        isFormattedBottom = False
        isFormattedInThisFile = False
        Dim sFileName As String
        ' Rebuilds the folder of fileName by joining every segment except the last, then appends
        ' AngularSaw; for example, C:\out\p1.3dc gives C:\out\AngularSaw.
        Dim sp As String() = Split(fileName, "\")
        Dim sP2 As String = sp(0)
        For i As Integer = 1 To sp.Length - 2
            sP2 = sP2 & "\" & sp(i)
        Next
        sP2 = sP2 & "\AngularSaw"
        inDat = INIExportLayoutASaw
        ' The layout is taken from the angular-saw setting first, then the general export layout,
        ' then the INI key Export_layout when the general layout is empty or missing on disk.
        If inDat = "" Then
            inDat = INIExportLayout
            If inDat = "" Or File.Exists(inDat) = False Then inDat = INI.Lesen("CNC", "Export_layout", iniTelteDex)
        End If

        ParaLesen(inDat)
        Dim Datei As New SaveFileDialog
        If Directory.Exists(partDisplay.tccncExportPath) = False Then
            Try
                MkDir(partDisplay.tccncExportPath)
            Catch ex As Exception
                ' If either folder cannot be created, the routine returns without writing
                ' anything.
                Exit Sub
            End Try
        End If

        If Directory.Exists(sP2) = False Then
            Try
                MkDir(sP2)
            Catch ex As Exception
                Exit Sub
            End Try

        End If
        ' An empty fileName means the user chooses the target in a dialog; otherwise the name is
        ' placed in the subfolder through findFileNameExists.
        If fileName = "" Then
            Datei.InitialDirectory = partDisplay.tccncExportPath
            Datei.Filter = ext3dc & " Files (*." & ext3dc & ")|*." & ext3dc
            If Datei.ShowDialog <> DialogResult.OK Then Exit Sub

            sFileName = Datei.FileName
        Else
            sFileName = findFileNameExists(sP2 & "\" & sp.Last, ext3dc)
        End If

        Dim countRunns As Integer = 0
        ' A second pass happens only when opposite edges have angles of opposite sign and
        ' mitrePositiv is nonzero; for example, front 45 and back -45 multiply to below zero, so
        ' countRunns becomes 1.
        If ((partCNCUse.angleFrontprop * partCNCUse.angleBackprop) < 0 Or
                (partCNCUse.angleRightprop * partCNCUse.angleLeftprop) < 0) AndAlso mitrePositiv <> 0 Then countRunns = 1
        workSideAngular = 0
        Dim extAngularBottom As String = "1"
        If INI.Lesen("CNC", "ExtAngularBottom", iniTelteDex) <> "" Then extAngularBottom = INI.Lesen("CNC", "ExtAngularBottom", iniTelteDex)
        For runds As Integer = 0 To countRunns
            ' On the second pass the ExtAngularBottom suffix (default "1") goes before the
            ' extension and the front and back angles are mirrored. Setting runds to 5 ends the
            ' loop after this pass, so workSideAngular becomes 5 and writeCNCFile receives 7.
            If runds > 0 Then
                sFileName = Replace(sFileName, "." & ext3dc, extAngularBottom & "." & ext3dc)
                partCNCUse.angleFrontprop = -1 * partCNCUse.angleFrontprop
                partCNCUse.angleBackprop = -1 * partCNCUse.angleBackprop
                runds = 5
            End If
            fs = New FileStream(sFileName, FileMode.Create, FileAccess.Write)
            w = New StreamWriter(fs, useEncoding)
            cncAngularSawOnly = True
            cncHDrillClamexOnly = True
            tcnC = 0
            contourC = 0
            TLFWorks = ""

            workSide = 2
            ' For a non-rectangular part whose entry 24 is "0", the entry becomes "9999" before
            ' writing, and the change stays in partListArray.
            If partCNCUse.partNonRectangular = 1 And partCNCUse.partListArray(24) = "0" Then partCNCUse.partListArray(24) = "9999"
            workSideAngular = workSideAngular + runds
            writeCNCFile(2 + runds)

            w.Close()
            fs.Close()
            partDisplay.outPathASaw = sFileName
            ' A file with no counted angular work is deleted and its placeholder is cleared;
            ' otherwise its path is inserted under ID 4.
            If workCAngular = 0 Then
                Kill(sFileName)
                partDisplay.outPathASaw = ""
                writeCNCFILE2("", "4", workCAngular)
            Else
                writeCNCFILE2(sFileName, "4", workCAngular)
            End If

        Next
        workSideAngular = 0
    End Sub

    Public Sub writeCutOuts(Optional ByVal fileName As String = "")
        rowC = 0
        workCTop = 0
        CAMIDcnc = 0
        isFormattedBottom = False
        isFormattedInThisFile = False
        Dim sFileName As String
        Dim sp As String() = Split(fileName, "\")
        Dim sP2 As String = sp(0)
        For i As Integer = 1 To sp.Length - 2
            sP2 = sP2 & "\" & sp(i)
        Next
        sP2 = sP2 & "\CutOut"
        ' Unlike writeAngularSaw, this routine has no INI fallback when both layout settings are
        ' empty.
        inDat = INIExportLayoutASaw
        If inDat = "" Then inDat = INIExportLayout
        ParaLesen(inDat)
        Dim Datei As New SaveFileDialog
        If Directory.Exists(partDisplay.tccncExportPath) = False Then
            Try
                MkDir(partDisplay.tccncExportPath)
            Catch ex As Exception
                Exit Sub
            End Try
        End If

        If Directory.Exists(sP2) = False Then
            Try
                MkDir(sP2)
            Catch ex As Exception
                Exit Sub
            End Try

        End If

        If fileName = "" Then
            Datei.InitialDirectory = partDisplay.tccncExportPath
            Datei.Filter = ext3dc & " Files (*." & ext3dc & ")|*." & ext3dc
            If Datei.ShowDialog <> DialogResult.OK Then Exit Sub

            sFileName = Datei.FileName
        Else
            sFileName = findFileNameExists(sP2 & "\" & sp.Last, ext3dc)
        End If

        ' countRunns stays 0, so the body runs once and the renaming branch is never reached.
        Dim countRunns As Integer = 0
        For runds As Integer = 0 To countRunns
            If runds > 0 Then
                sFileName = Replace(sFileName, "." & ext3dc, "1" & "." & ext3dc)
                partCNCUse.angleFrontprop = -1 * partCNCUse.angleFrontprop
                partCNCUse.angleBackprop = -1 * partCNCUse.angleBackprop
                runds = 5
            End If
            fs = New FileStream(sFileName, FileMode.Create, FileAccess.Write)
            w = New StreamWriter(fs, useEncoding)
            cncAngularSawOnly = False
            cncHDrillClamexOnly = False
            tcnC = 0
            contourC = 0
            TLFWorks = ""

            workSide = 2

            writeCNCFile(20 + runds)
            w.Close()
            fs.Close()
            partDisplay.outPathHDrill = sFileName
            ' And binds tighter than Or, so the file is dropped when neither top nor bottom work
            ' was counted, or when the part has no cutouts at all; workCBottom is not reset in
            ' this routine.
            If workCTop = 0 And workCBottom = 0 Or partCNCUse.partCutouts.Count = 0 Then
                Kill(sFileName)
                partDisplay.outPathHDrill = ""
                writeCNCFILE2("", "5", 1)
            Else
                writeCNCFILE2(sFileName, "5", 1)
            End If

        Next
    End Sub


    ''' <summary>
    ''' Rewrites the top output file so that each $CNCFILE&lt;varID&gt;$ placeholder holds outDatu
    ''' or is removed. The bottom file is used instead when the top path is empty and either the ID
    ''' is above 2, or the ID is 2 with no outDatu. varID is a string compared numerically.
    ''' </summary>
    Public Sub writeCNCFILE2(ByVal outDatu As String, ByVal varID As String, ByVal workC As Integer)
        Dim outPath As String = partDisplay.outPathTop
        If varID > 2 And outPath = "" Then
            outPath = partDisplay.outPathBottom
        Else
            If varID = 2 And outPath = "" And outDatu = "" Then
                outPath = partDisplay.outPathBottom
            End If
        End If


        If File.Exists(outPath) = True Then
            ' The rewrite goes to outPath plus "__"; any leftover temp file is deleted first
            ' because the stream opens in Append mode.
            If File.Exists(outPath & "__") Then Kill(outPath & "__")
            Dim trCIn As StreamReader
            Dim trCOut As StreamWriter
            Dim fsIn As FileStream = New FileStream(outPath & "__", FileMode.Append, FileAccess.Write)
            Try
                trCIn = New StreamReader(outPath, useEncoding)
            Catch ex As Exception
                If startPelraToCustomer = False Then
                    Dim formTop1 As New Form
                    formTop1.TopMost = True
                    MessageBox.Show(formTop1, ex.Message)
                End If
                fsIn.Close()
                Exit Sub


            End Try


            trCOut = New StreamWriter(fsIn, useEncoding)
            Dim lineIn As String = ""
            Dim path2 As String() = Split(outDatu, "\")
            Do Until trCIn.EndOfStream = True 'für jede Zeile:
                ' Each line is trimmed before it is written, so the rewritten file loses leading
                ' and trailing spaces.
                lineIn = Trim(trCIn.ReadLine())
                If lineIn.Contains("$CNCFILE") = True Then
                    If workC = 0 Or outDatu = "" Then
                        lineIn = Replace(lineIn, "$CNCFILE" & varID & "$", "")
                    Else
                        ' For ID 4 with a file name containing "_41.", the $CNCFILE41$ placeholder
                        ' is filled instead of $CNCFILE4$; for example, an outDatu ending in
                        ' part_41.3dc fills $CNCFILE41$.
                        If path2.Length > 0 And path2.Last.Contains("_41.") = True And varID = 4 Then
                            lineIn = Replace(lineIn, "$CNCFILE" & varID & "1$", outDatu)
                        Else
                            If path2.Length > 0 Then
                                lineIn = Replace(lineIn, "$CNCFILE" & varID & "$", outDatu)
                            Else
                                lineIn = Replace(lineIn, "$CNCFILE" & varID & "$", "")
                            End If
                        End If

                    End If
                End If

                trCOut.WriteLine(lineIn)
            Loop
            trCOut.Close()
            fsIn.Close()
            trCIn.Dispose()
            trCIn = Nothing
            ' The original is replaced by copying the temp file over it, after which the temp file
            ' is deleted.
            If File.Exists(outPath & "__") = True Then
                If File.Exists(outPath) = True Then Kill(outPath)
                FileCopy(outPath & "__", outPath)
                Kill(outPath & "__")
            End If
        End If
    End Sub

End Module
