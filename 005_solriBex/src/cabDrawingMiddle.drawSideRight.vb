' Builds the right-hand side panels for the middle section of the active cabinet and links them to
' that cabinet's areas and parts. All state is read and written through
' globalvars.cabParameterList(globalvars.cabParameterActive). When a right-side polygon exists and
' checkVersionOK(202952) passes, the polygon is shifted to the cabinet position and passed to
' drawPartsOnLine, and the parts that call appends are chained with connection areas. Otherwise
' one side panel, or one piece per gap between open areas, is placed with drawPart. Its Y shift,
' depth, bottom reach and top reach are built up from the plinth, area differences, end type,
' back, top and bottom settings. Each new part is found by its index at the end of cabPartList, so
' it must be registered straight after the call that draws it.
Imports solriBex.constants
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Partial Module cabDrawingMiddle

    ''' <summary>
    ''' cabAreaIn supplies the position, size, level and parameters of the area whose right side is
    ''' drawn; the polygon path never reads it.
    ''' </summary>
    Public Sub drawcabSideRightMiddle(ByVal cabAreaIn As cabArea)

        Dim partPosX As Double
        Dim partPosY As Double
        Dim partPosZ As Double
        Dim partHeight As Double
        Dim partWidth As Double
        Dim partThickness As Double
        Dim cabOrientation As String

        ' These offsets start at zero and only change when a setting below applies, so a plain
        ' cabinet gets a panel sized straight from cabAreaIn.
        Dim cabMiddlePosYDiff As Double = 0
        Dim cabMiddleHeightDiff As Double
        Dim cabMiddleDepthDiff As Double
        Dim cabMiddleDepthAreaDiff As Double

        Dim partTopHeightAdd As Double = 0
        Dim partBottomHeightAdd As Double
        Dim cabMiddleHeightUp As Double
        Dim cabMiddlePosYAdd As Double
        Dim cabMiddlePosYAdd2 As Double
        Dim cabMiddlePosYAdd3 As Double
        Dim partAreaFirstID As Integer
        Dim cabMiddlePlintDiff As Double

        cabMiddleDepthDiff = 0
        cabMiddleDepthAreaDiff = 0
        partBottomHeightAdd = 0
        cabMiddleHeightUp = 0
        cabMiddleHeightDiff = 0
        cabMiddlePosYAdd = 0
        cabMiddlePosYAdd2 = 0
        cabMiddlePosYAdd3 = 0

        ' The side is left out when it is marked deleted, except for end type 5, which is still
        ' drawn with rightDeleted set.
        If globalvars.cabParameterList(globalvars.cabParameterActive).rightDeleted = True And globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop <> 5 Then

        Else
            ' The polygon path needs at least one polygon point and a build that passes
            ' checkVersionOK(202952); otherwise the rectangular path in the Else branch runs.
            If globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygon.Count > 0 And checkVersionOK(202952) Then

                ' Both normals are passed unchanged to drawPartsOnLine as its top and bottom
                ' normal arguments.
                Dim cabMiddleNormalTop As Double = Math.PI
                Dim cabMiddleNormalBottom As Double = Math.PI
                Dim LineStartPoints As New List(Of vec3DTC)
                Dim LineEndPoints As New List(Of vec3DTC)
                Dim LineEndPoints2 As New List(Of vec3DTC)
                Dim cabSideID As Integer
                Dim firstPartListID As Integer
                Dim lastPartListID As Integer

                If globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygon.Count = 0 Then
                    globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygon.Add(New vec3DTC(globalvars.cabWidth, -400, 0))
                    globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygon.Add(New vec3DTC(globalvars.cabWidth, -300, 0))
                    globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygon.Add(New vec3DTC(globalvars.cabWidth - 50, -200, 0))
                    globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygon.Add(New vec3DTC(globalvars.cabWidth - 100, 0, 0))
                End If

                'draw Right
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygon.Count > 0 Then

                    For cabSideID = 0 To 0


                        ' The start profile is a rectangle 19 wide in X and cabHeight tall in Z,
                        ' anchored at the origin, and drawPartsOnLine takes it with the path built
                        ' below.
                        LineStartPoints.Clear()
                        LineStartPoints.Add(New vec3DTC(0, 0, 0))
                        LineStartPoints.Add(New vec3DTC(19, 0, 0))
                        LineStartPoints.Add(New vec3DTC(19, 0, globalvars.cabHeight))
                        LineStartPoints.Add(New vec3DTC(0, 0, globalvars.cabHeight))

                        'verschieben
                        LineEndPoints.Clear()
                        ' Each polygon point is offset by the cabinet's X, Y and Z position so the
                        ' path shares the space of the other parts; edgePosition is carried over
                        ' unchanged.
                        For Each cabSidePoint As vec3DTC In globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygon
                            LineEndPoints.Add(New vec3DTC(cabSidePoint.x + globalvars.cabParameterList(globalvars.cabParameterActive).cabPosXprop, cabSidePoint.y + globalvars.cabParameterList(globalvars.cabParameterActive).cabPosYprop, cabSidePoint.z + globalvars.cabParameterList(globalvars.cabParameterActive).cabPosZprop, cabSidePoint.edgePosition))
                        Next


                        ' The part count before and after drawPartsOnLine brackets the parts it
                        ' appends. With 10 parts before and 13 after, firstPartListID is 10 and
                        ' lastPartListID is 12; if nothing is added, last is one below first and
                        ' the loops below do nothing.
                        firstPartListID = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count
                        drawPartsOnLine(LineStartPoints, LineEndPoints, False, nameSeiteRechts, 0, 0, cabMiddleNormalTop, cabMiddleNormalBottom, 0, 0)
                        lastPartListID = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count - 1
                        ' The inner outline is rebuilt from scratch on each run, so points from an
                        ' earlier polygon do not remain.
                        globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygonInside.Clear()
                        ' The right-part links of area 0 are emptied only when new parts exist, so
                        ' a draw that adds nothing keeps the old links.
                        If lastPartListID >= firstPartListID Then
                            globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).idRightprop.Clear()
                        End If
                        For i = firstPartListID To lastPartListID
                            ' Corner 3 of each part's bottom polygon becomes one inner-outline
                            ' point with Z set to 0. After the loop, corner 2 of the last part is
                            ' also added, so the outline has one more point than there are parts.
                            globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygonInside.Add(New vec3DTC(globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partPolygonBottom(3).x, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partPolygonBottom(3).y, 0))
                            globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).idRightprop.Add(i)
                            globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partOrientation = "YZ"
                            'add Connection parts
                            If i < lastPartListID Then
                                Dim leftBottomX As Double
                                Dim leftBottomY As Double
                                Dim leftBottomZ As Double
                                Dim leftTopX As Double
                                Dim leftTopY As Double
                                Dim leftTopZ As Double
                                ' Corner 2 of this part's bottom and top polygons marks the
                                ' vertical edge it shares with the next part; the top Y is raised
                                ' by the part type 6 thickness.
                                leftBottomX = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partPolygonBottom(2).x
                                leftBottomY = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partPolygonBottom(2).y
                                leftBottomZ = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partPolygonBottom(2).z
                                leftTopX = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partPolygonTop(2).x
                                leftTopY = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partPolygonTop(2).y + globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThickness
                                leftTopZ = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partPolygonTop(2).z
                                ' The count is taken before adding so the test below can tell
                                ' whether cabParameterList_cabConnectionAreas_Add really appended
                                ' an entry; only a new entry is rotated to the wall, by its index
                                ' Count - 1.
                                Dim CAcount As Integer = globalvars.cabParameterList(globalvars.cabParameterActive).cabConnectionAreas.Count
                                ' The connection joins part i with part i + 1 and carries each
                                ' part's type thickness and Y rotation, an angle of 90 and plane
                                ' YZ. Its size is top Z minus bottom Z by top Y minus bottom Y.
                                cabParameterList_cabConnectionAreas_Add(globalvars.cabParameterActive, New connectionAreas(leftBottomX, leftBottomY, leftBottomZ, leftBottomX, leftTopY, leftTopZ, i, globalvars.cabParameterList(globalvars.cabParameterActive).partType(5).partTypeThickness, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).rotateYprop, i + 1, globalvars.cabParameterList(globalvars.cabParameterActive).partType(globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i + 1).partType).partTypeThickness, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i + 1).rotateYprop, 90, 0, False, "YZ", leftTopZ - leftBottomZ, leftTopY - leftBottomY, 0, -1))
                                If CAcount < globalvars.cabParameterList(globalvars.cabParameterActive).cabConnectionAreas.Count Then
                                    rotateConnectionAreaToWall(globalvars.cabParameterList(globalvars.cabParameterActive).cabConnectionAreas.Count - 1)
                                End If
                            ElseIf i = lastPartListID Then
                                ' For the last part, the edge comes from the part at index leftID,
                                ' which is the count of cabSideLeftPolygonInside minus 2. That
                                ' part becomes the first member of the connection, and part i the
                                ' second.
                                Dim leftID As Integer = globalvars.cabParameterList(globalvars.cabParameterActive).cabSideLeftPolygonInside.Count - 2
                                Dim leftBottomX As Double
                                Dim leftBottomY As Double
                                Dim leftBottomZ As Double
                                Dim leftTopX As Double
                                Dim leftTopY As Double
                                Dim leftTopZ As Double
                                leftBottomX = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(leftID).partPolygonBottom(2).x
                                leftBottomY = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(leftID).partPolygonBottom(2).y
                                leftBottomZ = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(leftID).partPolygonBottom(2).z
                                leftTopX = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(leftID).partPolygonTop(2).x
                                leftTopY = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(leftID).partPolygonTop(2).y + globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThickness
                                leftTopZ = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(leftID).partPolygonTop(2).z
                                Dim CAcount As Integer = globalvars.cabParameterList(globalvars.cabParameterActive).cabConnectionAreas.Count
                                cabParameterList_cabConnectionAreas_Add(globalvars.cabParameterActive, New connectionAreas(leftBottomX, leftBottomY, leftBottomZ, leftBottomX, leftTopY, leftTopZ, leftID, globalvars.cabParameterList(globalvars.cabParameterActive).partType(5).partTypeThickness, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(leftID).rotateYprop, i, globalvars.cabParameterList(globalvars.cabParameterActive).partType(globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partType).partTypeThickness, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).rotateYprop, 90, 0, False, "YZ", leftTopZ - leftBottomZ, leftTopY - leftBottomY, 0, -1))
                                If CAcount < globalvars.cabParameterList(globalvars.cabParameterActive).cabConnectionAreas.Count Then
                                    rotateConnectionAreaToWall(globalvars.cabParameterList(globalvars.cabParameterActive).cabConnectionAreas.Count - 1)
                                End If
                            End If
                            ' Each part of the run lists every other part of the run as connected,
                            ' so a run of 3 parts gives each part 2 entries; partConnectedParts is
                            ' appended to, not cleared.
                            For connectedID = firstPartListID To lastPartListID
                                If Not connectedID = i Then
                                    globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(i).partConnectedParts.Add(connectedID)
                                End If
                            Next

                        Next 'i with parts
                        'last add  global for length dimension
                        If lastPartListID >= firstPartListID Then
                            ' The closing point for the length dimension is corner 2 of the last
                            ' part's bottom polygon, the far end of the run.
                            globalvars.cabParameterList(globalvars.cabParameterActive).cabSideRightPolygonInside.Add(New vec3DTC(globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(lastPartListID).partPolygonBottom(2).x, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(lastPartListID).partPolygonBottom(2).y, 0))
                        End If

                    Next 'CAsiede
                    ' Returning here keeps the rectangular path from adding a second right side
                    ' for the same cabinet.
                    Exit Sub

                End If

            Else
                'Parts are in confirm cab

                partPosZ = 0
                ' With plinth type 1 the plinth height is stored in partPosZ. It is later added to
                ' partThickness, which is subtracted from the area's Z and added to the panel
                ' height, so the panel reaches down over the plinth.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabPlinthType = 1 Then
                    partPosZ = globalvars.cabParameterList(globalvars.cabParameterActive).cabPlinthHeight
                End If

                Dim cabLeftPosYArea As Double
                Dim cabRightPosYArea As Double
                ' Area differences apply only to cabinets with more than one area and a middle
                ' area above 0. Each test reads area lastAreaIDMiddle - 1, while the value used is
                ' taken from area cabParaNoVDprop + 1.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList.Count > 1 And globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle > 0 Then
                    'change for diff
                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle - 1).cabAreaParameters.zDiffTop <> 0 Then
                        cabMiddleHeightUp = globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).cabParaNoVDprop + 1).cabAreaParameters.zDiffTop
                    End If
                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle - 1).cabAreaParameters.zDiffBottom <> 0 Then
                        ' A bottom difference overwrites the plinth value with its negative. A
                        ' zDiffBottom of 30 gives partPosZ = -30, which later lowers partThickness
                        ' by 30, so the panel starts 30 higher and is 30 shorter.
                        partPosZ = -globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).cabParaNoVDprop + 1).cabAreaParameters.zDiffBottom
                    End If

                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle - 1).cabAreaParameters.yDiffFront <> 0 Then
                        ' yDiffFront becomes the base Y shift, and the end-type rules below add to
                        ' it.
                        cabMiddlePosYAdd = globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).cabParaNoVDprop + 1).cabAreaParameters.yDiffFront
                    End If
                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle - 1).cabAreaParameters.yDiffBack <> 0 Then
                        cabMiddlePosYDiff = globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).cabParaNoVDprop + 1).cabAreaParameters.yDiffBack
                    End If

                End If

                ' End types 1 and 3 push the side back by the angle depth distance only when both
                ' angle distances are positive; if either is 0, nothing is added.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop = 1 And globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightAngleDistDepthprop > 0 And globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                    cabMiddlePosYAdd += globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightAngleDistDepthprop
                End If

                If globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop = 3 And globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightAngleDistDepthprop > 0 And globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                    cabMiddlePosYAdd += globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightAngleDistDepthprop
                End If

                ' End type 5 shifts the side by the Y distance between a right area and area 0,
                ' using lastAreaIDRight when it is above 0 and firstAreaIDRight otherwise. A right
                ' area at Y 600 against area 0 at Y 0 adds 600.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop = 5 And globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDRight > 0 Then
                    cabMiddlePosYAdd = cabMiddlePosYAdd + globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDRight).posYprop - globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).posYprop
                ElseIf globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop = 5 Then
                    cabMiddlePosYAdd = cabMiddlePosYAdd + globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).firstAreaIDRight).posYprop - globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).posYprop
                End If

                If globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop = 6 Then
                    ' End type 6 adds minus the end length, plus the part type 5 thickness, minus
                    ' area 0's Y, plus the cabinet's Y. With length 500, thickness 19 and both Y
                    ' values at 0, the shift is -481.
                    cabMiddlePosYAdd = cabMiddlePosYAdd - globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightLengthprop + globalvars.cabParameterList(globalvars.cabParameterActive).partType(5).partTypeThickness - globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).posYprop + globalvars.cabParameterList(globalvars.cabParameterActive).cabPosYprop
                End If

                ' addLevel counts only for areas above level 0 and raises the level that is
                ' compared with cabDivideBackLevel below.
                Dim addLevel As Integer = 0
                If cabAreaIn.idLevelprop > 0 Then
                    addLevel = cabAreaIn.cabAreaParameters.idAddBackLevel
                End If

                'dividedback?
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop + addLevel Then
                    ' When the back is divided at or above this area's level, the depth grows by
                    ' the part type 9 thickness plus cabDistanceBack. A positive yDiffBack on the
                    ' middle area takes the thickness back out again, leaving only the distance.
                    cabMiddleDepthDiff = cabMiddleDepthDiff + globalvars.cabParameterList(globalvars.cabParameterActive).partType(9).partTypeThickness + globalvars.cabParameterList(globalvars.cabParameterActive).cabDistanceBack
                    If globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle > 0 Then
                        If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle - 1).cabAreaParameters.yDiffBack > 0 Then
                            cabMiddleDepthDiff -= globalvars.cabParameterList(globalvars.cabParameterActive).partType(9).partTypeThickness
                        End If
                    End If
                End If
                ' Back detail 3 subtracts the part type 9 thickness on its own, whether or not the
                ' divided-back rule applied.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailBack = 3 Then
                    cabMiddleDepthDiff -= globalvars.cabParameterList(globalvars.cabParameterActive).partType(9).partTypeThickness
                End If

                ' partThickness starts as the part type 2 thickness and, through the bottom rules
                ' below, becomes how far the panel reaches below the area; partBottomHeightAdd
                ' becomes how far it reaches above.
                partThickness = globalvars.cabParameterList(globalvars.cabParameterActive).partType(2).partTypeThickness
                partBottomHeightAdd = 0
                ' And binds tighter than Or here, so top detail 1 always enters, while detail 3
                ' enters only with a negative top overlap.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailTopRightprop = 1 Or globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailTopRightprop = 3 And globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapTopRight < 0 Then
                    Dim overlapVertical As Double = globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapTopRight
                    ' With edge automatics and left top detail 1, the overlap grows by the right
                    ' edge thickness of part type 6. When cabDistanceEdgeAutomatics is above 0,
                    ' that distance is added instead of the edge thickness.
                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailEdgeAutomatics = True And globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailTopLeftprop = 1 Then
                        'change edgeautomatick
                        overlapVertical = globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapTopRight + globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeEdgeRight.edgeThickness
                        If globalvars.cabParameterList(globalvars.cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                            'change edgeautomatick
                            overlapVertical = globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapTopRight + globalvars.cabParameterList(globalvars.cabParameterActive).cabDistanceEdgeAutomatics
                        End If

                    End If

                    ' The top reach is the top thickness plus the overlap, so a part type 1
                    ' thickness of 19 with an overlap of -2 gives 17; top type 2 uses the part
                    ' type 28 thickness instead.
                    partBottomHeightAdd = globalvars.cabParameterList(globalvars.cabParameterActive).partType(1).partTypeThickness + overlapVertical
                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 Then
                        partBottomHeightAdd = globalvars.cabParameterList(globalvars.cabParameterActive).partType(28).partTypeThickness + overlapVertical
                    End If

                End If

                ' A type 1 top trim always adds its height. Only when there is no such trim does
                ' top detail 2, with an overlap deeper than the part type 6 thickness, add the
                ' trim-panel overlap. With the 17 above and a trim height of 30, the reach becomes
                ' 47.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabTrimTopType = 1 Then
                    partBottomHeightAdd += globalvars.cabParameterList(globalvars.cabParameterActive).cabTrimTopHeight
                ElseIf globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailTopRightprop = 2 AndAlso globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapTopRight < -1 * globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThickness Then
                    partBottomHeightAdd += globalvars.cabParameterList(globalvars.cabParameterActive).cabTrimPanelRightOverlapTop
                End If


                ' Any bottom detail other than 1 drops the bottom reach to 0. Detail 3 with a
                ' negative overlap then uses the overlap plus the full part type 6 thickness: -10
                ' + 19 gives 9.
                If Not globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailBottomRightprop = 1 Then
                    partThickness = 0
                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailBottomRightprop = 3 And globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapBottomRight < 0 Then
                        partThickness += globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapBottomRight + globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThicknessGes
                    End If
                Else
                    ' Bottom detail 1 keeps the part type 2 thickness and adds the bottom overlap,
                    ' which edge automatics adjust the same way as on top, here using the left
                    ' edge thickness.
                    Dim overlapVertical As Double = globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapBottomRight
                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailEdgeAutomatics = True And globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailTopLeftprop = 1 Then
                        'change edgeautomatick
                        overlapVertical = globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapBottomRight + globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeEdgeLeft.edgeThickness
                        If globalvars.cabParameterList(globalvars.cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                            'change edgeautomatick
                            overlapVertical = globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapBottomRight + globalvars.cabParameterList(globalvars.cabParameterActive).cabDistanceEdgeAutomatics
                        End If

                    End If
                    partThickness += overlapVertical
                End If


                ' The plinth or bottom-difference value is folded in last, so every bottom case
                ' gets it; the top reach gets cabMiddleHeightUp the same way.
                partThickness = partThickness + partPosZ 'Plinthheight
                partBottomHeightAdd = partBottomHeightAdd + cabMiddleHeightUp

                'global.kantenAusgleichOben machen? fuer Right
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList.Count > 1 AndAlso (cabAreaIn.cabAreaParameters.zDiffTop < 0 And globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop > cabAreaIn.cabAreaParameters.zDiffTop) Then
                    partBottomHeightAdd += globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop - cabAreaIn.cabAreaParameters.zDiffTop
                End If


                ' The front overlap enters with a negative sign and moves the panel forward, while
                ' the back overlap lengthens it at the rear; both feed the Y position and the
                ' depth of every side panel below.
                cabMiddlePosYAdd2 = -globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapRightSideFront
                cabMiddlePosYAdd3 = globalvars.cabParameterList(globalvars.cabParameterActive).cabOverlapRightSideBack

                ' For area 0 with a back offset, the rear extension grows by the depth that the
                ' offset removes, minus the back allowance computed above.
                If cabAreaIn.cabAreaParameters.offsetBack > 0 And cabAreaIn.idCAprop = 0 Then
                    cabMiddlePosYAdd3 = cabMiddlePosYAdd3 + (globalvars.cabParameterList(globalvars.cabParameterActive).cabParaDepthprop - cabAreaIn.cabAreaParameters.offsetBack) - cabMiddleDepthDiff
                End If
                ' Shape 11 moves the front further forward by its shape depth, which also
                ' lengthens the panel because the depth subtracts this shift.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).cabAreaParameters.shapeID = 11 Then
                    cabMiddlePosYAdd2 = cabMiddlePosYAdd2 - globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).cabAreaParameters.shapeDepth
                End If


                'global.kantenAusgleichOben machen?

                If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList.Count > 1 And globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop < 5 Then
                    ' Open areas whose right edge matches area 0's right edge within 0.01 are the
                    ' gaps the side must leave out; sorting by posZprop walks them from bottom to
                    ' top.
                    Dim cabAreasUp As List(Of cabArea) = globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList.Where(Function(a) Math.Abs(a.posXprop + a.widthprop - (globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).posXprop + globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 And a.cabAreaParameters.openArea = True).ToList
                    Dim cabParentAreas As List(Of cabArea) = cabAreasUp.OrderBy(Function(b) b.posZprop).ToList

                    Dim openUp As Boolean = False
                    If cabParentAreas.Count > 0 Then
                        ' The gap path runs only when the lowest open area's overlapVerticalBack
                        ' is not 8888; otherwise one full panel is drawn further down.
                        If cabParentAreas.First.cabAreaParameters.overlapVerticalBack <> 8888 Then
                            openUp = True
                        End If
                    End If
                    If openUp = True Then
                        ' The run spans from the area bottom minus the bottom reach up to the top
                        ' plus the top reach. With posZ 100, a bottom reach of 19, a height of 700
                        ' and a top reach of 17, it runs from 81 to 817.
                        Dim cabOpenPartPosZFrom As Double = cabAreaIn.posZprop - partThickness
                        Dim cabOpenPartPosZTo As Double = cabOpenPartPosZFrom + cabAreaIn.heightprop + partThickness + partBottomHeightAdd
                        Dim cabOpenPartHeight As Double = cabAreaIn.heightprop
                        Dim firstPartListID As Integer = -1
                        Dim lastPartListID As Double = -1
                        Dim cabSideExtrusion As Double = 0
                        ' With top and bottom detail 2 and a passing version check, each open area
                        ' keeps a margin of the part type 3 total thickness below and above it.
                        If globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailTopRightprop = 2 And globalvars.cabParameterList(globalvars.cabParameterActive).cabDetailBottomRightprop = 2 And checkVersionOK(202210) Then
                            cabSideExtrusion = globalvars.cabParameterList(globalvars.cabParameterActive).partType(3).partTypeThicknessGes
                        End If
                        For Each openArea As cabArea In cabParentAreas
                            ' Each piece fills from the current start up to the next open area,
                            ' less the margin, so a start of 81 and an open area at 400 give 319.
                            ' Pieces of 50 or less are not drawn, but the start still moves past
                            ' the open area.
                            cabOpenPartHeight = openArea.posZprop - cabOpenPartPosZFrom - cabSideExtrusion
                            If openArea.posZprop - cabOpenPartPosZFrom > 50 Then
                                'Falt draw right

                                drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop, cabAreaIn.posYprop + cabMiddlePosYAdd2 + cabMiddlePosYAdd, cabOpenPartPosZFrom, globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThicknessGes, cabAreaIn.depthprop + cabMiddleDepthDiff - cabMiddlePosYAdd + globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffBack + cabMiddlePosYAdd3 - cabMiddlePosYAdd2, cabOpenPartHeight, openArea.idCAprop, nameSeiteRechts, "YZ", openArea.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                ' firstPartListID records the first piece actually drawn, so the
                                ' linking loop below covers every piece.
                                If firstPartListID = -1 Then
                                    firstPartListID = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count - 1
                                End If
                            End If
                            ' The next piece starts above the open area: posZ 400 plus height 200
                            ' gives 600, plus any margin.
                            cabOpenPartPosZFrom = openArea.posZprop + openArea.heightprop + cabSideExtrusion
                        Next

                        'gap to top
                        cabOpenPartHeight = cabOpenPartPosZTo - cabOpenPartPosZFrom
                        ' The last piece closes the gap to the top only if it is more than 1 above
                        ' the part type 1 total thickness: 817 - 600 = 217 passes for a thickness
                        ' of 19.
                        If cabOpenPartHeight > globalvars.cabParameterList(globalvars.cabParameterActive).partType(1).partTypeThicknessGes + 1 Then
                            drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop, cabAreaIn.posYprop + cabMiddlePosYAdd2 + cabMiddlePosYAdd, cabOpenPartPosZFrom, globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThicknessGes, cabAreaIn.depthprop + cabMiddleDepthDiff - cabMiddlePosYAdd + globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffBack + cabMiddlePosYAdd3 - cabMiddlePosYAdd2, cabOpenPartHeight, cabAreaIn.idCAprop, nameSeiteRechts, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        End If

                        lastPartListID = globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count - 1
                        ' If no piece between open areas was drawn, the first index falls back to
                        ' the last part. A value of -1 means cabPartList is empty, so nothing can
                        ' be linked.
                        If firstPartListID = -1 Then
                            firstPartListID = CInt(lastPartListID)

                            If firstPartListID = -1 Then
                                Exit Sub
                            End If
                        End If
                        ' Every area on the right edge, open or not, is linked to each piece that
                        ' overlaps it in Z. A piece from 81 to 400 overlaps an area from 100 to
                        ' 300 but not one starting at 400, because the piece must end above the
                        ' area's bottom.
                        Dim cabRightAreas As List(Of cabArea) = globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList.Where(Function(a) Math.Abs(a.posXprop + a.widthprop - (globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).posXprop + globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01).ToList
                        Dim cabParentLeftAreas As List(Of cabArea) = cabRightAreas.OrderBy(Function(b) b.posZprop).ToList
                        For Each rightArea In cabParentLeftAreas
                            For partID As Integer = firstPartListID To CInt(lastPartListID)

                                If globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(partID).posZprop <= rightArea.posZprop + rightArea.heightprop And globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(partID).posZprop + globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(partID).lengthZprop > rightArea.posZprop Then
                                    ' With a Z-rotated cabinet, the part just before each piece in
                                    ' cabPartList is linked as well.
                                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabAngleZprop <> 0 Then
                                        'add rearpanel to ca
                                        cabParameterList_cabAreaList_idRightprop_Add(globalvars.cabParameterActive, rightArea.idCAprop, partID - 1)
                                    End If
                                    cabParameterList_cabAreaList_idRightprop_Add(globalvars.cabParameterActive, rightArea.idCAprop, partID)
                                    ' Areas at level 1 pass the same links on to their parent
                                    ' area.
                                    If rightArea.idLevelprop = 1 Then
                                        If globalvars.cabParameterList(globalvars.cabParameterActive).cabAngleZprop <> 0 Then
                                            'add rearpanel to ca
                                            cabParameterList_cabAreaList_idRightprop_Add(globalvars.cabParameterActive, rightArea.idParentCAprop, partID - 1)
                                        End If
                                        cabParameterList_cabAreaList_idRightprop_Add(globalvars.cabParameterActive, rightArea.idParentCAprop, partID)
                                    End If
                                End If
                            Next
                        Next

                        ' The gap path has drawn and linked its pieces, so the single panel below
                        ' must not be drawn as well.
                        Exit Sub
                    End If
                End If

                ' The roof copy keeps the front shift for the cross panels drawn later, because
                ' end types 5 and 6 zero the side's own front shift.
                Dim cabMiddlePosYAdd2roof As Double = cabMiddlePosYAdd2
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop = 6 Or globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop = 5 Then
                    cabMiddlePosYAdd2 = 0
                End If

                ' Multi-area cabinets take the back difference from area lastAreaIDMiddle - 1. The
                ' depth is area depth plus back allowance, back difference and rear overlap, minus
                ' the Y shift, the front shift and the end's back angle distance.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList.Count > 1 And globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle > 0 Then


                    'drawbacksheet
                    drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop, cabAreaIn.posYprop + cabMiddlePosYAdd2 + cabMiddlePosYAdd, cabAreaIn.posZprop - partThickness, globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThicknessGes, cabAreaIn.depthprop + cabMiddleDepthDiff - cabMiddlePosYAdd + globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle - 1).cabAreaParameters.yDiffBack + cabMiddlePosYAdd3 - cabMiddlePosYAdd2 - globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightAngleDistDepthBackprop, cabAreaIn.heightprop + partThickness + partBottomHeightAdd, cabAreaIn.idCAprop, nameSeiteRechts, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                    ' Right after drawPart the panel is the last entry of cabPartList, so Count -
                    ' 1 is its index. Area 0 also gets the panel when the parent of cabAreaIn has
                    ' no right parts yet.
                    cabParameterList_cabAreaList_idRightprop_Add(globalvars.cabParameterActive, globalvars.cabParameterList(globalvars.cabParameterActive).lastAreaIDMiddle - 1, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count - 1)
                    If globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop.Count = 0 Then
                        cabParameterList_cabAreaList_idRightprop_Add(globalvars.cabParameterActive, 0, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count - 1)
                    End If

                Else

                    'drawbacksheet
                    drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop, cabAreaIn.posYprop + cabMiddlePosYAdd2 + cabMiddlePosYAdd, cabAreaIn.posZprop - partThickness, globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThicknessGes, cabAreaIn.depthprop + cabMiddleDepthDiff - cabMiddlePosYAdd + globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).cabAreaParameters.yDiffBack + cabMiddlePosYAdd3 - cabMiddlePosYAdd2 - globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightAngleDistDepthBackprop, cabAreaIn.heightprop + partThickness + partBottomHeightAdd, cabAreaIn.idCAprop, nameSeiteRechts, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    ' With a single area, area 0's back difference sizes the panel, and the panel
                    ' is always linked to area 0.
                    cabParameterList_cabAreaList_idRightprop_Add(globalvars.cabParameterActive, 0, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count - 1)
                End If 'addcornerdivider

                ' End types 5 and 6 add a cross panel in the XZ plane, cabEndRightDepthprop wide,
                ' that ends at the cabinet's right edge.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop = 6 Or globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightprop = 5 Then
                    If globalvars.cabParameterList(globalvars.cabParameterActive).firstAreaIDRight > 0 Then
                        Dim cabArea As cabArea = globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(globalvars.cabParameterList(globalvars.cabParameterActive).firstAreaIDRight)

                        ' Only a right area without dividers gets the cross panel. Its thickness
                        ' is the part type 6 thickness, unless a backed-up part with the matching
                        ' ID string has a panel thickness, which is then reused.
                        If cabArea.noDividersprop = 0 Then
                            'add dividers
                            Dim divThickness As Double = globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThickness
                            Dim checkstrDiv As String = globalvars.cabParameterList(globalvars.cabParameterActive).cabAreaList(0).cabAreaParameters.areaIDString + "_part" + partDividedStr + "_" + nameSeiteRechts + "XZ"

                            Dim nameQueryDiv As List(Of cabPartsParameter) = globalvars.cabPartsBackupList.Where(Function(p) checkstrDiv.Equals(p.partIDStr)).ToList

                            If nameQueryDiv.Count > 0 Then
                                divThickness = nameQueryDiv(0).partMaterialPanel.panelThickness
                            End If

                            'drawcabinterDiv beides Pods
                            drawPart(globalvars.cabParameterList(globalvars.cabParameterActive).cabPosXprop + (globalvars.cabParameterList(globalvars.cabParameterActive).cabParaWidthprop - globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightDepthprop) - cabMiddlePosYAdd2roof, cabArea.posYprop - divThickness, cabAreaIn.posZprop - partThickness, globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightDepthprop + cabMiddlePosYAdd2roof, divThickness, cabAreaIn.heightprop + partThickness + partBottomHeightAdd, cabAreaIn.idCAprop, nameSeiteRechts, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        End If
                    Else
                        'alone or rear
                        If cabMiddlePosYAdd2roof < 0 Then
                            ' With a negative front shift, the cross panel starts at that shifted
                            ' front; in the Else case it starts one part type 6 thickness in front
                            ' of the side's front line.
                            drawPart(globalvars.cabParameterList(globalvars.cabParameterActive).cabPosXprop + (globalvars.cabParameterList(globalvars.cabParameterActive).cabParaWidthprop - globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightDepthprop), cabAreaIn.posYprop + cabMiddlePosYAdd2roof + cabMiddlePosYAdd, cabAreaIn.posZprop - partThickness, globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightDepthprop, globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThickness, cabAreaIn.heightprop + partThickness + partBottomHeightAdd, cabAreaIn.idCAprop, nameSeiteRechts, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0) 'drawcabinterDiv beides Pods
                        Else
                            drawPart(globalvars.cabParameterList(globalvars.cabParameterActive).cabPosXprop + (globalvars.cabParameterList(globalvars.cabParameterActive).cabParaWidthprop - globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightDepthprop), cabAreaIn.posYprop + cabMiddlePosYAdd2 + cabMiddlePosYAdd - globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThickness, cabAreaIn.posZprop - partThickness, globalvars.cabParameterList(globalvars.cabParameterActive).cabEndRightDepthprop, globalvars.cabParameterList(globalvars.cabParameterActive).partType(6).partTypeThickness, cabAreaIn.heightprop + partThickness + partBottomHeightAdd, cabAreaIn.idCAprop, nameSeiteRechts, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0) 'drawcabinterDiv beides Pods
                        End If

                    End If
                    ' Whichever cross panel was just drawn is the last part and is linked as a
                    ' front part of area 1.
                    cabParameterList_cabAreaList_idFrontprop_Add(globalvars.cabParameterActive, 1, globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count - 1)

                End If


                ' Only the last part in cabPartList is cleaned. Cutouts with a missing or empty
                ' string are removed first, so the Contains test that then removes Profile cutouts
                ' never meets a missing string.
                If globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count > 0 Then
                    globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count - 1).partCutouts.RemoveAll(Function(a) a.cutoutString Is Nothing Or a.cutoutString = "")
                    globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList(globalvars.cabParameterList(globalvars.cabParameterActive).cabPartList.Count - 1).partCutouts.RemoveAll(Function(a) a.cutoutString.Contains("Profile"))
                End If



            End If

        End If

    End Sub


End Module
