Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports RestSharp
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators
Imports DevComponents.DotNetBar
Imports System.IO
Imports System.Windows
Imports System.Text
Imports devDept.Serialization
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.Net.Http


Partial Module tcCNC
    Dim sort3dc As String, BereichAktuell As String, lastBereichAktuell As String, TLFWorks As String, inDat As String, YMirror As String, ext3dc As String
    Dim activeSuchStr As String

    'Daten aus zeile speichern
    Public Sub zeilenSchreiben(ByVal suchStr As String)
        Dim wennZeile() As String
        Dim wennZeile2() As String
        activeSuchStr = suchStr
        If inDat = "" Then Exit Sub
        Dim part As Double = cabMath.valFromString(eVar.diameter)
        Dim partstring As String = Replace(part.ToString, ",", ".")
        If suchStr.ToUpper.StartsWith("<HOLEVU") And Not drillBottomSet And lastVDrillDia <> part Then
            If listLayout.Contains("<STARTDRILLINGS_BOTTOM_" + Replace(part, ",", ".") + ">") Then
                zeilenSchreiben("<StartDrillings_Bottom_" + partstring + ">")
            Else
                zeilenSchreiben("<StartDrillings_Bottom>")
            End If
            drillBottomSet = True
        ElseIf suchStr.ToUpper.StartsWith("<HOLEV") And (Not drillTopSet Or lastVDrillDia <> part) Then
            If listLayout.Contains("<STARTDRILLINGS_TOP_" + Replace(part, ",", ".") + ">") Then
                zeilenSchreiben("<StartDrillings_Top_" + partstring + ">")
            Else
                zeilenSchreiben("<StartDrillings_Top>")
            End If
            drillTopSet = True
        ElseIf suchStr.ToUpper.StartsWith("<HOLELEFT") And Not drillLeftSet And lastHDrillDia <> part Then
            If listLayout.Contains("<STARTDRILLINGS_LEFT_" + Replace(part, ",", ".") + ">") Then
                zeilenSchreiben("<StartDrillings_Left_" + partstring + ">")
            Else
                zeilenSchreiben("<StartDrillings_Left>")
                drillLeftSet = True
            End If
        ElseIf suchStr.ToUpper.StartsWith("<HOLERIGHT") And Not drillRightSet And lastHDrillDia <> part Then
            If listLayout.Contains("<STARTDRILLINGS_RIGHT_" + Replace(part, ",", ".") + ">") Then
                zeilenSchreiben("<StartDrillings_Right_" + partstring + ">")
            Else
                zeilenSchreiben("<StartDrillings_Right>")
            End If
            drillRightSet = True
        ElseIf suchStr.ToUpper.StartsWith("<HOLEFRONT") And Not drillFrontSet And lastHDrillDia <> part Then
            If listLayout.Contains("<STARTDRILLINGS_FRONT_" + Replace(part, ",", ".") + ">") Then
                zeilenSchreiben("<StartDrillings_Front_" + partstring + ">")
            Else
                zeilenSchreiben("<StartDrillings_Front>")
            End If
            drillFrontSet = True
        ElseIf suchStr.ToUpper.StartsWith("<HOLEBACK") And Not drillBackSet And lastHDrillDia <> part Then
            If listLayout.Contains("<STARTDRILLINGS_BACK_" + Replace(part, ",", ".") + ">") Then
                zeilenSchreiben("<StartDrillings_Back_" + partstring + ">")
            Else
                zeilenSchreiben("<StartDrillings_Back>")
            End If
            drillBackSet = True
        End If
        If sort3dc <> "2" And sort3dc <> "3" And UCase(suchStr) <> "<HEADER>" And UCase(ext3dc) <> "DXF" Then zeileSchreiben("")
        If TLFWorks <> "" Then
            suchStr = Replace(suchStr, ">", TLFWorks + ">")
        End If
        BereichAktuell = suchStr
        If BereichAktuell.StartsWith("<Groove") Then
            Dim x1 As Double = cabMath.valFromString(eVar.x1)
            Dim x2 As Double = cabMath.valFromString(eVar.x2)
            Dim diff As Double = Math.Abs(x1 - x2)
            Dim nb As Double = cabMath.valFromString(eVar.nb)
            If (Math.Round(diff - nb, 2)) <= 0.1 Then
                If workSide = 1 Then
                    eVar.y3 = eVar.y1
                    eVar.y0 = eVar.y2
                    eVar.x0 = eVar.x1
                    eVar.x3 = eVar.x2
                Else
                    eVar.y0 = eVar.y1
                    eVar.y3 = eVar.y2
                    eVar.x3 = eVar.x1
                    eVar.x0 = eVar.x2
                End If
            Else
                eVar.y0 = eVar.y0
            End If
        End If
        Dim PVChecked As Boolean = partDisplay.checkVarsOnly
        Dim PVCPartString As String = partDisplay.ComboBox4.Text
        Dim PVCString() As String = Split(partDisplay.TextBoxX43.Text, ";")
        If lastBereichAktuell = BereichAktuell Then
            partDisplay.ListBox2.Items.Add("---")
        ElseIf BereichAktuell.ToUpper.StartsWith("<" + PVCPartString.ToUpper + ">") Then
            partDisplay.ListBox2.Items.Clear()
            lastBereichAktuell = BereichAktuell
        End If
        Dim inDatStream As StreamReader
        Try
            inDatStream = New StreamReader(inDat, useEncoding)
        Catch ex As System.Exception
            If Not startPelraToCustomer Then MessageBox.Show(New Form With {.TopMost = True}, ex.Message)
            Exit Sub
        End Try
        Try
        If isFormatted And Not isFormattedBottom And workSide = 1 And INICNC2NoEdges = "True" And Not CNC2NoEdgesWithPremillEdgeMM Then
            If Not suchStr.StartsWith("<StartDrill") Then
                If partCNCUse.rotateOnCNC = 1 Then
                    If eVar.x IsNot Nothing Then
                        eVar.x = Replace((cabMath.valFromString(eVar.x) - cabMath.valFromString(partCNCUse.partListArray(13))).ToString, ",", ".")
                    End If
                    If eVar.y IsNot Nothing Then
                        eVar.y = Replace((cabMath.valFromString(eVar.y) - cabMath.valFromString(partCNCUse.partListArray(10))).ToString, ",", ".")
                    End If
                    If eVar.x1 IsNot Nothing Then
                        eVar.x1 = Replace((cabMath.valFromString(eVar.x1) - cabMath.valFromString(partCNCUse.partListArray(13))).ToString, ",", ".")
                    End If
                    If eVar.y1 IsNot Nothing Then
                        eVar.y1 = Replace((cabMath.valFromString(eVar.y1) - cabMath.valFromString(partCNCUse.partListArray(10))).ToString, ",", ".")
                    End If
                    If eVar.x2 IsNot Nothing Then
                        eVar.x2 = Replace((cabMath.valFromString(eVar.x2) - cabMath.valFromString(partCNCUse.partListArray(13))).ToString, ",", ".")
                    End If
                    If eVar.y2 IsNot Nothing Then
                        eVar.y2 = Replace((cabMath.valFromString(eVar.y2) - cabMath.valFromString(partCNCUse.partListArray(10))).ToString, ",", ".")
                    End If
                Else
                    If eVar.x IsNot Nothing Then
                        eVar.x = Replace((cabMath.valFromString(eVar.x) - cabMath.valFromString(partCNCUse.partListArray(16))).ToString, ",", ".")
                    End If
                    If eVar.y IsNot Nothing Then
                        eVar.y = Replace((cabMath.valFromString(eVar.y) - cabMath.valFromString(partCNCUse.partListArray(7))).ToString, ",", ".")
                        If INIRotate180 = "1" And YMirror = "1" Then
                            eVar.y = Replace((cabMath.valFromString(eVar.y) + cabMath.valFromString(partCNCUse.partListArray(7)) + cabMath.valFromString(partCNCUse.partListArray(13))).ToString, ",", ".")
                        End If
                    End If
                    If eVar.x1 IsNot Nothing And Not BereichAktuell.StartsWith("<PocketRect") Then
                        eVar.x1 = Replace((cabMath.valFromString(eVar.x1) - cabMath.valFromString(partCNCUse.partListArray(16))).ToString, ",", ".")
                    End If
                    If eVar.y1 IsNot Nothing And Not BereichAktuell.StartsWith("<PocketRect") Then
                        eVar.y1 = Replace((cabMath.valFromString(eVar.y1) - cabMath.valFromString(partCNCUse.partListArray(7))).ToString, ",", ".")
                        If INIRotate180 = "1" And YMirror = "1" Then
                            eVar.y1 = Replace((cabMath.valFromString(eVar.y1) + cabMath.valFromString(partCNCUse.partListArray(7)) + cabMath.valFromString(partCNCUse.partListArray(13))).ToString, ",", ".")
                        End If
                    End If
                    If eVar.x2 IsNot Nothing Then
                        eVar.x2 = Replace((cabMath.valFromString(eVar.x2) - cabMath.valFromString(partCNCUse.partListArray(16))).ToString, ",", ".")
                    End If
                    If eVar.y2 IsNot Nothing Then
                        eVar.y2 = Replace((cabMath.valFromString(eVar.y2) - cabMath.valFromString(partCNCUse.partListArray(7))).ToString, ",", ".")
                        If INIRotate180 = "1" And YMirror = "1" Then
                            eVar.y2 = Replace((cabMath.valFromString(eVar.y2) + cabMath.valFromString(partCNCUse.partListArray(7)) + cabMath.valFromString(partCNCUse.partListArray(13))).ToString, ",", ".")
                        End If
                    End If
                End If
            End If
        End If
        If PVChecked And BereichAktuell.ToUpper.StartsWith("<" + PVCPartString.ToUpper + ">") Then
            For Each pvc As String In PVCString
                partDisplay.ListBox2.Items.Add(pvc & " = " & replaceVar(pvc))
            Next
        End If
        If isTelteDexSerialnumber And INI.Lesen("CNC", "WriteTCCNCArea", iniTelteDex) = "1" Then
            writeBereichInFile = True
        End If
        Dim Line As String
        Dim Line1 As String
        Dim EndOfPara As String
        Dim Vergleichsline As String = "11111111111"
        Dim ifSonderholzCount As Integer = 0
        While Not inDatStream.EndOfStream
            Line = Trim(inDatStream.ReadLine)
            If UCase(Line).Contains("GROOVE") Then
                Line = Line
            End If
            If UCase(Line) = UCase(suchStr) Then
                'Gefunden ab nächste Zeile schreiben
                Dim writeOneLine As Integer = 0
                Line = Trim(inDatStream.ReadLine)
                EndOfPara = EndOfParaStr + Mid(UCase(suchStr), LenEndOfParaStr)
                While Not (Trim(UCase(Line)) = Trim(EndOfPara) Or inDatStream.EndOfStream)
                    Line1 = Line
                    Line = replaceVar(Line)
                    If Left(UCase(Line), 2) = "IF" Then
                        'PruefenIfAND,IforOR,ElseIF
                        If InStr(Line, "&") > 0 Then
                            'If IF
                            wennZeile = Split(Trim(Mid(Line, 3)), "&")
                        ElseIf InStr(Line, "|") > 0 Then
                            'If Or
                            wennZeile2 = Split(Trim(Mid(Line, 3)), "|")
                        Else
                            'Kein Trenner
                            ReDim wennZeile(1)
                            ReDim wennZeile2(1)
                            wennZeile(0) = "1=2"
                            wennZeile(1) = "1=2"
                            wennZeile2(0) = Mid(Line, 3)
                            wennZeile2(1) = "1=2"
                        End If
                        If (bedingungPruefen(wennZeile, 0) = 1 Or bedingungPruefen(wennZeile2, 1) = 1) Then
                            Do Until Left(UCase(Line), 4) = "ELSE" Or UCase(Line) = "ELSEIF" Or inDatStream.EndOfStream
                                Line = Trim(inDatStream.ReadLine)
                                Line1 = Line

                                Line = replaceVar(Line)
                                If Left(UCase(Line), 4) <> "ELSE" And UCase(Line) <> "ELSEIF" Then 'INVERTED 18.12.13
                                    zeileSchreiben(Line)
                                End If 'END INVERTET 18.12.13
                                writeOneLine = 1
                            Loop
                        Else
                            Do Until Left(UCase(Line), 4) = "ELSE" Or UCase(Line) = "ELSEIF" Or inDatStream.EndOfStream
                                Line = Trim(inDatStream.ReadLine)
                                Line1 = Line
                                Line = replaceVar(Line)
                            Loop
                        End If
                    End If

                    If Not Line Is Nothing AndAlso Left(UCase(Line), 6) = "ELSEIF" And writeOneLine = 0 And Line.Trim.Length > 6 Then
                        'Wenn keine Zeile ausgeführt wurde und "ElseIf aktiv" dann IF_In_Else ausführen
                        'PruefenIfAND,IforOR,ElseIF1
                        If InStr(Line, "&") > 0 Then
                            'If IF
                            wennZeile = Split(Trim(Mid(Line, 7)), "&")
                        ElseIf InStr(Line, "|") > 0 Then
                            'If Or
                            wennZeile2 = Split(Trim(Mid(Line, 7)), "|")
                        Else
                            'Kein Trenner
                            ReDim wennZeile(1)
                            ReDim wennZeile2(1)
                            wennZeile(0) = "1=2"
                            wennZeile(1) = "1=2"
                            wennZeile2(0) = Mid(Line, 7)
                            wennZeile2(1) = "1=2"
                        End If
                        If (bedingungPruefen(wennZeile, 0) = 1 Or bedingungPruefen(wennZeile2, 1) = 1) Then
                            'Zeilen einfügen bis Else 
                            Do
                                Line = Trim(inDatStream.ReadLine)
                                Line1 = Line

                                Line = replaceVar(Line)

                                If Left(UCase(Line), 4) <> "ELSE" Then zeileSchreiben(Line)
                                writeOneLine = 1

                            Loop Until Left(UCase(Line), 4) = "ELSE" Or inDatStream.EndOfStream
                        Else
                            Do
                                If Left(UCase(Line), 6) = "ELSEIF" And writeOneLine = 0 Then
                                    If InStr(Line, "&") > 0 Then
                                        'If IF
                                        wennZeile = Split(Trim(Mid(Line, 7)), "&")
                                    ElseIf InStr(Line, "|") > 0 Then
                                        'If Or
                                        wennZeile2 = Split(Trim(Mid(Line, 7)), "|")
                                    Else
                                        'Kein Trenner
                                        ReDim wennZeile(1)
                                        ReDim wennZeile2(1)
                                        wennZeile(0) = "1=2"
                                        wennZeile(1) = "1=2"
                                        wennZeile2(0) = Mid(Line, 7)
                                        wennZeile2(1) = "1=2"
                                    End If
                                    If (bedingungPruefen(wennZeile, 0) = 1 Or bedingungPruefen(wennZeile2, 1) = 1) Then
                                        Do
                                            Line = Trim(inDatStream.ReadLine)
                                            Line1 = Line
                                            Line = replaceVar(Line)
                                            If Left(UCase(Line), 4) <> "ELSE" Then zeileSchreiben(Line)
                                            writeOneLine = 1
                                        Loop Until Left(UCase(Line), 4) = "ELSE" Or inDatStream.EndOfStream
                                    Else
                                        Do
                                            'Do nothing
                                            Line = Trim(inDatStream.ReadLine)
                                            Line1 = Line
                                            Line = replaceVar(Line)
                                        Loop Until Left(UCase(Line), 4) = "ELSE" Or inDatStream.EndOfStream
                                    End If
                                End If
                            Loop Until Left(UCase(Line), 4) = "ELSE" And Left(UCase(Line), 6) <> "ELSEIF" Or writeOneLine = 1 Or inDatStream.EndOfStream
                        End If
                    End If

                    If Left(UCase(Line), 4) = "ELSE" And writeOneLine = 0 Then
                        'Wenn keine Zeile ausgeführt wurde und "Else" dann Zeilen einfügen bis EndOfPara
                        Do Until Left(UCase(Line), LenEndOfParaStr) = EndOfParaStr
                            Line = Trim(inDatStream.ReadLine)
                            Line1 = Line
                            Line = replaceVar(Line)
                            If Left(UCase(Line), LenEndOfParaStr) <> EndOfParaStr Then zeileSchreiben(Line)
                            writeOneLine = 1
                        Loop
                    ElseIf writeOneLine = 0 Then
                        zeileSchreiben(Line)
                    End If
                    'TelteDex 2022: drillings: wenn Zeile "\\Rechteck" oder "\\Kreis" enthält und Zeile zweimal hintereinander unterschiedlich ist, Bereich nicht wiederholen
                    If Left(UCase(Line), LenEndOfParaStr) <> EndOfParaStr Then
                        Line = Trim(inDatStream.ReadLine) : Vergleichsline = Line
                    Else
                        If Line1.Contains("$") Then
                            Line = Trim(inDatStream.ReadLine) : Vergleichsline = Line
                        Else
                            If ifSonderholzCount >= 10 And Vergleichsline = Line Then
                                ifSonderholzCount = 0 : Line = Trim(inDatStream.ReadLine) : Vergleichsline = Line
                            ElseIf Vergleichsline = Line Then
                                ifSonderholzCount += 1
                            End If
                        End If
                    End If
                End While
            End If
        End While
        Finally
        inDatStream.Dispose()
        inDatStream = Nothing
        End Try
    End Sub
    'Zeile nach Daten überprüfen und schreiben
    Public Sub zeileSchreiben(ByVal zeileStr As String)
        If Left(zeileStr, 2) = "\\" Then Exit Sub
        If sort3dc = 2 And zeileStr = "" Then Exit Sub
        If zeileStr = "" And writeEmptyStringOff = "1" Then Exit Sub
        If Left(zeileStr, 7) = "MSG3DC " Then
            MsgBox(Mid(zeileStr, 7))
            Exit Sub
        ElseIf Left(zeileStr, 7) = "EXE3DC " Then
            Process.Start(New ProcessStartInfo With {.FileName = Mid(zeileStr, 7)})
            Exit Sub
        End If
        If Right(UCase(zeileStr), 6) = ".TCCNC" Then
            'Unterprogramm einfügen und danach neuen Bereich einfügen
            If writeBereichInFile Then w_WriteLine(">>>>>>>>>>>>>>>>>>Aktueller Bereich: " + BereichAktuell)
            If BereichAktuell = "<EndcontourL>" Then
                BereichAktuell = BereichAktuell
            End If
            Dim inDatReader As String = Mid(inDat, 1, InStrRev(inDat, "\"))
            inDatReader += zeileStr
            If File.Exists(inDatReader) Then 'TelteDex 2019, check if file exists. Otherwise streamreader will crash

                Dim lineReader As String
                Dim inDatStream As StreamReader
                Try
                    inDatStream = New StreamReader(inDatReader, useEncoding)
                Catch ex As System.Exception
                    If Not startPelraToCustomer Then MessageBox.Show(New Form With {.TopMost = True}, ex.Message)
                    Exit Sub
                End Try
                lineReader = replaceVar(Trim(inDatStream.ReadLine))

                While Not inDatStream.EndOfStream
                    If lineReader = " " Then lineReader = ""
                    If lineReader <> "" Or writeEmptyStringOff <> "1" Then
                        w_WriteLine(lineReader)
                    End If

                    lineReader = replaceVar(Trim(inDatStream.ReadLine))
                End While
                If lineReader = " " Then lineReader = ""
                If lineReader <> "" Or writeEmptyStringOff <> "1" Then
                    w_WriteLine(lineReader)
                End If
                lineReader = replaceVar(Trim(inDatStream.ReadLine))
                inDatStream.Dispose()
                inDatStream = Nothing
            End If
        Else
            'zeile schreiben
            If Trim(zeileStr) <> "" Or writeEmptyStringOff <> "1" Then
                If writeBereichInFile Then
                    w_WriteLine(">>>>>>>>>>>>>>>>>>Aktueller Bereich: " + BereichAktuell)
                    writeBereichInFile = False
                End If
                w_WriteLine(zeileStr)
            End If
        End If
    End Sub
    Private Sub w_WriteLine(ByVal inZeile As String)
        If inZeile IsNot Nothing Then
            If inZeile.ToUpper.Contains("ENTITIES") Then
                inZeile = inZeile
            End If
            w.WriteLine(inZeile)
        End If
    End Sub
End Module
