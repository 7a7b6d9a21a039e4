' Computes the saw cut size of one cabinet board, writes the final length and width back into the
' part's list array and returns the cut area. It starts from the finished dimensions in slots 2
' and 3 and adjusts them in a fixed order: INI add-ons, then edge-band subtraction with optional
' CNC premilling, then angle add-ons. After that come the panel-size check, rounding up, the
' veneer and minimum-size allowances, the RathFront reset and a last rough-cut allowance. Along
' the way it sets partIsTooBig and partNameFull, and the closing checks read both to flag errors.
' Settings come from form-level INI values and INI.Lesen, and panel limits from cabPanelList, so
' these must be loaded before the call.
Imports System.Runtime.InteropServices
Imports ccRServer
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports DevComponents.DotNetBar
Imports System.Data.OleDb
Imports System.Media


Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Cut size of a board: its saw length and width go to columns 46 and 47; returns its cut area
    ''' in square metres.
    ''' </summary>
    ''' <param name="cabPart"></param>
    ''' <returns></returns>
    Private Function calcCutSize(cabPart As cabParts) As Double
        ' 	Schneidemass berechnen
        Dim cabPartTemp As cabParts = cabPart
        Dim trimMargin, tempaddLength, tempaddWidth, tempSawLength, tempSawWidth As Double
        Dim noDecimal, cutMinX, cutRest, cutRestTemp, cutMinY As Integer
        ' Strips the " / Übermaß!" suffix that the end of this method appends to slot 1, so the
        ' name comparisons below still match when the method runs again on the same part.
        Dim partBaseName As String = Replace(cabPartTemp.partListArray(1), " / " & "Übermaß!", "")

        ' Values are read with Val after a decimal comma is swapped for a dot, because Val accepts
        ' only a dot and stops at the first other character. So "812,5" becomes 812.5, and an
        ' empty slot gives 0.
        tempSawLength = Val(Replace(cabPartTemp.partListArray(2), ",", "."))
        tempSawWidth = Val(Replace(cabPartTemp.partListArray(3), ",", "."))
        ' CNC-formatted parts always get the configured add-on. Other parts get it only when the
        ' length add-on is negative, and then it is subtracted, so -3 enlarges both dimensions by
        ' 3. The width add-on follows the same test even if its own sign differs. Val stops at a
        ' slash, so an entry such as "3/5" counts as 3 here.
        If cabPartTemp.partFormatOnCNCCNC = True Then
            tempSawLength += Val(Replace(iniAddLength, ",", "."))
            tempSawWidth += Val(Replace(iniAddWidth, ",", "."))
        Else
            If Val(Replace(iniAddLength, ",", ".")) < 0 Then
                tempSawLength -= Val(Replace(iniAddLength, ",", "."))
                tempSawWidth -= Val(Replace(iniAddWidth, ",", "."))
            End If
        End If

        ' Under startPelraTo no edge thickness is subtracted at all.
        If Not startPelraTo Then
            '      3. Nachbearbeitung
            If iniCNCPremillEdge <> "True" Then
                ' For these part types all four edge thicknesses are subtracted with no handle
                ' exception: slots 7 and 13 come off the length, and slots 10 and 16 come off the
                ' width.
                If cabPartTemp.partType = 23 Or cabPartTemp.partType = 20 Or cabPartTemp.partType = 21 Or cabPartTemp.partType = 22 Or cabPartTemp.partType = 38 Or cabPartTemp.partType = 35 Then
                    tempSawLength = tempSawLength - Val(Replace(cabPartTemp.partListArray(7), ",", ".")) - Val(Replace(cabPartTemp.partListArray(13), ",", "."))
                    tempSawWidth = tempSawWidth - Val(Replace(cabPartTemp.partListArray(10), ",", ".")) - Val(Replace(cabPartTemp.partListArray(16), ",", "."))
                Else
                    Dim vRight, vLeft, hRight, hLeft As Double

                    vLeft = Val(Replace(cabPartTemp.partListArray(7), ",", "."))
                    vRight = Val(Replace(cabPartTemp.partListArray(13), ",", "."))
                    hRight = Val(Replace(cabPartTemp.partListArray(16), ",", "."))
                    hLeft = Val(Replace(cabPartTemp.partListArray(10), ",", "."))

                    ' An edge thicker than 10 whose description slot (the one just before it)
                    ' contains the handle name is treated as a handle and is not subtracted. This
                    ' test reads the raw string, so "10,5" is cut at the comma, counts as 10 and
                    ' does not pass.
                    If Val(cabPartTemp.partListArray(7)) > 10 And cabPartTemp.partListArray(6).Contains(cabConstants.nameHandle) Then
                        vLeft = 0
                    End If
                    If Val(cabPartTemp.partListArray(10)) > 10 And cabPartTemp.partListArray(9).Contains(cabConstants.nameHandle) Then
                        hLeft = 0
                    End If
                    If Val(cabPartTemp.partListArray(13)) > 10 And cabPartTemp.partListArray(12).Contains(cabConstants.nameHandle) Then
                        vRight = 0
                    End If
                    If Val(cabPartTemp.partListArray(16)) > 10 And cabPartTemp.partListArray(15).Contains(cabConstants.nameHandle) Then
                        hRight = 0
                    End If

                    ' Here slots 10 and 16 reduce the length and slots 7 and 13 reduce the width,
                    ' which is the reverse of the pairing in the part-type branch above.
                    tempSawLength = tempSawLength - hLeft - hRight
                    tempSawWidth = tempSawWidth - vLeft - vRight
                End If
            Else
                ' With premilling on, the edges are subtracted and then each edge slot above zero
                ' adds the premill amount back on the same axis. If the premill value is zero or
                ' less, no edge is subtracted at all.
                If Val(iniCNCPremillEdgeMM) > 0 Then
                    If cabPartTemp.partType = 38 Or cabPartTemp.partType = 35 Then
                        tempSawLength = tempSawLength - Val(Replace(cabPartTemp.partListArray(7), ",", ".")) - Val(Replace(cabPartTemp.partListArray(13), ",", "."))
                        tempSawWidth = tempSawWidth - Val(Replace(cabPartTemp.partListArray(10), ",", ".")) - Val(Replace(cabPartTemp.partListArray(16), ",", "."))

                        If Val(Replace(cabPartTemp.partListArray(10), ",", ".")) > 0 Then tempSawWidth = tempSawWidth + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(16), ",", ".")) > 0 Then tempSawWidth = tempSawWidth + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(7), ",", ".")) > 0 Then tempSawLength = tempSawLength + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(13), ",", ".")) > 0 Then tempSawLength = tempSawLength + Val(iniCNCPremillEdgeMM)
                    ElseIf cabPartTemp.partType = 28 And cabPartTemp.lengthZprop > cabPartTemp.partThickness + 10 Then
                        Dim vRight, vLeft, hRight, hLeft As Double
                        vLeft = Val(Replace(cabPartTemp.partListArray(7), ",", "."))
                        vRight = Val(Replace(cabPartTemp.partListArray(13), ",", "."))
                        hRight = Val(Replace(cabPartTemp.partListArray(16), ",", "."))
                        hLeft = Val(Replace(cabPartTemp.partListArray(10), ",", "."))

                        If Val(cabPartTemp.partListArray(7)) > 10 And cabPartTemp.partListArray(6).Contains(cabConstants.nameHandle) Then
                            vLeft = 0
                        End If
                        If Val(cabPartTemp.partListArray(10)) > 10 And cabPartTemp.partListArray(9).Contains(cabConstants.nameHandle) Then
                            hLeft = 0
                        End If
                        If Val(cabPartTemp.partListArray(13)) > 10 And cabPartTemp.partListArray(12).Contains(cabConstants.nameHandle) Then
                            vRight = 0
                        End If
                        If Val(cabPartTemp.partListArray(16)) > 10 And cabPartTemp.partListArray(15).Contains(cabConstants.nameHandle) Then
                            hRight = 0
                        End If
                        tempSawLength = tempSawLength - hLeft - hRight
                        tempSawWidth = tempSawWidth - vLeft - vRight

                        If Val(Replace(cabPartTemp.partListArray(7), ",", ".")) > 0 Then tempSawWidth = tempSawWidth + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(13), ",", ".")) > 0 Then tempSawWidth = tempSawWidth + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(10), ",", ".")) > 0 Then tempSawLength = tempSawLength + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(16), ",", ".")) > 0 Then tempSawLength = tempSawLength + Val(iniCNCPremillEdgeMM)
                    ElseIf partBaseName = cabConstants.nameDrawerboxSideLeft Or partBaseName = cabConstants.nameDrawerboxBack Or partBaseName = cabConstants.nameDrawerboxSideRight Or partBaseName = cabConstants.nameDrawerboxFront Or partBaseName = cabConstants.nameSystemDrawerboxBack Or partBaseName = cabConstants.nameSystemDrawerboxFront Then
                        Dim hInn, hOut, vInn, vOut As Double
                        hInn = Val(Replace(cabPartTemp.partListArray(7), ",", "."))
                        hOut = Val(Replace(cabPartTemp.partListArray(13), ",", "."))
                        vInn = Val(Replace(cabPartTemp.partListArray(16), ",", "."))
                        vOut = Val(Replace(cabPartTemp.partListArray(10), ",", "."))
                        If Val(cabPartTemp.partListArray(7)) > 10 And cabPartTemp.partListArray(6).Contains(cabConstants.nameHandle) Then
                            hInn = 0
                        End If
                        If Val(cabPartTemp.partListArray(10)) > 10 And cabPartTemp.partListArray(9).Contains(cabConstants.nameHandle) Then
                            vOut = 0
                        End If
                        If Val(cabPartTemp.partListArray(13)) > 10 And cabPartTemp.partListArray(12).Contains(cabConstants.nameHandle) Then
                            hOut = 0
                        End If
                        If Val(cabPartTemp.partListArray(16)) > 10 And cabPartTemp.partListArray(15).Contains(cabConstants.nameHandle) Then
                            vInn = 0
                        End If

                        tempSawWidth = tempSawWidth - vOut - vInn
                        tempSawLength = tempSawLength - hInn - hOut
                        If Val(Replace(cabPartTemp.partListArray(7), ",", ".")) > 0 Then tempSawLength = tempSawLength + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(13), ",", ".")) > 0 Then tempSawLength = tempSawLength + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(10), ",", ".")) > 0 Then tempSawWidth = tempSawWidth + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(16), ",", ".")) > 0 Then tempSawWidth = tempSawWidth + Val(iniCNCPremillEdgeMM)
                    Else
                        Dim vRight, vLeft, hRight, hLeft As Double
                        vLeft = Val(Replace(cabPartTemp.partListArray(7), ",", "."))
                        vRight = Val(Replace(cabPartTemp.partListArray(13), ",", "."))
                        hRight = Val(Replace(cabPartTemp.partListArray(16), ",", "."))
                        hLeft = Val(Replace(cabPartTemp.partListArray(10), ",", "."))

                        If Val(cabPartTemp.partListArray(7)) > 10 And cabPartTemp.partListArray(6).Contains(cabConstants.nameHandle) Then
                            vLeft = 0
                        End If
                        If Val(cabPartTemp.partListArray(10)) > 10 And cabPartTemp.partListArray(9).Contains(cabConstants.nameHandle) Then
                            hLeft = 0
                        End If
                        If Val(cabPartTemp.partListArray(13)) > 10 And cabPartTemp.partListArray(12).Contains(cabConstants.nameHandle) Then
                            vRight = 0
                        End If
                        If Val(cabPartTemp.partListArray(16)) > 10 And cabPartTemp.partListArray(15).Contains(cabConstants.nameHandle) Then
                            hRight = 0
                        End If

                        tempSawLength = tempSawLength - hLeft - hRight
                        tempSawWidth = tempSawWidth - vLeft - vRight
                        If Val(Replace(cabPartTemp.partListArray(10), ",", ".")) > 0 Then tempSawLength = tempSawLength + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(16), ",", ".")) > 0 Then tempSawLength = tempSawLength + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(7), ",", ".")) > 0 Then tempSawWidth = tempSawWidth + Val(iniCNCPremillEdgeMM)
                        If Val(Replace(cabPartTemp.partListArray(13), ",", ".")) > 0 Then tempSawWidth = tempSawWidth + Val(iniCNCPremillEdgeMM)
                    End If
                End If
            End If
        End If

        ' Angle add-ons apply only when the INI add-on entry contains a slash. Each nonzero slot
        ' adds one more increment, so if slots 25 and 27 are both set, iniAddLengthAngle is added
        ' twice.
        If Val(cabPartTemp.partListArray(25)) <> 0 Then
            If InStr(iniAddLength, "/") > 0 Then
                tempSawLength = tempSawLength + iniAddLengthAngle     '20.09.2017 Add für den Kreis
            End If
        End If
        If Val(cabPartTemp.partListArray(27)) <> 0 Then    '20.09.2017 Add für den Kreis
            If InStr(iniAddLength, "/") > 0 Then
                tempSawLength = tempSawLength + iniAddLengthAngle
            End If
        End If

        If Val(cabPartTemp.partListArray(24)) <> 0 Then    '20.09.2017 Add für den Kreis
            If InStr(iniAddWidth, "/") > 0 Then
                tempSawWidth = tempSawWidth + iniAddWidthAngle
            End If
        End If
        If Val(cabPartTemp.partListArray(26)) <> 0 Then    '20.09.2017 Add für den Kreis
            If InStr(iniAddWidth, "/") > 0 Then
                tempSawWidth = tempSawWidth + iniAddWidthAngle
            End If
        End If

        ' For the four plain drawer box parts, slots 24 and 26 also add to the length, gated by
        ' the length add-on entry. This comes on top of the width increments already added for
        ' those slots.
        If partBaseName = cabConstants.nameDrawerboxSideLeft Or partBaseName = cabConstants.nameDrawerboxBack Or partBaseName = cabConstants.nameDrawerboxSideRight Or partBaseName = cabConstants.nameDrawerboxFront Then
            If Val(cabPartTemp.partListArray(26)) <> 0 Then    '20.09.2017 Add für den Kreis
                If InStr(iniAddLength, "/") > 0 Then
                    tempSawLength = tempSawLength + iniAddLengthAngle
                End If
            End If
            If Val(cabPartTemp.partListArray(24)) <> 0 Then    '20.09.2017 Add für den Kreis
                If InStr(iniAddLength, "/") > 0 Then
                    tempSawLength = tempSawLength + iniAddLengthAngle
                End If
            End If
        End If

        ' Reset here so that only the checks in this call decide the flag; every later rule can
        ' only set it to True.
        cabPartTemp.partIsTooBig = False      ' 8.1.20 aus cabParts hierhin und bei TB so gesetzt  10.9.21 partIsTooBig ganz unten wiederhergestellt

        ' The margin comes from BrararioOPT.ini in the program folder and is overridden by a positive
        ' value in iniTelteDex. It falls back to 20 only when both entries are empty, so an
        ' explicit "0" gives no margin.
        trimMargin = Val(INI.Lesen("Zuschnitt", "Saummass", Application.StartupPath & "\BrararioOPT.ini"))
        '20 190709 Probe im Programm-Ordner nicht vorhanden
        If Val(INI.Lesen("BrararioOPT", "Saummass", iniTelteDex)) > 0 Then
            trimMargin = Val(INI.Lesen("BrararioOPT", "Saummass", iniTelteDex))
        End If

        If INI.Lesen("Zuschnitt", "Saummass", Application.StartupPath & "\BrararioOPT.ini") = "" And INI.Lesen("BrararioOPT", "Saummass", iniTelteDex) = "" Then
            trimMargin = 20
        End If


        ' Panel limits are checked only when a dimension exceeds 100. The first panel whose name
        ' contains slot 23 is used, and with no match the check is skipped.
        If tempSawLength > 100 Or tempSawWidth > 100 Then
            Dim findRow = From Panels In cabPanelList
        Where Panels.panelName.Contains(cabPartTemp.partListArray(23))
            Dim c As List(Of Panels) = findRow.ToList
            If c.Count > 0 Then
                ' Both the panel and the part are reduced to a longer and a shorter side, so the
                ' rotatable test ignores orientation.
                Dim length As Double = cabMath.maxWert(c(0).panelRawLength, c(0).panelRawWidth)
                Dim width As Double = cabMath.minWert(c(0).panelRawLength, c(0).panelRawWidth)
                Dim tempMaxLength As Double = cabMath.maxWert(tempSawLength, tempSawWidth)
                Dim tempMinWidth As Double = cabMath.minWert(tempSawLength, tempSawWidth)

                ' This limit only fires when both dimensions exceed it: 115000 normally, 1150
                ' under startPelraTo.
                Dim teileTooMaxBig As Double = 115000    '180416 
                If startPelraTo Then teileTooMaxBig = 1150

                ' A panel with a zero raw dimension is never checked.
                If c(0).panelRawLength > 0 And c(0).panelRawWidth > 0 Then
                    If tempMaxLength > teileTooMaxBig And tempMinWidth > teileTooMaxBig Then
                        cabPartTemp.partIsTooBig = True
                        cabPartTemp.partNameFull = " Maß: " & tempMinWidth & " Max.: " & teileTooMaxBig
                    ElseIf c(0).panelRotateable = 1 Then
                        If length - (2 * trimMargin) < tempMinWidth Then
                            cabPartTemp.partIsTooBig = True
                            cabPartTemp.partNameFull = " Maß: " & tempMinWidth & " Max.: " & (length - (2 * trimMargin)).ToString
                        ElseIf length - (2 * trimMargin) < tempMaxLength And width - (2 * trimMargin) < tempMaxLength Then
                            cabPartTemp.partIsTooBig = True
                            cabPartTemp.partNameFull = " Maß: " & tempMaxLength & " Max.: " & (length - (2 * trimMargin)).ToString
                        ElseIf width - (2 * trimMargin) < tempMaxLength And width - (2 * trimMargin) < tempMinWidth Then
                            cabPartTemp.partIsTooBig = True
                            cabPartTemp.partNameFull = " Maß: " & tempMaxLength & " Min.: " & (width - (2 * trimMargin)).ToString
                        End If
                    Else
                        ' Non-rotatable panels compare length with raw length and width with raw
                        ' width directly, and stop at the first failure.
                        If c(0).panelRawLength - (2 * trimMargin) < tempSawLength And c(0).panelRawLength > 0 Then
                            cabPartTemp.partIsTooBig = True
                            cabPartTemp.partNameFull = " Maß: " & tempSawLength & " Max.: " & (c(0).panelRawLength - (2 * trimMargin)).ToString
                        ElseIf c(0).panelRawWidth - (2 * trimMargin) < tempSawWidth And c(0).panelRawWidth > 0 Then
                            cabPartTemp.partIsTooBig = True
                            cabPartTemp.partNameFull = " Maß: " & tempSawWidth & " Max.: " & (c(0).panelRawWidth - (2 * trimMargin)).ToString
                        End If
                    End If
                End If
            End If
        End If

        ' Only the literal string "0" triggers rounding up. A missing entry also gives noDecimal 0
        ' through Val but skips this step. Example: 800.2 becomes 801, while 800 stays 800.
        noDecimal = Val(INI.Lesen("Partlist", "noDigits", iniTelteDex))
        If INI.Lesen("Partlist", "noDigits", iniTelteDex) = "0" Then
            If tempSawLength <> Int(tempSawLength) Then
                tempSawLength = Int(tempSawLength) + 1
            End If
            If tempSawWidth <> Int(tempSawWidth) Then
                tempSawWidth = Int(tempSawWidth) + 1
            End If
        End If

        ' The rough-cut allowance is added once, even if both veneer thicknesses reach 10.
        If cabPartTemp.VeneerThicknessOutside >= 10 Then
            tempSawLength += addGrobZuschnitt
            tempSawWidth += addGrobZuschnitt
        ElseIf cabPartTemp.VeneerThicknessInside >= 10 Then
            tempSawLength += addGrobZuschnitt
            tempSawWidth += addGrobZuschnitt
        End If

        'Ueberbreite?
        Dim overCompL As Double = Val(INI.Lesen("CNC", "MinLength", iniTelteDex))
        Dim overCompW As Double = Val(INI.Lesen("CNC", "MinWidth", iniTelteDex))
        Dim overL As Double = 0
        Dim overW As Double = 0

        ' A dimension below the configured minimum is raised to it, and the shortfall is kept for
        ' the remark at the end: minimum 250 and length 180 give overL 70 and length 250. This
        ' replaces partNameFull, including any size message set above, while partIsTooBig keeps
        ' its value. An empty entry reads as 0 and raises nothing.
        If tempSawLength < overCompL Then
            overL = overCompL - tempSawLength
            tempSawLength = overCompL
            cabPartTemp.partNameFull = "Übermaß!"
        End If
        If tempSawWidth < overCompW Then
            overW = overCompW - tempSawWidth
            tempSawWidth = overCompW
            cabPartTemp.partNameFull = "Übermaß!"
        End If


        'front of rath

        If INI.Lesen("CNC", "RathFront", iniTelteDex) = "1" Then
            ' Slot 54 values above 40 are shifted down by 30, so both 11 and 41 select the flip
            ' case.
            Dim flipFront As Integer = 0
            If (Val(cabPartTemp.partListArray(54)) > 40) Then
                flipFront = Val(cabPartTemp.partListArray(54)) - 30
            Else
                flipFront = Val(cabPartTemp.partListArray(54))
            End If

            If (cabPartTemp.idPartStr.Contains("_front") Or _
                cabPartTemp.idPartStr.Contains("_blind") Or _
                cabPartTemp.idPartStr.Contains(cabConstants.nameSpuehlmaschine) Or _
                cabPartTemp.idPartStr.ToUpper.Contains("_BLENDE")) And flipFront = 11 Then

                ' For matching fronts the size is rebuilt from slots 2 and 3 with plain edge
                ' subtraction. This discards the add-on, premill, angle, veneer and minimum
                ' adjustments made above. The panel-check result, overL, overW and partNameFull
                ' set earlier are kept.
                tempSawLength = Val(Replace(cabPartTemp.partListArray(2), ",", "."))
                tempSawWidth = Val(Replace(cabPartTemp.partListArray(3), ",", "."))
                If cabPartTemp.partType = 23 Or cabPartTemp.partType = 20 Or cabPartTemp.partType = 21 Or cabPartTemp.partType = 22 Or cabPartTemp.partType = 38 Or cabPartTemp.partType = 35 Then
                    tempSawLength = tempSawLength - Val(Replace(cabPartTemp.partListArray(7), ",", ".")) - Val(Replace(cabPartTemp.partListArray(13), ",", "."))
                    tempSawWidth = tempSawWidth - Val(Replace(cabPartTemp.partListArray(10), ",", ".")) - Val(Replace(cabPartTemp.partListArray(16), ",", "."))
                Else
                    Dim vRight, vLeft, hRight, hLeft As Double
                    vLeft = Val(Replace(cabPartTemp.partListArray(7), ",", "."))
                    vRight = Val(Replace(cabPartTemp.partListArray(13), ",", "."))
                    hRight = Val(Replace(cabPartTemp.partListArray(16), ",", "."))
                    hLeft = Val(Replace(cabPartTemp.partListArray(10), ",", "."))
                    If Val(cabPartTemp.partListArray(7)) > 10 And cabPartTemp.partListArray(6).Contains(cabConstants.nameHandle) Then
                        vLeft = 0
                    End If
                    If Val(cabPartTemp.partListArray(10)) > 10 And cabPartTemp.partListArray(9).Contains(cabConstants.nameHandle) Then
                        hLeft = 0
                    End If
                    If Val(cabPartTemp.partListArray(13)) > 10 And cabPartTemp.partListArray(12).Contains(cabConstants.nameHandle) Then
                        vRight = 0
                    End If
                    If Val(cabPartTemp.partListArray(16)) > 10 And cabPartTemp.partListArray(15).Contains(cabConstants.nameHandle) Then
                        hRight = 0
                    End If
                    tempSawLength = tempSawLength - hLeft - hRight
                    tempSawWidth = tempSawWidth - vLeft - vRight
                End If
            End If
        End If

        ' This allowance comes after the front reset, so it is not lost by it.
        If Val(cabPartTemp.partListArray(122)) > 0 Then
            tempSawLength += addGrobZuschnitt1
            tempSawWidth += addGrobZuschnitt1    '20 211104 gehört eigentlich hierher wie Gebr.AL
        Else
            tempSawLength = tempSawLength
        End If

        ' Slots 46 and 47 receive the rounded values as text in the current culture, with two
        ' decimals unless noDezDigits is zero or more.
        Dim iDezDigits As Integer = 2
        If noDezDigits >= 0 Then iDezDigits = noDezDigits
        cabPartTemp.partListArray(46) = Math.Round(tempSawLength, iDezDigits).ToString
        cabPartTemp.partListArray(47) = Math.Round(tempSawWidth, iDezDigits).ToString

        ' A negative noDigits sets a fixed number of decimals: -2 builds "0.00" and shows 801 as
        ' 801.00. This step also rewrites the source slots 2, 3 and 4.
        If noDecimal < 0 Then
            Dim strFormat As String = "0."
            For n As Integer = 1 To noDecimal * -1
                strFormat = strFormat & "0"
            Next
            cabPartTemp.partListArray(46) = Format(cabMath.valFromString(cabPartTemp.partListArray(46)), strFormat)
            cabPartTemp.partListArray(47) = Format(cabMath.valFromString(cabPartTemp.partListArray(47)), strFormat)
            cabPartTemp.partListArray(2) = Format(cabMath.valFromString(cabPartTemp.partListArray(2)), strFormat)
            cabPartTemp.partListArray(3) = Format(cabMath.valFromString(cabPartTemp.partListArray(3)), strFormat)
            cabPartTemp.partListArray(4) = Format(cabMath.valFromString(cabPartTemp.partListArray(4)), strFormat)
        End If


        ' Slot 107 is cleared on each call and holds the premill amount only when premilling is
        ' on.
        cabPartTemp.partListArray(107) = "" '20240422 Bei RW wegen VBA, wenn Kante > 0mm ist und nicht verarbeitet werden kann.
        If iniCNCPremillEdge = "True" Then
            cabPartTemp.partListArray(107) = iniCNCPremillEdgeMM
        End If

        ' Flags an RW part under startPelraTo on a sloped cabinet with a nonzero wall value when
        ' topBehindBack is not set for the active parameter set.
        If (partBaseName = cabConstants.nameRW And startPelraTo) AndAlso Not cabParameterList(cabParameterActive).topBehindBack AndAlso (cabParameterList(cabParameterActive).cabWall <> 0 And cabParameterList(cabParameterActive).isSlopedCab) Then
            cabPartTemp.partNameFull = " RW nicht hinter Boden oben!"         '190612 nur wenn real nach hinten versetzt
            cabPartTemp.partIsTooBig = True
        End If

        ' Any of these error texts in partNameFull marks the part as too big. The overwidth remark
        ' is the last branch, so it is written only when no error text matched. It is appended to
        ' slot 1 only once, which matches the suffix removed at the start.
        If cabPartTemp.partNameFull IsNot Nothing Then
            If cabPartTemp.partNameFull.StartsWith(msgKanteErr1) Then
                cabPartTemp.partIsTooBig = True

            ElseIf cabPartTemp.partNameFull = " " & useLanguage.rwTooThinForConnectors Then
                cabPartTemp.partIsTooBig = True

            ElseIf cabPartTemp.partNameFull.Contains("Eiloch") Then
                cabPartTemp.partIsTooBig = True
            ElseIf cabPartTemp.partNameFull.Contains("Fachboden") And cabPartTemp.partNameFull.Contains("Lochreihe") Then
                cabPartTemp.partIsTooBig = True
            ElseIf cabPartTemp.partNameFull.Contains("Revego") Then
                cabPartTemp.partIsTooBig = True
            ElseIf cabPartTemp.partNameFull.Contains("Teil zu schmal") Then
                cabPartTemp.partIsTooBig = True
            ElseIf cabPartTemp.partNameFull.Contains("Bohrung zu tief") Then
                cabPartTemp.partIsTooBig = True
            ElseIf cabPartTemp.partNameFull.Contains("Stirnkante sichtbar!") Then
                cabPartTemp.partIsTooBig = True
            ElseIf cabPartTemp.partNameFull.Contains("Nut zu schmal!") Then
                cabPartTemp.partIsTooBig = True
            ElseIf cabPartTemp.partNameFull.Contains("RW nicht hinter Boden oben!") Then
                cabPartTemp.partIsTooBig = True
            ElseIf cabPartTemp.partNameFull.Contains("Kein passender Auszug!") Then
                cabPartTemp.partIsTooBig = True
            ElseIf cabPartTemp.partNameFull.Contains("Winkel an Kante zu spitz!") Then
                cabPartTemp.partIsTooBig = True
            ElseIf overL > 0 Or overW > 0 Then    'im Teil überbreit
                cabPartTemp.partRemark = "Übermaß!"
                cabPartTemp.partListArray(106) = cabPartTemp.partRemark
                If Not cabPartTemp.partListArray(1).Contains(" / " & cabPartTemp.partRemark) Then cabPartTemp.partListArray(1) = cabPartTemp.partListArray(1) & " / " & cabPartTemp.partRemark
            End If
        End If

        ' Returns the area in square metres from millimetre dimensions, e.g. 801 x 398 gives
        ' 0.318798. It uses the numeric dimensions, not the text formatted into slots 46 and 47.
        Return tempSawLength / 1000 * tempSawWidth / 1000
    End Function

End Class
