' Builds one rebate machining entry for the current CNC part from a Groove's start and end points.
' writeRebate moves those points for X mirroring, premilled edges, panel offsets and angled edges.
' It stores them in the shared eVar record as strings with a dot as the decimal separator, then
' adds approach points x0/y0 and x3/y3 around the cut points x1/y1 and x2/y2. The direction is
' chosen by comparing the X and Y spans, and zeilenSchreiben receives an X or Y rebate tag. Long X
' rebates are split into overlapping pieces, each with its own contour number from the shared
' contourC counter.
Imports System.IO

Partial Module tcCNC

    ''' <summary>
    ''' Read as a number into sideOffset; the value -1 turns on cut-off mode instead of giving an
    ''' overrun.
    ''' </summary>
    Dim INIOffsetRebate As String
    ''' <summary>
    ''' Copied unchanged into eVar.wzg for every rebate written.
    ''' </summary>
    Dim INIRebateToolMill As String
    ''' <summary>
    ''' Extra depth, parsed with Val after commas become dots; it is added only when startPelraTo is
    ''' set.
    ''' </summary>
    Dim INIGrooveAddDepth As String
    ''' <summary>
    ''' Length limit for X rebates; zero or a negative value turns splitting off.
    ''' </summary>
    Dim paraMaxRebateLength As String


    ''' <summary>
    ''' fromBelow 1 mirrors the groove in X, and 10 selects the RebateXU/RebateYU tags.
    ''' </summary>
    Sub writeRebate(ByVal w As StreamWriter, ByVal pg As cabParts.Groove, ByVal fromBelow As Integer)
        Dim x1, x2, y1, y2, tx1 As Double
        Dim zusatzTiefe As Double = 0.0
        Dim zusatzBreite As Double = 0.0
        Dim cutoffOffset As Double = 0.0

        ' contourC goes up before the RebateBackInOne check, so a rebate that is skipped still
        ' takes a contour number.
        Call initializeEVar()
        contourC += 1
        x1 = pg.groovePosX
        y1 = pg.groovePosY
        x2 = pg.groovePosX1
        y2 = pg.groovePosY1
        Dim lx As Double = partCNCUse.lengthXprop
        Dim ly As Double = partCNCUse.lengthYprop

        ' Nothing is computed or written when the part is cabConstants.nameRW, fromBelow is 0 and
        ' the CNC/RebateBackInOne INI key reads "1".
        If Not (partCNCUse.partName = cabConstants.nameRW And fromBelow = 0 And INI.Lesen("CNC", "RebateBackInOne", iniTelteDex) = "1") Then
            ' Val reads only "." as a decimal separator, so commas in the INI text are turned into
            ' dots first; the width addition stays 0.
            If startPelraTo Then
                zusatzTiefe = Val(Replace(INIGrooveAddDepth.ToString, ",", "."))
                zusatzBreite = 0
            End If

            ' tx1 keeps the original x2, so the mirrored ends trade places and x1 stays the
            ' smaller value.
            If fromBelow = 1 Then
                tx1 = x2
                ' With a premilled edge the mirror line is eVar.pl minus INIAddLength.
                If premillEdge And premillEdgeMM > 0 Then
                    x2 = valFromString(eVar.pl) - valFromString(INIAddLength) - x1
                    x1 = valFromString(eVar.pl) - valFromString(INIAddLength) - tx1
                    ' These three pairs of steps undo the first mirror and redo it about eVar.pl
                    ' alone; eVar.pl 600, INIAddLength 10, x1 100, x2 300 gives 290/490, then
                    ' 300/100, then 300/500.
                    If CNC2NoEdgesWithPremillEdgeMM Then
                        x1 = valFromString(eVar.pl) - valFromString(INIAddLength) - x1
                        x2 = valFromString(eVar.pl) - valFromString(INIAddLength) - x2
                        x1 = valFromString(eVar.pl) - x1
                        x2 = valFromString(eVar.pl) - x2

                        ' A positive partListArray(10) pulls both X ends inward by premillEdgeMM
                        ' minus that entry; premillEdgeMM 2 and entry 1 raise x1 by 1 and lower x2
                        ' by 1.
                        If valFromString(partCNCUse.partListArray(10)) > 0 Then
                            x1 = x1 + (premillEdgeMM - valFromString(partCNCUse.partListArray(10)))
                            x2 = x2 - (premillEdgeMM - valFromString(partCNCUse.partListArray(10)))
                        End If
                        ' Only the start y1 moves, and only when isFormatted is off.
                        If valFromString(partCNCUse.partListArray(7)) > 0 And Not isFormatted Then
                            y1 = y1 - (premillEdgeMM - valFromString(partCNCUse.partListArray(7)))
                        End If
                    End If

                    ' Only the start point moves here: x1 goes back and y1 forward by
                    ' premillEdgeMM minus entries 10 and 7, while x2 and y2 stay as they are.
                    If (panelOffset = "10" Or panelOffset = "2") And premillEdge And premillEdgeMM > 0 Then
                        x1 = x1 - (premillEdgeMM - valFromString(partCNCUse.partListArray(10)))
                        y1 = y1 + (premillEdgeMM - valFromString(partCNCUse.partListArray(7)))
                    End If

                Else
                    ' Without a premilled edge the mirror line is lengthXprop; lengthXprop 800, x1
                    ' 100, x2 300 gives x1 500 and x2 700.
                    x2 = partCNCUse.lengthXprop - x1
                    x1 = partCNCUse.lengthXprop - tx1
                    If (panelOffset = "10" Or panelOffset = "2") And premillEdge And premillEdgeMM > 0 Then
                        x1 = x1 - (premillEdgeMM - valFromString(partCNCUse.partListArray(16)))
                        y1 = y1 + (premillEdgeMM - valFromString(partCNCUse.partListArray(7)))
                    ElseIf (panelOffset = "10" Or panelOffset = "2") And Not premillEdge Then
                        If partCNCUse.rotateOnCNC = 1 Then
                            x1 = x1 - valFromString(partCNCUse.partListArray(7))
                            y1 = y1 - valFromString(partCNCUse.partListArray(16))
                            x2 = x2 - valFromString(partCNCUse.partListArray(7))
                            y2 = y2 - valFromString(partCNCUse.partListArray(16))
                        Else
                            x1 = x1 - valFromString(partCNCUse.partListArray(16))
                            y1 = y1 - valFromString(partCNCUse.partListArray(7))
                            x2 = x2 - valFromString(partCNCUse.partListArray(16))
                            y2 = y2 - valFromString(partCNCUse.partListArray(7))
                        End If

                    End If
                End If
            Else
                ' This is the same offset shift as in the mirrored branch, applied to unmirrored
                ' coordinates.
                If (panelOffset = "10" Or panelOffset = "2") And Not premillEdge Then
                    If partCNCUse.rotateOnCNC = 1 Then
                        x1 = x1 - valFromString(partCNCUse.partListArray(7))
                        y1 = y1 - valFromString(partCNCUse.partListArray(16))
                        x2 = x2 - valFromString(partCNCUse.partListArray(7))
                        y2 = y2 - valFromString(partCNCUse.partListArray(16))
                    Else
                        x1 = x1 - valFromString(partCNCUse.partListArray(16))
                        y1 = y1 - valFromString(partCNCUse.partListArray(7))
                        x2 = x2 - valFromString(partCNCUse.partListArray(16))
                        y2 = y2 - valFromString(partCNCUse.partListArray(7))
                    End If

                End If
            End If

            ' iniAddLengthAngle is added only when INIAddLength contains "/"; the start x1 moves
            ' only if it is above 0, so a groove that begins at zero stays there. The left angle
            ' drives both X ends.
            If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 And x1 > 0 Then
                x1 = x1 + valFromString(iniAddLengthAngle)
            End If
            If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                x2 = x2 + valFromString(iniAddLengthAngle)
            End If
            ' The front angle moves y1, again only when it is above 0, and the back angle moves y2
            ' whatever its value.
            If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0 And y1 > 0 Then
                y1 = y1 + valFromString(iniAddWidthAngle)
            End If
            If partCNCUse.angleBackprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                y2 = y2 + valFromString(iniAddWidthAngle)
            End If

            ' ToString follows the current culture, and Replace forces a dot separator;
            ' panelOffsetLength goes onto X and panelOffsetWidth onto Y.
            eVar.x1 = Replace((x1 + panelOffsetLength).ToString, ",", ".")
            eVar.y1 = Replace((y1 + panelOffsetWidth).ToString, ",", ".")
            eVar.x2 = Replace((x2 + panelOffsetLength).ToString, ",", ".")
            eVar.y2 = Replace((y2 + panelOffsetWidth).ToString, ",", ".")

            ' zusatzBreite is never anything but 0 here, so the width is the groove width.
            eVar.nb = Replace((pg.grooveWidth + zusatzBreite).ToString, ",", ".")
            eVar.t = Replace((pg.grooveDepth + zusatzTiefe).ToString, ",", ".")
            ' Int floors the length, which uses the shifted X values but the groove's original Y
            ' values; x1 100, x2 400 and equal Y give "300", and a distance of 300.6 also gives
            ' 300.
            eVar.nl = Replace(Int(Math.Sqrt((x1 - x2) * (x1 - x2) + (pg.groovePosY - pg.groovePosY1) * (pg.groovePosY - pg.groovePosY1))).ToString, ",", ".")
            eVar.nwinkel = "0"
            eVar.nwinkelalpha = "0"

            ' kid ties this entry to the contour number taken at the start of the method.
            eVar.wzg = INIRebateToolMill
            eVar.WKZkorr = "NutKORR"
            eVar.kid = contourC

            Dim yAxis As Double = 0
            ' yAxis stays 0, so the edge tests below compare against panelOffsetLength and
            ' lengthXprop/lengthYprop directly.
            Dim sideOffset As Double = valFromString(INIOffsetRebate)

            Dim cutOff As Boolean = False
            ' Reading the strings back means all later math includes the panel offsets.
            x1 = valFromString(eVar.x1)
            y1 = valFromString(eVar.y1)
            x2 = valFromString(eVar.x2)
            y2 = valFromString(eVar.y2)
            ' In cut-off mode there is no overrun, but the cut is stretched across the whole part,
            ' and for X rebates x2 is later set to x3.
            If sideOffset = -1 Then
                cutOff = True
                sideOffset = 0
            End If

            ' nwinkel was just set to "0", so this branch always runs; when the X and Y spans are
            ' equal the rebate is treated as an X rebate.
            If eVar.nwinkel = "0" Then
                If Math.Abs(y2 - y1) <= Math.Abs(x2 - x1) Then
                    If cutOff Then
                        x1 = 0
                        x2 = partCNCUse.lengthXprop
                    End If
                    ' When y1 sits on the offset line, the cut's y1 takes y2 and any approach Y
                    ' that would be 0 takes y2. An end at or beyond a part edge runs out in X by
                    ' sideOffset; an inner end comes in from sideOffset below in Y.
                    If y1 = panelOffsetLength Then
                        eVar.y1 = Replace(y2.ToString, ",", ".")
                        If x1 <= panelOffsetLength + yAxis Then
                            eVar.x0 = Replace((x1 - sideOffset).ToString, ",", ".")
                            eVar.y0 = Replace(y1.ToString, ",", ".")
                            If y1 = 0.0 Then
                                eVar.y0 = Replace(y2.ToString, ",", ".")
                            End If
                        Else
                            eVar.x0 = Replace(x1.ToString, ",", ".")
                            eVar.y0 = Replace((y1 - sideOffset).ToString, ",", ".")
                        End If
                        If x2 >= (partCNCUse.lengthXprop - yAxis) Then
                            eVar.x3 = Replace((x2 + sideOffset).ToString, ",", ".")
                            eVar.y3 = Replace(y1.ToString, ",", ".")
                            If y1 = 0.0 Then
                                eVar.y3 = Replace(y2.ToString, ",", ".")
                            End If
                        Else
                            eVar.x3 = Replace((x2).ToString, ",", ".")
                            eVar.y3 = Replace((y1 - sideOffset).ToString, ",", ".")
                        End If
                    Else
                        ' Here an edge end runs out in X at y1, and an inner end comes in from y2
                        ' plus sideOffset.
                        If x1 <= panelOffsetLength + yAxis Then
                            eVar.x0 = Replace((x1 - sideOffset).ToString, ",", ".")
                            eVar.y0 = Replace(y1.ToString, ",", ".")
                        Else
                            eVar.x0 = Replace(x1.ToString, ",", ".")
                            eVar.y0 = Replace((y2 + sideOffset).ToString, ",", ".")
                        End If
                        If x2 >= (partCNCUse.lengthXprop - yAxis) Then
                            eVar.x3 = Replace((x2 + sideOffset).ToString, ",", ".")
                            eVar.y3 = Replace(y1.ToString, ",", ".")
                        Else
                            eVar.x3 = Replace((x2).ToString, ",", ".")
                            eVar.y3 = Replace((y2 + sideOffset).ToString, ",", ".")
                        End If
                        ' With no sideOffset, when y0, y1 and y3 agree, y2 is made equal to them;
                        ' when only y2 and y3 agree, y2 takes y1 instead.
                        If valFromString(eVar.y0) = valFromString(eVar.y1) And valFromString(eVar.y1) = valFromString(eVar.y3) And valFromString(eVar.y2) <> valFromString(eVar.y3) And sideOffset = 0 Then
                            eVar.y2 = eVar.y3
                        ElseIf valFromString(eVar.y0) <> valFromString(eVar.y1) And valFromString(eVar.y1) <> valFromString(eVar.y3) And valFromString(eVar.y2) = valFromString(eVar.y3) And sideOffset = 0 Then
                            eVar.y2 = eVar.y1
                        End If
                    End If

                    ' With INIRotate180 "1", every Y reading 0 takes y2. Otherwise y1 takes y2
                    ' only when y1 is 0 and y3 is negative; in every other case y2 takes y1.
                    If sideOffset > panelOffsetLength Then
                        If INIRotate180 = "1" Then
                            If eVar.y0 = 0 Then
                                eVar.y0 = y2
                            End If
                            If eVar.y1 = 0 Then
                                eVar.y1 = y2
                            End If
                            If eVar.y2 = 0 Then
                                eVar.y2 = y2
                            End If
                            If eVar.y3 = 0 Then
                                eVar.y3 = y2
                            End If
                        Else
                            If eVar.y1 = 0 And eVar.y3 < 0 Then
                                eVar.y1 = eVar.y2
                            Else
                                eVar.y2 = eVar.y1
                            End If
                        End If
                    End If
                    ' fromBelow 10 writes the RebateXU tag and returns before the splitting and
                    ' the final Y adjustments below.
                    If fromBelow = 10 Then
                        zeilenSchreiben("<RebateXU>")
                        Exit Sub
                    End If
                    ' Example of the split: x0 0, x3 2500, limit 1000 gives a step of 970 and
                    ' pieces 0–1000, 970–1970 and 1940–x2, each overlapping the next by 30.
                    Dim maxLength As Double = valFromString(paraMaxRebateLength)
                    If valFromString(eVar.x3) - valFromString(eVar.x0) > maxLength And maxLength > 0 Then
                        Dim startX As Double = valFromString(eVar.x0)
                        Dim cutX1 As Double = valFromString(eVar.x1)
                        Dim cutX2 As Double = valFromString(eVar.x2)
                        Dim cutX3 As Double = valFromString(eVar.x3)
                        Dim endx2 As Double = valFromString(eVar.x2)
                        Dim endX As Double = valFromString(eVar.x3)
                        maxLength = maxLength - 30.0
                        ' Each full piece spans the whole limit (step + 30) but startX moves on by
                        ' only the step, which makes the 30 overlap.
                        While endX - startX >= maxLength
                            eVar.x0 = Replace(startX.ToString, ",", ".")
                            eVar.x1 = Replace(startX.ToString, ",", ".")
                            eVar.x2 = Replace((startX + maxLength + 30).ToString, ",", ".")
                            eVar.x3 = Replace((startX + maxLength + 30).ToString, ",", ".")
                            ' When eVar.y1 is under 20, each piece is reversed by swapping x0 with
                            ' x3 and x1 with x2.
                            If eVar.y1 < 20 Then
                                Dim ts As String = eVar.x0
                                eVar.x0 = eVar.x3
                                eVar.x3 = ts
                                ts = eVar.x1
                                eVar.x1 = eVar.x2
                                eVar.x2 = ts
                            End If
                            zeilenSchreiben("<RebateX>")
                            startX = startX + maxLength
                            cutX1 = cutX1 + maxLength
                            ' Each written piece gets its own contour number.
                            contourC += 1
                            eVar.kid = contourC
                        End While
                        ' The last piece ends at the original x2 rather than x3, so the trailing
                        ' overrun is dropped. The method then returns, so the checks below never
                        ' reach a split rebate.
                        eVar.x0 = Replace(startX.ToString, ",", ".")
                        eVar.x1 = Replace(startX.ToString, ",", ".")
                        eVar.x2 = Replace(endx2.ToString, ",", ".")
                        eVar.x3 = Replace(endx2.ToString, ",", ".")
                        If eVar.y1 < 20 Then
                            Dim ts As String = eVar.x0
                            eVar.x0 = eVar.x3
                            eVar.x3 = ts
                            ts = eVar.x1
                            eVar.x1 = eVar.x2
                            eVar.x2 = ts
                        End If


                        zeilenSchreiben("<RebateX>")
                        Exit Sub
                    End If

                    ' y2 is made equal to y0 when the other three Y values already agree.
                    If valFromString(eVar.y0) = valFromString(eVar.y1) And valFromString(eVar.y0) = valFromString(eVar.y3) And valFromString(eVar.y0) <> valFromString(eVar.y2) Then
                        eVar.y2 = eVar.y0
                    End If
                    ' In cut-off mode the cut end x2 matches the approach end x3.
                    If valFromString(INIOffsetRebate) = -1 Then
                        eVar.x2 = eVar.x3
                    End If
                    ' An RW part with y0 below 50 that runs left to right is reversed by swapping
                    ' both X pairs.
                    If partCNCUse.partName = cabConstants.nameRW And valFromString(eVar.y0) < 50 And valFromString(eVar.x3) > valFromString(eVar.x0) Then
                        Dim t As String = eVar.x0
                        eVar.x0 = eVar.x3
                        eVar.x3 = t
                        t = eVar.x1
                        eVar.x1 = eVar.x2
                        eVar.x2 = t
                    End If
                    ' With startPelraTo, a "Befestigung" part on a cabinet turned to 270 gets all of
                    ' its Y values forced to 0.
                    If startPelraTo And eVar.y0 = eVar.y1 And eVar.y1 = eVar.y2 And partCNCUse.partName = "Befestigung" And cabParameterList(partCNCUse.partCabinetActive).cabAngleZprop = 270 Then
                        eVar.y0 = "0"
                        eVar.y1 = "0"
                        eVar.y2 = "0"
                        eVar.y3 = "0"
                    End If
                    zeilenSchreiben("<RebateX>")
                ElseIf Math.Abs(y2 - y1) > Math.Abs(x2 - x1) Then
                    If cutOff Then
                        y1 = 0
                        y2 = partCNCUse.lengthYprop
                    End If
                    ' At the left offset line: an end at or below the bottom edge sets x0 and x1
                    ' to x2 and runs y0 down by sideOffset; otherwise x0 steps left. At the top
                    ' edge y3 runs up; otherwise x3 steps left.
                    If x1 = panelOffsetLength Then
                        If y1 <= panelOffsetLength + yAxis Then
                            eVar.x0 = Replace(x2.ToString, ",", ".")
                            eVar.x1 = Replace(x2.ToString, ",", ".")
                            eVar.y0 = Replace((y1 - sideOffset).ToString, ",", ".")
                        Else
                            eVar.x0 = Replace((x1 - sideOffset).ToString, ",", ".")
                            eVar.y0 = Replace(y1.ToString, ",", ".")
                        End If
                        If y2 >= (partCNCUse.lengthYprop - yAxis) Then
                            eVar.x3 = Replace(x2.ToString, ",", ".")
                            eVar.y3 = Replace((y2 + sideOffset).ToString, ",", ".")
                        Else
                            eVar.x3 = Replace((x1 - sideOffset).ToString, ",", ".")
                            eVar.y3 = Replace(y2.ToString, ",", ".")
                        End If
                    Else
                        ' Away from the left edge, the y1 end goes into x3/y3 and the y2 end into
                        ' x0/y0, the reverse of the branch above.
                        If y1 <= panelOffsetLength + yAxis Then
                            If partCNCUse.rotateOnCNC = 0 Then
                                eVar.x3 = Replace(x1.ToString, ",", ".")
                                eVar.x2 = Replace(x1.ToString, ",", ".")
                                eVar.y3 = Replace((y1 - sideOffset).ToString, ",", ".")
                            ElseIf x2 >= partCNCUse.lengthXprop - panelOffsetLength - 2 Then
                                eVar.x0 = Replace(x1.ToString, ",", ".")
                                eVar.x1 = Replace(x1.ToString, ",", ".")
                                eVar.x2 = Replace(x1.ToString, ",", ".")
                                eVar.x3 = Replace(x1.ToString, ",", ".")
                                eVar.y3 = Replace((y1 - sideOffset).ToString, ",", ".")
                            Else
                                eVar.x0 = Replace(x2.ToString, ",", ".")
                                eVar.x1 = Replace(x2.ToString, ",", ".")
                                eVar.x2 = Replace(x2.ToString, ",", ".")
                                eVar.x3 = Replace(x2.ToString, ",", ".")
                                eVar.y3 = Replace((y1 - sideOffset).ToString, ",", ".")
                            End If
                        Else
                            ' An inner start steps right by sideOffset at the original y1.
                            eVar.x3 = Replace((x2 + sideOffset).ToString, ",", ".")
                            eVar.y3 = Replace(y1.ToString, ",", ".")
                        End If
                        ' The top end follows the same rotateOnCNC and right-edge rules, running
                        ' y0 up by sideOffset.
                        If y2 >= partCNCUse.lengthYprop - yAxis Then
                            If partCNCUse.rotateOnCNC = 0 Then
                                eVar.x0 = Replace(x1.ToString, ",", ".")
                                eVar.y0 = Replace((y2 + sideOffset).ToString, ",", ".")
                            ElseIf x2 >= partCNCUse.lengthXprop - panelOffsetLength - 2 Then
                                eVar.x0 = Replace(x1.ToString, ",", ".")
                                eVar.y0 = Replace((y2 + sideOffset).ToString, ",", ".")
                            Else
                                eVar.x0 = Replace(x2.ToString, ",", ".")
                                eVar.y0 = Replace((y2 + sideOffset).ToString, ",", ".")
                            End If
                        Else
                            eVar.x0 = Replace((x2 + sideOffset).ToString, ",", ".")
                            eVar.y0 = Replace(y2.ToString, ",", ".")
                        End If
                        ' With rotateOnCNC 0, or when y1 is above y2, both cut points are swapped.
                        If partCNCUse.rotateOnCNC = 0 Or valFromString(eVar.y1) > valFromString(eVar.y2) Then
                            Dim t As String = eVar.x1
                            eVar.x1 = eVar.x2
                            eVar.x2 = t
                            t = eVar.y1
                            eVar.y1 = eVar.y2
                            eVar.y2 = t
                        ElseIf valFromString(eVar.x1) > valFromString(eVar.pl) / 2 And valFromString(eVar.y0) > valFromString(eVar.y3) And valFromString(eVar.y3) > 0 Then
                            eVar.x2 = eVar.x1
                            Dim t As String = eVar.y1
                            eVar.y1 = eVar.y2
                            eVar.y2 = t
                        ElseIf valFromString(eVar.y0) > valFromString(eVar.y3) Then
                            Dim t As String = eVar.x3
                            eVar.x3 = eVar.x0
                            eVar.x0 = t
                            t = eVar.y3
                            eVar.y3 = eVar.y0
                            eVar.y0 = t
                            If valFromString(eVar.x2) > valFromString(eVar.x1) Then
                                eVar.x2 = eVar.x1
                            Else
                                eVar.x1 = eVar.x2
                            End If
                            ' If x1 reaches eVar.pl and exceeds the local x1, all four X values
                            ' fall back to the local x1.
                            If valFromString(eVar.x1) >= valFromString(eVar.pl) And valFromString(eVar.x1) > x1 Then
                                eVar.x0 = x1
                                eVar.x1 = x1
                                eVar.x2 = x1
                                eVar.x3 = x1
                            End If
                            ' In the right half, when the Y pairs already match, both the cut and
                            ' approach Y pairs are swapped again.
                            If valFromString(eVar.x1) > valFromString(eVar.pl) / 2 And valFromString(eVar.y3) = valFromString(eVar.y2) And valFromString(eVar.y0) = valFromString(eVar.y1) Then
                                t = eVar.y1
                                eVar.y1 = eVar.y2
                                eVar.y2 = t
                                t = eVar.y3
                                eVar.y3 = eVar.y0
                                eVar.y0 = t
                            End If
                        End If
                    End If
                    ' An x1 under 30 that lies left of x2 takes x2.
                    If valFromString(eVar.x1) <> valFromString(eVar.x2) And valFromString(eVar.x1) < valFromString(eVar.x2) And valFromString(eVar.x1) < 30 Then
                        eVar.x1 = eVar.x2
                    End If
                    ' Both branches set x1 to x2, so INIRotate180 makes no difference here.
                    If sideOffset > panelOffsetLength Then
                        If INIRotate180 = "1" Then
                            eVar.x1 = eVar.x2
                        Else
                            eVar.x1 = eVar.x2
                        End If
                    End If

                    ' For panelOffset "10" without a premilled edge, the cut start is reset to the
                    ' local x1/y1, which undoes the X and Y swaps above for that point.
                    If panelOffset = "10" And Not premillEdge Then
                        eVar.x1 = Replace(x1.ToString, ",", ".")
                        eVar.y1 = Replace(y1.ToString, ",", ".")
                    End If
                    ' In the left half of eVar.pl, y1 must not exceed y2; in the right half, y1
                    ' must not be less than y2. Both Y pairs swap together. For example, eVar.pl
                    ' 800, x1 20, y1 500, y2 100 becomes y1 100, y2 500.
                    If valFromString(eVar.x1) < valFromString(eVar.pl) / 2 Then
                        If valFromString(eVar.y2) < valFromString(eVar.y1) Then
                            Dim t As String = eVar.y1
                            eVar.y1 = eVar.y2
                            eVar.y2 = t
                            t = eVar.y0
                            eVar.y0 = eVar.y3
                            eVar.y3 = t
                        End If
                    Else
                        If valFromString(eVar.y2) > valFromString(eVar.y1) Then
                            Dim t As String = eVar.y1
                            eVar.y1 = eVar.y2
                            eVar.y2 = t
                            t = eVar.y0
                            eVar.y0 = eVar.y3
                            eVar.y3 = t
                        End If
                    End If
                    ' fromBelow 10 selects the RebateYU tag; every other value writes RebateY.
                    If fromBelow = 10 Then
                        zeilenSchreiben("<RebateYU>")
                    Else
                        zeilenSchreiben("<RebateY>")
                    End If
                End If
            End If
        End If
    End Sub

End Module
