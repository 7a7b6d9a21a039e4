' Builds the connection areas where one part of the active cabinet meets the front parts of a
' neighbouring cabinet at a right corner, and appends them to the active cabinet's connection area
' list. For each candidate front part of the second cabinet, the routine takes that part's box and
' may clamp it to the inner back. It then turns the box with rotatePartBackToWallMiddle, overlaps
' it with part1 in Y and Z, and corrects that overlap for parts tilted about Y. An area is built
' only when part1's right end lies at areaMaxX and meets the front part's start exactly. Every
' area goes through cabParameterList_cabConnectionAreas_AddCab2ID, and each one actually added is
' turned with rotateConnectionAreaToWall.
Partial Module cabDrawing

#Region "calcConnectorAreasCabToCabRightCorner"

    ''' <summary>
    ''' part1's box is given in the active cabinet's coordinates, and cab2ID may equal
    ''' cabParameterActive. Of the area bounds, the code shown reads only areaMaxX, which it
    ''' compares with part1XE.
    ''' </summary>
    Private Sub calcConnectorAreasCabToCabRightCornerCab(ByVal cabPart As cabParts, ByVal panelNameUsed As String, ByVal partID1 As Integer, ByVal part1XS As Double, ByVal part1XE As Double, ByVal part1YS As Double, ByVal part1YE As Double, ByVal part1ZS As Double, ByVal part1ZE As Double, ByVal areaMinX As Double, ByVal areaMaxX As Double, ByVal areaMinY As Double, ByVal areaMaxY As Double, ByVal areaMinZ As Double, ByVal areaMaxZ As Double, ByVal cab2ID As Integer, ByVal useCabConnectionInsideBack As Boolean) ' cab to cab
        Dim part2X As Double
        Dim part2Y As Double
        Dim part2Z As Double

        Dim part2XE As Double
        Dim part2YE As Double
        Dim part2ZE As Double
        Dim rotationPartAngle As Double
        Dim connectorHorizontal As Integer

        ' Stays False unless the right-edge branch below decides otherwise for the current
        ' candidate.
        Dim part1NoConnectors As Boolean = False

        ' Only the first area of the second cabinet supplies front parts; if it lists none, there
        ' is nothing to connect.
        If cabParameterList(cab2ID).cabAreaList(0).idFrontprop.Count = 0 Then
            Exit Sub
        End If


        ' Copies the IDs so that trim panel indices can be added below without changing the second
        ' cabinet's own list.
        Dim connectorCabFrontList As New List(Of Integer)
        For Each connectorCabFrontID As Integer In cabParameterList(cab2ID).cabAreaList(0).idFrontprop
            connectorCabFrontList.Add(connectorCabFrontID)
        Next

        ' Sichtblende als Bezug nutzen wenn TrimLeft
        If cabParameterList(cab2ID).cabTrimLeftType = 3 Then
            ' id follows the position in cabPartList, so every part named nameSichtseiteLinks is
            ' added by its index; several such parts give several entries.
            Dim id As Integer = 0
            For Each cabPart2 As cabParts In cabParameterList(cab2ID).cabPartList
                If cabPart2.partName = nameSichtseiteLinks Then
                    connectorCabFrontList.Add(id)
                End If
                id += 1
            Next
        End If

        ' When the active cabinet is turned 270 degrees and part1's Y extent differs from its type
        ' thickness by more than 0.01, the measured Y extent is used instead.
        Dim part1ThicknessTemp As Double = cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness
        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
            If Math.Abs(part1YE - part1YS - part1ThicknessTemp) > 0.01 Then
                part1ThicknessTemp = part1YE - part1YS
            End If
        End If

        ' part1XS may be moved to part2XE for a shelf further down, so each candidate starts again
        ' from the value passed in.
        Dim part1XSOrig As Double = part1XS
        For Each connectorCabFrontID As Integer In connectorCabFrontList

            ' A negative ID ends the whole routine, not just this candidate, so any later IDs in
            ' the list are never processed.
            If connectorCabFrontID < 0 Then
                Exit Sub
            End If
            part1XS = part1XSOrig

            ' For example, angleLeft 45 on a part next to a cabinet at angle 0 gives 1, while the
            ' same part next to a cabinet turned 90 or 270 gives 0.
            connectorHorizontal = 0
            ' 0 rectangle, 1 triangle
            If cabParameterList(cabParameterActive).cabPartList(partID1).angleLeftprop <> 0 And _
                cabParameterList(cabParameterActive).cabPartList(partID1).angleLeftprop <> 90 Then
                connectorHorizontal = 1
            End If
            If cabParameterList(cab2ID).cabAngleZprop = 90 Or _
                cabParameterList(cab2ID).cabAngleZprop = 270 Then
                connectorHorizontal = 0
            End If

            ' The front part's box runs from its position to position plus length on each axis, in
            ' the second cabinet's coordinates, before any clamping or rotation.
            part2X = cabParameterList(cab2ID).cabPartList(connectorCabFrontID).posXprop
            part2Y = cabParameterList(cab2ID).cabPartList(connectorCabFrontID).posYprop
            part2Z = cabParameterList(cab2ID).cabPartList(connectorCabFrontID).posZprop
            part2XE = cabParameterList(cab2ID).cabPartList(connectorCabFrontID).posXprop + cabParameterList(cab2ID).cabPartList(connectorCabFrontID).lengthXprop
            part2YE = cabParameterList(cab2ID).cabPartList(connectorCabFrontID).posYprop + cabParameterList(cab2ID).cabPartList(connectorCabFrontID).lengthYprop
            part2ZE = cabParameterList(cab2ID).cabPartList(connectorCabFrontID).posZprop + cabParameterList(cab2ID).cabPartList(connectorCabFrontID).lengthZprop

            ' With inside-back connection, the edge of the front part that reaches past the active
            ' area's depth is cut back to it. The active cabinet's Z angle picks the edge: part2XE
            ' for 90, part2X for 270, part2YE otherwise. The parent area's offsetParts then
            ' shortens it further.
            If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then ' part2 Front 
                ' part1 , back 
                If useCabConnectionInsideBack And part2XE - cabParameterList(cabParameterActive).cabPosYprop > roomWidth - (cabDepth - cabParameterList(cabParameterActive).cabAreaList(0).depthprop) Then
                    part2XE = roomWidth - (cabDepth - cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront - cabParameterList(cabParameterActive).cabAreaList(0).depthprop) + cabParameterList(cabParameterActive).cabPosYprop
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then
                        part2XE -= cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                    End If
                End If
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then ' part 2 back
                If useCabConnectionInsideBack And part2X + cabParameterList(cabParameterActive).cabPosYprop < cabDepth - cabParameterList(cabParameterActive).cabAreaList(0).depthprop Then
                    part2X = cabDepth - cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront - cabParameterList(cabParameterActive).cabAreaList(0).depthprop - cabParameterList(cabParameterActive).cabPosYprop
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then
                        part2X -= cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                    End If
                End If
            Else
                ' Example at angle 0: cabDepth 600, depth 560, yDiffFront 0, cabPosY 0 gives a
                ' limit of -40, so a part2YE of -10 is set to -40. Sub-area IDs of 10 or more are
                ' never clamped, and offsetParts is skipped for upper and lower bottoms.
                If useCabConnectionInsideBack And part2YE - cabParameterList(cabParameterActive).cabPosYprop > -cabDepth + cabParameterList(cabParameterActive).cabAreaList(0).depthprop And cabParameterList(cabParameterActive).cabAreaList(0).idSubAreaprop < 10 Then
                    part2YE = -cabDepth + cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront + cabParameterList(cabParameterActive).cabAreaList(0).depthprop + cabParameterList(cabParameterActive).cabPosYprop
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 And panelNameUsed <> nameBodenOben And panelNameUsed <> nameBodenUnten Then
                        part2YE += cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                    End If
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront <> 0 Then
                        part2YE += cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront
                    End If
                End If
            End If

            ' Stays 0 except with inside-back connection, a part1 tilted about Y and a cabinet at
            ' 270. In that case it is the clamp shift along X times tan(rotateY); for example, a
            ' shift of 20 at 45 degrees gives 20.
            Dim partHeightInside As Double
            If Not (useCabConnectionInsideBack And cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 90) Then
                If useCabConnectionInsideBack And cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    partHeightInside = (part2X - cabParameterList(cab2ID).cabPartList(connectorCabFrontID).posXprop) * Math.Tan(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop))
                End If
            End If

            ' rotationPartAngle is passed to rotatePartBackToWallMiddle with part2's six bounds.
            ' It keeps the value 180 for the XY areas built below.
            rotationPartAngle = 180

            rotatePartBackToWallMiddle(part2X, part2Y, part2Z, part2XE, part2YE, part2ZE, rotationPartAngle)
            ' Overlap of part1 and the turned front part in Y. Nothing here checks that the
            ' overlap is positive.
            Dim areaMinY2 As Double = maxWert(part1YS, part2Y)
            Dim areaMaxY2 As Double = minWert(part1YE, part2YE)
            Dim areaMinz2 As Double
            Dim areaMaxZ2 As Double

            ' The Z range is raised by partHeightInside only in the 270 inside-back case with a
            ' tilted part and the top not behind the back; otherwise it is part1's own Z range.
            If Not (useCabConnectionInsideBack And cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 90) AndAlso (useCabConnectionInsideBack And Not cabParameterList(cabParameterActive).topBehindBack And cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                areaMinz2 = part1ZS + partHeightInside
                areaMaxZ2 = part1ZE + partHeightInside
            Else
                areaMinz2 = part1ZS
                areaMaxZ2 = part1ZE
            End If

            ' A part tilted about Y in a cabinet at 90 takes its Z start from the first bottom
            ' polygon point and spans one thickness. Its Y overlap is stretched by 1/cos: an
            ' overlap of 20 at 60 degrees becomes 40.
            If cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                areaMinz2 = cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(0).z
                areaMaxZ2 = areaMinz2 + cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness

                areaMaxY2 = areaMinY2 + (areaMaxY2 - areaMinY2) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop))


            ElseIf cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                ' At 270 the same stretch grows downward instead: at 20 and 60 degrees, areaMinY2
                ' moves down by 40 - 20 = 20.
                areaMinY2 -= (areaMaxY2 - areaMinY2) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop)) - (areaMaxY2 - areaMinY2)
                areaMaxZ2 = areaMinz2 + cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness
            ElseIf cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop < 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                ' At angle 0, thickness/cos gives the vertical thickness of the tilted part; for
                ' example, 19 at 60 degrees gives 38. A negative tilt measures it down from the
                ' top, and a positive tilt measures it up from the bottom.
                areaMinz2 = part1ZE - cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop))
            ElseIf cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop > 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                areaMaxZ2 = part1ZS + cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop))
            End If

            ' Applies to an intermediate shelf with more than five bottom polygon points and a
            ' front overlap whose negated left overlap equals part2's width. Setting part1XS to
            ' part2XE keeps the part1XS > part2XE test below false for it.
            If panelNameUsed = nameZwischenBoden And cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count > 5 And cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalFront > 0 And cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalLeft * -1 = part2XE - part2X Then
                part1XS = part2XE

            End If

            ' An angled intermediate shelf that starts beyond part2's end gets no area from this
            ' routine.
            If panelNameUsed = nameZwischenBoden And Not cabParameterList(cabParameterActive).cabPartList(partID1).angleLeftprop = 0 And part1XS > part2XE Then
                ' rechteckige Verbindungsfläche !
            ElseIf Math.Abs(part1XE - areaMaxX) < 1 Then
                ' The lower bottom gets no connectors unless the area's noConnectors flag is set,
                ' which turns them back on. Every other panel takes the flag as it is.
                If panelNameUsed = nameBodenUnten Then
                    part1NoConnectors = True
                    If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.noConnectors Then
                        part1NoConnectors = False
                    End If
                ElseIf cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.noConnectors Then
                    part1NoConnectors = True
                Else
                    part1NoConnectors = False
                End If
                Dim connectorSize As Integer = 0

                Dim connectorDepth As Double

                ' part1XE and part2X must be exactly equal as Doubles, and both Z tops must lie
                ' above areaMinz2.
                If part1ZE > areaMinz2 And part2ZE > areaMinz2 And part1XE = part2X Then ' 08.03.23
                    ' A rail or plinth whose Z span is larger than its Y span gets a vertical ZX
                    ' area at part1XE, with part1's thickness as connector depth.
                    If areaMaxZ2 - areaMinz2 > areaMaxy2 - areaMinY2 And (panelNameUsed = nameRail Or panelNameUsed = nameSockel) Then

                        rotationPartAngle = 270
                        ' At 90 the area is turned 90 and has no connectors. Otherwise connectors
                        ' are kept only if part1YE reaches part2's Y midpoint: with part2 at
                        ' 0..100, a part1YE of 40 is below 50 and suppresses them.
                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            rotationPartAngle = 90
                            part1NoConnectors = True
                        Else
                            part1NoConnectors = False
                            If part1YE < part2Y + (part2YE - part2Y) / 2 Then
                                part1NoConnectors = True
                            End If
                        End If
                        connectorDepth = cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                        ' Counting before the add shows whether
                        ' cabParameterList_cabConnectionAreas_AddCab2ID actually appended an area;
                        ' only then is the last area rotated.
                        Dim connNum As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                        Dim newareas As New connectionAreas(part1XE, part1YS, areaMinz2,
                        part1XE, part1YE, areaMaxZ2, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorCabFrontID, cabParameterList(cab2ID).partType(cabParameterList(cab2ID).cabPartList(connectorCabFrontID).partType).partTypeThickness, cabParameterList(cab2ID).cabPartList(connectorCabFrontID).rotateYprop, rotationPartAngle, 0, part1NoConnectors, "ZX", areaMaxZ2 - areaMinz2, connectorDepth, 0, connectorHorizontal)
                        ' connectionAreaCabID2 is set only when the front part belongs to another
                        ' cabinet.
                        If cab2ID <> cabParameterActive Then newareas.connectionAreaCabID2 = cab2ID
                        cabParameterList_cabConnectionAreas_AddCab2ID(cabParameterActive, newareas, cab2ID)
                        If connNum < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
                            rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                    ElseIf areaMinz2 < part2ZE And areaMinz2 >= part2Z Then
                        Dim connNum As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                        ' When the Y overlap equals the total type thickness within 0.01, the size
                        ' arguments are the Z height and then the Y width. Otherwise they are the
                        ' Y width and then part1's full Z height.
                        If Math.Abs(areaMaxy2 - areaMinY2 - cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThicknessGes) < 0.01 Then
                            Dim newareas As New connectionAreas(
                            part1XE, areaMinY2, areaMinz2, part1XE, areaMaxy2, minWert(part1ZE, part2ZE), partID1,
                            cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness,
                            cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorCabFrontID,
                            cabParameterList(cab2ID).partType(cabParameterList(cab2ID).cabPartList(connectorCabFrontID).partType).partTypeThickness,
                            cabParameterList(cab2ID).cabPartList(connectorCabFrontID).rotateYprop, rotationPartAngle, connectorSize, part1NoConnectors, "XY", minWert(part1ZE, part2ZE) - areaMinz2,
                                    areaMaxy2 - areaMinY2, 0, connectorHorizontal)
                            If cab2ID <> cabParameterActive Then newareas.connectionAreaCabID2 = cab2ID

                            cabParameterList_cabConnectionAreas_AddCab2ID(cabParameterActive, newareas, cab2ID)
                        Else
                            Dim newareas As New connectionAreas(
                          part1XE, areaMinY2, areaMinz2, part1XE, areaMaxy2, minWert(part1ZE, part2ZE), partID1,
                          cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness,
                          cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorCabFrontID,
                          cabParameterList(cab2ID).partType(cabParameterList(cab2ID).cabPartList(connectorCabFrontID).partType).partTypeThickness,
                          cabParameterList(cab2ID).cabPartList(connectorCabFrontID).rotateYprop, rotationPartAngle, connectorSize, part1NoConnectors, "XY", areaMaxy2 - areaMinY2,
                          part1ZE - part1ZS, 0, connectorHorizontal)
                            If cab2ID <> cabParameterActive Then newareas.connectionAreaCabID2 = cab2ID

                            cabParameterList_cabConnectionAreas_AddCab2ID(cabParameterActive, newareas, cab2ID)
                        End If
                        ' As with the ZX area, only an area that was actually appended is turned
                        ' with rotateConnectionAreaToWall.
                        If connNum < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
                            rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                    End If
                End If

            End If

        Next

    End Sub

#End Region

End Module
