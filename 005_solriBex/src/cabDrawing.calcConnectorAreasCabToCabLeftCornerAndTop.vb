' Builds connection areas between one part of the active cabinet (globalVars.cabParameterActive)
' and touching parts of a second cabinet cab2ID: one routine handles the parts listed in cab2's
' idFrontprop next to the active part's right X end, the other handles cab2's top parts lying
' under the active part. Both gather candidate part indices from cab2, optionally clamp each
' candidate's depth extent to the active cabinet's inside back, pass it through
' rotatePartBackToWallMiddle, intersect Y ranges and run contact tests. When the tests pass they
' build a connectionAreas record and add it through
' changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID. They then call
' rotateConnectionAreaToWall on the new last entry only when the list count grew, so the count
' must be read before the add. All data is read from globalVars.cabParameterList and module values
' such as roomWidth and cabDepth.
Partial Module cabDrawing

#Region "Cabinet"

    ''' <summary>
    ''' Candidates are the part indices in cab2's area 0 idFrontprop, plus every part named
    ''' nameSichtseiteRechts when cab2's cabTrimRightType is 3. A candidate gets a connection area
    ''' only if the active part's X end lies within 1 of areaMaxX and the candidate's X end equals
    ''' part1XS exactly. A ZX area is built for nameRail or nameSockel parts whose Z extent exceeds
    ''' their Y overlap; otherwise an XY area is built when the Z start lies inside the candidate's
    ''' Z range.
    ''' </summary>
    Private Sub calcConnectorAreasCabToCabLeftCornerCab(cabPart As cabParts, panelNameUsed As String,
                                                       partID1 As Integer, part1XS As Double, part1XE As Double, part1YS As Double, part1YE As Double, part1ZS As Double, part1ZE As Double,
                                                       areaMinX As Double, areaMaxX As Double, areaMinY As Double, areaMaxY As Double, areaMinZ As Double, areaMaxZ As Double,
                                                       cab2ID As Integer, useCabConnectionInsideBack As Boolean)
        ' Declared once for all candidates, but it is assigned again inside the areaMaxX test
        ' before every constructor that reads it.
        Dim connectorNoConnector As Boolean = False
        ' Nothing is produced when cab2's area 0 has no front IDs, even if trim-right parts exist,
        ' because they are only gathered inside this block.
        If globalVars.cabParameterList(cab2ID).cabAreaList(0).idFrontprop.Count <> 0 Then
            Dim idFrontList As New List(Of Integer)
            ' A new list is filled, so appending the trim parts below leaves cab2's idFrontprop
            ' unchanged.
            For Each idFront In globalVars.cabParameterList(cab2ID).cabAreaList(0).idFrontprop
                idFrontList.Add(idFront)
            Next
            ' idPart2 counts positions in cabPartList, so the value appended is the part's index,
            ' the same form as the idFrontprop entries used as indices at the candidate lookup.
            If globalVars.cabParameterList(cab2ID).cabTrimRightType = 3 Then
                Dim idPart2 As Integer = 0
                For Each part2 In globalVars.cabParameterList(cab2ID).cabPartList
                    If part2.partName = nameSichtseiteRechts Then
                        idFrontList.Add(idPart2)
                    End If
                    idPart2 += 1
                Next
            End If
            ' The thickness comes from the part type; at cabAngleZprop 90 the measured Y extent
            ' replaces it when the two differ by more than 0.01, e.g. type thickness 19 with YS 0
            ' and YE 25 gives 25.
            Dim part1ThicknessActive As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                If Math.Abs(part1YE - part1YS - part1ThicknessActive) > 0.01 Then
                    part1ThicknessActive = part1YE - part1YS
                End If
            End If
            ' part1XS may be snapped to a candidate's X end further down; keeping the caller's
            ' value lets every candidate start its test from it.
            Dim part1XSOrig As Double = part1XS
            For Each idPart2 In idFrontList
                ' A negative index ends the whole method; areas already added for earlier
                ' candidates stay in the list.
                If idPart2 < 0 Then
                    Exit Sub
                End If
                part1XS = part1XSOrig
                Dim abstandErster As Integer = 0
                ' abstandErster becomes 1 only for a left angle other than 0 or 90, and drops back
                ' to 0 when cab2 is at 90 or 270; it is passed as the last constructor argument.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop <> 90 Then
                    abstandErster = 1
                End If
                If globalVars.cabParameterList(cab2ID).cabAngleZprop = 90 Or globalVars.cabParameterList(cab2ID).cabAngleZprop = 270 Then
                    abstandErster = 0
                End If
                ' Candidate box in cab2's coordinates: start is the position, end is position plus
                ' length on each axis.
                Dim part2XS As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posXprop
                Dim part2YS As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posYprop
                Dim part2ZS As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posZprop
                Dim part2XE As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posXprop + globalVars.cabParameterList(cab2ID).cabPartList(idPart2).lengthXprop
                Dim part2YE As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posYprop + globalVars.cabParameterList(cab2ID).cabPartList(idPart2).lengthYprop
                Dim part2ZE As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posZprop + globalVars.cabParameterList(cab2ID).cabPartList(idPart2).lengthZprop
                ' With useCabConnectionInsideBack the candidate's extent on the depth axis is
                ' clamped to the active cabinet's inside back: the X end at 90, the X start at 270
                ' and the Y end otherwise. The reduction by offsetParts uses the area named by
                ' area 0's idParentCAprop.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    If useCabConnectionInsideBack And part2XE - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop > roomWidth - (cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) Then
                        part2XE = roomWidth - (cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then
                            part2XE -= globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                        End If
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    If useCabConnectionInsideBack And part2XS + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop < cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop Then
                        part2XS = cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then
                            part2XS -= globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                        End If
                    End If
                Else
                    ' Example for the default angle: cabDepth 600, depthprop 560, yDiffFront 0,
                    ' cabPosYprop 0 gives a limit of -40, so part2YE 0 becomes -40. offsetParts is
                    ' then added except for nameBodenOben and nameBodenUnten, and the level-1
                    ' area's yDiffFront is added when nonzero. This branch also requires
                    ' idSubAreaprop below 10.
                    If useCabConnectionInsideBack And part2YE - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop > -cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idSubAreaprop < 10 Then
                        part2YE = -cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 And panelNameUsed <> nameBodenOben And panelNameUsed <> nameBodenUnten Then
                            part2YE += globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront <> 0 Then
                            part2YE += globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront
                        End If
                    End If
                End If

                ' Computed only for a rotated part at 270 with the inside-back option, where it is
                ' the X shift from the clamp times tan(rotateY). A 10 shift at 45 degrees gives
                ' 10. Otherwise the Double keeps its default 0.
                Dim sideRightInside As Double
                If useCabConnectionInsideBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                ElseIf useCabConnectionInsideBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    sideRightInside = (part2XS - globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posXprop) * Math.Tan(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))
                End If

                ' The candidate box and angelYRot, starting at 180, go through
                ' rotatePartBackToWallMiddle; every later comparison and constructor uses these
                ' variables after the call.
                Dim angelYRot As Double = 180
                rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, angelYRot)

                ' Y overlap of the two parts: the larger start and the smaller end. 0–560 against
                ' 20–600 gives 20–560; disjoint ranges give an end below the start.
                Dim part1YStmp As Double = maxWert(part1YS, part2YS)
                Dim part1YEtmp As Double = minWert(part1YE, part2YE)
                Dim part1ZS1 As Double = part1ZS
                Dim part1ZE1 As Double = part1ZE
                ' At 270 with the inside-back option, a rotated part and no topBehindBack, the Z
                ' range is moved by sideRightInside so it follows the tilted side.
                If useCabConnectionInsideBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                ElseIf useCabConnectionInsideBack And Not globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    part1ZS1 += sideRightInside
                    part1ZE1 += sideRightInside
                End If

                ' For a rotated part at 90, Z starts at the first bottom polygon point and spans
                ' one type thickness, and the Y overlap is stretched by 1/cos(rotateY). An overlap
                ' of 100 at 60 degrees becomes 200. At 270 the start moves down by the extra
                ' length instead, so 100 at 60 degrees lowers part1YStmp by 100.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    part1ZS1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partPolygonBottom(0).z
                    part1ZE1 = part1ZS1 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                    part1YEtmp = part1YStmp + (part1YEtmp - part1YStmp) / Math.Cos(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    part1YStmp -= (part1YEtmp - part1YStmp) / Math.Cos(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop)) - (part1YEtmp - part1YStmp)
                    part1ZE1 = part1ZS1 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    part1ZS1 = part1ZE - globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness / Math.Cos(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    part1ZE1 = part1ZS + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness / Math.Cos(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))
                End If

                ' For nameZwischenBoden with more than five bottom polygon points, a positive
                ' front overlap and a left overlap equal to the candidate's negated width, part1XS
                ' is set to the candidate's X end. This lets the exact contact test below succeed.
                If panelNameUsed = nameZwischenBoden And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partPolygonBottom.Count > 5 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalFront > 0.0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalLeft * -1.0 = part2XE - part2XS Then
                    part1XS = part2XE
                End If
                ' A nameZwischenBoden with a left angle whose X start lies past the candidate's X
                ' end is skipped.
                If Not (panelNameUsed = nameZwischenBoden And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop <> 0 And part1XS > part2XE) Then
                    If Math.Abs(part1XE - areaMaxX) < 1.0 Then
                        ' For nameBodenUnten the noConnectors setting of area 0 is inverted: true
                        ' gives false, otherwise true. All other panels take noConnectors
                        ' directly.
                        If panelNameUsed = nameBodenUnten Then
                            connectorNoConnector = True
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.noConnectors = True Then
                                connectorNoConnector = False
                            End If
                        Else
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.noConnectors = True Then
                                connectorNoConnector = True
                            Else
                                connectorNoConnector = False
                            End If
                        End If
                        ' Passed as 0 to both XY constructors.
                        Dim countDrawedParts As Integer = 0
                        ' Contact needs both parts' Z ends above the adjusted Z start and an exact
                        ' equality between part1XS and the candidate's X end.
                        If part1ZE > part1ZS1 And part2ZE > part1ZS1 And part1XS = part2XE Then
                            ' The ZX case is chosen for nameRail or nameSockel when the adjusted Z
                            ' span exceeds the Y overlap. At cabinet angle 90 it uses 90 with no
                            ' connector. Otherwise it uses 270, and the flag is true only when
                            ' part1YE lies below the candidate's Y midpoint: candidate Y 0–600 has
                            ' midpoint 300, so part1YE 250 gives true.
                            If part1ZE1 - part1ZS1 > part1YEtmp - part1YStmp And (panelNameUsed = nameRail Or panelNameUsed = nameSockel) Then
                                angelYRot = 270
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                    angelYRot = 90
                                    connectorNoConnector = True
                                Else
                                    connectorNoConnector = False
                                    If part1YE < part2YS + (part2YE - part2YS) / 2 Then
                                        connectorNoConnector = True
                                    End If
                                End If
                                Dim part1Thickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                                Dim countConnectionAreas As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                                ' The ZX area sits at X = part1XE and spans the full part1 Y range
                                ' rather than the overlap, together with the adjusted Z range.
                                Dim connectionAreaZX As New connectionAreas(part1XE, part1YS, part1ZS1, part1XE, part1YE, part1ZE1, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, idPart2, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(idPart2).partType).partTypeThickness, globalVars.cabParameterList(cab2ID).cabPartList(idPart2).rotateYprop, angelYRot, 0, connectorNoConnector, "ZX", part1ZE1 - part1ZS1, part1Thickness, 0, abstandErster)
                                ' The second cabinet ID is recorded on the area only when it
                                ' differs from the active cabinet.
                                If cab2ID <> globalVars.cabParameterActive Then
                                    connectionAreaZX.connectionAreaCabID2 = cab2ID
                                End If
                                changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, connectionAreaZX, cab2ID)
                                ' The rotation is applied only when the count grew, so an entry
                                ' that existed before this call is never rotated again.
                                If countConnectionAreas < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then
                                    rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                                End If
                            ElseIf part1ZS1 < part2ZE And part1ZS1 >= part2ZS Then
                                Dim countConnectionAreas As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                                ' If the Y overlap matches partTypeThicknessGes within 0.01, the
                                ' area sits at part1XE and reaches up to the lower of the two Z
                                ' ends. Otherwise it uses angle 90 at part1XS and passes the
                                ' overlap and part1's Z extent as its two sizes.
                                If Math.Abs(part1YEtmp - part1YStmp - globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThicknessGes) < 0.01 Then
                                    Dim connectionAreaXY As New connectionAreas(part1XE, part1YStmp, part1ZS1, part1XE, part1YEtmp, minWert(part1ZE, part2ZE), partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, idPart2, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(idPart2).partType).partTypeThickness, globalVars.cabParameterList(cab2ID).cabPartList(idPart2).rotateYprop, angelYRot, countDrawedParts, connectorNoConnector, "XY", minWert(part1ZE, part2ZE) - part1ZS1, part1YEtmp - part1YStmp, 0, abstandErster)
                                    If cab2ID <> globalVars.cabParameterActive Then
                                        connectionAreaXY.connectionAreaCabID2 = cab2ID
                                    End If
                                    changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, connectionAreaXY, cab2ID)
                                Else
                                    angelYRot = 90
                                    Dim connectionAreaXY90 As New connectionAreas(part1XS, part1YStmp, part1ZS1, part1XS, part1YEtmp, minWert(part1ZE, part2ZE), partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, idPart2, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(idPart2).partType).partTypeThickness, globalVars.cabParameterList(cab2ID).cabPartList(idPart2).rotateYprop, angelYRot, countDrawedParts, connectorNoConnector, "XY", part1YEtmp - part1YStmp, part1ZE - part1ZS, 0, abstandErster)
                                    If cab2ID <> globalVars.cabParameterActive Then
                                        connectionAreaXY90.connectionAreaCabID2 = cab2ID
                                    End If
                                    changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, connectionAreaXY90, cab2ID)
                                End If
                                If countConnectionAreas < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then
                                    rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Candidates are the distinct IDs from cab2's area 0 idTopprop, then from every area with
    ''' idLevelprop 1, then every nameBenchtop part when cabTrimTopType is 3. A candidate gets a
    ''' flat XY area at Z = part2ZE if its top lies within 1 of areaMinZ and within 1 of part1ZS,
    ''' and part1's X range lies inside its X range.
    ''' </summary>
    Private Sub calcConnectorAreasCabToCabTop(cabPart As cabParts, panelNameUsed As String,
                                             partID1 As Integer, part1XS As Double, part1XE As Double, part1YS As Double, part1YE As Double, part1ZS As Double, part1ZE As Double,
                                             areaMinX As Double, areaMaxX As Double, areaMinY As Double, areaMaxY As Double, areaMinZ As Double, areaMaxZ As Double,
                                             cab2ID As Integer, useCabConnectionInsideBack As Boolean)
        ' abstandErster keeps 0 here; the constructor receives it unchanged.
        Dim abstandErster As Integer = 0
        Dim angelYRot As Double
        Dim connectorNoConnector As Boolean = False

        If globalVars.cabParameterList(cab2ID).cabAreaList(0).idTopprop.Count <> 0 Then
            Dim idTopList As New List(Of Integer)
            ' Each ID is stored as ";id;" so a lookup such as ";7;" cannot match 17 or 71. After
            ' adding 3 and 7 the string is ";;3;;7;".
            Dim idTopString As String = ";"
            For Each idTop In globalVars.cabParameterList(cab2ID).cabAreaList(0).idTopprop
                If Not idTopString.Contains(";" & CStr(idTop) & ";") Then
                    idTopList.Add(idTop)
                    idTopString &= ";" & CStr(idTop) & ";"
                End If
            Next
            For Each level1 In globalVars.cabParameterList(cab2ID).cabAreaList
                If level1.idLevelprop = 1 Then
                    For Each idTop In level1.idTopprop
                        If Not idTopString.Contains(";" & CStr(idTop) & ";") Then
                            idTopList.Add(idTop)
                            idTopString &= ";" & CStr(idTop) & ";"
                        End If
                    Next
                End If
            Next
            If globalVars.cabParameterList(cab2ID).cabTrimTopType = 3 Then
                Dim idPart2 As Integer = 0
                For Each part2 In globalVars.cabParameterList(cab2ID).cabPartList
                    If part2.partName = nameBenchtop Then
                        If Not idTopString.Contains(";" & CStr(idPart2) & ";") Then
                            idTopList.Add(idPart2)
                            idTopString &= ";" & CStr(idPart2) & ";"
                        End If
                    End If
                    idPart2 += 1
                Next
            End If
            Dim part1ThicknessActive As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                If Math.Abs(part1YE - part1YS - part1ThicknessActive) > 0.01 Then
                    part1ThicknessActive = part1YE - part1YS
                End If
            End If

            ' If the largest candidate index is outside cab2's part list, the method returns
            ' before any lookup, so no area is added for any candidate.
            If idTopList.Count > 0 Then
                Dim maxIdTopList As Integer = idTopList.Max()
                If globalVars.cabParameterList(cab2ID).cabPartList.Count <= maxIdTopList Then
                    Exit Sub
                End If
            End If
            For Each idPart2 In idTopList
                Dim part2XS As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posXprop
                Dim part2YS As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posYprop
                Dim part2ZS As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posZprop
                ' The X end is rounded to two decimals before the containment test, so 599.999
                ' becomes 600.
                Dim part2XE As Double = Math.Round(globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posXprop + globalVars.cabParameterList(cab2ID).cabPartList(idPart2).lengthXprop, 2)
                Dim part2YE As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posYprop + globalVars.cabParameterList(cab2ID).cabPartList(idPart2).lengthYprop
                Dim part2ZE As Double = globalVars.cabParameterList(cab2ID).cabPartList(idPart2).posZprop + globalVars.cabParameterList(cab2ID).cabPartList(idPart2).lengthZprop
                ' The inside-back clamps use the area given by cabPart.idParentAreaprop and apply
                ' no offsetParts.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    If useCabConnectionInsideBack And part2XE + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop < roomWidth - (cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).depthprop) Then
                        part2XE = roomWidth - (cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).depthprop) + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    If useCabConnectionInsideBack And part2XS - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop > cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).depthprop Then
                        part2XS = cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                    End If
                Else
                    If useCabConnectionInsideBack And part2YE - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop > -cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).depthprop Then
                        part2YE = -cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.yDiffFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                    End If
                End If

                ' The angle is reset to 0 for each candidate before rotatePartBackToWallMiddle
                ' receives it.
                angelYRot = 0
                rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, angelYRot)

                ' Y overlap of the active part and the candidate, as in the front routine.
                Dim part1YS1 As Double = maxWert(part1YS, part2YS)
                Dim part1YE1 As Double = minWert(part1YE, part2YE)
                ' Here the thickness is read from the part's own partThickness rather than from
                ' its part type.
                Dim part1Thickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partThickness

                ' All three tests use a tolerance of 1, except the X containment, which is exact
                ' against the rounded candidate end.
                If Math.Abs(part2ZE - areaMinZ) < 1.0 And part1XS >= part2XS And part1XE <= part2XE And Math.Abs(part1ZS - part2ZE) < 1.0 Then
                    ' No connector for nameSeiteLinks, nameMittelSeite, or a nameSeite whose X end
                    ' lies within 1 of areaMinX. Other panels follow the parent area's
                    ' noConnectors.
                    If (panelNameUsed = nameSeiteLinks) Or panelNameUsed = nameMittelSeite Or (panelNameUsed = nameSeite And Math.Abs(part1XE - areaMinX) < 1.0) Then
                        connectorNoConnector = True
                    Else
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors Then
                            connectorNoConnector = True
                        Else
                            connectorNoConnector = False
                        End If
                    End If
                    Dim ownAngelYRot As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleRightprop * -1
                    ' The constructor receives 0 in this slot.
                    ownAngelYRot = 0
                    ' The area lies in the plane Z = part2ZE, spans part1's X range and the Y
                    ' overlap, and passes the overlap and partThickness as its sizes.
                    Dim connectionAreaXY As New connectionAreas(part1XS, part1YS1, part2ZE, part1XE, part1YE1, part2ZE, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, idPart2, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(idPart2).partType).partTypeThickness, globalVars.cabParameterList(cab2ID).cabPartList(idPart2).rotateYprop, angelYRot, ownAngelYRot, connectorNoConnector, "XY", part1YE1 - part1YS1, part1Thickness, 0, abstandErster)
                    If cab2ID <> globalVars.cabParameterActive Then
                        connectionAreaXY.connectionAreaCabID2 = cab2ID
                    End If
                    ' The count is read before the add so the following test can tell whether a
                    ' new entry exists to rotate.
                    Dim countConnectionAreas As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                    changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, connectionAreaXY, cab2ID)
                    If countConnectionAreas < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then
                        rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                End If
            Next
        End If
    End Sub

#End Region

End Module
