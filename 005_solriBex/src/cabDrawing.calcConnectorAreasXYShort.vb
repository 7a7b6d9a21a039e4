' Records connection areas between one part (partID1, with box part1XS..part1ZE) and the visible
' panels around it in the active cabinet parameter set, by appending entries to its
' cabConnectionAreas through changeVarsUI. Candidates are chosen by X overlap and then kept only
' if part1's Y and Z start lies inside their extents. Each kept candidate yields one YZ rectangle
' at part1XE (angle 180) in one pass and at part1XS (angle 0) in another. cabAngleZprop decides
' whether X is tested as given or first shifted into room coordinates. Each appended area is
' passed by index to rotateConnectionAreaToWall, and an inclined top panel can also get an XY area
' to the first bottom part.
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry

Partial Module cabDrawing

    ''' <summary>
    ''' partID1 must index cabPartList of the active parameter set, since its partType, rotateYprop
    ''' and angleRightprop are read from there. cabPart supplies the name, Y rotation and polygons,
    ''' and panelNameUsed is compared against part names separately from cabPart.partName.
    ''' </summary>
    Public Sub calcConnectorAreasXYShort(ByVal cabPart As cabParts, ByVal panelNameUsed As String,
                                         ByVal partID1 As Int32,
                                         ByVal part1XS As Double, ByVal part1XE As Double, ByVal part1YS As Double, ByVal part1YE As Double, ByVal part1ZS As Double, ByVal part1ZE As Double,
                                         ByVal areaMinX As Double, ByVal areaMaxX As Double,
                                         ByVal areaMinY As Double, ByVal areaMaxY As Double,
                                         ByVal areaMinZ As Double, ByVal areaMaxZ As Double)

        ' checkPanels stays True for the whole call, so in the final block the outcome rests only
        ' on the conditions after AndAlso. checkVersionOK is still called because Or evaluates
        ' both sides.
        Dim checkPanels As Boolean = True

        '---------------------------------------------------------------------------------------------------------------------------
        'part3
        '---------------------------------------------------------------------------------------------------------------------------

        Dim part3XS As Double
        Dim part3YS As Double
        Dim part3ZS As Double
        Dim part3XE As Double
        Dim part3YE As Double
        Dim part3ZE As Double
        Dim part3idPart As Int32
        ' connectionInsideBack is reloaded from the parameter set for each candidate before it may
        ' be forced off, so one candidate's override does not carry over to the next.
        Dim connectionInsideBack As Boolean
        ' startX and endY hold the Y overlap between part1 and the candidate, not X values: startX
        ' is the larger Y start and endY the smaller Y end.
        Dim startX As Double
        Dim endY As Double
        ' connectionSet is reset to False per candidate in the first two passes; the last two
        ' passes pass False directly.
        Dim connectionSet As Boolean

        ' A zero Z angle tests candidates against part1's X range as given; any other angle goes
        ' to the Else branch, which first maps that range into room X.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
            '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'a - link and right wall (partsX same partsY all angles!) ()
            '------------------------------------------------------------------------------------------------------------------------------------------------------------------------

            '=================================================================================================================================================================================
            'linke wand
            '=================================================================================================================================================================================
            Dim lstCabPartsX = (From item In globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
                                Where ((item.posXprop >= part1XS And (item.posXprop + item.lengthXprop) <= part1XS) OrElse
                                (item.posXprop <= part1XS And (item.posXprop + item.lengthXprop) >= part1XE) OrElse
                                (item.posXprop < part1XE And (item.posXprop + item.lengthXprop) <= part1XE) OrElse
                                (item.posXprop >= part1XS And (item.posXprop + item.lengthXprop) <= part1XE)) And item.visibleprop = True).ToList

            ' The query above keeps visible parts whose X span covers part1's whole X range, lies
            ' inside it, or starts before part1XE and ends no later than it. For part1 X 0..600, a
            ' part at 580 of length 19 qualifies (580 < 600, 599 <= 600), as does one at -19 of
            ' length 19. X is not tested again inside the loop.
            For Each connectionPart In lstCabPartsX
                ' Candidate box corners are derived as position plus length on each axis.
                part3idPart = connectionPart.idPartprop
                part3XS = connectionPart.posXprop
                part3YS = connectionPart.posYprop
                part3ZS = connectionPart.posZprop
                part3XE = connectionPart.posXprop + connectionPart.lengthXprop
                part3YE = connectionPart.posYprop + connectionPart.lengthYprop
                part3ZE = connectionPart.posZprop + connectionPart.lengthZprop

                '----rotate part on zAngle around middle of room.....---------
                Dim partAngle As Double = 180
                ' The candidate's corners are handed to rotatePartBackToWallMiddle with angle 180
                ' before the Y and Z tests below use them; the second pass uses 0 instead.
                rotatePartBackToWallMiddle(part3XS, part3YS, part3ZS, part3XE, part3YE, part3ZE, partAngle)

                ' Visible left and right side panels never form a connection in this pass.
                If connectionPart.partName = cabConstants.nameSichtseiteLinks Or connectionPart.partName = cabConstants.nameSichtseiteRechts Then
                    GoTo nextWallAreaPanel1
                End If

                ' The panelNameUsed test does not depend on the candidate, so a FachBoden panel
                ' skips every candidate of this pass; benchtops and Sockelplatte candidates are
                ' skipped one by one.
                If connectionPart.partName = cabConstants.nameBenchtop _
                    Or panelNameUsed = cabConstants.nameFachBoden _
                    Or connectionPart.partName = cabConstants.nameSockelplatte Then
                    GoTo nextWallAreaPanel1
                End If

                ' Likewise, a BodenOben cabPart rotated about Y skips the whole pass, whatever the
                ' candidate.
                If cabPart.partName = cabConstants.nameBodenOben And cabPart.rotateYprop <> 0 Then
                    GoTo nextWallAreaPanel1
                End If

                ' Keeps the candidate only when part1's start corner lies inside it in Z and Y,
                ' each range closed at its start and open at its end: with candidate Z 0..720,
                ' part1ZS 0 passes and 720 fails.
                If part1ZS < part3ZS Then GoTo nextWallAreaPanel1
                If part1ZS >= part3ZE Then GoTo nextWallAreaPanel1
                If part1YS < part3YS Then GoTo nextWallAreaPanel1
                If part1YS >= part3YE Then GoTo nextWallAreaPanel1

                ' Worked example: part1 Y 0..560 and candidate Y 20..580 give startX 20 and endY
                ' 560, a strip 540 long.
                startX = cabMath.maxWert(part1YS, part3YS)
                endY = cabMath.minWert(part1YE, part3YE)

                ' Back-inside handling applies only if the parameter flag is on and cabDetailBack
                ' is neither 0 nor 3.
                connectionInsideBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionInsideBack
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 _
                    Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                    connectionInsideBack = False
                End If

                If connectionInsideBack Then

                    ' bottomY is the rear Y edge of the candidate's parent area (posY plus depth),
                    ' so idParentAreaprop must be a valid index into cabAreaList.
                    Dim bottomY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(connectionPart.idParentAreaprop).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(connectionPart.idParentAreaprop).depthprop

                    ' endY is clamped to that edge. Otherwise, for a candidate in area 0, it is
                    ' moved by the gap between bottomY and the candidate's Y end: endY 560,
                    ' bottomY 580 and part3YE 600 give 560 + 580 - 600 = 540.
                    If endY > bottomY Then
                        endY = bottomY
                    Else
                        If connectionPart.idParentAreaprop = 0 Then
                            endY = endY + bottomY - part3YE
                        End If
                    End If
                End If

                ' The count before the add is kept so the code can tell afterwards whether an
                ' entry was appended.
                Dim connectionCount2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count

                connectionSet = False
                ' connectionSet becomes True only when both cabPart and panelNameUsed are
                ' BodenUnten; the candidate's name plays no part here, unlike in the second pass.
                If cabPart.partName = cabConstants.nameBodenUnten And panelNameUsed = cabConstants.nameBodenUnten Then
                    connectionSet = Not connectionSet
                End If

                ' The area is a rectangle in the plane X = part1XE spanning startX..endY in Y and
                ' part1ZS..part1ZE in Z. Each part's thickness is looked up through its partType
                ' index, and the angle argument is 180 with part1's angleRightprop negated. Length
                ' is the Y span and depth the Z height.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(part1XE, startX, part1ZS, part1XE, endY, part1ZE,
                                                                          partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                                          part3idPart, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).rotateYprop, 180,
                                                                          -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleRightprop,
                                                                                       connectionSet, "YZ", endY - startX, part1ZE - part1ZS, 0, 0))


                'check if connectionarea is created then rotate it....due to 90 room rotation
                Dim ConnectionCount3 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                ' Only an appended entry is rotated, and the code relies on it sitting at Count -
                ' 1.
                If connectionCount2 <> ConnectionCount3 Then
                    Dim connectionIndex As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1
                    rotateConnectionAreaToWall(connectionIndex)
                End If

' Every skip in the first pass jumps here and continues with the next candidate.
nextWallAreaPanel1:

            Next


            '=================================================================================================================================================================================
            'rechte wand
            '=================================================================================================================================================================================
            Dim lstCabPartsY = (From item In globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
                             Where ((item.posXprop >= part1XS And (item.posXprop + item.lengthXprop) <= part1XS) OrElse
                (item.posXprop <= part1XS And (item.posXprop + item.lengthXprop) >= part1XE) OrElse
                (item.posXprop < part1XE And (item.posXprop + item.lengthXprop) <= part1XE) OrElse
                (item.posXprop >= part1XS And (item.posXprop + item.lengthXprop) <= part1XE)) And item.visibleprop = True).ToList

            ' Second pass: the same X filter, but each match yields an area on part1's XS face
            ' with angle 0.
            For Each connectionPart In lstCabPartsY

                part3idPart = connectionPart.idPartprop
                part3XS = connectionPart.posXprop
                part3YS = connectionPart.posYprop
                part3ZS = connectionPart.posZprop
                part3XE = connectionPart.posXprop + connectionPart.lengthXprop
                part3YE = connectionPart.posYprop + connectionPart.lengthYprop
                part3ZE = connectionPart.posZprop + connectionPart.lengthZprop

                '----rotate part on zAngle around middle of room.....---------
                Dim partAngle As Double = 0
                ' Rotation uses angle 0 here, matching the 0 angle argument of the area added
                ' below.
                rotatePartBackToWallMiddle(part3XS, part3YS, part3ZS, part3XE, part3YE, part3ZE, partAngle)

                If connectionPart.partName = cabConstants.nameSichtseiteLinks Or connectionPart.partName = cabConstants.nameSichtseiteRechts Then
                    GoTo nextWallAreaPanel2
                End If

                ' Unlike the first pass, Sockelplatte candidates are not skipped here.
                If connectionPart.partName = cabConstants.nameBenchtop _
                    Or panelNameUsed = cabConstants.nameFachBoden Then
                    GoTo nextWallAreaPanel2
                End If

                ' A BodenOben panelNameUsed skips the whole second pass, while BlendeLinks
                ' candidates are skipped one by one.
                If connectionPart.partName = cabConstants.nameBlendeLinks Or panelNameUsed = cabConstants.nameBodenOben Then
                    GoTo nextWallAreaPanel2
                End If

                ' Doors never get a connection on this side.
                If connectionPart.partName = cabConstants.nameDoorLeft Or connectionPart.partName = cabConstants.nameDoorRight Then
                    GoTo nextWallAreaPanel2
                End If

                ' An inner right side whose second bottom polygon point differs in Z from its
                ' second top point is skipped. And does not short-circuit, so every candidate
                ' reaching this line needs at least two points in both polygons.
                If connectionPart.partName = cabConstants.nameSeiteInnenRechts And connectionPart.partPolygonBottom(1).z <> connectionPart.partPolygonTop(1).z Then
                    GoTo nextWallAreaPanel2
                End If

                ' Same Y/Z containment test as in the first pass.
                If part1ZS < part3ZS Then GoTo nextWallAreaPanel2
                If part1ZS >= part3ZE Then GoTo nextWallAreaPanel2
                If part1YS < part3YS Then GoTo nextWallAreaPanel2
                If part1YS >= part3YE Then GoTo nextWallAreaPanel2

                startX = cabMath.maxWert(part1YS, part3YS)
                endY = cabMath.minWert(part1YE, part3YE)

                connectionInsideBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionInsideBack
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 _
                    Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                    connectionInsideBack = False
                End If

                '=========================================================================================================================
                'if ok then calculate connection of panel on par3=link panel for panel XS
                '=========================================================================================================================
                If connectionInsideBack Then

                    ' Same parent-area rear edge as in the first pass, with the same clamp or
                    ' area-0 shift of endY.
                    Dim bottomY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(connectionPart.idParentAreaprop).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(connectionPart.idParentAreaprop).depthprop

                    If endY > bottomY Then
                        endY = bottomY
                    Else
                        If connectionPart.idParentAreaprop = 0 Then
                            endY = endY + bottomY - part3YE
                        End If
                    End If
                End If

                Dim connectionCount2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                ' angle1 defaults to part1's negated angleRightprop, as used in the first pass.
                Dim angle1 As Double = -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleRightprop
                connectionSet = False
                ' When both panelNameUsed and the candidate are BodenUnten, the angle is zeroed
                ' and connectionSet forced True.
                If panelNameUsed = cabConstants.nameBodenUnten And connectionPart.partName = cabConstants.nameBodenUnten Then
                    angle1 = 0
                    connectionSet = True
                End If

                ' If the Y overlap is shorter than the Z height, the two are swapped and
                ' connectionSet is set: a Y overlap of 18 with a height of 100 gives length1 100
                ' and depth1 18. connectionSet is therefore True if either rule fires.
                Dim length1 As Double = endY - startX
                Dim depth1 As Double = part1ZE - part1ZS
                If (length1 < depth1) Then
                    depth1 = endY - startX
                    length1 = part1ZE - part1ZS
                    connectionSet = True
                End If

                ' Rectangle in the plane X = part1XS, with angle argument 0 and the possibly
                ' swapped length and depth.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(part1XS, startX, part1ZS, part1XS, endY, part1ZE,
                                                                       partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                                       part3idPart, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).rotateYprop, 0, angle1,
                                                                       connectionSet, "YZ", length1, depth1, 0, 0))


                Dim connectionCount3 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                If connectionCount2 <> connectionCount3 Then
                    Dim connectionIndex As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1
                    rotateConnectionAreaToWall(connectionIndex)
                End If

nextWallAreaPanel2:

            Next

        Else

            'check if rotationmatrix for 90 degree room is ok

            Dim roomStartX As Double = -cabDimensions.roomDepth1 + part1XS
            ' For non-zero angles, the room X range is part1's range shifted by
            ' cabDimensions.roomDepth1: with roomDepth1 3000 and part1 X 100..700 it becomes
            ' -2900..-2300.
            Dim roomEndX As Double = -cabDimensions.roomDepth1 + part1XE

            ' At exactly 90 degrees the range is mirrored instead: part1 X 100..700 becomes
            ' -700..-100, with start and end swapped so that start stays the smaller value.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                roomStartX = -part1XE
                roomEndX = -part1XS
            End If

            '=================================================================================================================================================================================
            'linke wand
            '=================================================================================================================================================================================
            Dim lstCabPartsRoomX = (From item In globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
                                Where ((item.posXprop >= roomStartX And (item.posXprop + item.lengthXprop) <= roomStartX) OrElse
                                (item.posXprop <= roomStartX And (item.posXprop + item.lengthXprop) >= roomEndX) OrElse
                                (item.posXprop < roomEndX And (item.posXprop + item.lengthXprop) <= roomEndX) OrElse
                                (item.posXprop >= roomStartX And (item.posXprop + item.lengthXprop) <= roomEndX)) And item.visibleprop = True).ToList

            ' Third pass: the same filter shape applied to the room range. There is no back-inside
            ' adjustment of endY, and connectionSet is always False.
            For Each connectionPart In lstCabPartsRoomX
                part3idPart = connectionPart.idPartprop
                part3XS = connectionPart.posXprop
                part3YS = connectionPart.posYprop
                part3ZS = connectionPart.posZprop
                part3XE = connectionPart.posXprop + connectionPart.lengthXprop
                part3YE = connectionPart.posYprop + connectionPart.lengthYprop
                part3ZE = connectionPart.posZprop + connectionPart.lengthZprop

                '----rotate part on zAngle around middle of room.....---------
                Dim partAngle As Double = 180
                ' Angle 180 again, pairing this pass with the area placed at part1XE.
                rotatePartBackToWallMiddle(part3XS, part3YS, part3ZS, part3XE, part3YE, part3ZE, partAngle)

                If connectionPart.partName = cabConstants.nameSichtseiteLinks Or connectionPart.partName = cabConstants.nameSichtseiteRechts Then
                    GoTo nextWallAreaPanel3
                End If

                If connectionPart.partName = cabConstants.nameBenchtop _
                    Or panelNameUsed = cabConstants.nameFachBoden _
                    Or connectionPart.partName = cabConstants.nameSockelplatte Then
                    GoTo nextWallAreaPanel3
                End If

                ' BlendeLinks candidates are skipped only when part1's own entry in cabPartList is
                ' named BodenOben; the name is read from the list, not from panelNameUsed.
                If connectionPart.partName = cabConstants.nameBlendeLinks And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partName = cabConstants.nameBodenOben Then
                    GoTo nextWallAreaPanel3
                End If

                If part1ZS < part3ZS Then GoTo nextWallAreaPanel3
                If part1ZS >= part3ZE Then GoTo nextWallAreaPanel3
                If part1YS < part3YS Then GoTo nextWallAreaPanel3
                If part1YS >= part3YE Then GoTo nextWallAreaPanel3
                ' part1 itself can pass the filters in this branch, so it is excluded by id.
                If partID1 = part3idPart Then GoTo nextWallAreaPanel3

                startX = cabMath.maxWert(part1YS, part3YS)
                endY = cabMath.minWert(part1YE, part3YE)

                Dim connectionCount2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count

                ' Same rectangle at part1XE with angle 180 as in the first pass, but with a fixed
                ' False flag and an unclamped Y span.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(part1XE, startX, part1ZS, part1XE, endY, part1ZE,
                                                                          partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                                          part3idPart, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).rotateYprop, 180,
                                                                          -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleRightprop,
                                                                                       False, "YZ", endY - startX, part1ZE - part1ZS, 0, 0))


                'check if connectionarea is created then rotate it....due to 90 room rotation
                Dim ConnectionCount3 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                If connectionCount2 <> ConnectionCount3 Then
                    Dim connectionIndex As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1
                    rotateConnectionAreaToWall(connectionIndex)
                End If

nextWallAreaPanel3:

            Next


            '=================================================================================================================================================================================
            'rechte wand
            '=================================================================================================================================================================================
            Dim lstCabPartsRoomY = (From item In globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
                             Where ((item.posXprop >= roomStartX And (item.posXprop + item.lengthXprop) <= roomStartX) OrElse
                (item.posXprop <= roomStartX And (item.posXprop + item.lengthXprop) >= roomEndX) OrElse
                (item.posXprop < roomEndX And (item.posXprop + item.lengthXprop) <= roomEndX) OrElse
                (item.posXprop >= roomStartX And (item.posXprop + item.lengthXprop) <= roomEndX)) And item.visibleprop = True).ToList

            ' Fourth pass mirrors the third on part1's XS face with angle 0.
            For Each connectionPart In lstCabPartsRoomY

                part3idPart = connectionPart.idPartprop
                part3XS = connectionPart.posXprop
                part3YS = connectionPart.posYprop
                part3ZS = connectionPart.posZprop
                part3XE = connectionPart.posXprop + connectionPart.lengthXprop
                part3YE = connectionPart.posYprop + connectionPart.lengthYprop
                part3ZE = connectionPart.posZprop + connectionPart.lengthZprop

                '----rotate part on zAngle around middle of room.....---------
                Dim partAngle As Double = 0
                rotatePartBackToWallMiddle(part3XS, part3YS, part3ZS, part3XE, part3YE, part3ZE, partAngle)

                If connectionPart.partName = cabConstants.nameSichtseiteLinks Or connectionPart.partName = cabConstants.nameSichtseiteRechts Then
                    GoTo nextWallAreaPanel4
                End If

                If connectionPart.partName = cabConstants.nameBenchtop _
                    Or panelNameUsed = cabConstants.nameFachBoden _
                    Or connectionPart.partName = cabConstants.nameSockelplatte Then
                    GoTo nextWallAreaPanel4
                End If

                ' Same BlendeLinks rule as in the third pass, keyed on part1's name in
                ' cabPartList.
                If connectionPart.partName = cabConstants.nameBlendeLinks And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partName = cabConstants.nameBodenOben Then
                    GoTo nextWallAreaPanel4
                End If

                If part1ZS < part3ZS Then GoTo nextWallAreaPanel4
                If part1ZS >= part3ZE Then GoTo nextWallAreaPanel4
                If part1YS < part3YS Then GoTo nextWallAreaPanel4
                If part1YS >= part3YE Then GoTo nextWallAreaPanel4
                ' Self-connection is excluded here too.
                If partID1 = part3idPart Then GoTo nextWallAreaPanel4

                ' The locals startY and endY2 hold the Y overlap for this pass, computed as in the
                ' others.
                Dim startY As Double = cabMath.maxWert(part1YS, part3YS)
                Dim endY2 As Double = cabMath.minWert(part1YE, part3YE)

                Dim connectionCount2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count

                ' Rectangle in the plane X = part1XS with angle 0, the negated angleRightprop and
                ' a fixed False flag.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(part1XS, startY, part1ZS, part1XS, endY2, part1ZE,
                                                                       partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                                       part3idPart, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).rotateYprop, 0,
                                                                       -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleRightprop,
                                                                       False, "YZ", endY2 - startY, part1ZE - part1ZS, 0, 0))


                Dim connectionCount3 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                If connectionCount2 <> connectionCount3 Then
                    Dim connectionIndex As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1
                    rotateConnectionAreaToWall(connectionIndex)
                End If

nextWallAreaPanel4:

            Next

        End If

        ' An extra XY area links a BodenOben panel that is rotated about Y and sits within 0.1 of
        ' area 0's base Z to area 0's bottom part: part1ZS 18.05 against a posZ of 18 passes. Area
        ' 0 must list at least one bottom id. And evaluates every condition, so cabAreaList(0)
        ' must exist whenever this line runs.
        If (cabMath.checkVersionOK(202619) Or checkPanels) AndAlso (panelNameUsed = cabConstants.nameBodenOben _
            And Math.Abs(part1ZS - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop) < 0.1 _
            And cabPart.rotateYprop > 0 _
            And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBottomprop.Count > 0) Then
            'connect to bottom
            Dim ConnectionCount2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count

            ' Only the first bottom id of area 0 is used.
            part3idPart = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBottomprop(0)

            ' The area lies in the plane Z = part1ZS, runs in X from the first top polygon point
            ' to the first bottom polygon point, and covers part1's Y span. Length is that Y span
            ' and depth the X difference of the two points, which is negative if the bottom point
            ' lies at a smaller X.
            changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(cabPart.partPolygonTop(0).x, part1YS, part1ZS, cabPart.partPolygonBottom(0).x, part1YE, part1ZS,
                                                   partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                   part3idPart, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(part3idPart).rotateYprop, 0, 0,
                                                   False, "XY", part1YE - part1YS, cabPart.partPolygonBottom(0).x - cabPart.partPolygonTop(0).x, 0, 0))


            Dim ConnectionCount3 = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
            ' As in the loops, only an appended entry is rotated, taken as the last index.
            If ConnectionCount2 <> ConnectionCount3 Then
                Dim connectionIndex As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1
                rotateConnectionAreaToWall(connectionIndex)
            End If

        End If

    End Sub
End Module
