' Builds the top trim strip of the active cabinet, cabParameterList(cabParameterActive), and
' records how it joins the neighbouring parts. drawTopTrim first works out the strip's X span, Z
' position and height from the cabinet's trim, plinth and overlap settings, then appends the strip
' through drawPart. Depending on the connection-panel settings it may append a horizontal or
' vertical connection panel as well. The joint is then stored either as groove and rebate pairs on
' the two parts or as connectionAreas entries, and the newest entry goes to
' rotateConnectionAreaToWall. All part references are indices into cabPartList, taken from counts
' read before and after drawing, so they rely on drawPart appending at the end of that list.
Imports devDept.Eyeshot.Control

Partial Module cabDrawingMiddle


    ''' <summary>
    ''' Appends at the end of the list, so the order of calls sets the order of the path's vertices.
    ''' </summary>
    Private Sub polygonPlinthPath_Add(polygonPlinthPath As List(Of vec3DTC), newVertex As vec3DTC)
        polygonPlinthPath.Add(newVertex)
    End Sub

    ''' <summary>
    ''' The X bounds and posYTrim are passed ByVal, so the adjustments below stay local. posYTrim is
    ''' replaced whenever the trim is flush to the front.
    ''' </summary>
    Private Sub drawTopTrim(diffYPos As Double, trimXS As Double, trimXE As Double, posYTrim As Double, widthTrim As Double)

        ' End-left type 5 draws one strip at a fixed spot: behind the front by
        ' cabTrimTopOffsetFront, with its top at the cabinet top. It ignores posYTrim and every
        ' span adjustment and records no joint. Type 6 draws nothing at all.
        If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
            drawPart(trimXS, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, trimXE - trimXS, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0")
        ElseIf cabParameterList(cabParameterActive).cabEndLeftprop = 6 Then

        Else

            ' The trim's bottom edge sits one trim height below the cabinet top. With posZ 0,
            ' height 720 and trim height 80, it sits at 640.
            Dim trimZPos As Double = cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight
            Dim trimHeight As Double = cabParameterList(cabParameterActive).cabTrimTopHeight
            If cabParameterList(cabParameterActive).cabTrimFlushToFront Then

                ' Flush mode moves the bottom edge down and grows the height by the same amount,
                ' so the top edge stays put. With a part-type 1 thickness of 19 and an inside gap
                ' of 3, the trim goes from 640/80 to 632/88.
                trimZPos = trimZPos - cabParameterList(cabParameterActive).partType(1).partTypeThickness / 2 + cabParameterList(cabParameterActive).cabGapInsideprop / 2
                trimHeight = trimHeight + cabParameterList(cabParameterActive).partType(1).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2
                ' Places the strip one part-type 10 thickness in front of the carcass front plane,
                ' cabPosY - cabDepth.
                posYTrim = -cabDepth - cabParameterList(cabParameterActive).partType(10).partTypeThickness + cabParameterList(cabParameterActive).cabPosYprop
            End If

            ' A left trim standing on the plinth pulls the strip's start back to the carcass left
            ' edge. This does not happen for left trim type 3 or top trim type 1.
            If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth And cabParameterList(cabParameterActive).cabTrimLeftType <> 3 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                trimXS = cabParameterList(cabParameterActive).cabPosXprop
            End If
            ' A type-3 left panel that reaches high enough leaves room for its part-type 49
            ' thickness. A negative front offset skips this inset.
            If cabParameterList(cabParameterActive).cabTrimLeftType = 3 And cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop >= -1 * cabParameterList(cabParameterActive).cabTrimTopHeight And Not cabParameterList(cabParameterActive).cabTrimTopOffsetFront < 0 Then
                ' The inequality guard prevents a double inset when the caller already passed the
                ' inset start. With cabPosX 0 and thickness 16, a start of 16 is left as is.
                If trimXS <> cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).partType(49).partTypeThickness Then
                    trimXS = trimXS + cabParameterList(cabParameterActive).partType(49).partTypeThickness
                End If
            End If
            ' A right trim on the plinth stretches the strip's end to the carcass right edge,
            ' cabPosX + cabWidth.
            If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And cabParameterList(cabParameterActive).cabTrimLeftType <> 3 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                trimXE = cabParameterList(cabParameterActive).cabPosXprop + cabWidth
            End If
            ' This mirrors the left-side rule at the right end, using the same front-offset
            ' threshold.
            If cabParameterList(cabParameterActive).cabTrimRightType = 3 And cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop >= -1 * cabParameterList(cabParameterActive).cabTrimTopHeight And Not cabParameterList(cabParameterActive).cabTrimTopOffsetFront < 0 Then
                ' With cabPosX 0, width 600 and thickness 16, an end already at 584 is kept, and
                ' any other end moves 16 to the left.
                If trimXE <> cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).partType(49).partTypeThickness Then
                    trimXE = trimXE - cabParameterList(cabParameterActive).partType(49).partTypeThickness
                End If

            End If
            ' A type-0 right trim whose top overlap covers the full trim height shortens the strip
            ' by the part-type 6 thickness. A zero trim height skips this.
            If cabParameterList(cabParameterActive).cabTrimRightType = 0 And cabParameterList(cabParameterActive).cabOverlapTopRight >= cabParameterList(cabParameterActive).cabTrimTopHeight And cabParameterList(cabParameterActive).cabTrimTopHeight > 0 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                trimXE = trimXE - cabParameterList(cabParameterActive).partType(6).partTypeThickness
            End If
            If startPelraTo Then
                If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                    trimXS = trimXS
                    trimXE = trimXE
                End If
            End If
            ' Snapshot of the part count. Every index below that refers to the trim or to parts
            ' drawn after it is derived from this value.
            Dim firstCountPartListBeforeTrim As Integer = cabParameterList(cabParameterActive).cabPartList.Count
            ' The strip is drawn in the XZ plane, with length trimXE - trimXS, the part-type 10
            ' thickness as depth and trimHeight as height.
            drawPart(trimXS, posYTrim, trimZPos, trimXE - trimXS, cabParameterList(cabParameterActive).partType(10).partTypeThickness, trimHeight, 0, nameBlendeOben, "XZ", 0, "f0")

            ' drawPart may append more than one part for one strip. This difference is how many it
            ' added.
            Dim countPartsTrim As Integer = cabParameterList(cabParameterActive).cabPartList.Count - firstCountPartListBeforeTrim
            ' A positive panel width adds a horizontal connection panel behind or in front of the
            ' strip. This branch is also gated by checkVersionOK and needs cabTrimConnectionPanel.
            If checkVersionOK(202147) And cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth > 0 And cabParameterList(cabParameterActive).cabTrimConnectionPanel Then
                ' Side panels on the trim shorten the connection panel by the part-type 45
                ' thickness at each side that has one.
                If cabParameterList(cabParameterActive).cabTrimTopPanelLeft Then
                    trimXS = trimXS + cabParameterList(cabParameterActive).partType(45).partTypeThickness
                End If
                If cabParameterList(cabParameterActive).cabTrimTopPanelRight Then
                    trimXE = trimXE - cabParameterList(cabParameterActive).partType(45).partTypeThickness
                End If
                ' In flush mode with top trim type 1, the connection panel also clears the
                ' part-type 5 thickness on the left and the part-type 6 thickness on the right.
                If cabParameterList(cabParameterActive).cabTrimFlushToFront And cabParameterList(cabParameterActive).cabTrimTopType = 1 Then
                    trimXS = trimXS + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                    trimXE = trimXE - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                End If
                ' A strip within 100 of cabPosY gets a panel that ends at posYTrim and extends
                ' towards negative Y by the panel width. Otherwise the panel starts one part-type
                ' 45 thickness past posYTrim. With cabPosY 0, posYTrim -50 and width 80, the panel
                ' runs from -130.
                If posYTrim > cabParameterList(cabParameterActive).cabPosYprop - 100 Then
                    ' The panel lies flat in the XY plane at the trim's unflushed bottom Z. It is
                    ' one part-type 10 thickness thick.
                    drawPart(trimXS, posYTrim - cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, trimXE - trimXS, cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth, cabParameterList(cabParameterActive).partType(10).partTypeThickness, 0, nameBlendeOben, "XY", 0, "f0")

                Else
                    drawPart(trimXS, posYTrim + cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, trimXE - trimXS, cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth, cabParameterList(cabParameterActive).partType(10).partTypeThickness, 0, nameBlendeOben, "XY", 0, "f0")
                End If

                ' partBeforeCounter starts at the first trim part. newCounter points at the first
                ' part appended after the trim, which is normally the connection panel.
                Dim partBeforeCounter As Integer = firstCountPartListBeforeTrim
                Dim newCounter As Integer = firstCountPartListBeforeTrim + countPartsTrim

                ' If the panel call appended nothing, newCounter would run past the list, so it
                ' falls back to the last part. For example, 10 parts before, 1 trim part and no
                ' panel gives newCounter 10 instead of 11.
                If cabParameterList(cabParameterActive).cabPartList.Count <= newCounter Then
                    newCounter -= 1
                End If
                ' The joint's X span is the referenced part's extent. Its Z band is one part-type
                ' 45 thickness high, starting at the trim's unflushed bottom.
                Dim pStartX As Double = cabParameterList(cabParameterActive).cabPartList(newCounter).posXprop
                Dim pStartY As Double = posYTrim + cabParameterList(cabParameterActive).partType(45).partTypeThickness
                Dim pStartZ As Double = cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight
                Dim pEndX As Double = cabParameterList(cabParameterActive).cabPartList(newCounter).posXprop + cabParameterList(cabParameterActive).cabPartList(newCounter).partLength
                Dim pEndZ As Double = pStartZ + cabParameterList(cabParameterActive).partType(45).partTypeThickness
                Dim rotateZ As Integer = 90
                Dim rotateOK As Boolean = True
                Dim countCoverBottom As Integer = 0
                ' On walls rotated 270 or 90, the joint's X is taken from the part's Y position,
                ' offset by roomDepth1 for 270 and negated for 90. rotateZ is set to match.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    rotateZ = 360
                    pStartX = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop
                    pEndX = pStartX + cabParameterList(cabParameterActive).cabPartList(newCounter).partLength
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    rotateZ = 90
                    pStartX = -1 * cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop - cabParameterList(cabParameterActive).cabPartList(newCounter).partLength
                    pEndX = pStartX + cabParameterList(cabParameterActive).cabPartList(newCounter).partLength
                Else
                    ' When the part's far Y face coincides exactly with posYTrim, the joint faces
                    ' the other way (rotateZ 270) and starts at posYTrim. This is an exact
                    ' floating-point comparison.
                    If cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop + cabParameterList(cabParameterActive).cabPartList(newCounter).lengthYprop = posYTrim Then
                        rotateZ = 270
                        pStartY = posYTrim
                    End If
                End If
                ' Index of the last connection area before this step. It is used later to tell
                ' whether anything was added.
                Dim countAreas As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1
                ' Parts with a type of 900 or above get no joint at all. Among those below 900,
                ' only trims with rotateY 0 get the groove or area treatment.
                If cabParameterList(cabParameterActive).cabPartList(partBeforeCounter).partType < 900 Then
                    If cabParameterList(cabParameterActive).cabPartList(partBeforeCounter).rotateYprop = 0 Then
                        If startPelraTo And cabParameterList(cabParameterActive).cabConnectionTrim = "Nut/Feder" Then

                            ' Fixed groove dimensions for this mode. The other tongue-and-groove
                            ' branch reads the same four values from the INI file instead.
                            Dim cabGrooveWidth As Double = 6
                            Dim cabGrooveAdd As Double = 0.2
                            Dim cabGrooveDepth As Double = 9
                            Dim cabGrooveDepth1 As Double = 8
                            ' Because partBeforeCounter still equals the trim index, the rebate
                            ' moves to the next part, index first + 1, while the groove stays on
                            ' the trim.
                            If partBeforeCounter = firstCountPartListBeforeTrim Then
                                partBeforeCounter = firstCountPartListBeforeTrim + 1
                            End If
                            ' On a 270 wall the groove runs along Y at the part's far X face, and
                            ' the rebate is cut cabGrooveDepth back from that face.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                pStartX = cabParameterList(cabParameterActive).cabPartList(newCounter).posXprop + cabParameterList(cabParameterActive).cabPartList(newCounter).lengthXprop
                                pStartY = cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop
                                Dim pEndY As Double = cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop + cabParameterList(cabParameterActive).cabPartList(newCounter).lengthYprop
                                ' The groove's Z band ends cabGrooveAdd/2 above pEndZ and is
                                ' cabGrooveWidth + cabGrooveAdd wide. With 6 and 0.2 it spans
                                ' pEndZ - 6.1 to pEndZ + 0.1.
                                cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, firstCountPartListBeforeTrim, New cabParts.Groove(pStartX, pStartY, pEndZ - cabGrooveWidth - cabGrooveAdd / 2, pStartX, pEndY, pEndZ + cabGrooveAdd / 2, cabGrooveDepth, cabGrooveWidth + cabGrooveAdd, pEndY - pStartY, "groove", New vec3DTC(1, 0, 0)))
                                ' The rebate fills from pStartZ up to cabGrooveWidth below pEndZ.
                                ' It leaves the tongue that fits the groove above.
                                cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, partBeforeCounter, New cabParts.Groove(pStartX - cabGrooveDepth, pStartY, pStartZ, pStartX, pEndY, pEndZ - cabGrooveWidth, pEndZ - pStartZ - cabGrooveWidth, cabGrooveDepth1, pEndY - pStartY, "rebate", New vec3DTC(0, 0, 1)))
                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                pStartX = cabParameterList(cabParameterActive).cabPartList(newCounter).posXprop
                                pStartY = cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop
                                Dim pEndY As Double = cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop + cabParameterList(cabParameterActive).cabPartList(newCounter).lengthYprop
                                cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, firstCountPartListBeforeTrim, New cabParts.Groove(pStartX, pStartY, pEndZ - cabGrooveWidth - cabGrooveAdd / 2, pStartX, pEndY, pEndZ + cabGrooveAdd / 2, cabGrooveDepth, cabGrooveWidth + cabGrooveAdd, pEndY - pStartY, "groove", New vec3DTC(0, -1, 0)))
                                cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, partBeforeCounter, New cabParts.Groove(pStartX, pStartY, pStartZ, pStartX, pEndY, pEndZ - cabGrooveWidth, pEndZ - pStartZ - cabGrooveWidth, cabGrooveDepth1, pEndY - pStartY, "rebate", New vec3DTC(0, 0, 1)))
                            Else
                                ' For walls that are not rotated, the groove and the rebate run
                                ' along X over pStartX..pEndX at pStartY.
                                cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, firstCountPartListBeforeTrim, New cabParts.Groove(pStartX, pStartY, pEndZ - cabGrooveWidth - cabGrooveAdd / 2, pEndX, pStartY, pEndZ + cabGrooveAdd / 2, cabGrooveDepth, cabGrooveWidth + cabGrooveAdd, pEndX - pStartX, "groove", New vec3DTC(0, -1, 0)))
                                cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, partBeforeCounter, New cabParts.Groove(pStartX, pStartY, pStartZ, pEndX, pStartY, pEndZ - cabGrooveWidth, pEndZ - pStartZ - cabGrooveWidth, cabGrooveDepth1, pEndX - pStartX, "rebate", New vec3DTC(0, 0, 1)))
                            End If
                        ElseIf cabParameterList(cabParameterActive).cabConnectionTrim = "Nut/Feder" Then
                            ' Each dimension is the INI text passed through Val, so text that does
                            ' not start with a number yields 0. This branch always cuts along X,
                            ' whatever the wall angle.
                            Dim cabGrooveWidth As Double = Val(INI.Lesen("Design", "NutFederGRWidth", iniTelteDex))
                            Dim cabGrooveAdd As Double = Val(INI.Lesen("Design", "NutFederGRWidthAdd", iniTelteDex))
                            Dim cabGrooveDepth As Double = Val(INI.Lesen("Design", "NutFederGRDepth", iniTelteDex))
                            Dim cabGrooveDepth1 As Double = Val(INI.Lesen("Design", "NutFederGRDepth1", iniTelteDex))
                            If partBeforeCounter = firstCountPartListBeforeTrim Then
                                partBeforeCounter = firstCountPartListBeforeTrim + 1
                            End If
                            ' The groove goes to the trim, index firstCountPartListBeforeTrim, and
                            ' the rebate goes to partBeforeCounter, in the same layout as the
                            ' fixed-size branch.
                            cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, firstCountPartListBeforeTrim, New cabParts.Groove(pStartX, pStartY, pEndZ - cabGrooveWidth - cabGrooveAdd / 2, pEndX, pStartY, pEndZ + cabGrooveAdd / 2, cabGrooveDepth, cabGrooveWidth + cabGrooveAdd, pEndX - pStartX, "groove", New vec3DTC(0, -1, 0)))
                            cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, partBeforeCounter, New cabParts.Groove(pStartX, pStartY, pStartZ, pEndX, pStartY, pEndZ - cabGrooveWidth, pEndZ - pStartZ - cabGrooveWidth, cabGrooveDepth1, pEndX - pStartX, "rebate", New vec3DTC(0, 0, 1)))


                        Else

                            ' Without tongue and groove, the joint is stored as a connection area
                            ' in the XZ plane. Its first part is newCounter, normally the panel,
                            ' and its partner is the trim. Each side carries its own part-type
                            ' thickness and rotateY.
                            cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(pStartX, pStartY, pStartZ, pEndX, pStartY, pEndZ, newCounter, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(newCounter).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(newCounter).rotateYprop, partBeforeCounter, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partBeforeCounter).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partBeforeCounter).rotateYprop, rotateZ, 0, rotateOK, "XZ", pEndX - pStartX, pEndZ - pStartZ, 0, countCoverBottom))


                        End If

                    End If
                    ' When the trim was drawn as two or more parts, a second area pairs the second
                    ' trim part with the matching later part. For example, with 10 parts before,
                    ' trim parts 10 and 11 and panels 12 and 13, part 13 is paired with part 11
                    ' when more than 13 parts exist.
                    If countPartsTrim >= 2 And cabParameterList(cabParameterActive).cabPartList.Count > firstCountPartListBeforeTrim + countPartsTrim + 1 Then
                        partBeforeCounter = firstCountPartListBeforeTrim + 1
                        newCounter = firstCountPartListBeforeTrim + countPartsTrim + 1
                        pStartX = cabParameterList(cabParameterActive).cabPartList(newCounter).posXprop
                        pEndX = cabParameterList(cabParameterActive).cabPartList(newCounter).posXprop + cabParameterList(cabParameterActive).cabPartList(newCounter).partLength
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            pStartX = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop
                            pEndX = pStartX + cabParameterList(cabParameterActive).cabPartList(newCounter).partLength
                        End If
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(pStartX, pStartY, pStartZ, pEndX, pStartY, pEndZ, newCounter, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(newCounter).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(newCounter).rotateYprop, partBeforeCounter, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partBeforeCounter).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partBeforeCounter).rotateYprop, rotateZ, 0, rotateOK, "XZ", pEndX - pStartX, pEndZ - pStartZ, 0, countCoverBottom))
                    End If
                    ' Only the newest area is rotated to the wall, even when two were added in
                    ' this step.
                    If cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1 > countAreas Then
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                End If
            Else

                ' A negative panel width selects an upright panel whose height is the absolute
                ' width. This branch is gated by its own checkVersionOK call.
                If checkVersionOK(202428) And cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth < 0 And cabParameterList(cabParameterActive).cabTrimConnectionPanel Then
                    ' The upright panel is drawn one part-type 45 thickness behind posYTrim, with
                    ' the trim's span and the part-type 10 thickness as its depth.
                    drawPart(trimXS, posYTrim + cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, trimXE - trimXS, cabParameterList(cabParameterActive).partType(10).partTypeThickness, -1 * cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth, 0, nameBlendeOben, "XY", 0, "f0")
                    Dim pStartX As Double = trimXS
                    Dim pStartY As Double = posYTrim + cabParameterList(cabParameterActive).partType(45).partTypeThickness
                    Dim pStartZ As Double = cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight
                    Dim pEndX As Double = pStartX + (trimXE - trimXS)
                    Dim pEndZ As Double = pStartZ + cabParameterList(cabParameterActive).partType(45).partTypeThickness
                    ' These indices assume the last part is the new panel and the part before it
                    ' is the trim.
                    Dim newCounter As Integer = cabParameterList(cabParameterActive).cabPartList.Count - 2
                    Dim newCounter1 As Integer = cabParameterList(cabParameterActive).cabPartList.Count - 1
                    Dim rotateZ As Integer = 90
                    ' Walls at 270 or 90 use rotateZ 360, and all others use 90.
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                        rotateZ = 360
                    End If

                    Dim rotateOK As Boolean = True
                    Dim countCoverBottom As Integer = 0
                    ' If the last part's bottom polygon starts more than 20 to the right of the
                    ' trim start, the joint starts at that vertex and pairs the last part with the
                    ' part three from the end. For example, with trimXS 0 and a first vertex at
                    ' 35, the joint starts at 35.
                    If cabParameterList(cabParameterActive).cabPartList.Last.partPolygonBottom.Count > 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        If cabParameterList(cabParameterActive).cabPartList.Last.partPolygonBottom(0).x > pStartX + 20 Then
                            pStartX = cabParameterList(cabParameterActive).cabPartList.Last.partPolygonBottom(0).x
                            newCounter1 = cabParameterList(cabParameterActive).cabPartList.Count - 1
                            newCounter = cabParameterList(cabParameterActive).cabPartList.Count - 3
                        End If
                    End If

                    ' Only the partner's type is checked against 900.
                    If cabParameterList(cabParameterActive).cabPartList(newCounter).partType < 900 Then
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(pStartX, pStartY, pStartZ, pEndX, pStartY, pEndZ, newCounter1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(newCounter1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(newCounter1).rotateYprop, newCounter, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(newCounter).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(newCounter).rotateYprop, rotateZ, 0, rotateOK, "XZ", pEndX - pStartX, pEndZ - pStartZ, 0, countCoverBottom))
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 1 And cabParameterList(cabParameterActive).cabIDsTopPanel.Count = 1 And cabParameterList(cabParameterActive).cabTrimTopOverlapBottom > 0 Then
                    Dim pStartX As Double = trimXS
                    Dim pStartY As Double = posYTrim + cabParameterList(cabParameterActive).partType(10).partTypeThickness
                    ' The joint's Z band starts at the top of the first area and is one part-type
                    ' 1 thickness high. Its Y lies just behind the trim.
                    Dim pStartZ As Double = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop
                    Dim pEndX As Double = pStartX + (trimXE - trimXS)
                    Dim pEndZ As Double = pStartZ + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                    Dim newCounter As Integer = cabParameterList(cabParameterActive).cabPartList.Count - 1
                    ' The top panel is the first part of the joint and the trim, the last part, is
                    ' its partner. The polygon check below can replace both indices.
                    Dim newCounter1 As Integer = cabParameterList(cabParameterActive).cabIDsTopPanel(0)
                    Dim rotateZ As Integer = 90
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                        rotateZ = 360

                    End If

                    Dim rotateOK As Boolean = True
                    Dim countCoverBottom As Integer = 0
                    ' Same polygon-start override as in the upright-panel branch. It swaps the top
                    ' panel for the last part and the trim for the part three from the end.
                    If cabParameterList(cabParameterActive).cabPartList.Last.partPolygonBottom.Count > 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        If cabParameterList(cabParameterActive).cabPartList.Last.partPolygonBottom(0).x > pStartX + 20 Then
                            pStartX = cabParameterList(cabParameterActive).cabPartList.Last.partPolygonBottom(0).x
                            newCounter1 = cabParameterList(cabParameterActive).cabPartList.Count - 1
                            newCounter = cabParameterList(cabParameterActive).cabPartList.Count - 3
                        End If
                    End If

                    If cabParameterList(cabParameterActive).cabPartList(newCounter).partType < 900 Then
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(pStartX, pStartY, pStartZ, pEndX, pStartY, pEndZ, newCounter1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(newCounter1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(newCounter1).rotateYprop, newCounter, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(newCounter).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(newCounter).rotateYprop, rotateZ, 0, rotateOK, "XZ", pEndX - pStartX, pEndZ - pStartZ, 0, countCoverBottom))
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                Else
                    ' A Nothing connection name means no joint is recorded in this fallback.
                    If cabParameterList(cabParameterActive).cabTrimConnection IsNot Nothing Then
                        ' The name match ignores case. Besides checkVersionOK, it also needs
                        ' cabTrimConnectionPanel to be off. At least one top panel id is expected,
                        ' because entry 0 is read without a count check.
                        If checkVersionOK(202511) And Not cabParameterList(cabParameterActive).cabTrimConnectionPanel And cabParameterList(cabParameterActive).cabTrimConnection.ToUpper.Contains("KEKU") Then
                            Dim pStartX As Double = trimXS
                            Dim pStartY As Double = posYTrim + cabParameterList(cabParameterActive).partType(10).partTypeThickness
                            Dim pStartZ As Double = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop
                            Dim pEndX As Double = pStartX + (trimXE - trimXS)
                            Dim pEndZ As Double = pStartZ + cabParameterList(cabParameterActive).partType(1).partTypeThickness

                            Dim newCounter As Integer = cabParameterList(cabParameterActive).cabPartList.Count - 1
                            Dim newCounter1 As Integer = cabParameterList(cabParameterActive).cabIDsTopPanel(0)


                            ' The joint's X span widens to the first area's left neighbour
                            ' position and to the right neighbour's position plus the part-type 6
                            ' thickness, when those neighbours are listed.
                            If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 0 Then
                                pStartX = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop(0)).posXprop
                            End If

                            If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 0 Then
                                pEndX = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idRightprop(0)).posXprop + cabParameterList(cabParameterActive).partType(6).partTypeThickness
                            End If
                            Dim rotateZ As Integer = 0, rotateOK As Boolean = True, countCoverBottom As Integer = 0
                            ' On a 270 wall X comes from roomDepth1 plus the last part's Y
                            ' position. On a 90 wall it is the negated Y span. For example, posY
                            ' 100 and lengthY 50 give X from -150 to -100 with rotateZ 540.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                rotateZ = 0
                                pStartX = roomDepth1 + cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop
                                pEndX = pStartX + cabParameterList(cabParameterActive).cabPartList(newCounter).lengthYprop
                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                rotateZ = 540
                                pStartX = -1 * (cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop + cabParameterList(cabParameterActive).cabPartList(newCounter).lengthYprop)
                                pEndX = -cabParameterList(cabParameterActive).cabPartList(newCounter).posYprop
                            End If

                            ' The joint pairs the top panel with the trim, which is the last part,
                            ' using each part's thickness and rotateY.
                            cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(pStartX, pStartY, pStartZ, pEndX, pStartY, pEndZ, newCounter1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(newCounter1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(newCounter1).rotateYprop, newCounter, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(newCounter).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(newCounter).rotateYprop, rotateZ, 0, rotateOK, "XZ", pEndX - pStartX, pEndZ - pStartZ, 0, countCoverBottom))

                            rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                    End If
                End If
            End If
        End If


    End Sub


End Module
