' Builds the plinth under the active cabinet's bottom plate. It computes one rectangular board
' profile in the x-z plane and hands it, with position, width, depth and height, to
' drawPlinthMiddle. Every input is read from the active entry of globalVars.cabParameterList. When
' the first level has several areas, the bottom is divided and the plinth is not, the code walks
' the area indices from first to last: it grows one running segment across neighbours and draws it
' whenever an area breaks the run or the last area is reached. Otherwise it draws one plinth
' across cabAreaIn, and with trim type 2 and shaped first-level areas it adds a second trim piece.
' Nothing is drawn unless plinth type 4 or at least one plinth panel flag is set.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports System.Math
Imports devDept
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Linq
Imports devDept.Serialization

Partial Module cabDrawingMiddle

    'This module draws the Front face in the xz plane

    Public Sub drawcabPlinthMiddle(ByVal cabAreaIn As cabArea)

        'Sockel in Mitte -> unter Fachboden

        Dim drawSingle As Boolean

        ' Holds a width, not a coordinate: xEnd minus xStart in the segmented loop, or the area
        ' width plus side extensions on the full-width path.
        Dim xSingleEnd As Double

        Dim xStart As Double
        Dim xEnd As Double
        Dim ySockel As Double
        Dim yTiefeSockel As Double
        Dim yOffsetFront As Double
        Dim yOffsetBack As Double

        ' Loop index into cabAreaList. The full-width path never assigns it, so there it is still
        ' 0.
        Dim idStart2ndArea As Integer
        Dim idStartArea As Long
        Dim idEndArea As Long

        ' zDiff is the current area's zDiffBottom and zDiffNext is the next area's. zDiffNext is
        ' refreshed only while a next area exists.
        Dim zDiff As Double
        Dim zDiffNext As Double
        Dim yDiffFront As Double
        Dim yDiffBack As Double

        Dim msThroughPlinth As Boolean

        ' Records that a segment closed because the bottom height changes. This lets the right end
        ' grow by the partType(8) thickness when cabDetailMS is 2. It is reset after each draw.
        Dim backSlanted As Boolean
        Dim lastSingleSocle As Boolean
        Dim cabAreasCurrentLevel As List(Of cabArea)

        ' Only the count of this filtered list and the idCAprop of its first and last items are
        ' used. Those ids then serve as indices into cabAreaList, so every area whose index lies
        ' between them is visited, including areas the filter left out, such as sub-areas 10 and
        ' above.
        cabAreasCurrentLevel = (From a As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                                Where a.idLevelprop = 1 And a.directionDividersprop = 1 And a.idSubAreaprop = 0).
                                ToList

        yOffsetFront = -globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
        yOffsetBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack

        ' The cross-section of the plinth board, shared by every drawPlinthMiddle call below; y
        ' stays 0 and the placement is passed separately.
        Dim ptsSockel As List(Of vec3DTC)
        ptsSockel = New List(Of vec3DTC)
        ' The double negation reduces to this: plinth type 4, or any of the front, back, left or
        ' right plinth panel flags is set. In every other case the sub draws nothing.
        If Not (Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 4) And
                    Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelFront) And
                    Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelBack) And
                    Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelLeft) And
                    Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelRight)) Then  'Lange Sockelblende, 0 dazu

            ' points for Middle cab
            ptsSockel.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, 0, 0, ""))
            ' The profile spans x from cabPlinthOffsetFront to that value plus the partType(11)
            ' thickness, and z from 0 to cabPlinthHeight. For example, offset 50, thickness 16 and
            ' height 100 give the corners (50,0), (66,0), (66,100) and (50,100).
            ptsSockel.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront +
                                      globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness,
                                      0, 0, ""))
            ptsSockel.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness,
                                      0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, ""))
            ' The corners are added in order around the rectangle. The trim branch at the end
            ' shifts them by index 0 to 3.
            ptsSockel.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                      0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, ""))

            ' The segmented path needs more than one area, a divided bottom and an undivided
            ' plinth. Any other combination falls through to the single full-width plinth.
            If cabAreasCurrentLevel.Count > 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabDividePlinth Then

                ' at least two cabAreas
                ' cabDivideBottom is true
                ' cabDividePlinth is false

                idStartArea = cabAreasCurrentLevel.First.idCAprop
                ' Segment widths are computed as xEnd - xStart, so the areas from idStartArea to
                ' idEndArea are expected to lie in increasing x.
                idEndArea = cabAreasCurrentLevel.Last.idCAprop

                ' Left edge of the running segment. It only moves after a segment has been drawn.
                xStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CInt(idStartArea)).posXprop

                backSlanted = False

                lastSingleSocle = False
                ' Example: three areas at x 0 (width 600), 600 (width 400) and 1000 (width 500),
                ' with equal zDiffBottom and no flags. The first two iterations only move xEnd, to
                ' 600 and then 1000, and the last draws one plinth from 0 with width 1500.
                For idStart2ndArea = CInt(idStartArea) To CInt(idEndArea)

                    ' Decides whether this iteration closes the segment; when it stays False, the
                    ' area is absorbed into the running segment.
                    drawSingle = False

                    ' xEnd always moves to the right edge of the current area, so an area that
                    ' does not close the segment simply extends it.
                    xEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posXprop +
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).widthprop

                    'North Offset front
                    yOffsetFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.offsetBottomFront

                    'North Offset back
                    yOffsetBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.offsetBottomBack

                    ' The segment's y start and depth begin from the area's own front and back
                    ' bottom offsets; the wide-segment case below adjusts them again.
                    ySockel = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posYprop + yOffsetFront
                    yTiefeSockel = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).depthprop - yOffsetFront + yOffsetBack

                    zDiff = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.zDiffBottom

                    yDiffFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.yDiffFront

                    yDiffBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.yDiffBack

                    msThroughPlinth = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.msThroughPlinth

                    ' On the last area there is no next one, so zDiffNext keeps the value read in
                    ' the previous iteration.
                    If idStart2ndArea < idEndArea Then

                        'next cab
                        zDiffNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea + 1).cabAreaParameters.zDiffBottom

                        yDiffFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea + 1).cabAreaParameters.yDiffFront

                        yDiffBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea + 1).cabAreaParameters.yDiffBack

                    End If

                    ' The branch order matters. msThroughPlinth wins even on the last area, then
                    ' come the two last-area cases, then sub-areas 10 and above, which never close
                    ' a segment, and only then the break conditions below.
                    If msThroughPlinth Then

                        drawSingle = True

                    ElseIf idStart2ndArea = idEndArea And Not (lastSingleSocle) Then

                        ' The last area closes whatever segment is still open, unless
                        ' lastSingleSocle shows it was already handled.
                        drawSingle = True
                    ElseIf idStart2ndArea = idEndArea And lastSingleSocle Then  ' only the last one

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).idSubAreaprop >= 10 Then    'inside of tower or oven ...

                    Else

                        ' The segment ends at this area when the middle part passes through the
                        ' bottom (except with plinth type 1), when this area or the next one is
                        ' shaped, or when the bottom height changes to the next area.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.msThroughBottom And
                                     Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1) Then

                            ' top of cab makes a gap
                            xEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posXprop +
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).widthprop

                            drawSingle = True

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.shapeID > 0 Then

                            ' complex shaped cabArea
                            xEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posXprop +
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).widthprop
                            drawSingle = True

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea + 1).cabAreaParameters.shapeID > 0 Then
                            ' next cabArea is complex shaped 

                            xEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posXprop +
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).widthprop
                            ' The last index never reaches the Else part, because both last-area
                            ' cases are caught above, so reading index + 1 in this branch is
                            ' within range.
                            drawSingle = True
                            ' lastSingleSocle is set only when the shaped area is the last
                            ' one, so only then does the last area draw nothing.
                            lastSingleSocle = (idStart2ndArea + 1 = idEndArea)

                        ElseIf zDiff <> zDiffNext Then  ' bottom plate has different height as the one of the next cab

                            xEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posXprop +
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).widthprop

                            ' Marks a break caused by a height change between neighbouring
                            ' bottoms.
                            backSlanted = True
                            drawSingle = True

                        End If
                    End If

                    If drawSingle Then

                        ' xStart still equals the first area's posX only for a segment that begins
                        ' at the left outer edge, so only that segment reaches out by the
                        ' partType(5) thickness plus cabOverlapBottomLeft. For example, posX 0,
                        ' thickness 19 and overlap 2 give xStart -21.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1 And xStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CInt(idStartArea)).posXprop Then

                            xStart = xStart - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness -
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft

                        End If

                        ' Only the first matching rule extends the right end. On the last area it
                        ' uses the right side thickness and overlap; elsewhere it adds the
                        ' partType(8) thickness for a height break when cabDetailMS is 2.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1 And idStart2ndArea = idEndArea Then

                            xEnd = xEnd + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness +
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 And backSlanted Then

                            xEnd = xEnd + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness

                        ElseIf zDiff < zDiffNext And Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.msThroughBottom) Then

                            ' The next bottom sits higher and this area's middle part does not
                            ' pass the bottom, so the segment also runs under the partType(8)
                            ' thickness.
                            xEnd = xEnd + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness

                        End If

                        ' doublecheck width of the plinth
                        xSingleEnd = xEnd - xStart

                        ' A segment at least as wide as cabAreaList(0) uses the cabinet's bottom
                        ' overlaps as y offsets. A narrower one is drawn only when its bottom is
                        ' not raised (zDiff 0), and otherwise not at all.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop <= xSingleEnd Then
                            'width of the plinth is at least the width of the first Area

                            'North Offset front
                            yOffsetFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront

                            'North Offset back
                            yOffsetBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomBack

                            ' ySockel now includes both the area's offsetBottomFront and
                            ' cabOverlapBottomFront, and the call adds cabPlinthOffsetFront on
                            ' top.
                            ySockel = ySockel + yOffsetFront
                            yTiefeSockel = yTiefeSockel - yOffsetFront + yOffsetBack
                            ' The z value is the area's posZ minus the partType(2) thickness minus
                            ' the plinth height, which puts the plinth top against the underside
                            ' of the bottom plate. For example, 120 - 19 - 100 gives 1. The depth
                            ' passed is cabParaDepthprop minus both plinth offsets, not
                            ' yTiefeSockel.
                            drawPlinthMiddle(ptsSockel,
                                                 cabConstants.nameSockel,
                                                 xStart,
                                                 ySockel + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posZprop -
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness -
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                                 xSingleEnd,
                                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop -
                                                  globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack -
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea))
                        ElseIf zDiff = 0 Then
                            'bottom plate not rised (not cabAreWithDividers.cabAreaParameters.msThroughBottom=true)

                            'reduce the depth by offsets of the cabArea
                            yTiefeSockel = yTiefeSockel - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.offsetBack

                            ' Same arguments as the wide case, except that ySockel carries only
                            ' the area's own front offset.
                            drawPlinthMiddle(ptsSockel, cabConstants.nameSockel,
                                                 xStart,
                                                 ySockel + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posZprop -
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness -
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                                 xSingleEnd,
                                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop -
                                                  globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack -
                                                   globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea))
                        End If

                        ' Clears the flags so the next segment starts without a pending height
                        ' break.
                        drawSingle = False
                        backSlanted = False
                        ' The next segment begins at the next area's left edge. When that area is
                        ' a sub-area 10 or above and not the last one, the start moves on to index
                        ' + 2, which the test keeps at or below idEndArea.
                        If idStart2ndArea < idEndArea Then
                            'next start

                            xStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea + 1).posXprop

                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea + 1).idSubAreaprop >= 10 And
                                idStart2ndArea + 1 < idEndArea Then   'inside of tower or oven ...(10-19)

                                xStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea + 2).posXprop

                            End If

                        End If

                        ' With cabDetailMS 2, every new segment starts the partType(8) thickness
                        ' further left unless the finished area's middle part went through the
                        ' bottom. Otherwise this happens only when the finished bottom is higher
                        ' than the next. For example, next posX 600 and thickness 19 give 581.
                        ' After the last area this value is no longer used.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then

                            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).cabAreaParameters.msThroughBottom Then

                                xStart = xStart - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness

                            End If
                        ElseIf zDiff > zDiffNext Then

                            xStart = xStart - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness

                        End If

                    End If

                Next
            Else

                ' Draw full width plinth 

                xStart = cabAreaIn.posXprop
                ' On this path the width and position come from cabAreaIn, not from the area list.
                xSingleEnd = cabAreaIn.widthprop
                ySockel = cabAreaIn.posYprop
                yTiefeSockel = cabAreaIn.depthprop

                ' The side extensions apply only when the plinth type is not 1. The left one moves
                ' the start and adds the same amount to the width, so the right edge stays put.
                ' For example, posX 0, width 1200, thickness 19 and overlap 2 on both sides give
                ' xStart -21 and width 1242.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1 And Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1) Then
                    ' if Plinth is on two Sides to be cover all Bottom

                    xStart = xStart - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness -
                                  globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft

                    xSingleEnd = xSingleEnd + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness +
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft

                End If

                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1 And Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1) Then
                    ' if Plinth is on two Sides to be cover all Bottom

                    xSingleEnd = xSingleEnd + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness +
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight

                End If

                ' idStart2ndArea was never assigned on this path, so it is still 0: the z value
                ' uses cabAreaList(0).posZprop, and cabAreaList(0) rather than cabAreaIn is passed
                ' as the area.
                drawPlinthMiddle(ptsSockel,
                                 cabConstants.nameSockel,
                                 xStart,
                                 ySockel + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posZprop -
                                 globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness -
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                 xSingleEnd,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop -
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack -
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea))

                ' Trim type 2 adds a second piece built from the same profile, but only when a
                ' shaped first-level area exists.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimBottomType = 2 Then

                    ' if shape For the cab is set, 
                    ' check if Any sub-object at the first level conains a shape
                    Dim complexShapedAreas As Boolean
                    complexShapedAreas = False

                    ' The scan stops at the first entry whose idLevelprop is above 1, so only the
                    ' entries listed before it are checked.
                    For Each cabAreWithDividers As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                        If cabAreWithDividers.idLevelprop > 1 Then Exit For

                        ' A shape counts only when its front polygon has more than two points.
                        If cabAreWithDividers.cabAreaParameters.shapeID > 0 And cabAreWithDividers.cabAreaParameters.shapePolygonDXFFront.Count > 2 Then
                            complexShapedAreas = True

                            Exit For
                        End If

                    Next

                    If complexShapedAreas Then

                        ' lBlende will be drawn on the Left and Right side to -
                        ptsSockel(0).x = ptsSockel(0).x - globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness
                        ' All four corners move left by the partType(11) thickness, so the profile
                        ' now lies just in front of cabPlinthOffsetFront; for example, x 50..66
                        ' becomes 34..50. The points are changed in place after the first plinth
                        ' call.
                        ptsSockel(1).x = ptsSockel(1).x - globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness
                        ptsSockel(2).x = ptsSockel(2).x - globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness
                        ptsSockel(3).x = ptsSockel(3).x - globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness

                        ' Drawn under nameBlendeUnten with y equal to ySockel minus
                        ' cabPlinthOffsetFront, where the first piece used plus. The other
                        ' arguments match the full-width plinth.
                        drawPlinthMiddle(ptsSockel,
                                                 cabConstants.nameBlendeUnten,
                                                xStart,
                                                ySockel - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea).posZprop -
                                                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness -
                                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                                     xSingleEnd,
                                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop -
                                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack -
                                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(idStart2ndArea))
                    End If
                End If

            End If
        End If

    End Sub

End Module
