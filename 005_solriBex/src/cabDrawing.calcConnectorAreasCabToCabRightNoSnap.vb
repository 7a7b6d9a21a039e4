' Builds connection areas between one part of the active cab (part1) and each part of cab cab2ID
' whose right X end equals part1's X start, for a second cab whose right side faces the wall. For
' each candidate its extents are read, optionally pulled back behind the back according to the
' active cab's Z angle, passed with angle 180 to rotatePartBackToWallMiddle, and intersected with
' part1 along Y. When both parts meet within 1 unit in X, a "ZX" or "XY" connectionAreas is added
' to the active cab through changeVarsUI, and a newly added entry is passed to
' rotateConnectionAreaToWall. State comes from globalVars.cabParameterList, cabParameterActive,
' cabDepth and cabDimensions.roomWidth.
Partial Module cabDrawing

    'calculate connection areas between cabs, when the right side of the second cab is oriented to the wall
    Private Sub calcConnectorAreasCabToCabRightNoSnap(cabPart As cabParts, panelNameUsed As String, partID1 As Integer, part1XS As Double, part1XE As Double, part1YS As Double, part1YE As Double, part1ZS As Double, part1ZE As Double, areaMinX As Double, areaMaxX As Double, areaMinY As Double, areaMaxY As Double, areaMinZ As Double, areaMaxZ As Double, cab2ID As Integer, useCabConnectionInsideBack As Boolean)
        ' Set for each candidate in the wall-contact branch before any area is built, so this
        ' starting False is never passed on, and a value left from one candidate is overwritten
        ' for the next.
        Dim noConnector As Boolean = False 'don´t draw connectors at connection areas
        ' Nothing is built when the active cab's first area has no idLeftprop entries.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idLeftprop.Count = 0 Then Exit Sub
        ' Collects indices into cab2's cabPartList of parts whose posX plus lengthX equals
        ' part1XS; the test is exact Double equality, so a part ending at 599.999 against a
        ' part1XS of 600 is not a candidate.
        Dim foundParts As New List(Of Integer)
        Dim counter As Integer = 0
        For Each partTemp As cabParts In globalVars.cabParameterList(cab2ID).cabPartList
            'search for possible connection point at right side
            If partTemp.posXprop + partTemp.lengthXprop = part1XS Then 'possible connection
                foundParts.Add(counter)
            End If
            ' counter advances for every part, matched or not, so it stays equal to the list index
            ' stored in foundParts.
            counter += 1
        Next
        Dim thicknessPart1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
            If Math.Abs(part1YE - part1YS - thicknessPart1) > 0.01 Then thicknessPart1 = part1YE - part1YS
        End If
        ' part1XS may be moved to part2XE for one candidate at the bench check further down, so
        ' the incoming value is kept here.
        Dim part1XSOrig As Double = part1XS
        For Each partTemp2 As Integer In foundParts
            If partTemp2 < 0 Then Exit Sub
            ' Restores part1XS so a shift made for the previous candidate does not carry into this
            ' one.
            part1XS = part1XSOrig
            Dim handleMode As Integer = 0
            ' handleMode 1 marks a left angle of part1 (active cab) other than 0 or 90, as in the
            ' sibling cab-to-cab routines.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count > partID1 Then
                ' The Count guard keeps partID1 a valid index before its angleLeftprop is read;
                ' e.g. an angle of 45 gives handleMode 1, while 0 or 90 leave it 0.
                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop <> 90) Then
                    handleMode = 1
                End If
            End If
            ' A second cab turned by 90 or 270 around Z resets handleMode to 0 whatever part1's
            ' left angle is; the value is handed to every connectionAreas built below.
            If globalVars.cabParameterList(cab2ID).cabAngleZprop = 90 Or globalVars.cabParameterList(cab2ID).cabAngleZprop = 270 Then handleMode = 0
            ' Part2 extents are start/end pairs built as position plus length on each axis; e.g.
            ' posX 0 and lengthX 19 give part2XS 0 and part2XE 19.
            Dim part2XS As Double = globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).posXprop
            Dim part2XE As Double = globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).posXprop + globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).lengthXprop
            Dim part2YS As Double = globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).posYprop
            Dim part2YE As Double = globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).posYprop + globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).lengthYprop
            Dim part2ZS As Double = globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).posZprop
            Dim part2ZE As Double = globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).posZprop + globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).lengthZprop
            'If part has rotateY then move to wall
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                ' With useCabConnectionInsideBack and the active cab at 90, a part2XE (less
                ' cabPosY) beyond roomWidth minus (cabDepth minus area 0 depth) is clamped to that
                ' line shifted by yDiffFront, then reduced by the parent area's offsetParts when
                ' that is positive.
                If useCabConnectionInsideBack And (part2XE - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop > cabDimensions.roomWidth - (globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop)) Then
                    part2XE = cabDimensions.roomWidth - (globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop 'set part position back to behind part i.e. for drawing connection areas
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then part2XE -= globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then 'cab name above or right side
                ' At 270 the clamp works from the other side: a part2XS (plus cabPosY) below
                ' cabDepth minus area depth is set to cabDepth minus yDiffFront minus depth minus
                ' cabPosY, then lowered by a positive offsetParts.
                If useCabConnectionInsideBack And (part2XS + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop < globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) Then
                    part2XS = globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop 'set part position back to behind part i.e. for drawing connection areas
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then part2XS -= globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                End If
            Else 'cabs name below
                ' For other angles the clamp applies to part2YE and only while area 0's
                ' idSubAreaprop is below 10. Example: cabDepth 600, depth 560, yDiffFront 0,
                ' cabPosY 0 give a limit of -40, so a part2YE of 0 becomes -40.
                If useCabConnectionInsideBack And (part2YE - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop > -globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idSubAreaprop < 10) Then
                    part2YE = -globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop 'set part position back to behind part i.e. for drawing connection areas
                    ' Here offsetParts is added rather than subtracted, and skipped for BodenOben
                    ' and BodenUnten panels; a nonzero yDiffFront of the level-1 area is added on
                    ' top.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 And panelNameUsed <> cabConstants.nameBodenOben And panelNameUsed <> cabConstants.nameBodenUnten Then part2YE += globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront <> 0 Then part2YE += globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront
                End If
            End If

            Dim rotateAngleY As Double
            ' diffX only gets a value in the 270 case; the 90 case is an empty branch and every
            ' other case keeps Double's default 0.
            Dim diffX As Double
            If useCabConnectionInsideBack And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90) Then
            ElseIf useCabConnectionInsideBack And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270) Then
                ' diffX is how far the clamp moved part2XS from the part's posX, times the tangent
                ' of part1's rotateY; e.g. a move of 20 with rotateY 45 gives 20 * tan 45° = 20.
                diffX = (part2XS - globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).posXprop) * Math.Tan(cabMath.calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))
            End If
            ' 180 is the angle stored in every area built below unless the rail/sockel branch
            ' changes it to 270 or 90.
            rotateAngleY = 180
            rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, rotateAngleY)
            'get vars for connection area between cab parts rotated to parts y-axis
            Dim connectAreaMinX As Double = cabMath.maxWert(part1YS, part2YS)
            ' The Y overlap runs from the larger start to the smaller end; part1Y 0..19 against
            ' part2Y 0..600 gives 0..19, width 19. Disjoint ranges give a negative width.
            Dim connectAreaMaxX As Double = cabMath.minWert(part1YE, part2YE)
            'chk if part 2 is side with adjacent cab
            Dim part2ZSRotated As Double = part2ZS
            ' These Z copies are shifted by diffX only at 270 with part1 rotated in Y and
            ' topBehindBack off; otherwise they equal part2ZS and part2ZE.
            Dim part2ZERotated As Double = part2ZE
            If useCabConnectionInsideBack And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90) Then
            ElseIf useCabConnectionInsideBack And Not globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270) Then
                'rotated part 2 if angleY <> 0
                part2ZSRotated += diffX
                part2ZERotated += diffX
            End If
            'bench is not always at wall, so move part1 to second part position
            If panelNameUsed = cabConstants.nameZwischenBoden And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partPolygonBottom.Count > 5 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalFront > 0 Then
                ' For a ZwischenBoden part1 with more than five bottom polygon points in a parent
                ' area with positive overlapHorizontalFront, part1XS jumps to part2XE when the
                ' negated overlapHorizontalLeft equals part2's X width; e.g. overlapHorizontalLeft
                ' -19 and part2 X 0..19 set part1XS to 19, so the contact test below passes.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalLeft * -1 = part2XE - part2XS Then
                    part1XS = part2XE 'move part1 to matching part2
                End If
            End If
            'there is a NOT existing connection, chk if part2 is bottom and has rotateY <> 0
            If Not (globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).partName = cabConstants.nameZwischenBoden And globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).angleLeftprop <> 0 And part1XS > part2XE) Then 'if existing connection then go to next part
                ' Candidates that are a ZwischenBoden with nonzero left angle lying left of
                ' part1XS were skipped by the line above; the rest need part1XS within 1 unit of
                ' part2XE, e.g. 600 against 599.5 passes.
                If Math.Abs(part1XS - part2XE) < 1 Then  'are both parts at the wall?
                    'chk if there is already a connector, then don´t draw
                    If globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).partName = cabConstants.nameBodenUnten Then
                        ' For a BodenUnten part2 the flag is the reverse of cab2's noConnectors
                        ' setting: connectors are drawn only when noConnectors is True.
                        noConnector = True
                        If globalVars.cabParameterList(cab2ID).cabAreaList(0).cabAreaParameters.noConnectors = True Then noConnector = False
                    Else
                        ' Any other part2 takes cab2's noConnectors setting unchanged.
                        If globalVars.cabParameterList(cab2ID).cabAreaList(0).cabAreaParameters.noConnectors = True Then noConnector = True Else noConnector = False
                    End If
                    ' idRotation stays 0; it is only passed to the "XY" areas.
                    Dim idRotation As Integer = 0
                    ' Benchtop parts of cab2 never get an area here.
                    If globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).partName <> cabConstants.nameBenchtop Then
                        ' Both part1's Z end and part2's unrotated Z end must lie above the
                        ' rotated Z start, so the two overlap in height.
                        If part1ZE > part2ZSRotated And part2ZE > part2ZSRotated Then 'if part1 + part2 are parallel
                            ' Rails and sockels whose rotated Z span is larger than the Y overlap
                            ' get a "ZX" area at part1XE, spanning part1's Y range and the rotated
                            ' Z range.
                            If part2ZERotated - part2ZSRotated > connectAreaMaxX - connectAreaMinX And (panelNameUsed = cabConstants.nameRail Or panelNameUsed = cabConstants.nameSockel) Then
                                rotateAngleY = 270
                                ' At 90 the area is turned to 90 and never gets connectors;
                                ' otherwise connectors are suppressed when part1 ends below
                                ' part2's Y middle, e.g. part2Y 0..600 has middle 300, so a
                                ' part1YE of 250 suppresses them.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                    rotateAngleY = 90
                                    noConnector = True
                                Else
                                    noConnector = False
                                    If part1YE < part2YS + (part2YE - part2YS) / 2 Then noConnector = True
                                End If
                                Dim part1Thickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness
                                ' The area count is taken before adding so
                                ' rotateConnectionAreaToWall runs only when the add call actually
                                ' appended an entry, and then on that last index.
                                Dim connAreasCount As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                                Dim newConnectAreaDummy As New connectionAreas(part1XE, part1YS, part2ZSRotated, part1XE, part1YE, part2ZERotated, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, partTemp2, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).partType).partTypeThickness, globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).rotateYprop, rotateAngleY, 0, noConnector, "ZX", part2ZERotated - part2ZSRotated, part1Thickness, 0, handleMode)
                                ' connectionAreaCabID2 is set only when the second cab differs
                                ' from the active one.
                                If cab2ID <> globalVars.cabParameterActive Then newConnectAreaDummy.connectionAreaCabID2 = cab2ID
                                changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, newConnectAreaDummy, cab2ID)
                                If connAreasCount < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                            Else
                                ' "XY" areas need the rotated Z start within part2's own range,
                                ' from part2ZS up to but excluding part2ZE.
                                If part2ZSRotated < part2ZE And part2ZSRotated >= part2ZS Then
                                    ' part1Thickness here is read from cab2's part type for part2,
                                    ' and becomes the second size of the area placed at part1XS.
                                    Dim part1Thickness As Double = globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).partType).partTypeThickness
                                    Dim connAreasCount As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                                    ' When the Y overlap equals part1's partTypeThicknessGes
                                    ' within 0.01, the area sits at part1XE with the height (lower
                                    ' Z end minus rotated start) as first size and the overlap
                                    ' width as second; e.g. overlap 19 against thicknessGes 19
                                    ' takes this path.
                                    If Math.Abs(connectAreaMaxX - connectAreaMinX - globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThicknessGes) < 0.01 Then
                                        Dim newConnectAreaDummy As New connectionAreas(part1XE, connectAreaMinX, part2ZSRotated, part1XE, connectAreaMaxX, cabMath.minWert(part1ZE, part2ZE), partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, partTemp2, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).partType).partTypeThickness, globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).rotateYprop, rotateAngleY, idRotation, noConnector, "XY", cabMath.minWert(part1ZE, part2ZE) - part2ZSRotated, connectAreaMaxX - connectAreaMinX, 0, handleMode)
                                        If cab2ID <> globalVars.cabParameterActive Then newConnectAreaDummy.connectionAreaCabID2 = cab2ID
                                        changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, newConnectAreaDummy, cab2ID)
                                    Else
                                        ' Otherwise the area sits at part1XS, with the overlap
                                        ' width first and part2's thickness second.
                                        Dim newConnectAreaDummy As New connectionAreas(part1XS, connectAreaMinX, part2ZSRotated, part1XS, connectAreaMaxX, cabMath.minWert(part1ZE, part2ZE), partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop, partTemp2, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).partType).partTypeThickness, globalVars.cabParameterList(cab2ID).cabPartList(partTemp2).rotateYprop, rotateAngleY, idRotation, noConnector, "XY", connectAreaMaxX - connectAreaMinX, part1Thickness, 0, handleMode)
                                        If cab2ID <> globalVars.cabParameterActive Then newConnectAreaDummy.connectionAreaCabID2 = cab2ID
                                        changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, newConnectAreaDummy, cab2ID)
                                    End If
                                    ' Both "XY" cases share the same before-count, so whichever
                                    ' entry was appended is rotated to the wall.
                                    If connAreasCount < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
    End Sub


End Module
