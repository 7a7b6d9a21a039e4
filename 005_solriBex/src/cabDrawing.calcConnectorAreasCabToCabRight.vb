' Finds where a part of the active cabinet meets the left-hand panels of the cabinet cab2ID to its
' right, and records a connection area for each contact. For each candidate panel of cab2ID it
' builds the panel's box from position and length. When useCabConnectionInsideBack is set, it may
' first clamp the panel's back edge to the active cabinet's inside depth. It then turns the box
' with rotatePartBackToWallMiddle and intersects its Y and Z ranges with the part's own, widening
' them by 1/cos of the part's Y rotation when the part is tilted. A contact found at the area's
' right edge becomes a connectionAreas object, added through
' changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID and then turned with
' rotateConnectionAreaToWall if the list grew. Both cabinets are read from
' globalVars.cabParameterList, and the results land in the active cabinet's cabConnectionAreas.
Imports TelteDex.constants
Imports TelteDex.planen
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports TelteDex.d3DCoordinates
Imports Newtonsoft.Json
Imports devDept.Graphics

Partial Module cabDrawing

    ''' <summary>
    ''' partID1 indexes the active cabinet's cabPartList, and the part1 arguments are that part's
    ''' box. The area arguments bound the cabinet area it sits in, but only areaMaxX is read.
    ''' cabPart supplies only idParentAreaprop for the intermediate-shelf check. Nothing is done
    ''' unless cab2ID's first area lists left-side parts.
    ''' </summary>
    Private Sub calcConnectorAreasCabToCabRight(cabPart As cabParts, panelNameUsed As String, partID1 As Integer, part1XS As Double, part1XE As Double,
                                                part1YS As Double, part1YE As Double, part1ZS As Double, part1ZE As Double, areaMinX As Double, areaMaxX As Double, areaMinY As Double, areaMaxY As Double,
                                                areaMinZ As Double, areaMaxZ As Double, cab2ID As Integer, useCabConnectionInsideBack As Boolean)
        ' Becomes 1 only for a part whose angleLeftprop is neither 0 nor 90, and only while cab2ID
        ' is not turned by 90 or 270. It is passed as the last argument of every connection area.
        Dim calcDirection As Integer
        Dim support As Double
        ' Decides which face of the part the area is placed on. It is recomputed for each
        ' candidate before any area is built.
        Dim connectionAreaToFront As Boolean = False
        ' Part2 box after reading: part2XS and part2YS hold the panel's X start and end, part2XE
        ' and part2YE its Y start and end, and part2ZS and part2ZE its Z start and end.
        Dim part2XS, part2XE, part2YS, part2YE, part2ZS, part2ZE As Double
        Dim part2YS2, part2YE2, part2ZS2, part2ZE2 As Double
        Dim part1WidthFront As Double
        Dim sideMaterial As Double
        Dim tempDiff As Double

        'Drehen per drehpunkt und 
        'Abfrage der Winkel und übernehmen der Z Werte rechts oder links

        '1. Seitenwand auf rechter Seite
        If globalVars.cabParameterList(cab2ID).cabAreaList(0).idLeftprop.Count <> 0 Then
            ' The ids are copied into a new list so that extra parts can be appended without
            ' changing cab2ID's idLeftprop.
            Dim propertyList As List(Of Integer) = New List(Of Integer)
            For Each prop As Integer In globalVars.cabParameterList(cab2ID).cabAreaList(0).idLeftprop
                propertyList.Add(prop)
            Next
            ' With trim type 3, every part of cab2ID named as the left visible side is also
            ' tested, found by its index in cabPartList.
            If globalVars.cabParameterList(cab2ID).cabTrimLeftType = 3 Then
                Dim countIndex As Integer = 0
                For Each cabpart2Cab2 As cabParts In globalVars.cabParameterList(cab2ID).cabPartList
                    If cabpart2Cab2.partName = cabConstants.nameSichtseiteLinks Then
                        propertyList.Add(countIndex)
                    End If
                    countIndex = countIndex + 1
                Next
            End If

            sideMaterial = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And Math.Abs((part1YE - part1YS) - sideMaterial) > 0.01 Then
                sideMaterial = part1YE - part1YS
            End If

            ' part1XS can be moved to part2YS by the intermediate-shelf check below, so the
            ' original value is kept and restored for each candidate.
            Dim part1XSOrig As Double = part1XS
            For Each propertyPositionNr As Integer In propertyList
                ' A negative id ends the whole method, not just this candidate, so later ids in
                ' the list are never examined.
                If propertyPositionNr >= 0 Then
                Else
                    Exit Sub
                End If
                part1XS = part1XSOrig
                calcDirection = 0
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop <> 90 Then
                    calcDirection = 1
                End If
                ' A neighbouring cabinet turned by 90 or 270 degrees always resets calcDirection
                ' to 0, whatever the part's left angle is.
                If globalVars.cabParameterList(cab2ID).cabAngleZprop = 90 Or globalVars.cabParameterList(cab2ID).cabAngleZprop = 270 Then
                    calcDirection = 0
                End If

                ' The panel is read as start and end corners in cab2ID's stored coordinates,
                ' before any clamping or rotation.
                part2XS = globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).posXprop
                part2XE = globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).posYprop
                part2ZS = globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).posZprop

                part2YS = globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).posXprop + globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).lengthXprop
                part2YE = globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).posYprop + globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).lengthYprop
                part2ZE = globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).posZprop + globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).lengthZprop


                'Wenn Richtung Wandposition unten Wandmitte, muss die connectionArea gespiegelt werden und entsprechend positioniert werden
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    ' For an active cabinet turned 90 degrees, a panel X end beyond roomWidth
                    ' minus the gap between cabDepth and the area depth is pulled back to that
                    ' inside depth, corrected by yDiffFront and shifted by cabPosY.
                    If useCabConnectionInsideBack And (part2YS - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) > cabDimensions.roomWidth - (globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) Then
                        part2YS = cabDimensions.roomWidth - (globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        ' A positive offsetParts on the parent of area 0 pulls the clamped edge
                        ' further in by that amount.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then
                            part2YS = part2YS - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                        End If
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    ' For a cabinet turned 270 degrees, the same clamp works on the X start and is
                    ' mirrored. A start below cabDepth minus the area depth is raised to that
                    ' depth minus yDiffFront and cabPosY.
                    If useCabConnectionInsideBack And (part2XS + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) < globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop Then
                        part2XS = globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then
                            part2XS = part2XS - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                        End If
                    End If
                ElseIf useCabConnectionInsideBack And (part2YE - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) > -globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idSubAreaprop < 10 Then
                    part2YE = -globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                    ' Continuing the example, offsetParts 19 moves -40 to -21. Top and bottom
                    ' floors keep the unshifted edge.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 And panelNameUsed <> cabConstants.nameBodenOben And panelNameUsed <> cabConstants.nameBodenUnten Then
                        part2YE = part2YE + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                    End If
                    ' A nonzero yDiffFront on the level-1 area (cabIDLevel1) is added on top of
                    ' the adjustments above.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront <> 0 Then
                        part2YE = part2YE + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront
                    End If
                End If

                ' Only the 270-degree case computes tempDiff; the 90-degree branch is
                ' intentionally empty. tempDiff is the clamp shift along X times tan of the part's
                ' Y rotation. For example, a shift of 10 at 45 degrees gives 10. If part2XS was
                ' not clamped, the shift is 0.
                If useCabConnectionInsideBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                ElseIf useCabConnectionInsideBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    tempDiff = (part2XS - globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).posXprop) * Math.Tan(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))
                End If
                ' Each candidate passes support 180 to the rotation, whatever an earlier candidate
                ' set it to.
                support = 180
                ' The arguments are the start corner (part2XS, part2XE, part2ZS) followed by the
                ' end corner (part2YS, part2YE, part2ZE).
                rotatePartBackToWallMiddle(part2XS, part2XE, part2ZS, part2YS, part2YE, part2ZE, support)

                ' The contact's Y range is the overlap of the part and the panel. For example,
                ' part Y 0..19 and panel Y 5..580 give 5..19. An empty overlap gives a negative
                ' span.
                part2YS2 = cabMath.maxWert(part1YS, part2XE)
                part2YE2 = cabMath.minWert(part1YE, part2YE)

                ' The Z range starts as the part's own and is then adjusted for tilt.
                part2ZS2 = part1ZS
                part2ZE2 = part1ZE
                ' The 270-degree Z shift from tempDiff is applied only when the cabinet's top is
                ' not behind the back.
                If useCabConnectionInsideBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                ElseIf useCabConnectionInsideBack And Not globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    part2ZS2 = part2ZS2 + tempDiff
                    part2ZE2 = part2ZE2 + tempDiff
                End If

                ' For a tilted part at 90 degrees, Z starts at the first bottom-polygon point and
                ' spans one board thickness. The Y span is stretched by 1/cos. For example, a span
                ' of 19 at 60 degrees (cos 0.5) becomes 38.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    part2ZS2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partPolygonBottom(0).z
                    part2ZE2 = part2ZS2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                    part2YE2 = part2YS2 + ((part2YE2 - part2YS2) / Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    ' At 270 degrees the same stretch is applied by moving the Y start back by the
                    ' extra length, so the Y end stays fixed. Z then spans one thickness.
                    part2YS2 = part2YS2 - (((part2YE2 - part2YS2) / Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))) - (part2YE2 - part2YS2))
                    part2ZE2 = part2ZS2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    ' In an unturned cabinet, a negative tilt anchors the Z range at the part's
                    ' top. The board's vertical cut length is thickness/cos(rotation); for
                    ' example, 19 at 60 degrees gives 38 below part1ZE.
                    part2ZS2 = part1ZE - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness / Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    ' A positive tilt anchors the Z range at the part's bottom instead, ending
                    ' thickness/cos(rotation) above part1ZS.
                    part2ZE2 = part1ZS + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness / Math.Cos(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop)))
                End If

                'bei zwischenboden foreever panels
                If panelNameUsed = cabConstants.nameZwischenBoden And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partPolygonBottom.Count > 5) And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalFront > 0 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalLeft * -1) = (part2YS - part2XS) Then
                    ' The shelf's test start is moved to the panel's X end when the negated left
                    ' overlap equals the panel's X width. The next check then compares against
                    ' that moved value.
                    part1XS = part2YS
                End If

                ' An intermediate shelf with a left angle whose start lies beyond the panel's X
                ' end gets no area. This empty branch deliberately skips the rest.
                If panelNameUsed = cabConstants.nameZwischenBoden And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop <> 0) And part1XS > part2YS Then

                ElseIf Math.Abs(part1XE - areaMaxX) < 1 Then
                    ' Areas are built only when the part reaches within 1 unit of the area's right
                    ' edge. A bottom floor faces front unless noConnectors is set; any other panel
                    ' faces front exactly when noConnectors is set.
                    If panelNameUsed = cabConstants.nameBodenUnten Then
                        connectionAreaToFront = True
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.noConnectors Then
                            connectionAreaToFront = False
                        End If
                    Else
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.noConnectors Then
                            connectionAreaToFront = True
                        Else
                            connectionAreaToFront = False
                        End If
                    End If
                    ' Passed as the connector-type argument of the XY areas and stays 0. The ZX
                    ' area passes a literal 0 instead.
                    Dim ctypeListRCounter As Integer = 0

                    'Kante der maxZ-Fläche muss kleiner maxZ-areadicke sein
                    If part1ZE > part2ZS2 And part2ZE > part2ZS2 Then
                        ' Exact equality is required: the part's right face must coincide with the
                        ' rotated panel's X start.
                        If part1XE = part2XS Then
                            ' A rail or plinth whose contact is taller than it is deep gets a ZX
                            ' area. Support is 270, or 90 with the front face when the active
                            ' cabinet is turned 90 degrees.
                            If part2ZE2 - part2ZS2 > part2YE2 - part2YS2 And (panelNameUsed = cabConstants.nameRail Or panelNameUsed = cabConstants.nameSockel) Then
                                support = 270
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                    support = 90
                                    connectionAreaToFront = True
                                Else
                                    connectionAreaToFront = False
                                    ' In other orientations the front face is used when the part
                                    ' ends in the panel's front half. For example, with panel Y
                                    ' 0..560 the midpoint is 280, so a part ending at 100 faces
                                    ' front.
                                    If part1YE < (part2XE + (part2YE - part2XE) / 2) Then
                                        connectionAreaToFront = True
                                    End If
                                End If

                                '180 and 270 are the wrong side. 0 and 90 are ok
                                part1WidthFront = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness

                                ' The count is read before adding so that
                                ' rotateConnectionAreaToWall runs only on an area this call
                                ' actually appended.
                                Dim connectionAreaCountBefore As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                                ' The ZX area lies in the plane x = part1XE, spans the part's full
                                ' Y extent and the computed Z range, and uses the Z span as its
                                ' width and the part thickness as its front width.
                                Dim tempCab3DGroups As New connectionAreas(part1XE, part1YS, part2ZS2, part1XE, part1YE, part2ZE2, partID1,
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness,
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                    propertyPositionNr, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).partType).partTypeThickness,
                                                    globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).rotateYprop, support, 0,
                                                   connectionAreaToFront, "ZX", part2ZE2 - part2ZS2, part1WidthFront, 0, calcDirection)

                                ' connectionAreaCabID2 is set only for a real neighbour. When
                                ' cab2ID is the active cabinet itself, the field keeps whatever
                                ' the constructor gave it.
                                If cab2ID <> globalVars.cabParameterActive Then
                                    tempCab3DGroups.connectionAreaCabID2 = cab2ID
                                End If

                                ' The add call receives cab2ID separately as well as inside the
                                ' area object.
                                changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, tempCab3DGroups, cab2ID)
                                If connectionAreaCountBefore < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then
                                    rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                                End If
                            Else
                                ' Other panels need the contact's Z start within the panel's Z
                                ' range (start included, end excluded). The Z end is capped at the
                                ' lower of the two tops.
                                If part2ZS2 < part2ZE And part2ZS2 >= part2ZS Then
                                    Dim connectionAreaCountBefore As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                                    ' When the Y overlap equals the full composite thickness
                                    ' (partTypeThicknessGes) within 0.01, the area's width is its
                                    ' height and its front width is the Y overlap.
                                    If Math.Abs((part2YE2 - part2YS2) - globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThicknessGes) < 0.01 Then
                                        ' The XY area covers the Y overlap and the Z range at x =
                                        ' part1XE. It passes support as the rotation call left it,
                                        ' along with ctypeListRCounter.
                                        Dim tempCab3DGroups As New connectionAreas(part1XE, part2YS2, part2ZS2, part1XE, part2YE2, cabMath.minWert(part1ZE, part2ZE), partID1,
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness,
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                    propertyPositionNr, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).partType).partTypeThickness,
                                                    globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).rotateYprop, support, ctypeListRCounter,
                                                    connectionAreaToFront, "XY", cabMath.minWert(part1ZE, part2ZE) - part2ZS2, part2YE2 - part2YS2, 0, calcDirection)
                                        If cab2ID <> globalVars.cabParameterActive Then
                                            tempCab3DGroups.connectionAreaCabID2 = cab2ID
                                        End If
                                        changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, tempCab3DGroups, cab2ID)
                                    Else
                                        ' Otherwise the Y overlap is the width and the part's
                                        ' single board thickness is the front width.
                                        part1WidthFront = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                                        Dim tempCab3DGroups As New connectionAreas(part1XE, part2YS2, part2ZS2, part1XE, part2YE2, cabMath.minWert(part1ZE, part2ZE), partID1,
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness,
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                    propertyPositionNr, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).partType).partTypeThickness,
                                                    globalVars.cabParameterList(cab2ID).cabPartList(propertyPositionNr).rotateYprop, support, ctypeListRCounter,
                                                    connectionAreaToFront, "XY", part2YE2 - part2YS2, part1WidthFront, 0, calcDirection)
                                        If cab2ID <> globalVars.cabParameterActive Then
                                            tempCab3DGroups.connectionAreaCabID2 = cab2ID
                                        End If
                                        changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, tempCab3DGroups, cab2ID)
                                    End If
                                    ' Rotates the new last area only when the add grew the list.
                                    If connectionAreaCountBefore < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then
                                        ' The new area is always the last element, so Count - 1 is
                                        ' passed.
                                        rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

        End If

    End Sub

End Module
