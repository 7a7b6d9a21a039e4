Partial Public Module changeVarsUI
    ''' <summary>
    ''' Adds the groove valVar to part connectionAreaPartID2IN of cabinet cabParameterActiveIN,
    ''' unless it can instead be merged into one of that part's existing grooves. A series of guards
    ''' first drops grooves that are zero-width or too shallow, and skips some part and groove
    ''' combinations entirely. The method then reads a join tolerance and looks for an existing
    ''' groove with the same cross-section that the new one continues; when it finds one, it
    ''' stretches that groove and returns. Otherwise it normalises the groove, may turn a rebate
    ''' into a groove at mitred back joints, appends it, checks the configured minimum width and
    ''' adds the groove's length to the cabinet's price entry. The method reads and writes the
    ''' shared cabParameterList, priceDV, startPelraTo and INI settings.
    ''' </summary>
    Public Sub cabParameterList_cabPartList_partGrooves_Add(cabParameterActiveIN As Integer, connectionAreaPartID2IN As Integer, valVar As cabParts.Groove)
        ' An index at or beyond the end of cabPartList makes the whole method do nothing. No
        ' groove is added and no error is raised.
        If cabParameterList(cabParameterActiveIN).cabPartList.Count > connectionAreaPartID2IN Then
            ' In the empty Then branch nothing is added. This happens for an "XY" part that
            ' already has grooves and whose posYprop is at or beyond both Y ends of the new
            ' groove. VB's And does not short-circuit, so every operand here is evaluated.
            If cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partGrooves.Count > 0 And cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partOrientation = "XY" And
         cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).posYprop >= valVar.groovePosY And cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).posYprop >= valVar.groovePosY1 Then
            Else
                ' A width of exactly 0 discards the groove with no other effect.
                If valVar.grooveWidth = 0 Then
                Else
                    ' Depths up to and including 0.1 are treated as no groove and dropped. A depth
                    ' of 0.1 is rejected, while 0.11 passes.
                    If valVar.grooveDepth <= 0.1 Then
                    Else
                        If cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partName = cabConstants.nameBodenOben Then
                            'NUT am Boden oben wieder ein teil weiter vorne aber ansonsten aussen 
                            cabParameterActiveIN = cabParameterActiveIN
                        End If
                        ' Parts without a bottom polygon never receive grooves. The polygon is
                        ' read in the following condition.
                        If Not cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partPolygonBottom Is Nothing Then
                            ' This is the join tolerance. It is the largest gap between the end of
                            ' an existing groove and the start of the new one that still lets them
                            ' be merged.
                            Dim valGroove4 As Double
                            ' The empty Then branch skips the groove completely, with no join, no
                            ' add and no price. That applies to a rebate more than 20 above the
                            ' part's posZprop on a nameRW part, where polygon points 2 and 3
                            ' differ in z and the polygon has fewer than 9 points, but not 7.
                            If valVar.groovePosZ > cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).posZprop + 20 And valVar.groovePatternName = "rebate" And cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partName = cabConstants.nameRW And cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partPolygonBottom(2).z <> cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partPolygonBottom(3).z And cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partPolygonBottom.Count < 9 And cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partPolygonBottom.Count <> 7 Then
                            Else
                                ' Comma decimals from the INI file are converted before Val, so
                                ' "12,5" becomes 12.5. Val yields 0 for an empty or non-numeric
                                ' value, and a tolerance of 0 makes every "< valGroove4" test
                                ' below false, so no joining happens.
                                valGroove4 = Val(Replace(INI.Lesen("CNC", "JoinGrooveUpTo", iniTelteDex), ",", "."))
                                If startPelraTo = True Then
                                    ' In startPelraTo mode the INI tolerance is ignored and grooves
                                    ' up to 99 apart are joined.
                                    valGroove4 = 99
                                    If cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partName = cabConstants.nameBodenOben Then
                                        valGroove4 = valGroove4 'Unterboden
                                        ' The shift of 13 happens only for the first groove on a
                                        ' nameBodenOben part, and only when the groove spans a
                                        ' range in Z. Because valVar itself is changed, the
                                        ' shifted X is also used by the join tests and by the add
                                        ' below.
                                        If cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partGrooves.Count = 0 And valVar.groovePosZ <> valVar.groovePosZ1 Then

                                            valVar.groovePosX = valVar.groovePosX - 13 'Oben 2008-09-04
                                        End If
                                    End If
                                End If
                                ' This loop finds an existing groove with the same cross-section
                                ' as the new one. The first one that lines up end-to-end within
                                ' valGroove4 is extended in place, and the method exits without
                                ' adding valVar or raising the price.
                                For Each grooveRueckwand As cabParts.Groove In cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partGrooves
                                    'map dgs maße vergleichen
                                    If cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 And Math.Abs(grooveRueckwand.groovePosY - valVar.groovePosY) < 0.01 And Math.Abs(grooveRueckwand.groovePosY1 - valVar.groovePosY1) < 0.01 And Math.Abs(grooveRueckwand.grooveDepth - valVar.grooveDepth) < 0.01 Or
                             Not cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 And Math.Abs(grooveRueckwand.groovePosX - valVar.groovePosX) < 0.01 And Math.Abs(grooveRueckwand.groovePosX1 - valVar.groovePosX1) < 0.01 And Math.Abs(grooveRueckwand.grooveDepth - valVar.grooveDepth) < 0.01 Then
                                        ' Parts oriented "YZ" or "ZY" are joined along Z, and the
                                        ' X position must match within 0.01. Example with
                                        ' tolerance 99: an existing groove from Z 0 to 300 and a
                                        ' new one from 305 to 600 differ by 5 at the meeting
                                        ' point. The existing groove then becomes 0 to 600 with
                                        ' length 600.
                                        If cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partOrientation = "YZ" Or cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partOrientation = "ZY" Then
                                            ' This case covers the new groove continuing past the
                                            ' existing groove's far end.
                                            If Math.Abs(grooveRueckwand.groovePosZ1 - valVar.groovePosZ) < valGroove4 And Math.Abs(grooveRueckwand.groovePosX - valVar.groovePosX) < 0.01 Then
                                                grooveRueckwand.groovePosZ1 = valVar.groovePosZ1
                                                grooveRueckwand.grooveLength = valVar.groovePosZ1 - grooveRueckwand.groovePosZ
                                                Exit Sub
                                            ElseIf Math.Abs(grooveRueckwand.groovePosZ - valVar.groovePosZ1) < valGroove4 And Math.Abs(grooveRueckwand.groovePosX - valVar.groovePosX) < 0.01 Then
                                                grooveRueckwand.groovePosZ = valVar.groovePosZ
                                                grooveRueckwand.grooveLength = grooveRueckwand.groovePosZ1 - grooveRueckwand.groovePosZ
                                                Exit Sub
                                            End If
                                        ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 And (cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partOrientation = "YX" Or cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partOrientation = "XY") Then
                                            ' The length is recomputed as the new far end minus
                                            ' the kept start. For example, X 0 to 400 extended by
                                            ' a groove from 410 to 800 gives length 800.
                                            If Math.Abs(grooveRueckwand.groovePosX1 - valVar.groovePosX) < valGroove4 And Math.Abs(grooveRueckwand.groovePosZ1 - valVar.groovePosZ) < 0.01 Then
                                                grooveRueckwand.groovePosX1 = valVar.groovePosX1
                                                grooveRueckwand.grooveLength = valVar.groovePosX1 - grooveRueckwand.groovePosX
                                                Exit Sub
                                            ElseIf Math.Abs(grooveRueckwand.groovePosX - valVar.groovePosX1) < valGroove4 And Math.Abs(grooveRueckwand.groovePosZ1 - valVar.groovePosZ) < 0.01 Then
                                                grooveRueckwand.groovePosX = valVar.groovePosX
                                                grooveRueckwand.grooveLength = grooveRueckwand.groovePosX1 - grooveRueckwand.groovePosX
                                                Exit Sub
                                            ElseIf (cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).rotateYprop <> 0 And cabParameterList(cabParameterActiveIN).cabAngleZprop = 0) AndAlso Math.Abs(grooveRueckwand.groovePosX + grooveRueckwand.grooveLength - valVar.groovePosX) < valGroove4 Then
                                                grooveRueckwand.groovePosX1 = valVar.groovePosX + valVar.grooveLength
                                                grooveRueckwand.grooveLength = grooveRueckwand.grooveLength + valVar.grooveLength
                                                grooveRueckwand.groovePosZ1 = valVar.groovePosZ1
                                                Exit Sub
                                            End If
                                        ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop <> 0 And (cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partOrientation = "YX" Or cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partOrientation = "XY") Then
                                            If Math.Abs(grooveRueckwand.groovePosY1 - valVar.groovePosY) < valGroove4 Then
                                                grooveRueckwand.groovePosY1 = valVar.groovePosY1
                                                grooveRueckwand.grooveLength = valVar.groovePosY1 - grooveRueckwand.groovePosY
                                                Exit Sub
                                            ElseIf Math.Abs(grooveRueckwand.groovePosY - valVar.groovePosY1) < valGroove4 Then
                                                grooveRueckwand.groovePosY = valVar.groovePosY
                                                grooveRueckwand.grooveLength = grooveRueckwand.groovePosY1 - grooveRueckwand.groovePosY
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                Next

                                'Nuten analyse 90MMDrei Teile brauche keine Makros da eigenes System erstellt  - Nuten die schon da sind nicht wieder neu erstellen (ausnahme Viagipsy?) Zb Unterboden bei viagipsy alle 10 cm eine Nut
                                If valVar.grooveWidth = 0 Then
                                Else
                                    'Kontrolle ob Nut Element schonmal vorkommt 
                                    'Massive Nuten neu erstellen
                                    If cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partName = cabConstants.nameBodenOben And cabParameterList(cabParameterActiveIN).cabAngleZprop <> 0 AndAlso cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).rotateYprop <> 0 Then
                                    Else
                                        ' Width and depth are rounded to two decimals before any
                                        ' later test, so the minimum-width check and the stored
                                        ' groove both use the rounded values. For example, 5.996
                                        ' becomes 6.
                                        valVar.grooveWidth = Math.Round(valVar.grooveWidth, 2)
                                        valVar.grooveDepth = Math.Round(valVar.grooveDepth, 2)
                                        '90MMDREI TEST VERTICAL AUSRICHTEN 
                                        If startPelraTo = True And valVar.groovePatternName = "rebate" Then
                                            ' This flag stays True only when none of the four
                                            ' mitre cases below applies. In that case the rebate
                                            ' is kept and the part's back edge data is cleared.
                                            Dim grooveAdd As Boolean = True
                                            'Rücken Gehrung Falz Unterboden -> Nut 20x6 bei L-F-R-
                                            If cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partName = cabConstants.nameBodenUnten And cabParameterList(cabParameterActiveIN).cabOverlapBottomBack > 0 Then
                                                ' When the bottom panel overlaps the back, the
                                                ' rebate becomes a groove. Its width is taken from
                                                ' the thickness of partType(9), and its span is set
                                                ' from the cabinet's Z angle.
                                                grooveAdd = False
                                                valVar.groovePatternName = "groove"
                                                ' The three cases below differ only in which end
                                                ' they keep. At angle 0 the Y start is kept, so Y 10
                                                ' with width 19 gives Y1 29. At 270 the far X end is
                                                ' kept and X is pulled back. At 90 the X start is
                                                ' kept. At any other angle the width changes but the
                                                ' coordinates do not.
                                                valVar.grooveWidth = cabParameterList(cabParameterActiveIN).partType(9).partTypeThicknessGes
                                                If cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 Then
                                                    'Unterboden oben
                                                    valVar.groovePosY1 = valVar.groovePosY + valVar.grooveWidth
                                                ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop = 270 Then
                                                    'nDrehwinkel 270 = Unterboden links L-F-R- zu schneiden
                                                    valVar.groovePosX = valVar.groovePosX1 - valVar.grooveWidth
                                                ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 Then
                                                    'nDrehwinkel 90 = Unterboden rechts L-F-R- zu schneiden
                                                    valVar.groovePosX1 = valVar.groovePosX + valVar.grooveWidth
                                                End If
                                            ElseIf cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partName = cabConstants.nameBodenOben And cabParameterList(cabParameterActiveIN).cabOverlapTopBack > 0 Then
                                                'Rücken Gehrung Falz Oberboden -> Nut 20x6 bei L-F-R-
                                                grooveAdd = False
                                                ' This follows the same conversion as the bottom
                                                ' panel, but it is driven by cabOverlapTopBack on
                                                ' the top panel.
                                                valVar.groovePatternName = "groove"
                                                valVar.grooveWidth = cabParameterList(cabParameterActiveIN).partType(9).partTypeThicknessGes
                                                If cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 Then
                                                    'Unterboden oben
                                                    valVar.groovePosY1 = valVar.groovePosY + valVar.grooveWidth
                                                ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop = 270 Then
                                                    'nDrehwinkel 270 = Unterboden links L-F-R- zu schneiden
                                                    valVar.groovePosX = valVar.groovePosX1 - valVar.grooveWidth
                                                ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 Then
                                                    'nDrehwinkel 90 = Unterboden rechts L-F-R- zu schneiden
                                                    valVar.groovePosX1 = valVar.groovePosX + valVar.grooveWidth
                                                End If
                                            ElseIf cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partName = cabConstants.nameSeiteLinks And cabParameterList(cabParameterActiveIN).cabOverlapLeftSideBack > 0 Then
                                                'Seite Links Rücken Gehrung Falz Unterboden -> Nut 20x6 bei L-F-R-
                                                grooveAdd = False
                                                ' The same conversion applies to the left side when
                                                ' cabOverlapLeftSideBack is positive.
                                                valVar.groovePatternName = "groove"
                                                valVar.grooveWidth = cabParameterList(cabParameterActiveIN).partType(9).partTypeThicknessGes
                                                If cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 Then
                                                    'Unterboden oben
                                                    valVar.groovePosY1 = valVar.groovePosY + valVar.grooveWidth
                                                ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop = 270 Then
                                                    'nDrehwinkel 270 = Unterboden links L-F-R- zu schneiden
                                                    valVar.groovePosX = valVar.groovePosX1 - valVar.grooveWidth
                                                ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 Then
                                                    'nDrehwinkel 90 = Unterboden rechts L-F-R- zu schneiden
                                                    valVar.groovePosX1 = valVar.groovePosX + valVar.grooveWidth
                                                End If
                                            ElseIf cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partName = cabConstants.nameSeiteRechts And cabParameterList(cabParameterActiveIN).cabOverlapRightSideBack > 0 Then
                                                'Seite Rechts Rücken Gehrung Falz Unterboden -> Nut 20x6 bei L-F-R-
                                                grooveAdd = False
                                                ' The same conversion applies to the right side when
                                                ' cabOverlapRightSideBack is positive.
                                                valVar.groovePatternName = "groove"
                                                valVar.grooveWidth = cabParameterList(cabParameterActiveIN).partType(9).partTypeThicknessGes
                                                If cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 Then
                                                    'Unterboden oben
                                                    valVar.groovePosY1 = valVar.groovePosY + valVar.grooveWidth
                                                ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop = 270 Then
                                                    'nDrehwinkel 270 = Unterboden links L-F-R- zu schneiden
                                                    valVar.groovePosX = valVar.groovePosX1 - valVar.grooveWidth
                                                ElseIf cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 Then
                                                    'nDrehwinkel 90 = Unterboden rechts L-F-R- zu schneiden
                                                    valVar.groovePosX1 = valVar.groovePosX + valVar.grooveWidth
                                                End If
                                            End If
                                            ' A rebate that stays a rebate removes the part's back
                                            ' edge. The back edge name, info and thickness are
                                            ' cleared, and so are the matching entries 12 to 14 of
                                            ' partListArray, with entry 13 set to "0" rather than
                                            ' empty.
                                            If grooveAdd = True Then
                                                cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).edgeBackprop = ""
                                                cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).edgeInfoBackprop = ""
                                                cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).edgeThicknessBack = 0
                                                cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partListArray(12) = ""
                                                cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partListArray(13) = "0"
                                                cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partListArray(14) = ""
                                            End If
                                        End If
                                        ' Any exception raised while adding, checking width or
                                        ' pricing is caught and discarded. The method then returns
                                        ' normally, and steps after the failing one are not done.
                                        Try
                                            ' The groove is appended only after the join search
                                            ' found no partner. Every normalisation above has
                                            ' already been applied to valVar at this point.
                                            cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partGrooves.Add(valVar)
                                            If startPelraTo = True Then
                                                'Holzdicke
                                                If INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex) = "" Then
                                                Else
                                                    Dim value As Double = cabMath.valFromString(INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex))
                                                    ' The check runs after the groove has already been
                                                    ' added, so a narrow groove stays on the part. A
                                                    ' setting of 0 or less also disables the check. For
                                                    ' example, a minimum of 8 flags a groove of width 6.
                                                    If value > 0 And valVar.grooveWidth < value Then
                                                        ' The part is marked with partIsTooBig, and its full
                                                        ' name is replaced by the warning text so that it
                                                        ' shows up wherever partNameFull is displayed.
                                                        cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partIsTooBig = True
                                                        cabParameterList(cabParameterActiveIN).cabPartList(connectionAreaPartID2IN).partNameFull = " Nut zu schmal!"
                                                    End If
                                                End If
                                            End If
                                            ' The priced length is the largest of the groove's X,
                                            ' Y and Z extents, divided by 1000, which assumes the
                                            ' groove is axis-aligned. For example, X 0 to 600, Y
                                            ' 10 to 29 and Z 5 to 5 give max(600, 19, 0) = 600,
                                            ' which adds 0.6. Grooves merged by the loop above
                                            ' never reach this line.
                                            priceDV(cabParameterActiveIN).dv_nut_lfm_gerade.valueDV = priceDV(cabParameterActiveIN).dv_nut_lfm_gerade.valueDV + cabMath.maxWert(cabMath.maxWert(Math.Abs(valVar.groovePosX1 - valVar.groovePosX), Math.Abs(valVar.groovePosY1 - valVar.groovePosY)), Math.Abs(valVar.groovePosZ1 - valVar.groovePosZ)) / 1000
                                        Catch ex As Exception
                                        End Try
                                    End If
                                End If
                            End If 'nut 20
                        End If 'mapNutStartPelraTo
                    End If


                End If


            End If

        End If
    End Sub
End Module
