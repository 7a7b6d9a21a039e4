' Writes the CNC program lines for one groove of the current part by turning the groove's start
' and end points into machine coordinates and choosing a machining tag. It first uses the groove's
' distance to the part edge, its pattern and the part name to decide whether writeRebate should
' handle it instead. Otherwise it mirrors coordinates for work from below and applies edge,
' panel-offset, overrun and angle corrections. It then picks a tool width and writes either
' several side-by-side passes or a single line. Values reach the output through the shared eVar
' fields and zeilenSchreiben, and the global INIGrooveType is changed for wide grooves and
' restored on both exits.
Imports System.IO


Partial Module tcCNC
    ''' <summary>
    ''' fromBelow is tested for 1 (mirror X before writing) and 10 (underside tool width and a "U"
    ''' suffix on the tag); any other value leaves the coordinates unmirrored. w is used only when
    ''' the groove is handed to writeRebate.
    ''' </summary>
    Public Sub writeGroove(ByVal w As StreamWriter, ByVal pg As cabParts.Groove, ByVal fromBelow As Integer)
        initializeEVar()
        Dim xA As Double = pg.groovePosX
        Dim yA As Double = pg.groovePosY
        Dim xE As Double = pg.groovePosX1
        ' The end Y is passed through minWert together with the part's Y length before any edge
        ' distance is computed from it.
        Dim yE As Double = minWert(pg.groovePosY1, partCNCUse.lengthYprop)
        Dim L As Double = partCNCUse.lengthXprop
        Dim B As Double = partCNCUse.lengthYprop
        ' Commas are replaced by dots because Val reads only a period as the decimal separator, so
        ' "1,5" would otherwise parse as 1.
        Dim nt As Double = Val(Replace(INIGrooveAddDepth.ToString, ",", "."))
        Dim nb As Double = Val(Replace(INIGrooveAddWidth.ToString, ",", "."))
        Dim PartName As String = partCNCUse.partName
        ' Breite is the distance from the groove to the opposite part edge. A value of 2 or less
        ' later routes a "rebate" pattern to writeRebate.
        Dim Breite As Double = B - yE

        ' When the groove runs further in Y than in X, it lies along Y, so the distance is
        ' measured in X to the right edge instead.
        If (Math.Abs(xE - xA) < Math.Abs(yE - yA)) Then
            Breite = L - xE
        End If

        ' For a part turned on the machine, the relevant edge is the near one, so the distance
        ' becomes yA, or for a Y-running groove L - xA. If xA is under 2, xA itself is used.
        If (INIRotate180 = "1" Or (partCNCUse.rotateOnCNC = 1 And Breite > 1)) Then
            Breite = yA

            If (Math.Abs(xE - xA) < Math.Abs(yE - yA)) Then
                Breite = L - xA

                If (xA < 2) Then
                    Breite = xA
                End If
            End If
        End If

        ' A negative start combined with a small end is reordered. For example, xA = -5 and xE = 3
        ' become xA = 3 and xE = 5.
        If (xA < 0 And xE < 10) Then
            Dim xAE As Double = xE
            xE = -1 * xA
            xA = xAE
        End If

        ' The configured groove type is saved because it is a shared global and may be overridden
        ' below. Both exit paths put it back.
        Dim INIGrooveTypeAlt As String = INIGrooveType
        If (Val(INIGrooveTypeRouter) > 0 And pg.grooveWidth > Val(INIGrooveTypeRouter) And PartName <> nameSystemDrawerboxBottom) Then
            INIGrooveType = "2"
        End If

        ' This check runs after the router check, so a groove wider than both thresholds ends up
        ' as a pocket (type 3). Drawer box bottoms keep the configured type.
        If (Val(INIGrooveTypePocket) > 0 And pg.grooveWidth > Val(INIGrooveTypePocket) And PartName <> nameSystemDrawerboxBottom) Then
            INIGrooveType = "3"
        End If

        If (PartName = nameDrawerboxBack) Then
            PartName = PartName
        End If

        ' A rebate is handed off only if this method has not just switched the groove to pocket
        ' mode. It also needs to sit at an edge (Breite ≤ 2), or run along X starting at yA = 0,
        ' or belong to the named parts. INIGrooveType is restored before the early exit.
        If (pg.groovePatternName = "rebate" And (INIGrooveType <> "3" Or INIGrooveTypeAlt = "3") And (Breite <= 2 Or (yA = 0 And Math.Abs(xE - xA) > Math.Abs(yE - yA) Or PartName = nameRW Or PartName = nameSystemDrawerboxBottom))) Then
            writeRebate(w, pg, fromBelow)
            INIGrooveType = INIGrooveTypeAlt
            Exit Sub
        ElseIf (pg.groovePatternName = "grooveSLD" Or pg.groovePatternName = "grooveLED") Then
            nt = 0
            nb = 0
        ElseIf ((PartName = nameBlendeLinks Or PartName = nameBlendeRechts Or PartName = nameBlendeOben Or PartName = "Befestigung") And startPelraTo) Then
            nt = 0
            nb = 0
        End If

        ' Work from below mirrors X. xES keeps the old end, because xE is overwritten before the
        ' new start is derived from it.
        If (fromBelow = 1) Then
            Dim xES As Double = xE

            ' With a pre-milled edge, X is mirrored about the panel length minus the added length.
            ' For example, pl = 600, add = 4, xA = 10, xE = 50 gives xE = 586 and xA = 546.
            If (premillEdge And premillEdgeMM > 0) Then
                xE = valFromString(eVar.pl) - valFromString(INIAddLength) - xA
                xA = valFromString(eVar.pl) - valFromString(INIAddLength) - xES

                ' This block undoes the first mirror and then mirrors about pl alone. In the
                ' example above, xA becomes 600 - 50 = 550 and xE becomes 590. It then corrects by
                ' the difference between premillEdgeMM and the edge values in partListArray.
                If (CNC2NoEdgesWithPremillEdgeMM = True) Then
                    xA = valFromString(eVar.pl) - valFromString(INIAddLength) - xA
                    xE = valFromString(eVar.pl) - valFromString(INIAddLength) - xE
                    xA = valFromString(eVar.pl) - xA
                    xE = valFromString(eVar.pl) - xE

                    If (valFromString(partCNCUse.partListArray(10)) > 0) Then
                        xA = xA + premillEdgeMM - valFromString(partCNCUse.partListArray(10))
                        xE = xE - premillEdgeMM + valFromString(partCNCUse.partListArray(10))
                    End If

                    If (valFromString(partCNCUse.partListArray(7)) > 0 And isFormatted = False) Then
                        yA = yA - premillEdgeMM + valFromString(partCNCUse.partListArray(7))
                    End If
                End If

                If ((panelOffset = "10" Or panelOffset = "2") And premillEdge And premillEdgeMM > 0) Then
                    xA = xA - premillEdgeMM + valFromString(partCNCUse.partListArray(10))
                    yA = yA + premillEdgeMM - valFromString(partCNCUse.partListArray(7))
                End If
            Else
                ' Without a pre-milled edge, X is mirrored about the part length. L = 600, xA =
                ' 10, xE = 50 gives xA = 550, xE = 590.
                xE = partCNCUse.lengthXprop - xA
                xA = partCNCUse.lengthXprop - xES

                If ((panelOffset = "10" Or panelOffset = "2") And premillEdge And premillEdgeMM > 0) Then
                    xA = xA - premillEdgeMM + valFromString(partCNCUse.partListArray(16))
                    yA = yA + premillEdgeMM - valFromString(partCNCUse.partListArray(7))
                ElseIf ((panelOffset = "10" Or panelOffset = "2") And premillEdge = False) Then
                    xA = xA - valFromString(partCNCUse.partListArray(10))
                    yA = yA - valFromString(partCNCUse.partListArray(7))
                    xE = xE - valFromString(partCNCUse.partListArray(10))
                    yE = yE - valFromString(partCNCUse.partListArray(7))
                End If
            End If
        ElseIf ((panelOffset = "10" Or panelOffset = "2") And premillEdge = False) Then
            xA = xA - valFromString(partCNCUse.partListArray(16))
            yA = yA - valFromString(partCNCUse.partListArray(7))
            xE = xE - valFromString(partCNCUse.partListArray(16))
            yE = yE - valFromString(partCNCUse.partListArray(7))
        End If

        ' offSetGroove totals every overrun added to the start or end, so the written groove
        ' length can be extended by the same amount.
        Dim offSetGroove As Double = 0

        ' Direction is judged from the original groove points, not the mirrored ones. A start
        ' within the trigger distance of the edge gets INIOffsetGroove; otherwise the saw-diameter
        ' overrun is used if configured.
        If (Math.Abs(pg.groovePosX - pg.groovePosX1) > Math.Abs(pg.groovePosY - pg.groovePosY1)) Then
            If (xA <= valFromString(INITriggerDistGroove) And INITriggerDistGroove <> "") Then
                xA = xA - valFromString(INIOffsetGroove)
                offSetGroove = offSetGroove + valFromString(INIOffsetGroove)
            ElseIf (valFromString(INIOffsetForDiameterSaw) > 0) Then
                xA = xA - valFromString(INIOffsetForDiameterSaw)
                offSetGroove = offSetGroove + valFromString(INIOffsetForDiameterSaw)
            End If
        Else
            If (yA <= valFromString(INITriggerDistGroove) And INITriggerDistGroove <> "") Then
                yA = yA - valFromString(INIOffsetGroove)
                offSetGroove = offSetGroove + valFromString(INIOffsetGroove)
            ElseIf (valFromString(INIOffsetForDiameterSaw) > 0) Then
                yA = yA - valFromString(INIOffsetForDiameterSaw)
                offSetGroove = offSetGroove + valFromString(INIOffsetForDiameterSaw)
            End If
        End If

        ' This mirrors the start check at the far edge: an end within the trigger distance of L
        ' (or B for a Y groove) is pushed outward.
        If (Math.Abs(pg.groovePosX - pg.groovePosX1) > Math.Abs(pg.groovePosY - pg.groovePosY1)) Then
            If (xE >= L - valFromString(INITriggerDistGroove) And INITriggerDistGroove <> "") Then
                xE = xE + valFromString(INIOffsetGroove)
                offSetGroove = offSetGroove + valFromString(INIOffsetGroove)
            ElseIf (valFromString(INIOffsetForDiameterSaw) > 0) Then
                xE = xE + valFromString(INIOffsetForDiameterSaw)
                offSetGroove = offSetGroove + valFromString(INIOffsetForDiameterSaw)
            End If
        Else
            If (yE >= B - valFromString(INITriggerDistGroove) And INITriggerDistGroove <> "") Then
                yE = yE + valFromString(INIOffsetGroove)
                offSetGroove = offSetGroove + valFromString(INIOffsetGroove)
            ElseIf (valFromString(INIOffsetForDiameterSaw) > 0) Then
                yE = yE + valFromString(INIOffsetForDiameterSaw)
                offSetGroove = offSetGroove + valFromString(INIOffsetForDiameterSaw)
            End If
        End If


        ' breitezeile is the width cut by one pass. Pocket mode sets it to 0, which forces the
        ' single-line branch below.
        Dim breitezeile As String = sawThickness
        If (Val(INIGrooveType) = 2) Then
            breitezeile = routerGrooveThickness
        ElseIf (Val(INIGrooveType) = 3) Then
            breitezeile = 0
        End If

        ' Underside work always uses the underside saw thickness, even in pocket mode, so a pocket
        ' from below can still be split into passes.
        If (fromBelow = 10) Then
            breitezeile = sawThicknessU
        End If

        ' The angle correction applies only when the added-length setting contains "/" and the
        ' part has a left angle. Both X points shift by the same amount.
        If (partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0) Then
            xA = Math.Round(xA + valFromString(iniAddLengthAngle), 2)
            xE = Math.Round(xE + valFromString(iniAddLengthAngle), 2)
        End If

        If (partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0) Then
            yA = yA + valFromString(iniAddWidthAngle)
            yE = yE + valFromString(iniAddWidthAngle)
        End If

        ' X is rounded to two decimals so the exact comparisons with 0 and the panel length below
        ' can match.
        xA = Math.Round(xA, 2)
        xE = Math.Round(xE, 2)

        ' For pockets, any coordinate that sits exactly on a panel edge is pushed outward by this
        ' setting so the pocket runs past the edge.
        Dim add As Double = valFromString(INI.Lesen("CNC", "addToPocketOnEdge", iniTelteDex))
        If (add <> 0 And Val(INIGrooveType) = 3) Then
            If (xA = 0) Then
                xA = xA - add
            End If

            If (xE = valFromString(eVar.pl)) Then
                xE = xE + add
            End If

            If (yA = 0) Then
                yA = yA - add
            End If

            If (yE = valFromString(eVar.pb)) Then
                yE = yE + add
            End If
        End If

        Dim name As String = ""
        ' Multiple passes are needed when one tool width is narrower than the groove width plus
        ' the extra width nb.
        If (Val(breitezeile) < pg.grooveWidth + nb And Val(breitezeile) <> 0) Then
            Dim diameter As Double = Math.Round(pg.grooveWidth + nb, 2)
            ' rest is the number of whole tool widths in the groove, and the loop runs rest + 1
            ' times. For example, 8 / 3.2 gives rest = 2, so passes are cut at offsets 0, 3.2 and
            ' a final 4.8 (8 - 3.2).
            Dim rest As Integer = Int(diameter / Val(breitezeile))
            For k As Integer = 0 To rest
                ' Every coordinate is stored as text with a dot decimal. The start Y is used for
                ' both ends, and the per-pass offset is added later.
                eVar.x1 = Replace((xA + panelOffsetLength).ToString, ",", ".")
                eVar.y1 = Replace((yA + panelOffsetWidth).ToString, ",", ".")
                eVar.x2 = Replace((xE + panelOffsetLength).ToString, ",", ".")
                eVar.y2 = Replace((yA + panelOffsetWidth).ToString, ",", ".")
                eVar.nb = Replace(diameter.ToString, ",", ".")
                eVar.t = Replace((pg.grooveDepth + nt).ToString, ",", ".")
                ' The second assignment overwrites the first, so depth is always written as a
                ' positive value plus the extra depth.
                eVar.t = Replace((Math.Abs(pg.grooveDepth) + nt).ToString, ",", ".")
                ' The initial length combines the X span with the original Y span. The X and Y
                ' branches below replace it.
                eVar.nl = Replace(Math.Sqrt((xA - xE) * (xA - xE) + (pg.groovePosY - pg.groovePosY1) * (pg.groovePosY - pg.groovePosY1)).ToString, ",", ".")
                eVar.nwinkel = "0"
                eVar.nwinkelalpha = "0"
                eVar.wzg = INIGrooveToolSaw
                eVar.WKZkorr = "NutKORR"
                eVar.kid = contourC
                ' nid numbers the pass within this groove, while id comes from the shared counter
                ' tcnC, which increases with every pass written.
                eVar.nid = k
                tcnC += 1
                eVar.id = tcnC

                ' Both branches apply the same shift: when the part is turned 180°, the groove is
                ' moved down by the extra width.
                If (YMirror = "1" And INIRotate180 = "1") Then
                    eVar.y1 = valFromString(eVar.y1) - nb
                    eVar.y2 = valFromString(eVar.y2) - nb
                ElseIf (INIRotate180 = "1") Then
                    eVar.y1 = valFromString(eVar.y1) - nb
                    eVar.y2 = valFromString(eVar.y2) - nb
                End If

                ' If the groove's Y extent equals its total width, within nb + 0.01, the groove
                ' runs along X. A matching X extent means it runs along Y.
                Dim difY1Y22 As Double = Math.Abs(Math.Abs(pg.groovePosY - pg.groovePosY1) - valFromString(eVar.nb))
                Dim difY2X2 As Double = Math.Abs(Math.Abs(pg.groovePosX - pg.groovePosX1) - valFromString(eVar.nb))

                If (eVar.nwinkel <> "0") Then
                    eVar.nb = Replace(diameter.ToString, ",", ".")
                    name = "<GrooveXYAngle>"
                ElseIf (difY1Y22 < nb + 0.01) Then
                    eVar.y1 = valFromString(eVar.y1) + (k * Val(breitezeile))
                    eVar.y2 = valFromString(eVar.y2) + (k * Val(breitezeile))

                    ' The last pass is placed so its far side meets the groove edge, with start =
                    ' yA + diameter - tool width, rather than continuing in fixed steps.
                    If (k = rest) Then
                        eVar.y1 = yA + panelOffsetWidth + diameter - Val(breitezeile)
                        eVar.y2 = yA + panelOffsetWidth + diameter - Val(breitezeile)

                        If (YMirror = "1" And INIRotate180 = "1") Then
                            eVar.y1 = valFromString(eVar.y1) - nb
                            eVar.y2 = valFromString(eVar.y2) - nb
                        ElseIf (INIRotate180 = "1") Then
                            eVar.y1 = valFromString(eVar.y1) - nb
                            eVar.y2 = valFromString(eVar.y2) - nb
                        End If

                        ' When the width is an exact multiple of the tool, the last pass would
                        ' repeat the previous one, so it is skipped. For example, 6.4 / 3.2 gives
                        ' rest = 2 and a remainder of 0.
                        If (Math.Abs(diameter - Val(breitezeile) * k) < 0.01) Then
                            Exit For
                        End If
                    End If

                    eVar.nb = Replace(diameter.ToString, ",", ".")
                    eVar.y1 = Replace(eVar.y1, ",", ".")
                    eVar.y2 = Replace(eVar.y2, ",", ".")
                    eVar.nl = Replace(Math.Round(pg.grooveLength, 2).ToString, ",", ".")
                    ' Only the second length assignment takes effect, so an X groove's length is
                    ' the rounded X span without offSetGroove.
                    eVar.nl = Replace(Math.Round(Math.Abs(xA - xE), 2).ToString, ",", ".")

                    ' The tag name follows the groove type; router and pocket types also switch
                    ' the tool. An unknown type keeps the tag from an earlier pass, or an empty
                    ' tag that writes nothing.
                    If (Val(INIGrooveType) = 0) Then
                        name = "<GrooveX>"
                    ElseIf (Val(INIGrooveType) = 1) Then
                        name = "<GrooveXSaw>"
                    ElseIf (Val(INIGrooveType) = 2) Then
                        eVar.wzg = INIGrooveToolMill
                        name = "<GrooveXMill>"
                    ElseIf (Val(INIGrooveType) = 3) Then
                        eVar.wzg = INIGrooveToolMill

                        If (INIGrooveToolMillPocket <> "") Then
                            eVar.wzg = INIGrooveToolMillPocket
                        End If

                        name = "<GrooveXPocket>"
                    End If
                ElseIf (difY2X2 < nb + 0.01) Then
                    ' The side of the panel decides the stepping direction. Grooves in the left
                    ' half step leftward from the end X, the others step rightward from the start
                    ' X, and both ends of a pass share one X.
                    If (valFromString(eVar.x1) < valFromString(eVar.pl) / 2) Then
                        eVar.x1 = valFromString(eVar.x2) - (k * Val(breitezeile))
                        eVar.x2 = valFromString(eVar.x2) - (k * Val(breitezeile))
                    Else
                        eVar.x2 = valFromString(eVar.x1) + (k * Val(breitezeile))
                        eVar.x1 = valFromString(eVar.x1) + (k * Val(breitezeile))
                    End If

                    eVar.y2 = Replace((yE + panelOffsetWidth).ToString, ",", ".")

                    ' The last Y pass is set one tool width inside the groove edge opposite the
                    ' stepping start. Exact multiples are skipped, as in the X case.
                    If (k = rest) Then
                        If (valFromString(eVar.x1) < valFromString(eVar.pl) / 2) Then
                            eVar.x1 = xE + panelOffsetLength - diameter + Val(breitezeile)
                            eVar.x2 = xE + panelOffsetLength - diameter + Val(breitezeile)
                        Else
                            eVar.x1 = xA + panelOffsetLength + diameter - Val(breitezeile)
                            eVar.x2 = xA + panelOffsetLength + diameter - Val(breitezeile)
                        End If

                        If (Math.Abs(diameter - Val(breitezeile) * k) < 0.01) Then
                            Exit For
                        End If
                    End If

                    eVar.x1 = Replace(eVar.x1.ToString, ",", ".")
                    eVar.x2 = Replace(eVar.x2.ToString, ",", ".")
                    eVar.nb = Replace(diameter.ToString, ",", ".")
                    eVar.nl = Replace(Math.Round(pg.grooveLength, 2).ToString, ",", ".")
                    ' A Y groove's length is its nominal length plus every overrun added at the
                    ' start and end.
                    eVar.nl = Replace((valFromString(eVar.nl) + offSetGroove).ToString, ",", ".")

                    If (Val(INIGrooveType) = 0) Then
                        name = "<GrooveY>"
                    ElseIf (Val(INIGrooveType) = 1) Then
                        name = "<GrooveYSaw>"
                    ElseIf (Val(INIGrooveType) = 2) Then
                        eVar.wzg = INIGrooveToolMill
                        name = "<GrooveYMill>"
                    ElseIf (Val(INIGrooveType) = 3) Then
                        eVar.wzg = INIGrooveToolMill

                        If (INIGrooveToolMillPocket <> "") Then
                            eVar.wzg = INIGrooveToolMillPocket
                        End If

                        name = "<GrooveYPocket>"
                    End If
                Else
                    eVar.nb = Replace(diameter.ToString, ",", ".")
                    name = "<GrooveXY>"
                End If

                ' An empty name writes nothing. Underside work inserts "U" before the closing
                ' bracket, so "<GrooveX>" becomes "<GrooveXU>".
                If (name <> "") Then
                    If (fromBelow = 10) Then
                        name = Replace(name, ">", "U>")
                    End If

                    zeilenSchreiben(name)
                End If
            Next
        Else
            eVar.x1 = Replace((xA + panelOffsetLength).ToString, ",", ".")
            eVar.y1 = Replace((yA + panelOffsetWidth).ToString, ",", ".")
            eVar.x2 = Replace((xE + panelOffsetLength).ToString, ",", ".")
            eVar.y2 = Replace((yE + panelOffsetWidth).ToString, ",", ".")
            eVar.nb = Replace(pg.grooveWidth.ToString, ",", ".")
            eVar.t = Replace((pg.grooveDepth + nt).ToString, ",", ".")
            eVar.t = Replace((Math.Abs(pg.grooveDepth) + nt).ToString, ",", ".")
            eVar.nl = Replace(Math.Sqrt((xA - xE) * (xA - xE) + (pg.groovePosY - pg.groovePosY1) * (pg.groovePosY - pg.groovePosY1)).ToString, ",", ".")
            eVar.nl = Replace((valFromString(eVar.nl) + offSetGroove).ToString, ",", ".")
            eVar.nwinkel = "0"
            eVar.nwinkelalpha = "0"
            eVar.wzg = INIGrooveToolSaw
            eVar.WKZkorr = "NutKORR"
            eVar.kid = contourC
            ' The written width always includes the extra width nb. Direction below is still
            ' tested against the nominal groove width.
            eVar.nb = Replace(Math.Round(pg.grooveWidth + nb, 2).ToString, ",", ".")

            If (eVar.nwinkel <> "0") Then
                name = "<GrooveXYAngle>"
            ElseIf (Math.Abs(Math.Abs(pg.groovePosY - pg.groovePosY1) - pg.grooveWidth) < 0.01) Then
                eVar.nl = Replace(Math.Round(pg.grooveLength, 2).ToString, ",", ".")
                eVar.nl = Replace(Math.Round(Math.Abs(xA - xE), 2).ToString, ",", ".")

                If (YMirror = "1" And INIRotate180 = "1") Then
                    eVar.y1 = Replace((valFromString(eVar.y1) - nb).ToString, ",", ".")
                ElseIf (INIRotate180 = "1") Then
                    eVar.y1 = Replace((valFromString(eVar.y1) - nb).ToString, ",", ".")
                Else
                    eVar.y2 = Replace((valFromString(eVar.y2) + nb).ToString, ",", ".")
                End If

                If (Val(INIGrooveType) = 0) Then
                    name = "<GrooveX>"
                ElseIf (Val(INIGrooveType) = 1) Then
                    name = "<GrooveXSaw>"
                ElseIf (Val(INIGrooveType) = 2) Then
                    eVar.wzg = INIGrooveToolMill
                    name = "<GrooveXMill>"
                ElseIf (Val(INIGrooveType) = 3) Then
                    eVar.wzg = INIGrooveToolMill

                    If (INIGrooveToolMillPocket <> "") Then
                        eVar.wzg = INIGrooveToolMillPocket
                    End If

                    name = "<GrooveXPocket>"
                End If
            ElseIf (Math.Abs(Math.Abs(pg.groovePosX - pg.groovePosX1) - pg.grooveWidth) < 0.01) Then
                ' For a Y groove, nb widens the cut on the X side that depends on machine rotation
                ' and whether work is from below. Unrotated parts always extend x2.
                If (partCNCUse.rotateOnCNC = 1 And INIRotate180 = "1") Then
                    If (fromBelow = 1) Then
                        eVar.x2 = Replace((xE + panelOffsetLength + nb).ToString, ",", ".")
                    Else
                        eVar.x1 = Replace((xA + panelOffsetLength - nb).ToString, ",", ".")
                    End If
                ElseIf (partCNCUse.rotateOnCNC = 1) Then
                    If (fromBelow = 0) Then
                        eVar.x2 = Replace((xE + panelOffsetLength + nb).ToString, ",", ".")
                    Else
                        eVar.x1 = Replace((xA + panelOffsetLength - nb).ToString, ",", ".")
                    End If
                Else
                    eVar.x2 = Replace((valFromString(Replace(eVar.x2, ",", ".")) + nb).ToString, ",", ".")
                End If

                eVar.nl = Replace(Math.Round(pg.grooveLength, 2).ToString, ",", ".")
                eVar.nl = Replace((valFromString(eVar.nl) + offSetGroove).ToString, ",", ".")

                If (Val(INIGrooveType) = 0) Then
                    name = "<GrooveY>"
                ElseIf (Val(INIGrooveType) = 1) Then
                    name = "<GrooveYSaw>"
                ElseIf (Val(INIGrooveType) = 2) Then
                    eVar.wzg = INIGrooveToolMill
                    name = "<GrooveYMill>"
                ElseIf (Val(INIGrooveType) = 3) Then
                    eVar.wzg = INIGrooveToolMill

                    If (INIGrooveToolMillPocket <> "") Then
                        eVar.wzg = INIGrooveToolMillPocket
                    End If

                    name = "<GrooveYPocket>"
                End If
            ElseIf (Math.Abs(Math.Abs(pg.groovePosZ - pg.groovePosZ1) - pg.grooveWidth) < 0.01 And pg.grooveDirection.y = -1) Then
                eVar.z1 = Replace(pg.groovePosZ1.ToString, ",", ".")
                eVar.z2 = Replace((pg.groovePosZ1 + valFromString(eVar.nb)).ToString, ",", ".")
                name = "<HGrooveBack>"
            ElseIf (Math.Abs(Math.Abs(pg.groovePosZ - pg.groovePosZ1) - pg.grooveWidth) < 0.01 And pg.grooveDirection.y = 1) Then
                eVar.z1 = Replace(pg.groovePosZ1.ToString, ",", ".")
                eVar.z2 = Replace((pg.groovePosZ1 + valFromString(eVar.nb)).ToString, ",", ".")
                name = "<HGrooveFront>"
            Else
                name = "<GrooveXY>"
            End If

            ' On the underside, a Y groove is also moved in X by the extra width before the line
            ' is written.
            If (name <> "") Then
                If (fromBelow = 10) Then
                    name = Replace(name, ">", "U>")

                    If (name = "<GrooveYU>") Then
                        eVar.x1 = Replace(valFromString(eVar.x1) + nb, ",", ".")
                        eVar.x2 = Replace(valFromString(eVar.x2) + nb, ",", ".")
                    End If
                End If

                zeilenSchreiben(name)
            End If
        End If

        ' The configured type is restored so a router or pocket override does not carry over to
        ' the next groove.
        INIGrooveType = INIGrooveTypeAlt
    End Sub

End Module
