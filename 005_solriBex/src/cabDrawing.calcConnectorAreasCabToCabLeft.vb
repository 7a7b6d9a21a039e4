' For one part of the active cabinet, finds the parts of the neighbouring cabinet cab2ID whose
' right face meets that part's left face, and records a connection area for each such pair.
' Candidates come from cab2's area 0 idRightprop list, plus parts named nameSichtseiteRechts when
' cab2's right trim type is 3. Each candidate's box is built from position plus length and can be
' clipped to the inner back when useCabConnectionInsideBack is set. The box then goes to
' rotatePartBackToWallMiddle and is intersected with the given part in Y, while the Z span is
' corrected for a tilted part. A matching pair becomes a "ZX" or an "XY" area, added through
' changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID and turned by
' rotateConnectionAreaToWall, with all data read from and written to globalVars.cabParameterList
' at cabParameterActive and cab2ID.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports devDept.Serialization
Imports devDept.Eyeshot.Control
Imports DevComponents.Editors.DateTimeAdv
Imports System.CodeDom
Imports devDept.Graphics.Rendering
Imports DevComponents
Imports System.Drawing.Text
Imports System.Reflection.Emit
Imports RestSharp

Partial Module cabDrawing

    ''' <summary>
    ''' part1XS to part1ZE are the bounds of part partID1 of the active cabinet, and areaMinX is the
    ''' left edge its left face is compared with. cabPart only supplies idParentAreaprop for the
    ''' nameZwischenBoden snap test. Areas are appended to the active cabinet's cabConnectionAreas.
    ''' </summary>
    Private Sub calcConnectorAreasCabToCabLeft(ByVal cabPart As cabParts, ByVal panelNameUsed As String,
                                      ByVal partID1 As Integer, ByVal part1XS As Double, ByVal part1XE As Double,
                                      ByVal part1YS As Double, ByVal part1YE As Double, ByVal part1ZS As Double,
                                      ByVal part1ZE As Double, ByVal areaMinX As Double, ByVal areaMaxX As Double,
                                      ByVal areaMinY As Double, ByVal areaMaxY As Double, ByVal areaMinZ As Double,
                                      ByVal areaMaxZ As Double, ByVal cab2ID As Integer, ByVal useCabConnectionInsideBack As Boolean)

        Dim isLeftCabinet As Integer = 0
        Dim connOffset As Double
        Dim moveConn As Boolean = False

        Dim part2XS, part2XE, part2YS, part2YE, part2ZS, part2ZE As Double
        Dim part2YMinWall, part2YMaxWall As Double
        Dim idPart2 As List(Of Integer)
        Dim part1Length As Double
        Dim startY, endY As Double
        Dim connNewOffset As Double
        Dim partType1 As Double

        ' If cab2's idRightprop list is empty, the routine returns at once, so the right-trim
        ' parts are not considered in that case either.
        If globalVars.cabParameterList(cab2ID).cabAreaList(0).idRightprop.Count = 0 Then Exit Sub

        ' A separate list lets the trim parts below be appended without changing cab2's own
        ' idRightprop list.
        idPart2 = New List(Of Integer)

        'nr down all idPrimaryleftPart
        For Each idPart As Integer In globalVars.cabParameterList(cab2ID).cabAreaList(0).idRightprop
            idPart2.Add(idPart)
        Next

        ' Trim type 3 adds every part of cab2 named nameSichtseiteRechts; i tracks the index in
        ' cabPartList because For Each gives no index.
        If globalVars.cabParameterList(cab2ID).cabTrimRightType = 3 Then
            Dim i As Integer = 0
            Dim part As cabParts
            For Each part In globalVars.cabParameterList(cab2ID).cabPartList

                If part.partName = nameSichtseiteRechts Then
                    idPart2.Add(i)
                End If
                i += 1
            Next
        End If

        part1Length = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
            If Math.Abs((part1YE - part1YS) - part1Length) > 0.01 Then
                part1Length = part1YE - part1YS
            End If
        End If

        ' part1XS can be snapped to part2XE further down, so its original value is restored at the
        ' start of each candidate.
        Dim part1XSOrig As Double = part1XS
        For Each idPart2Part As Integer In idPart2
            ' A negative id ends the whole routine rather than skipping that candidate, so later
            ' ids in the list are not processed.
            If idPart2Part < 0 Then Exit Sub
            part1XS = part1XSOrig

            isLeftCabinet = 0
            ' isLeftCabinet marks a left angle of part1 (active cabinet) other than 0 or 90, as in
            ' the sibling cab-to-cab routines.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count > partID1 Then
                If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop = 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop = 90 Then
                    isLeftCabinet = 1
                End If
            End If

            ' When cab2 stands at 90 or 270 degrees, the flag is cleared regardless of part1's
            ' angle.
            If globalVars.cabParameterList(cab2ID).cabAngleZprop = 90 Or globalVars.cabParameterList(cab2ID).cabAngleZprop = 270 Then
                isLeftCabinet = 0
            End If

            ' Part2 is treated as an axis-aligned box with start = position and end = position +
            ' length on each axis; e.g. posX 600 and lengthX 19 give 600..619.
            part2XS = globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).posXprop
            part2YS = globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).posYprop
            part2ZS = globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).posZprop

            part2XE = globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).posXprop + globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).lengthXprop
            part2YE = globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).posYprop + globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).lengthYprop
            part2ZE = globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).posZprop + globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).lengthZprop

            ' The clip follows the active cabinet's rotation, like its clamp values.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                ' At 90 degrees the clip works along X. If part2's end, measured against the
                ' cabinet's Y position, reaches past roomWidth less the free depth behind area 0,
                ' the end is pulled back to that limit, allowing for yDiffFront. It is then
                ' reduced by the parent area's offsetParts when that is positive.
                If useCabConnectionInsideBack And part2XE - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop > roomWidth - (globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) Then
                    part2XE = roomWidth - (globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront -
                      globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then
                        part2XE = part2XE - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                    End If
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                ' At 270 degrees the start of part2 is raised to the depth limit instead, measured
                ' from cabPosYprop, and likewise reduced by a positive offsetParts of the parent
                ' area.
                If useCabConnectionInsideBack And part2XS + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop < globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop Then
                    part2XS = globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop -
                          globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 Then
                        part2XS = part2XS - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                    End If
                End If
            Else
                ' With any other rotation the clip works on Y and applies only when idSubAreaprop
                ' is below 10. The end becomes -cabDepth plus yDiffFront, the area depth and the
                ' cabinet's Y position.
                If useCabConnectionInsideBack And part2YE - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop > -globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idSubAreaprop < 10 Then
                    part2YE = -globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
                    ' offsetParts is not added for nameBodenOben and nameBodenUnten panels.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts > 0 And
                           Not panelNameUsed = nameBodenOben And Not panelNameUsed = nameBodenUnten Then
                        part2YE = part2YE + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idParentCAprop).cabAreaParameters.offsetParts
                    End If

                    ' A nonzero yDiffFront of the level-1 area named by cabIDLevel1 extends the
                    ' end further by that amount.
                    If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront = 0 Then
                        part2YE = part2YE + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront
                    End If
                End If
            End If

            '' "XY" from right to left area
            If Not (useCabConnectionInsideBack And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90) Then

                ' This applies only at 270 degrees with a tilted part1 and the inside-back clip.
                ' The X distance by which part2XS was moved, times tan of the tilt, gives the Z
                ' shift used further down; e.g. a 10 mm move at 45 degrees gives 10. If the clip
                ' did not move part2XS, the shift is 0.
                If useCabConnectionInsideBack And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    connNewOffset = (part2XS - globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).posXprop) * Math.Tan(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))
                End If

            End If

            connOffset = 0
            ' tmpRotate starts at 0 for every candidate. The value it holds after the next call is
            ' what the XY areas receive as their rotation, while ZX areas overwrite it with 90 or
            ' 270.
            Dim tmpRotate As Double = 0
            ' The overlap below is taken from the part2 bounds as this call leaves them.
            rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, tmpRotate)

            'For curved wall this is a big restriction for the conn areas - need to check
            startY = maxWert(part1YS, part2YS)
            ' This is the Y overlap of both parts; e.g. part1 0..560 and part2 20..580 give
            ' 20..560. If they do not overlap, endY ends up below startY.
            endY = minWert(part1YE, part2YE)

            ' The Z span starts as part1's own; part2's Z range is only checked later, when the
            ' area type is chosen.
            Dim startZ As Double = part1ZS
            Dim endZ As Double = part1ZE

            ' The Z span is shifted by connNewOffset only in the same 270-degree tilted
            ' inside-back case, and only when topBehindBack is off. Whenever this holds,
            ' connNewOffset was computed in this same iteration.
            If Not (useCabConnectionInsideBack And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90) _
                AndAlso useCabConnectionInsideBack And Not globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then

                startZ += connNewOffset
                endZ += connNewOffset

            End If

            ' A tilted part1 changes the spans. At 90 degrees, Z starts at the first bottom
            ' polygon point and is one thickness high, and the Y overlap is stretched by 1/cos of
            ' the tilt; e.g. 18 at 30 degrees becomes about 20.78.
            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                startZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partPolygonBottom(0).z
                endZ = startZ + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness

                endY = startY + (endY - startY) / Math.Cos(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))

            ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then

                ' At 270 degrees the same stretch is applied downward by moving startY; e.g. 0..18
                ' at 30 degrees becomes about -2.78..18. Z keeps its start and gets one thickness.
                startY = startY - (((endY - startY) / Math.Cos(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop))) - (endY - startY))
                endZ = startZ + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness

            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then

                ' With no cabinet rotation, a negative tilt keeps the top and a positive tilt
                ' keeps the bottom, each spanning thickness/cos of the tilt; e.g. thickness 19 at
                ' 20 degrees spans about 20.22.
                startZ = part1ZE - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness / Math.Cos(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop)))

            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then

                endZ = part1ZS + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness / Math.Cos(calcDegToRad(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop)))

            End If

            ' A nameZwischenBoden is snapped to part2's right face when it has more than five
            ' bottom polygon points, a positive front overlap, and a left overlap equal to minus
            ' part2's X width. E.g. overlapHorizontalLeft -19 with part2 at 600..619 sets part1XS
            ' to 619.
            If panelNameUsed = nameZwischenBoden And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partPolygonBottom.Count > 5 _
                And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalFront > 0 _
                And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.overlapHorizontalLeft * (-1) = (part2XE - part2XS) Then
                part1XS = part2XE
            End If

            ' A nameZwischenBoden with a nonzero left angle that lies to the right of part2's end
            ' gets no area.
            If Not (panelNameUsed = nameZwischenBoden And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).angleLeftprop = 0 And part1XS > part2XE) Then

                ' Only a part whose left edge lies within 1 of areaMinX is connected.
                If Math.Abs(part1XS - areaMinX) < 1 Then

                    ' For nameBodenUnten, moveConn is set unless noConnectors is set on area 0;
                    ' for any other panel it simply follows noConnectors.
                    If panelNameUsed = nameBodenUnten Then
                        moveConn = True
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.noConnectors = True Then
                            moveConn = False
                        End If
                    Else
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.noConnectors = True Then
                            moveConn = True
                        Else
                            moveConn = False
                        End If
                    End If

                    Dim connNo As Integer = 0
                    ' Both parts must reach above startZ and the faces must meet exactly: part1XS
                    ' must equal part2XE with no tolerance, which the snap above can provide.
                    If part1ZE > startZ And part2ZE > startZ And part1XS = part2XE Then

                        ' When the Z span exceeds the Y overlap of a nameRail or nameSockel panel,
                        ' the area is a "ZX" one; e.g. a Z span of 100 over a Y overlap of 19.
                        If (endZ - startZ > endY - startY) And (panelNameUsed = nameRail Or panelNameUsed = nameSockel) Then

                            tmpRotate = 90

                            'ConnectorArea front
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                ' At 90 degrees the area is turned 270 and always moved. Otherwise
                                ' it is moved only when part1 ends before the middle of part2 in
                                ' Y; e.g. part2 at 0..600 has its middle at 300, so part1YE 100
                                ' moves it and 400 does not.
                                tmpRotate = 270
                                moveConn = True
                            Else
                                moveConn = False
                                If part1YE < part2YS + (part2YE - part2YS) / 2 Then
                                    moveConn = True
                                End If
                            End If

                            partType1 = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness

                            'rotate poyline to wall if needed
                            Dim idConnArea As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count

                            ' The ZX area lies at x = part1XS and spans part1's full Y range, not
                            ' the overlap. Its two extents after the type string are the Z span
                            ' and part1's thickness.
                            Dim connAreaTmp = New connectionAreas(part1XS, part1YS, startZ, part1XS, part1YE, endZ, partID1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness,
                                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                     idPart2Part, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).partType).partTypeThickness,
                                                     globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).rotateYprop, tmpRotate, 0, moveConn, "ZX", endZ - startZ, partType1, 0, isLeftCabinet)

                            If cab2ID <> globalVars.cabParameterActive Then

                                ' Only a link to another cabinet stores cab2ID on the area itself;
                                ' the add call receives cab2ID in both cases.
                                connAreaTmp.connectionAreaCabID2 = cab2ID

                            End If

                            Call changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, connAreaTmp, cab2ID)

                            If idConnArea < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then

                                ' The appended area is the last entry, hence Count - 1.
                                Call rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)

                            End If

                        ElseIf startZ < part2ZE And startZ >= part2ZS Then

                            ' This branch is reached when the Z span's start lies inside part2's Z
                            ' range, its lower bound included, and it adds a horizontal "XY" area.
                            Dim idConnArea As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                            ' When the Y overlap equals the full thickness partTypeThicknessGes
                            ' within 0.01, moveConn is forced on. The two extents are then the Z
                            ' height followed by the overlap.
                            If Math.Abs((endY - startY - globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThicknessGes)) < 0.01 Then
                                moveConn = True

                                ' The area's top is the lower of both parts' tops, so it never
                                ' rises above either part.
                                Dim connAreaTmp = New connectionAreas(part1XS, startY, startZ, part1XS, endY, minWert(part1ZE, part2ZE), partID1,
                                                            globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness,
                                                             globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                             idPart2Part, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).partType).partTypeThickness,
                                                             globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).rotateYprop, tmpRotate, connNo, moveConn, "XY", minWert(part1ZE, part2ZE) - startZ,
                                                             endY - startY, 0, isLeftCabinet)
                                If cab2ID <> globalVars.cabParameterActive Then

                                    connAreaTmp.connectionAreaCabID2 = cab2ID

                                End If

                                Call changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, connAreaTmp, cab2ID)
                            Else

                                partType1 = globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness

                                ' Here moveConn keeps the value set above, and the extents are the
                                ' Y overlap followed by part1's thickness.
                                Dim connAreaTmp = New connectionAreas(part1XS, startY, startZ, part1XS, endY, minWert(part1ZE, part2ZE), partID1,
                                                            globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).partType).partTypeThickness,
                                                             globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID1).rotateYprop,
                                                             idPart2Part, globalVars.cabParameterList(cab2ID).partType(globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).partType).partTypeThickness,
                                                             globalVars.cabParameterList(cab2ID).cabPartList(idPart2Part).rotateYprop, tmpRotate, connNo, moveConn, "XY", endY - startY,
                                                             partType1, 0, isLeftCabinet)
                                If cab2ID <> globalVars.cabParameterActive Then

                                    connAreaTmp.connectionAreaCabID2 = cab2ID

                                End If

                                Call changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(globalVars.cabParameterActive, connAreaTmp, cab2ID)

                            End If


                            ' Turns the new area only when either add above appended one.
                            If idConnArea < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then
                                ' Count - 1 addresses the area just appended by whichever add ran.
                                Call rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                            End If

                        End If

                    End If

                End If
            End If
        Next

    End Sub


End Module
