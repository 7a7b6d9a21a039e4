' Builds the left side panel of the active cabinet for one area and appends the resulting parts to
' that cabinet's part list in globalVars. When the cabinet has a left side polygon and the version
' check passes, the side is swept along that polygon as a chain of parts. The parts are linked to
' each other and to area 0, and an inner outline is rebuilt from them. Otherwise a rectangular
' side is sized from plinth, area differences, end modes, back offsets, top and bottom details and
' trims. That side can be split into pieces around open areas stacked at the first column, and end
' mode 6 adds an extra XZ part. New part indices are read from cabPartList.Count before and after
' each draw call, so every draw call must append at the end of that list.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Module cabDrawingMiddle
    ''' <summary>
    ''' Reads and writes only the entry globalVars.cabParameterList(cabParameterActive), and uses
    ''' cabAreaIn for position, size, level and parent ids. It has three early exits (deleted side,
    ''' polygon path, split path); only the plain rectangular path reaches the end mode 6 part and
    ''' the final cutout cleanup.
    ''' </summary>
    Public Sub drawcabSideLeftMiddle(cabAreaIn As cabArea)
        '######################################################################################################################
        'Begin Seite links


        'Polygon !!!!
        Dim offsetBack As Double = 0
        ' Downward extension of the side below the area bottom: the plinth height for plinth type
        ' 1, replaced by the negated zDiffBottom of area 1 when that is non-zero.
        Dim lengthPlinth As Double = 0
        ' Assigned from area 1's yDiffBack, then overwritten with the thickness of part type 2
        ' before any use. From then on it is added to the bottom extension when bottom detail is
        ' 1.
        Dim depthPartSideRight As Double = 0
        ' Extra height above the area top coming from the top detail, the top part thickness and
        ' trims; folded into heigtTopOrientationLeft once it is complete.
        Dim additionalHeightTop As Double = 0


        '20200901
        'Orientation Left
        '   Top
        '   Bottom
        '   Front   Areas
        Dim heigtTopOrientationLeft As Double = 0
        ' Total amount the side reaches below cabAreaIn.posZprop; it lowers the start z and is
        ' added to the height of every rectangular part drawn here.
        Dim heigtBottomOrientationLeft As Double = 0
        ' Taken from area 1's zDiffTop when non-zero and added to the top extension.
        Dim higherTopOrientationLeft As Double = 0


        ' Front offset of the side along y; starts as the negated front overlap and becomes more
        ' negative by shapeDepth when area 0 has shapeID 1.
        Dim depthOrientationLeft As Double = 0
        ' Shift of the side's front edge along y. The same value is added to the start y and
        ' subtracted from the length, so the back edge stays put while the front moves.
        Dim depthAdditionDetailBottomLeft As Double = 0
        ' Extra length at the back of the side: the back overlap, plus the remaining depth behind
        ' an offset back wall for area 0.
        Dim whereBackLeftpart As Double = 0

        ' Leaves without drawing anything when the left side is flagged deleted. End mode 5 is the
        ' exception and still draws.
        If globalVars.cabParameterList(globalVars.cabParameterActive).leftDeleted = True And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop <> 5 Then
            Exit Sub
        End If

        ' Polygon path: taken only when the left side polygon has points and the version check
        ' passes. It always ends in Exit Sub, so none of the rectangular sizing below runs for
        ' polygon sides.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Count > 0 And cabMath.checkVersionOK(202952) Then
            'Output Seite Links

            Dim angle As Double = Math.PI
            ' Passed to drawPartsOnLine with angle; stays PI unless both side polygons end at the
            ' same x, where it becomes PI/4.
            Dim dispOffset As Double = Math.PI


            ' myPoints is the cross-section swept along the path; pointsTransformed is the path in
            ' world coordinates. Both are cleared and refilled on each pass.
            Dim myPoints As New List(Of vec3DTC)
            Dim pointsTransformed As New List(Of vec3DTC)

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Count = 0 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(New vec3DTC(0, -400, 0))

                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(New vec3DTC(0, -300, 0))
                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(New vec3DTC(50, -200, 0))
                globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Add(New vec3DTC(100, 0, 0))
            End If

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Count > 0 Then
                ' Runs exactly once, with index 0; every result of this pass goes to area 0.
                For idUsedAreas = 0 To 0

                    myPoints.Clear()

                    ' Cross-section rectangle in the XZ plane, from x 0 to -19 and from z 0 up to
                    ' the cabinet height, so every polygon part spans the full cabinet height.
                    myPoints.Add(New vec3DTC(0, 0, 0))
                    myPoints.Add(New vec3DTC(-19, 0, 0))
                    myPoints.Add(New vec3DTC(-19, 0, globalVars.cabHeight))
                    myPoints.Add(New vec3DTC(0, 0, globalVars.cabHeight))

                    pointsTransformed.Clear()

                    ' Shifts each stored polygon point by the cabinet position and keeps its
                    ' edgePosition. Example: point (100, 0, 0) with cabinet at (500, 20, 0)
                    ' becomes (600, 20, 0).
                    For Each point In globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon
                        pointsTransformed.Add(New vec3DTC(point.x + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop, point.y + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop, point.z + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop, point.edgePosition))
                    Next

                    ' When the left and right polygons end at the same x, the last path point is
                    ' pulled back in x by the thickness of part type 5 (600 with thickness 19
                    ' gives 581). The display offset becomes PI/4 and cabDetailBack is reset to 0
                    ' on the cabinet.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Last.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Last.x Then
                        pointsTransformed.Last.x = pointsTransformed.Last.x - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                        dispOffset = Math.PI / 4
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0
                    End If

                    ' The count before the call is the index of the first new part. The count
                    ' minus one after the call is the last, so if nothing was drawn idEnd is below
                    ' idStart and every loop below is skipped.
                    Dim idStartPartsAreas = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count
                    cabDrawing.drawPartsOnLine(myPoints, pointsTransformed, False, cabConstants.nameSeiteLinks, 0, 0, angle, dispOffset, 0, 0)

                    Dim idEndPartsAreas = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                    ' The inner outline is rebuilt from scratch each time, from the parts just
                    ' drawn.
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygonInside.Clear()

                    ' Area 0's left id list is emptied only when at least one part was produced,
                    ' so a call that draws nothing keeps the previous ids.
                    If idEndPartsAreas >= idStartPartsAreas Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idLeftprop.Clear()

                    End If

                    For idPart As Integer = idStartPartsAreas To idEndPartsAreas
                        ' Each part adds corner 3 of its bottom polygon to the inner outline,
                        ' flattened to z 0, giving one point per part in drawing order.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygonInside.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partPolygonBottom(3).x, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partPolygonBottom(3).y, 0))

                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idLeftprop.Add(idPart)
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partOrientation = "YZ"

                        ' Consecutive parts are joined by a connection area at corner 2 of the
                        ' current part. The top point's y is shifted by the thickness of part type
                        ' 5. The last part has no successor, which keeps idPart + 1 inside the new
                        ' range.
                        If idPart < idEndPartsAreas Then
                            Dim triangleX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partPolygonBottom(2).x
                            Dim triangleYoriginal = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partPolygonBottom(2).y
                            Dim triangleZoriginal = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partPolygonBottom(2).z

                            Dim triangleXtop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partPolygonTop(2).x
                            Dim triangleYoriginalTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partPolygonTop(2).y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                            Dim triangleZoriginalTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partPolygonTop(2).z


                            ' The count before the add lets the code detect whether the add method
                            ' stored anything. Rotation runs on the last entry only when the count
                            ' grew, so an older connection area is never rotated by mistake.
                            Dim connectAreaIndex = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(triangleX, triangleYoriginal, triangleZoriginal, triangleX, triangleYoriginalTop, triangleZoriginalTop, idPart, globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).rotateYprop, idPart + 1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart + 1).partType).partTypeThickness,
                                                                                                                          globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart + 1).rotateYprop, 90, 0, False, "YZ",
                                                                                                                          triangleZoriginalTop - triangleZoriginal, triangleYoriginalTop - triangleYoriginal, 0, -1))

                            If connectAreaIndex < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count Then

                                cabDrawing.rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)

                            End If
                        End If

                        ' Every new part lists every other new part of this sweep as connected.
                        ' With 3 parts each gets 2 entries, so the work grows with the square of
                        ' the part count.
                        For idPartConnect As Integer = idStartPartsAreas To idEndPartsAreas
                            If idPartConnect <> idPart Then
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partConnectedParts.Add(idPartConnect)
                            End If


                        Next
                    Next

                    '            'Last Poly

                    If idEndPartsAreas >= idStartPartsAreas Then
                    ' Closes the inner outline with one more point from the last part. When both
                    ' polygons end at the same x it takes x from bottom corner 1 and y from bottom
                    ' corner 3; otherwise it takes bottom corner 2.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Last.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Last.x Then

                        globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygonInside.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idEndPartsAreas).partPolygonBottom(1).x, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idEndPartsAreas).partPolygonBottom(3).y, 0))
                    Else
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygonInside.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idEndPartsAreas).partPolygonBottom(2).x, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idEndPartsAreas).partPolygonBottom(2).y, 0))
                    End If
                    End If
                Next


                ' Leaves after the polygon sweep, so the end mode 6 part and the cutout cleanup at
                ' the end of the method are not applied to polygon sides.
                Exit Sub
            End If
        Else

            ''Ende Polygon
            lengthPlinth = 0

            'Plinth Ecken'

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 Then
                ' Plinth type 1 lengthens the side downwards by the plinth height; any other type
                ' leaves it at 0 unless area 1 sets a bottom difference.
                lengthPlinth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
            End If
            'ende Plinth ecken'

            'Bereich Seite links

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > 1 Then
                ' Only area 1's differences are read here, whatever cabAreaIn is; each is applied
                ' only when non-zero.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.zDiffTop <> 0 Then
                    higherTopOrientationLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.zDiffTop
                End If

                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.zDiffBottom <> 0 Then
                    ' Negated so that a lowered bottom extends the side down: zDiffBottom -50
                    ' gives lengthPlinth 50. This replaces the plinth height rather than adding to
                    ' it.
                    lengthPlinth = -globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.zDiffBottom
                End If

                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffFront <> 0 Then
                    ' A front difference moves the side's front edge; later end mode adjustments
                    ' add to this value.
                    depthAdditionDetailBottomLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffFront
                End If

                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffBack <> 0 Then
                    depthPartSideRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffBack
                End If
            End If
            'Ende Bereich Seite links

            'Cababene Size
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop > 0 Then

                ' End modes 1 and 3 move the front by the angle depth, but only when both angle
                ' distances are positive.
                depthAdditionDetailBottomLeft = depthAdditionDetailBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop > 0 Then

                depthAdditionDetailBottomLeft = depthAdditionDetailBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop
            End If

            'Cababene Size

            '#######################################################FINAL present right part####################################################################################################
            '##################################################################################################################################################################################

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 And globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDLeft > 0 Then
                ' End mode 5 shifts the front by the y distance between a left area and area 0,
                ' using lastAreaIDLeft when it is above 0 and firstAreaIDLeft otherwise. Example:
                ' that area at y 120 and area 0 at y 20 adds 100.
                depthAdditionDetailBottomLeft = depthAdditionDetailBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDLeft).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
                depthAdditionDetailBottomLeft = depthAdditionDetailBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 6 Then '20220712
                ' End mode 6 shifts the front back by the end length, forward by the total
                ' thickness of part type 5, and by the gap between cabinet y and area 0 y.
                depthAdditionDetailBottomLeft = depthAdditionDetailBottomLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop
            End If


            '#######################################################FINAL present right part ENDE##############################################################################################
            '##################################################################################################################################################################################

            Dim divAreaId = 0
            ' For areas above level 0, the back level test uses the level plus idAddBackLevel.
            If cabAreaIn.idLevelprop > 0 Then divAreaId = cabAreaIn.cabAreaParameters.idAddBackLevel
            ' The back wall thickness (part type 9) plus the back distance are added when the
            ' divide level reaches this area. Example: level 1 with idAddBackLevel 1 and
            ' cabDivideBackLevel 2 passes (2 >= 2), and with thickness 8 and distance 2 offsetBack
            ' becomes 10.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop + divAreaId Then
                offsetBack = offsetBack + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
            End If
            ' Back detail 3 removes the back thickness again; with the numbers above offsetBack
            ' drops from 10 to 2.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                offsetBack = offsetBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

            'Top von Links
            depthPartSideRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness

            ' Both extensions restart at 0 here and are built up only by the detail, plinth and
            ' area steps that follow.
            heigtBottomOrientationLeft = 0
            heigtTopOrientationLeft = 0

            additionalHeightTop = 0
            'Detail Top Links Overlap Oben
            '20220819 Geändert cab.cabOverlapTopRight auf cab.cabOverlapTopLeft bei 2 Gleich
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft < 0 Then
                ' Reached when top detail is 1, or when it is 3 and the left top overlap is
                ' negative, because And binds tighter than Or.
                Dim overlapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft

                'EDGE
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailEdgeAutomatics = True And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1 Then ' this is the same for left
                    ' With automatic edges and top detail 1 on the right, the edge thickness of
                    ' part type 5 is added to the overlap. A positive automatic edge distance
                    ' replaces that edge thickness.
                    overlapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeEdgeRight.edgeThickness
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                        overlapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics
                    End If
                End If
                'ENDE EDGE

                additionalHeightTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness + overlapTop
                ' Top height is the top part thickness plus the overlap, using part type 28
                ' instead of type 1 when area 0's typeOfTop is 2. Example: thickness 19 and
                ' overlap -5 give 14.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 Then 'overlap only for last right side 
                    additionalHeightTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(28).partTypeThickness + overlapTop
                End If
            End If

            'Detail Top Trim
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                ' A top trim of type 1 adds its height. Otherwise top detail 2 adds the trim panel
                ' overlap, but only when the left top overlap is below minus the thickness of part
                ' type 5 (for thickness 19, only below -19).
                additionalHeightTop = additionalHeightTop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 2 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft < -1 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness Then
                additionalHeightTop = additionalHeightTop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapTop
            End If
            'ende Detail Top Trim

            'Detail Bottom Links Overlap Unten')

            'EDGE
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop <> 1 Then
                ' Any bottom detail other than 1 starts from 0. Detail 3 with a negative overlap
                ' adds overlap plus the total thickness: -30 and 19 give -11, so the side starts
                ' 11 above the area bottom.
                heigtBottomOrientationLeft = 0
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft < 0 Then
                    heigtBottomOrientationLeft = heigtBottomOrientationLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes
                End If
            Else
                ' Bottom detail 1: the side reaches down by the overlap, which is adjusted for
                ' automatic edges as on the top, plus the thickness of part type 2.
                Dim overlapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft

                'EDGE
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailEdgeAutomatics = True And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1 Then
                    overlapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeEdgeLeft.edgeThickness
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                        overlapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics
                    End If
                End If
                'ENDE EDGE

                heigtBottomOrientationLeft = heigtBottomOrientationLeft + overlapTop + depthPartSideRight
            End If


            'Berechnungen bis hier, Endfinalisierung'
            heigtBottomOrientationLeft = heigtBottomOrientationLeft + lengthPlinth

            ' Final top extension is the detail and trim height plus area 1's top difference. It
            ' is applied to the height only, because the start z uses the bottom extension alone.
            heigtTopOrientationLeft = heigtTopOrientationLeft + additionalHeightTop + higherTopOrientationLeft

            'Check if Bereich 0 above Bereich 1
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > 1 Then
                ' When this area's top is lowered and the next area's top less so, the side grows
                ' by the difference: -100 here and -40 next adds 60. This reads
                ' cabAreaList(idCAprop + 1), so it needs a following area.
                If cabAreaIn.cabAreaParameters.zDiffTop < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop > cabAreaIn.cabAreaParameters.zDiffTop Then
                    heigtTopOrientationLeft = heigtTopOrientationLeft + (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop - cabAreaIn.cabAreaParameters.zDiffTop)
                End If
            End If

            ' The negated front overlap moves the side forward; the back overlap lengthens it at
            ' the back.
            depthOrientationLeft = -globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideFront
            whereBackLeftpart = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideBack
            If cabAreaIn.cabAreaParameters.offsetBack > 0 And cabAreaIn.idCAprop = 0 Then
                ' For area 0 with an offset back, the side also covers the depth behind that back
                ' minus offsetBack. Example: depth 600, area offset 400 and offsetBack 10 add 190.
                whereBackLeftpart = whereBackLeftpart + (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - cabAreaIn.cabAreaParameters.offsetBack) - offsetBack
            End If

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.shapeID = 1 Then
                depthOrientationLeft = depthOrientationLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.shapeDepth
            End If

            ' Split path: with more than one area and an end mode below 5, the side may be cut
            ' into pieces around open areas in area 0's column.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop < 5 Then 'WallLeft Pieces
                ' Open areas whose x matches area 0 within 0.01, ordered bottom to top; they
                ' define the gaps that the pieces fill.
                Dim firstFrontArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(a) Math.Abs(a.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop) < 0.01 And a.cabAreaParameters.openArea = True).ToList.OrderBy(Function(b) b.posZprop).ToList
                Dim firstVerticalPartYes As Boolean = False
                If firstFrontArea.Count > 0 Then
                    ' Splitting happens only when the lowest open area has overlapVerticalBack
                    ' other than 9999.
                    If firstFrontArea.First.cabAreaParameters.overlapVerticalBack <> 9999 Then
                        firstVerticalPartYes = True
                    End If
                End If
                If firstVerticalPartYes = True Then

                    ' lowOld walks upwards from the bottom of the side; topOld is the fixed top,
                    ' i.e. bottom plus area height plus both extensions.
                    Dim lowOld As Double = cabAreaIn.posZprop - heigtBottomOrientationLeft
                    Dim topOld As Double = lowOld + cabAreaIn.heightprop + heigtBottomOrientationLeft + heigtTopOrientationLeft
                    Dim heightOld As Double = cabAreaIn.heightprop
                    Dim startID As Integer = -1
                    Dim endID As Double = -1
                    Dim heightAdd As Double = 0
                    ' With top and bottom detail both 2 and the version check passing, each gap
                    ' loses the total thickness of part type 3 below an open area and starts that
                    ' much higher above it.
                    If (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 2) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 2) And cabMath.checkVersionOK(202210) Then
                        heightAdd = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThicknessGes
                    End If
                    For Each areaF In firstFrontArea
                        ' Each piece fills the gap from lowOld up to the open area. Gaps of 50 or
                        ' less are skipped, but lowOld still moves past the area. Example: lowOld
                        ' 0 and area at z 300 draws a piece 300 high, then lowOld becomes 700 for
                        ' a 400-high area.
                        heightOld = areaF.posZprop - lowOld - heightAdd
                        If areaF.posZprop - lowOld > 50 Then
                            cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes,
                                            cabAreaIn.posYprop + depthOrientationLeft + depthAdditionDetailBottomLeft,
                                            lowOld,
                                            globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes,
                                            cabAreaIn.depthprop + offsetBack - depthAdditionDetailBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffBack + whereBackLeftpart - depthOrientationLeft,
                                            heightOld,
                                            areaF.idCAprop, cabConstants.nameSeiteLinks, "YZ", areaF.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                            ' Remembers the index of the first piece drawn so that the area
                            ' assignment below covers only pieces from this call.
                            If startID = -1 Then
                                startID = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            End If

                        End If
                        lowOld = areaF.posZprop + areaF.heightprop + heightAdd

                    Next
                    ' The remaining piece from the last open area to the top is drawn only if it
                    ' is more than the total thickness of part type 1 plus 1. With top 2000 and
                    ' lowOld 700 it is 1300 high.
                    heightOld = topOld - lowOld
                    If heightOld > globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes + 1 Then
                        cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes,
                                            cabAreaIn.posYprop + depthOrientationLeft + depthAdditionDetailBottomLeft,
                                            lowOld,
                                            globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes,
                                            cabAreaIn.depthprop + offsetBack - depthAdditionDetailBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffBack + whereBackLeftpart - depthOrientationLeft,
                                            heightOld,
                                            cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If

                    ' When only the top piece was drawn, it becomes both start and end. If the
                    ' list is still empty, the method leaves.
                    endID = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                    If startID = -1 Then
                        startID = CInt(endID)
                        If startID = -1 Then Exit Sub
                    End If
                    ' Every area in area 0's column, open or not, receives the ids of the pieces
                    ' whose z range overlaps it. A piece from 0 to 300 overlaps an area from 200
                    ' to 500.
                    Dim allAreas = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(a) Math.Abs(a.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop) < 0.01).ToList.OrderBy(Function(b) b.posZprop).ToList
                    For Each d In allAreas
                        For m As Integer = startID To CInt(endID)
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(m).posZprop <= d.posZprop + d.heightprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(m).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(m).lengthZprop > d.posZprop Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0 Then
                                    ' With a non-zero cabinet z angle the part just before each
                                    ' piece is also registered.
                                    cabDrawing.cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, d.idCAprop, m - 1)
                                End If
                                cabDrawing.cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, d.idCAprop, m)
                                ' Level 1 areas pass the same ids on to their parent area.
                                If d.idLevelprop = 1 Then
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0 Then
                                        cabDrawing.cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, d.idParentCAprop, m - 1)
                                    End If
                                    cabDrawing.cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, d.idParentCAprop, m)
                                End If
                            End If
                        Next
                    Next
                    ' Leaves so the single full-height side below is not drawn as well.
                    Exit Sub
                End If
            End If


            '#######################################################FINAL LEFT##############################################################################################
            '##############################################################################################################################################################
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > 1 Then
                ' The back difference of area 1 lengthens the side only when cabParaNoVDprop is
                ' non-zero.
                Dim depthAreaWithDepthLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffBack
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 Then
                    depthAreaWithDepthLeft = 0
                End If
                ' Single side: x sits one total thickness left of the area, z starts below the
                ' area by the bottom extension. The height is area height plus both extensions,
                ' and the depth is reduced by the angle back distance.
                cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes,
                                    cabAreaIn.posYprop + depthOrientationLeft + depthAdditionDetailBottomLeft,
                                    cabAreaIn.posZprop - heigtBottomOrientationLeft,
                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes,
                                    cabAreaIn.depthprop + offsetBack - depthAdditionDetailBottomLeft + depthAreaWithDepthLeft + whereBackLeftpart - depthOrientationLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthBackprop,
                                    cabAreaIn.heightprop + heigtBottomOrientationLeft + heigtTopOrientationLeft,
                                    cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                ' The new part is always registered on area 1, and on area 0 only when this area's
                ' parent has no left ids yet.
                cabDrawing.cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop.Count = 0 Then
                    cabDrawing.cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                End If
            Else
                ' One-area case: same part as above, but with area 0's back difference, and it is
                ' registered only on area 0.
                cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes,
                                    cabAreaIn.posYprop + depthOrientationLeft + depthAdditionDetailBottomLeft,
                                    cabAreaIn.posZprop - heigtBottomOrientationLeft,
                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes,
                                    cabAreaIn.depthprop + offsetBack - depthAdditionDetailBottomLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffBack + whereBackLeftpart - depthOrientationLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthBackprop,
                                    cabAreaIn.heightprop + heigtBottomOrientationLeft + heigtTopOrientationLeft,
                                    cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                cabDrawing.cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
            End If
        End If

        'Cababene Size
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 6 Then

            ' End mode 6 adds an XZ part across the side. A negative cabCornerDistanceBack moves
            ' it back in y and keeps x at the area; otherwise it moves left in x by that distance.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabCornerDistanceBack < 0 Then 'depth more than right
                ' A positive end depth sets the part's length, after subtracting the area's x
                ' offset from the cabinet in this branch. Otherwise the area depth plus offsetBack
                ' is used.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop > 0 Then
                    cabDrawing.drawPart(cabAreaIn.posXprop,
                        cabAreaIn.posYprop + depthOrientationLeft + depthAdditionDetailBottomLeft - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabCornerDistanceBack,
                        cabAreaIn.posZprop - heigtBottomOrientationLeft,
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - (cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop),
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness,
                        cabAreaIn.heightprop + heigtBottomOrientationLeft + heigtTopOrientationLeft,
                        cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                Else
                    cabDrawing.drawPart(cabAreaIn.posXprop,
                        cabAreaIn.posYprop + depthOrientationLeft + depthAdditionDetailBottomLeft - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabCornerDistanceBack,
                        cabAreaIn.posZprop - heigtBottomOrientationLeft,
                        cabAreaIn.depthprop + offsetBack,
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness,
                        cabAreaIn.heightprop + heigtBottomOrientationLeft + heigtTopOrientationLeft,
                        cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If


            Else 'depth less than right
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop > 0 Then
                    cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabCornerDistanceBack,
                                    cabAreaIn.posYprop + depthOrientationLeft + depthAdditionDetailBottomLeft - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes,
                                    cabAreaIn.posZprop - heigtBottomOrientationLeft,
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop,
                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness,
                                    cabAreaIn.heightprop + heigtBottomOrientationLeft + heigtTopOrientationLeft,
                                    cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                Else
                    cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabCornerDistanceBack, cabAreaIn.posYprop + depthOrientationLeft + depthAdditionDetailBottomLeft - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes, cabAreaIn.posZprop - heigtBottomOrientationLeft, cabAreaIn.depthprop + offsetBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, cabAreaIn.heightprop + heigtBottomOrientationLeft + heigtTopOrientationLeft, cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If

            End If
            ' The end mode 6 part is registered as a front part of area 1.
            cabDrawing.cabParameterList_cabAreaList_idFrontprop_Add(globalVars.cabParameterActive, 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)

            'Cababene Size

        End If

        ' Cleans the cutouts of the most recently added part only. Empty or Nothing strings are
        ' removed first so the Contains test in the second pass never sees Nothing, then any
        ' cutout whose string contains Profile is removed.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count > 0 Then
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partCutouts.RemoveAll(Function(a) a.cutoutString Is Nothing Or a.cutoutString = "")
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partCutouts.RemoveAll(Function(a) a.cutoutString.Contains("Profile"))
        End If

    End Sub

End Module
