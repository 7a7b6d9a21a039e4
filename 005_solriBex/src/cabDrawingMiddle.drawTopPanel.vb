' Builds the top panel parts for one cabinet area from the active entry of cabParameterList. Board
' tops go through drawPart and rail tops through drawRailsMiddle. When the area has more than one
' child one level down and cabDivideTop is off, the list range from its first to its last child is
' walked left to right and merged into runs. A run is closed and drawn where msThroughTop is set,
' where the shape or the top offsets change against the neighbour, or where the range ends.
' Otherwise one top is built for the area itself, unless it is a sub-area entry. Both paths share
' backBottomDistance, and some top types then register connection areas from the newest entries of
' cabPartList.
Imports System.Math

Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Returns nothing and works only on state reached through cabParameterList(cabParameterActive)
    ''' and the called helpers. In the run loop, idCAprop values of the children are used directly
    ''' as indexes into cabAreaList, so every area's idCAprop must equal its position in that list
    ''' or the wrong entries are read.
    ''' </summary>
    Public Sub drawcabToppanelMiddle(cabAreaIn As cabArea)
        ' Children are the areas exactly one level below cabAreaIn whose idParentCAprop is
        ' cabAreaIn's idCAprop; with none, or only one, the single-area path further down is
        ' taken.
        Dim idLevelOfArea As Integer = cabAreaIn.idLevelprop + 1
        Dim idSubAreaOfArea As Integer = cabAreaIn.idSubAreaprop
        ' Where keeps list order, so cabAreas.First and cabAreas.Last below are the first and last
        ' children in cabAreaList order, which set the index range of the run loop.
        Dim cabAreas = cabParameterList(cabParameterActive).cabAreaList.Where(Function(x)
                                                                                   Return (x.idParentCAprop = cabAreaIn.idCAprop) And (x.idLevelprop = idLevelOfArea)
                                                                               End Function).ToList
        Dim i As Integer
        'Topplatte 
        Dim xPos As Double 'Toppplatte POS X
        Dim yPos As Double 'Toppplatte POS Y

        Dim yPosNext As Double 'POS Y Next Area
        Dim yPosOut As Double

        Dim xEndPos As Double 'End Pos X of one part

        Dim xWidth As Double 'Breite 
        Dim yDepth As Double 'Tiefe
        Dim zHeight As Double 'Hoehe
        Dim zHeightDiff As Double 'Differenz in Hoehe der Teilplatten
        Dim yPosDiff As Double 'Differenz in Position der vorderen Kante
        Dim yPosDiffBack As Double 'Differenz in Position der hinteren Kante
        Dim bDrawPart As Boolean

        Dim zOverlapTop As Double
        Dim zOverlapTopNext As Double

        Dim areaIsNotDrawed As Boolean 'If area is not open on backplate -> back of top and bottom is different

        ' These cabinet-wide values are what the single-area path uses unless it changes them; the
        ' run loop overwrites both for every area it visits.
        Dim offsetOverlapFront As Double = -cabParameterList(cabParameterActive).cabOverlapTopFront
        Dim offsetOverlapBack As Double = cabParameterList(cabParameterActive).cabOverlapTopBack
        Dim idAreaStartAB As Long, idAreaEndAB As Long, idArea As Integer

        ' With the top marked deleted the whole method does nothing: no part, rail or connection
        ' area is produced.
        If cabParameterList(cabParameterActive).topDeleted = False Then
            Dim bollMS As Boolean
            Dim backBottomDistance As Double = 0
            Dim addBackLevels As Integer = 0

            ' addBackLevels shifts the level test at the next If; for a level 1 area split with
            ' directionDividersprop 2 it is lowered by one, so the back reaches that area one
            ' level sooner. On level 0 it stays 0.
            If cabAreaIn.idLevelprop > 0 Then
                addBackLevels = cabAreaIn.cabAreaParameters.idAddBackLevel
            End If
            If cabAreaIn.idLevelprop = 1 And cabAreaIn.directionDividersprop = 2 Then
                addBackLevels -= 1
            End If

            ' backBottomDistance is how far the top's back edge is pulled in from the area's
            ' depth. Example: partType(9) thickness 8, cabDistanceBack 10 and edge automatics with
            ' distance 2 give 8 + 10 - 2 = 16. A positive edge-automatics distance wins over the
            ' thickness of partType(5)'s back edge, and neither applies without
            ' cabDetailEdgeAutomatics.
            If cabParameterList(cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop + addBackLevels Or (cabAreaIn.idLevelprop = 1 And cabParameterList(cabParameterActive).cabParaNoVDprop > 0) Then        'if back is bevel first work with x-vectors
                backBottomDistance += cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack
                If cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                    backBottomDistance -= cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                ElseIf cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And cabParameterList(cabParameterActive).partType(5).partTypeEdgeBack IsNot Nothing Then
                    backBottomDistance -= cabParameterList(cabParameterActive).partType(5).partTypeEdgeBack.edgeThickness
                End If
            End If

            ' Applied after the test above, so with cabDetailBack 3 the value is reduced even when
            ' that test failed. Example: thickness 8 and no earlier add gives -8; with the 16 from
            ' above it gives 8.
            If cabParameterList(cabParameterActive).cabDetailBack = 3 Then
                backBottomDistance -= cabParameterList(cabParameterActive).partType(9).partTypeThickness
            End If
            ' topBehindBack overrides everything above, so no back allowance is applied to any top
            ' drawn below.
            If cabParameterList(cabParameterActive).topBehindBack = True Then
                backBottomDistance = 0
            End If

            ' Merging into runs needs at least two children and cabDivideTop off; with
            ' cabDivideTop on, the else path draws only cabAreaIn's own top.
            If cabAreas.Count() > 1 And cabParameterList(cabParameterActive).cabDivideTop = False Then
                idAreaStartAB = cabAreas.First.idCAprop
                idAreaEndAB = cabAreas.Last.idCAprop
                ' xPos is the left edge of the current run. It stays fixed while later areas
                ' extend the run and is only moved after a part has been drawn.
                xPos = cabParameterList(cabParameterActive).cabAreaList(idAreaStartAB).posXprop
                areaIsNotDrawed = False
                ' The loop visits every list index between the first and last child, including
                ' sub-area entries (idSubAreaprop 10 or more); those are handled through
                ' look-ahead and never end a run on their own unless they are the last index or
                ' have msThroughTop set.
                For idArea = idAreaStartAB To idAreaEndAB
                    bDrawPart = False
                    ' xEndPos is recomputed each pass, so when a run is finally drawn it ends at
                    ' the right edge of the area that closed it.
                    xEndPos = (cabParameterList(cabParameterActive).cabAreaList(idArea).posXprop + cabParameterList(cabParameterActive).cabAreaList(idArea).widthprop)

                    ' A negative offsetOverlapFront moves the front edge forward. Example:
                    ' posYprop 0, depth 560, offsetTopFront 2, offsetParts of entry 0 equal to 0
                    ' and offsetTopBack 0 give offsetOverlapFront -2, yPos -2 and yDepth 562.
                    offsetOverlapFront = -cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.offsetTopFront - cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.offsetParts
                    offsetOverlapBack = cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.offsetTopBack

                    yPos = cabParameterList(cabParameterActive).cabAreaList(idArea).posYprop + offsetOverlapFront
                    yDepth = cabParameterList(cabParameterActive).cabAreaList(idArea).depthprop - offsetOverlapFront + offsetOverlapBack

                    ' The expression reduces to cabPosYprop - yPos - backBottomDistance, so when
                    ' the next entry is a sub-area the depth runs from yPos to the cabinet's Y
                    ' position less the back allowance. Example: cabPosYprop 600, yPos -2,
                    ' backBottomDistance 16 gives 586.
                    If idArea < cabParameterList(cabParameterActive).cabAreaList.Count - 1 AndAlso cabParameterList(cabParameterActive).cabAreaList(idArea + 1).idSubAreaprop >= 10 Then
                        yDepth = cabDepth - (cabDepth + yPos - cabParameterList(cabParameterActive).cabPosYprop) - backBottomDistance
                    End If

                    zHeightDiff = cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.zDiffTop
                    yPosDiff = cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.yDiffFront
                    yPosDiffBack = cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.yDiffBack
                    ' Only a positive yDiffTopFront moves the top; a negative value is treated as
                    ' 0, and the same clamp is used in the neighbour comparison further down.
                    zOverlapTopNext = cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.yDiffTopFront
                    If zOverlapTopNext < 0 Then
                        zOverlapTopNext = 0
                    End If
                    ' The clamped value moves the front edge back and shortens the depth by the
                    ' same amount, so the back edge stays where it was.
                    yPos = yPos + zOverlapTopNext
                    yDepth = yDepth - zOverlapTopNext
                    bollMS = cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.msThroughTop
                    ' Neighbour values come from the next list entry. When that entry is a
                    ' sub-area and not the last child, they come from the one after it, so a run is
                    ' compared with the next real area.
                    If idArea + 1 < cabParameterList(cabParameterActive).cabAreaList.Count Then
                        If idArea + 1 < idAreaEndAB And cabParameterList(cabParameterActive).cabAreaList(idArea + 1).idSubAreaprop >= 10 Then
                            zHeight = cabParameterList(cabParameterActive).cabAreaList(idArea + 2).cabAreaParameters.zDiffTop
                            yPosNext = cabParameterList(cabParameterActive).cabAreaList(idArea + 2).cabAreaParameters.yDiffFront
                            yPosOut = cabParameterList(cabParameterActive).cabAreaList(idArea + 2).cabAreaParameters.yDiffBack
                            zOverlapTopNext = cabParameterList(cabParameterActive).cabAreaList(idArea + 2).cabAreaParameters.yDiffTopFront
                        Else
                            zHeight = cabParameterList(cabParameterActive).cabAreaList(idArea + 1).cabAreaParameters.zDiffTop
                            yPosNext = cabParameterList(cabParameterActive).cabAreaList(idArea + 1).cabAreaParameters.yDiffFront
                            yPosOut = cabParameterList(cabParameterActive).cabAreaList(idArea + 1).cabAreaParameters.yDiffBack
                            zOverlapTopNext = cabParameterList(cabParameterActive).cabAreaList(idArea + 1).cabAreaParameters.yDiffTopFront

                            ' For the last area of a level 1 row the neighbour height is set equal
                            ' to its own, so a different zDiffTop on the next entry neither ends
                            ' the run nor triggers the height-based width changes.
                            If cabParameterList(cabParameterActive).cabAreaList(idArea).lastInRowprop And cabParameterList(cabParameterActive).cabAreaList(idArea).idLevelprop = 1 Then
                                zHeight = zHeightDiff
                            End If
                        End If
                    End If

                    ' Only one branch applies: msThroughTop ends the run at this area, reaching
                    ' the last index always ends it, and otherwise only a non-sub-area entry can
                    ' end it. When bDrawPart stays False the next pass keeps xPos and extends the
                    ' run.
                    If bollMS = True Then
                        bDrawPart = True
                    ElseIf idArea = idAreaEndAB Then
                        bDrawPart = True
                        ' For the last area with a positive offsetBack the depth is taken from
                        ' entry 0's depth instead of this area's, with the same front and back
                        ' offsets.
                        If cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.offsetBack > 0 Then
                            yDepth = cabParameterList(cabParameterActive).cabAreaList(0).depthprop - offsetOverlapFront + offsetOverlapBack
                        End If
                    Else
                        If cabParameterList(cabParameterActive).cabAreaList(idArea).idSubAreaprop < 10 Then
                            If cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.msThroughTop = True Then 'check if ms go to the right
                                xEndPos = cabParameterList(cabParameterActive).cabAreaList(idArea).posXprop + cabParameterList(cabParameterActive).cabAreaList(idArea).widthprop
                                bDrawPart = True
                            ElseIf (cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeID > 1) And (cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeID < 11) Then
                                xEndPos = cabParameterList(cabParameterActive).cabAreaList(idArea).posXprop + cabParameterList(cabParameterActive).cabAreaList(idArea).widthprop
                                bDrawPart = True
                            ElseIf (cabParameterList(cabParameterActive).cabAreaList(idArea + 1).cabAreaParameters.shapeID > 1) And (cabParameterList(cabParameterActive).cabAreaList(idArea + 1).cabAreaParameters.shapeID < 11) Then
                                xEndPos = cabParameterList(cabParameterActive).cabAreaList(idArea).posXprop + cabParameterList(cabParameterActive).cabAreaList(idArea).widthprop
                                bDrawPart = True
                            ElseIf zHeightDiff <> zHeight Or yPosDiff <> yPosNext Or yPosDiffBack <> yPosOut Or Math.Max(zOverlapTopNext, 0) <> Math.Max(cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.yDiffTopFront, 0) Then
                                xEndPos = cabParameterList(cabParameterActive).cabAreaList(idArea).posXprop + cabParameterList(cabParameterActive).cabAreaList(idArea).widthprop
                                areaIsNotDrawed = True
                                bDrawPart = True
                            End If
                        End If
                    End If

                    If bDrawPart = True Then
                        ' Only the leftmost run is widened to the left, detected by xPos still
                        ' equal to the first child's posXprop, and not when cabEndLeftprop is 5.
                        ' Example: partType(5) thickness 19 and cabOverlapTopLeft -5 with detail 3
                        ' move xPos from 0 to -14.
                        If ((cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 Or (cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopLeft < 0)) _
                                And xPos = cabParameterList(cabParameterActive).cabAreaList(idAreaStartAB).posXprop) And ((cabParameterList(cabParameterActive).cabEndLeftprop <> 5)) Then
                            xPos = xPos - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).cabOverlapTopLeft
                        End If
                        ' The If/ElseIf chain lets only one widening apply. The right end of the
                        ' last run grows by partType(6) thickness plus cabOverlapTopRight,
                        ' mirroring the left side.
                        If ((cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 Or (cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopRight < 0)) _
                                And idArea = idAreaEndAB) Then
                            xEndPos = xEndPos + cabParameterList(cabParameterActive).partType(6).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopRight
                        ElseIf cabParameterList(cabParameterActive).cabDetailMS = 2 And areaIsNotDrawed Then
                            xEndPos += cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        ElseIf zHeightDiff > zHeight And cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.msThroughTop = False Then
                            xEndPos += cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        End If

                        ' Rounding to three decimals keeps the width comparisons with entry 0's
                        ' width below from failing on tiny floating-point remainders.
                        xWidth = Round(xEndPos - xPos, 3)
                        ' A run as wide as entry 0 or wider is treated as one cabinet-wide top;
                        ' narrower runs are cut at the children in the Else branch.
                        If cabParameterList(cabParameterActive).cabAreaList(0).widthprop <= xWidth Then
                            offsetOverlapFront = -cabParameterList(cabParameterActive).cabOverlapTopFront
                            offsetOverlapBack = cabParameterList(cabParameterActive).cabOverlapTopBack
                            ' The cabinet-wide overlaps are added on top of the per-area offsets
                            ' already in yPos and yDepth. Example: yPos -2 and yDepth 562 with
                            ' cabOverlapTopFront 3 and cabOverlapTopBack 0 become -5 and 565.
                            yPos = yPos + offsetOverlapFront
                            yDepth = yDepth - offsetOverlapFront + offsetOverlapBack

                            ' If the run starts at or left of the first child, reaches the last
                            ' index and cabAreaIn has a positive offsetBack, the depth stays as it
                            ' is; otherwise, when the first and last children share the same
                            ' positive offsetBack, it is rebuilt as cabDepth - offsetOverlapFront
                            ' + offsetOverlapBack - backBottomDistance.
                            If cabParameterList(cabParameterActive).cabAreaList(idAreaStartAB).posXprop >= xPos And idArea = idAreaEndAB And cabAreaIn.cabAreaParameters.offsetBack > 0 Then 'backbottomdistance  change if bevel at back
                                yDepth = yDepth
                            ElseIf cabParameterList(cabParameterActive).cabAreaList(idAreaStartAB).posXprop >= xPos And idArea = idAreaEndAB And cabParameterList(cabParameterActive).cabAreaList(idAreaStartAB).cabAreaParameters.offsetBack > 0 And cabParameterList(cabParameterActive).cabAreaList(idAreaStartAB).cabAreaParameters.offsetBack = cabParameterList(cabParameterActive).cabAreaList(idAreaEndAB).cabAreaParameters.offsetBack Then
                                yDepth = yDepth + cabParameterList(cabParameterActive).cabAreaList(idAreaStartAB).cabAreaParameters.offsetBack - (cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack)
                                yDepth = cabDepth - offsetOverlapFront + offsetOverlapBack - backBottomDistance
                            End If

                            ' With no front overlap, a run matching entry 0's width within 0.01
                            ' and edge automatics on, the depth is rebuilt from entry 0. Example:
                            ' posYprop 0, depth 560 and edge thickness 2 give yPos 2 and yDepth
                            ' 558; a positive cabDistanceEdgeAutomatics replaces the edge
                            ' thickness.
                            If offsetOverlapFront = 0 And Math.Abs(cabParameterList(cabParameterActive).cabAreaList(0).widthprop - xWidth) < 0.01 And cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True Then
                                Dim edgeAdd As Double = If(cabParameterList(cabParameterActive).partType(5).partTypeEdgeFront IsNot Nothing, cabParameterList(cabParameterActive).partType(5).partTypeEdgeFront.edgeThickness, 0)
                                If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                                    edgeAdd = cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                                End If
                                yPos = cabParameterList(cabParameterActive).cabAreaList(0).posYprop + edgeAdd
                                yDepth = cabParameterList(cabParameterActive).cabAreaList(0).depthprop - edgeAdd
                            End If

                            ' A last front of typeID 90 on cabAreaIn moves the front edge back by
                            ' the partType(31) thickness, only when checkVersionOK(202118) passes
                            ' and the top-left detail is not 2.
                            If cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
                                'Keep for compatibility; if not rail is shown on the left hand side the profile rail is beeing showen at the top 
                                If cabAreaIn.cabAreaParameters.fronts.Last.typeID = 90 And checkVersionOK(202118) = True And cabParameterList(cabParameterActive).cabDetailTopLeftprop <> 2 Then
                                    yPos += cabParameterList(cabParameterActive).partType(31).partTypeThickness
                                    yDepth -= cabParameterList(cabParameterActive).partType(31).partTypeThickness
                                End If
                            Else
                                If cabAreaIn.idCAprop = 0 Then
                                    For Each ar In cabParameterList(cabParameterActive).cabAreaList
                                        ' For area 0 without fronts, only level 1 areas with more
                                        ' than one front are checked; Exit For makes sure the
                                        ' partType(31) shift is applied at most once even when
                                        ' several areas match.
                                        If ar.cabAreaParameters.fronts.Count > 1 And ar.idLevelprop = 1 AndAlso (ar.cabAreaParameters.fronts.Last.typeID = 90 And checkVersionOK(202118) = True And cabParameterList(cabParameterActive).cabDetailTopLeftprop <> 2) Then
                                            yPos += cabParameterList(cabParameterActive).partType(31).partTypeThickness
                                            yDepth -= cabParameterList(cabParameterActive).partType(31).partTypeThickness
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If

                            ' The full-width board top is drawn with parent and id 0. It needs
                            ' typeOfTop 1 on the closing area, entry 0 not set to typeOfTop 2, and
                            ' the area not open; otherwise the rail branch may apply or nothing is
                            ' drawn for this run.
                            If cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.typeOfTop = 1 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 2 And cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.openArea = False Then
                                drawPart(xPos, yPos, cabParameterList(cabParameterActive).cabAreaList(idArea).posZprop + cabParameterList(cabParameterActive).cabAreaList(idArea).heightprop, xWidth, yDepth + backBottomDistance, cabParameterList(cabParameterActive).partType(1).partTypeThickness, 0, cabConstants.nameBodenOben, "XY", 0, "f0", 0, 0, 0, 0, 0, 0)
                            ElseIf cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.typeOfTop = 2 Or (cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.typeOfTop <> 0) Then
                                ' When cabDetailBack is 0, backBottomDistance is added to yDepth
                                ' here and is also added again in the depth argument passed to
                                ' drawRailsMiddle.
                                If cabParameterList(cabParameterActive).cabDetailBack = 0 Then
                                    yDepth += backBottomDistance
                                End If
                                If cabAreaIn.idCAprop = 0 And offsetOverlapBack = 0 And yPos + yDepth = -backBottomDistance Then
                                    drawRailsMiddle(cabAreaIn, xPos, xWidth, yPos, yDepth + backBottomDistance, 0, zOverlapTop, idArea, 0, False)
                                Else
                                    drawRailsMiddle(cabAreaIn, xPos, xWidth, yPos, yDepth + backBottomDistance, 0, zOverlapTop, idArea, 0, False)
                                End If
                            End If

                        Else
                            ' For the last index the front offset is reset to the area's
                            ' offsetTopFront alone, so entry 0's offsetParts no longer applies to
                            ' it.
                            If idArea = idAreaEndAB Then
                                offsetOverlapFront = -cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.offsetTopFront
                            End If

                            ' Example: offsetOverlapFront -2, overlapHorizontalTopFront 1 and
                            ' cabOverlapTopFront 3 give -6, so yPos moves 6 forward; yDepth then
                            ' loses that -6 (grows by 6) and is shortened by the area's
                            ' offsetBack, while offsetOverlapBack is not added to the depth here.
                            offsetOverlapFront = offsetOverlapFront -
                                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.overlapHorizontalTopFront - cabParameterList(cabParameterActive).cabOverlapTopFront
                            offsetOverlapBack -= cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.overlapHorizontalTopBack

                            yPos += offsetOverlapFront
                            yDepth = yDepth - offsetOverlapFront - cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.offsetBack
                            ' A positive offsetBack replaces the depth with cabPosYprop - posYprop
                            ' - backBottomDistance, which is what the expression reduces to, so
                            ' the top reaches the cabinet's Y position less the back allowance.
                            If cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.offsetBack > 0 Then
                                'change if area bevel at back
                                yDepth = cabParameterList(cabParameterActive).cabParaDepthprop - (cabParameterList(cabParameterActive).cabParaDepthprop + cabParameterList(cabParameterActive).cabAreaList(idArea).posYprop - cabParameterList(cabParameterActive).cabPosYprop) - backBottomDistance
                            End If

                            ' Collects the run's own areas: the child areas (not sub-area entries)
                            ' whose left edge lies from xPos up to the run's right end, in list
                            ' order. The run is cut at these areas: the first piece runs from xPos
                            ' to the right edge of the first match, and each further match gets its
                            ' own piece at its own position and width.
                            Dim cabAreas1 = cabAreas.Where(Function(x)
                                                                                                       If x.idSubAreaprop < 10 And x.posXprop >= xPos And x.posXprop < xPos + xWidth Then
                                                                                                           Return True
                                                                                                       Else
                                                                                                           Return False
                                                                                                       End If
                                                                                                   End Function).ToList


                            If cabAreas1.Count > 0 Then
                                ' zOP and zbreite keep the run's original left edge and width,
                                ' because xPos and xWidth are overwritten for each piece and the
                                ' closing piece must still end at the run's right end.
                                Dim zOP As Double = xPos
                                Dim zbreite As Double = xWidth
                                xWidth = cabAreas1(0).posXprop + cabAreas1(0).widthprop - xPos
                                drawPart(xPos, yPos, cabParameterList(cabParameterActive).cabAreaList(idArea).posZprop + cabParameterList(cabParameterActive).cabAreaList(idArea).heightprop, xWidth, yDepth + backBottomDistance, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreas1(0).idParentCAprop, cabConstants.nameBodenOben, "XY", cabAreas1(0).idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                For cAct = 1 To cabAreas1.Count - 1
                                    xPos = cabAreas1(cAct).posXprop
                                    xWidth = cabAreas1(cAct).widthprop

                                    drawPart(xPos, yPos, cabParameterList(cabParameterActive).cabAreaList(idArea).posZprop + cabParameterList(cabParameterActive).cabAreaList(idArea).heightprop, xWidth, yDepth + backBottomDistance, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreas1(cAct).idParentCAprop, cabConstants.nameBodenOben, "XY", cabAreas1(cAct).idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                Next
                                ' With two or more matches, and the run reaching past one divider
                                ' thickness (partType(8)) right of the last match, a closing piece
                                ' covers the rest from there.
                                ' Example: last match at 600 and 300 wide, divider 19, run from 0
                                ' and 1200 wide gives a piece at 919 that is 281 wide. Its id is
                                ' the last match's idCAprop + 1.
                                If cabAreas1.Count > 1 And xPos + xWidth + cabParameterList(cabParameterActive).partType(8).partTypeThickness < zOP + zbreite Then
                                    xPos = xPos + xWidth + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                    xWidth = zOP + zbreite - xPos
                                    drawPart(xPos, yPos, cabParameterList(cabParameterActive).cabAreaList(idArea).posZprop + cabParameterList(cabParameterActive).cabAreaList(idArea).heightprop, xWidth, yDepth + backBottomDistance, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreas1(cabAreas1.Count - 1).idParentCAprop, cabConstants.nameBodenOben, "XY", cabAreas1(cabAreas1.Count - 1).idCAprop + 1, "f0", 0, 0, 0, 0, 0, 0)
                                End If
                            Else
                                ' Without children inside the run, the run is drawn as one part
                                ' carrying the closing area's idParentCAprop and idCAprop, under
                                ' the same typeOfTop conditions as the full-width case.
                                If cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.typeOfTop = 1 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 2 And cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.openArea = False Then
                                    drawPart(xPos, yPos, cabParameterList(cabParameterActive).cabAreaList(idArea).posZprop + cabParameterList(cabParameterActive).cabAreaList(idArea).heightprop, xWidth, yDepth + backBottomDistance, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabParameterList(cabParameterActive).cabAreaList(idArea).idParentCAprop, cabConstants.nameBodenOben, "XY", cabParameterList(cabParameterActive).cabAreaList(idArea).idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                    ' A negative cabOverlapTopRight with detail 3 adds a strip on
                                    ' the right, plane XZR2, only when checkVersionOK(202330)
                                    ' passes. Example: cabOverlapTopRight -5 gives a strip 5 wide
                                    ' starting at xPos + xWidth, placed at cabAreaIn's height
                                    ' rather than the closing area's.
                                    If cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopRight < 0 Then
                                        If checkVersionOK(202330) = True Then
                                            drawPart(xPos + xWidth, yPos + offsetOverlapFront + zOverlapTop, cabAreaIn.posZprop + cabAreaIn.heightprop, cabParameterList(cabParameterActive).cabOverlapTopRight * -1, yDepth + backBottomDistance - offsetOverlapFront + offsetOverlapBack - zOverlapTop, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop, cabConstants.nameBodenOben, "XZR2", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                    End If
                                    ' The left strip mirrors it in plane XZR1: with
                                    ' cabOverlapTopLeft -5 it starts 5 left of xPos and is 5 wide.
                                    If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopLeft < 0 Then
                                        If checkVersionOK(202330) = True Then
                                            drawPart(xPos + cabParameterList(cabParameterActive).cabOverlapTopLeft, yPos + offsetOverlapFront + zOverlapTop, cabAreaIn.posZprop + cabAreaIn.heightprop, cabParameterList(cabParameterActive).cabOverlapTopLeft * -1, yDepth + backBottomDistance - offsetOverlapFront + offsetOverlapBack - zOverlapTop, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop, cabConstants.nameBodenOben, "XZR1", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                    End If
                                ElseIf cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.typeOfTop = 2 Or (cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.typeOfTop <> 0) Then
                                    ' Rails here get the closing area itself, its index and
                                    ' idCAprop, and the depth without backBottomDistance, unlike
                                    ' the full-width rail call.
                                    drawRailsMiddle(cabParameterList(cabParameterActive).cabAreaList(idArea), xPos, xWidth, yPos, yDepth, offsetOverlapFront, zOverlapTop, idArea, cabParameterList(cabParameterActive).cabAreaList(idArea).idCAprop, False)
                                End If
                            End If
                        End If
                        ' Both flags are cleared so the next run starts fresh; areaIsNotDrawed
                        ' would otherwise keep widening later runs under cabDetailMS 2.
                        bDrawPart = False
                        areaIsNotDrawed = False

                        ' The next run starts at the next entry's left edge, or the entry after it
                        ' when the next one is a sub-area that is not the last index, matching the
                        ' look-ahead used for neighbour values.
                        If idArea < idAreaEndAB Then
                            xPos = cabParameterList(cabParameterActive).cabAreaList(idArea + 1).posXprop
                            If (cabParameterList(cabParameterActive).cabAreaList(idArea + 1).idSubAreaprop >= 10) And ((idArea + 1) < idAreaEndAB) Then
                                xPos = cabParameterList(cabParameterActive).cabAreaList(idArea + 2).posXprop
                            End If
                        End If

                        ' With cabDetailMS 2 every following run without msThroughTop on the
                        ' current area starts one partType(8) thickness further left, so the gap
                        ' at the boundary is covered by the run on its right.
                        If cabParameterList(cabParameterActive).cabDetailMS = 2 Then 'berucksichtige die MS Dicke
                            If cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.msThroughTop = False Then
                                xPos = xPos - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                            End If
                        ElseIf (zHeightDiff < zHeight And bollMS = False) Then
                            xPos = xPos - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        End If
                    End If 'draw the top plate
                Next 'Next Arbeitsplattenarea
            Else
                ' Sub-area entries get no top of their own here; in the run path they are covered
                ' by the run around them.
                If cabAreaIn.idSubAreaprop = 0 Then
                    ' zOverlapTop is not clamped here as in the run loop, so a negative
                    ' yDiffTopFront moves the front edge forward and lengthens the depth in the
                    ' drawPart calls below.
                    zOverlapTop = cabAreaIn.cabAreaParameters.yDiffTopFront

                    xPos = cabAreaIn.posXprop
                    xWidth = cabAreaIn.widthprop
                    yPos = cabAreaIn.posYprop
                    yDepth = cabAreaIn.depthprop

                    ' The left widening applies to the first area in the row, or to any area when
                    ' there are no vertical and some horizontal dividers. Example: partType(5)
                    ' thickness 19 and overlap 0 give xPos -19 and a width 19 larger.
                    If (cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 Or (cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopLeft < 0)) And (cabAreaIn.firstInRowprop = True Or (cabParameterList(cabParameterActive).cabParaNoVDprop = 0 And cabParameterList(cabParameterActive).cabParaNoHDprop > 0)) Then
                        xPos = xPos - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).cabOverlapTopLeft
                        xWidth = xWidth + cabParameterList(cabParameterActive).partType(5).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopLeft
                    End If
                    ' Only the last area in the row widens right, by partType(6) thickness plus
                    ' cabOverlapTopRight.
                    If (cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 Or (cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopRight < 0)) And cabAreaIn.lastInRowprop = True Then
                        xWidth = xWidth + cabParameterList(cabParameterActive).partType(6).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopRight
                    End If
                    ' The left overlap moves the left edge and the right overlap the right edge.
                    ' Example: overlapHorizontalLeft 3 and overlapHorizontalRight 2 on xPos 0 and
                    ' width 600 give xPos 3 and width 599, so the right edge moves from 600 to
                    ' 602.
                    xPos += cabAreaIn.cabAreaParameters.overlapHorizontalLeft
                    xWidth = xWidth - cabAreaIn.cabAreaParameters.overlapHorizontalLeft + cabAreaIn.cabAreaParameters.overlapHorizontalRight
                    ' Under the offsetBack and bottomBehindBack test, or whenever cabDetailBack is
                    ' 0, the depth is rebuilt as cabPosYprop - posYprop - backBottomDistance; for
                    ' area 0 it is further shortened by its own offsetParts.
                    If (cabAreaIn.cabAreaParameters.offsetBack > 0 And i = 0 And cabParameterList(cabParameterActive).bottomBehindBack = False) Or cabParameterList(cabParameterActive).cabDetailBack = 0 Then
                        'change if a area bevel at back
                        yDepth = cabParameterList(cabParameterActive).cabParaDepthprop - (cabParameterList(cabParameterActive).cabParaDepthprop + cabAreaIn.posYprop - cabParameterList(cabParameterActive).cabPosYprop) - backBottomDistance
                        If cabAreaIn.idCAprop = 0 Then
                            yDepth -= cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.offsetParts
                        End If
                    End If
                    ' Non-zero horizontal top overlaps take precedence over the trim rule. A front
                    ' overlap moves yPos forward from posYprop, and both overlaps lengthen the
                    ' depth. Example: front 2 and back 3 on posYprop 0 and depth 560 give yPos -2
                    ' and depth 565.
                    If cabAreaIn.cabAreaParameters.overlapHorizontalTopBack <> 0 Or cabAreaIn.cabAreaParameters.overlapHorizontalTopFront <> 0 Then
                        If cabAreaIn.cabAreaParameters.overlapHorizontalTopFront <> 0 Then
                            yPos = cabAreaIn.posYprop - cabAreaIn.cabAreaParameters.overlapHorizontalTopFront
                        End If
                        yDepth = yDepth + cabAreaIn.cabAreaParameters.overlapHorizontalTopBack + cabAreaIn.cabAreaParameters.overlapHorizontalTopFront
                    ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 1 And cabParameterList(cabParameterActive).cabTrimTopOverlapBottom > 0 Then
                        yPos = yPos + cabParameterList(cabParameterActive).partType(10).partTypeThickness + cabParameterList(cabParameterActive).cabTrimTopOffsetFront
                        yDepth = yDepth - cabParameterList(cabParameterActive).partType(10).partTypeThickness - cabParameterList(cabParameterActive).cabTrimTopOffsetFront
                    End If

                    Dim iArea As Integer
                    If cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
                        'Keep for compatibility; if not rail is shown on the left hand side the profile rail is beeing showen at the top 
                        If cabAreaIn.cabAreaParameters.fronts.Last.typeID = 90 And checkVersionOK(202118) = True And cabParameterList(cabParameterActive).cabDetailTopLeftprop <> 2 Then
                            yPos += cabParameterList(cabParameterActive).partType(31).partTypeThickness
                            yDepth -= cabParameterList(cabParameterActive).partType(31).partTypeThickness
                        End If
                    Else
                        ' Area 0 without fronts takes the partType(31) shift from the first later
                        ' area whose last front has typeID 90; unlike the run path, this scan has
                        ' no version or top-left-detail condition and does not check levels.
                        If cabAreaIn.idCAprop = 0 Then
                            For iArea = cabAreaIn.idCAprop + 1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                                If cabParameterList(cabParameterActive).cabAreaList(iArea).cabAreaParameters.fronts.Count() <> 0 Then
                                    If cabParameterList(cabParameterActive).cabAreaList(iArea).cabAreaParameters.fronts.Last.typeID = 90 Then
                                        yPos += cabParameterList(cabParameterActive).partType(31).partTypeThickness
                                        yDepth -= cabParameterList(cabParameterActive).partType(31).partTypeThickness
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If

                    ' A positive cabDistanceEdgeAutomatics wins over the front edge thickness of
                    ' partType(5); either way the front edge moves back and the depth shrinks
                    ' equally.
                    If cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                        yPos += cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                        yDepth -= cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                    ElseIf cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And cabParameterList(cabParameterActive).partType(5).partTypeEdgeFront IsNot Nothing Then
                        yPos += cabParameterList(cabParameterActive).partType(5).partTypeEdgeFront.edgeThickness
                        yDepth -= cabParameterList(cabParameterActive).partType(5).partTypeEdgeFront.edgeThickness
                    End If

                    ' Since this path runs only when idSubAreaprop is 0, the filter collects every
                    ' entry with idSubAreaprop 0, in list order, and only the first of them is
                    ' then checked.
                    Dim AreasOnthisLevel = cabParameterList(cabParameterActive).cabAreaList.Where(Function(x)
                                                                                                      If x.idSubAreaprop = idSubAreaOfArea Then
                                                                                                          Return True
                                                                                                      Else
                                                                                                          Return False
                                                                                                      End If
                                                                                                  End Function).ToList
                    Dim isLevelTwoBottom As Boolean = False

                    ' Only the first match decides. If it sits on level 2 or deeper, nothing is
                    ' drawn for this area.
                    If AreasOnthisLevel.Count > 0 AndAlso AreasOnthisLevel(0).idLevelprop >= 2 Then
                        isLevelTwoBottom = True
                    End If
                    If Not isLevelTwoBottom Then
                        'Abfangen von Topares überhaupt darstellen z.B. beim Modellieren in der Area
                        If (cabAreaIn.cabAreaParameters.typeOfTop = 1 Or (cabAreaIn.cabAreaParameters.typeOfTop = 7 And cabAreaIn.cabAreaParameters.areaIsLShape = False)) And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 2 Then
                            Dim bottomPartName As String = cabConstants.nameBodenOben
                            ' An area that is not last in its row and is divided with
                            ' directionDividersprop 2 only gets the nameZwischenBoden name here;
                            ' no part is drawn for it in this branch.
                            If cabAreaIn.lastInRowprop = False And cabAreaIn.directionDividersprop = 2 Then
                                bottomPartName = cabConstants.nameZwischenBoden
                            Else
                                ' yDiffFront is subtracted from offsetOverlapBack whatever its
                                ' sign. Example: yDiffFront 5 turns an offsetOverlapBack of 0 into
                                ' -5, pulling the back edge forward by 5; -5 would push it back by
                                ' 5.
                                If cabAreaIn.cabAreaParameters.yDiffFront <> 0 Then
                                    If cabAreaIn.cabAreaParameters.yDiffFront > 0 Then
                                        offsetOverlapBack -= cabAreaIn.cabAreaParameters.yDiffFront
                                    Else
                                        offsetOverlapBack -= cabAreaIn.cabAreaParameters.yDiffFront
                                    End If
                                End If

                                ' With top-right detail 2 and cabEndRightprop 5, the width grows
                                ' by cabCornerDistanceBack, after the right widening above.
                                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                                    xWidth += cabParameterList(cabParameterActive).cabCornerDistanceBack
                                End If

                                ' The back edge lands at yPos + yDepth + backBottomDistance +
                                ' offsetOverlapBack, while the front moves by offsetOverlapFront +
                                ' zOverlapTop. Example: yPos 0, yDepth 560, cabOverlapTopFront 2
                                ' and all else 0 give Y -2 and depth 562.
                                drawPart(xPos, yPos + offsetOverlapFront + zOverlapTop, cabAreaIn.posZprop + cabAreaIn.heightprop, xWidth, yDepth + backBottomDistance - offsetOverlapFront + offsetOverlapBack - zOverlapTop, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop,
                                         bottomPartName, "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                ' The side strips mirror the run path's strips, at cabAreaIn's
                                ' height, with the same depth as the main top and the part name
                                ' chosen above.
                                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopRight < 0 Then
                                    If checkVersionOK(202330) = True Then
                                        drawPart(xPos + xWidth, yPos + offsetOverlapFront + zOverlapTop, cabAreaIn.posZprop + cabAreaIn.heightprop, cabParameterList(cabParameterActive).cabOverlapTopRight * -1, yDepth + backBottomDistance - offsetOverlapFront + offsetOverlapBack - zOverlapTop, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop, bottomPartName, "XZR2", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                End If
                                If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopLeft < 0 Then
                                    If checkVersionOK(202330) = True Then
                                        drawPart(xPos + cabParameterList(cabParameterActive).cabOverlapTopLeft, yPos + offsetOverlapFront + zOverlapTop, cabAreaIn.posZprop + cabAreaIn.heightprop, cabParameterList(cabParameterActive).cabOverlapTopLeft * -1, yDepth + backBottomDistance - offsetOverlapFront + offsetOverlapBack - zOverlapTop, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop, bottomPartName, "XZR1", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                End If
                            End If
                        ElseIf cabAreaIn.cabAreaParameters.typeOfTop = 2 Or (cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.typeOfTop <> 0) Then
                            ' Rails get the back allowance and cabOverlapTopBack added to the
                            ' depth before the call.
                            yDepth += backBottomDistance
                            yDepth += cabParameterList(cabParameterActive).cabOverlapTopBack
                            ' With offsetOverlapFront still at its start value of
                            ' -cabOverlapTopFront, the two terms cancel and yPos is unchanged; the
                            ' overlap reaches drawRailsMiddle only through its offsetOverlapFront
                            ' argument.
                            yPos = yPos - cabParameterList(cabParameterActive).cabOverlapTopFront - offsetOverlapFront
                            ' An angled end (end type 1) with a positive depth distance shortens
                            ' the rails from the front on the first or last area in the row; the
                            ' left end is checked first, so an area both first and last gets only
                            ' the left adjustment.
                            If cabAreaIn.firstInRowprop = True And cabParameterList(cabParameterActive).cabEndLeftprop = 1 And cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop > 0 Then
                                yPos += cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop
                                yDepth -= cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop
                            ElseIf cabAreaIn.lastInRowprop = True And cabParameterList(cabParameterActive).cabEndRightprop = 1 And cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 Then
                                yPos += cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop
                                yDepth -= cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop
                            End If

                            drawRailsMiddle(cabAreaIn, xPos, xWidth, yPos, yDepth, offsetOverlapFront, zOverlapTop, 0, cabAreaIn.idCAprop, False)
                        ElseIf cabAreaIn.cabAreaParameters.typeOfTop = 6 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 0 Then
                            Dim bottomPartName As String = cabConstants.nameBodenOben
                            If cabAreaIn.lastInRowprop = False And cabAreaIn.directionDividersprop = 2 Then
                                bottomPartName = cabConstants.nameZwischenBoden
                            Else

                                drawPart(xPos, yPos + offsetOverlapFront + zOverlapTop, cabAreaIn.posZprop + cabAreaIn.heightprop, xWidth, yDepth + backBottomDistance - offsetOverlapFront + offsetOverlapBack - zOverlapTop, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop,
                                     bottomPartName, "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                                ' The geometry comes from the second-newest entry in cabPartList,
                                ' counted after the drawPart call just above; the connection links
                                ' that entry with the newest one.
                                Dim startTX = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 2).posXprop
                                Dim startTY = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 2).posYprop
                                Dim startTZ = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 2).posZprop

                                Dim lengthTX = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 2).lengthXprop
                                Dim lengthTY = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 2).lengthYprop
                                Dim lengthTZ = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 2).lengthZprop
                                ' A connection is added only when that entry is named
                                ' nameBodenOben, and only for cabAngleZprop 0, 90 or 270; any
                                ' other angle adds none.
                                If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 2).partName = cabConstants.nameBodenOben Then
                                    'only four connections are needed
                                    '-length x and -y is top right
                                    '+y 0 or 270 degree or + x 90 degree cabdetailbottom = true
                                    '+x and +y 180 degree or +x and 0 90 degree cabdetailbottom = true
                                    '-x -y 180 or 270 degree cabdetailbottom = false

                                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                        ' At angle 0 the connection runs along X over the full
                                        ' length at the entry's far Y edge (startTY + lengthTY),
                                        ' spanning its Z thickness in plane XZ.
                                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(startTX, startTY + lengthTY, startTZ, startTX + lengthTX, startTY + lengthTY, startTZ + lengthTZ, cabParameterList(cabParameterActive).cabPartList.Count() - 1,
                                                                                                             lengthTZ, 0, cabParameterList(cabParameterActive).cabPartList.Count() - 2, lengthTZ, 0, 0, 0, False, "XZ", lengthTX, lengthTZ, 0, 0))
                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                        ' At 270 it runs along Y at the entry's start X edge, in
                                        ' plane YZ.
                                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(startTX, startTY, startTZ, startTX, startTY + lengthTY, startTZ + lengthTZ, cabParameterList(cabParameterActive).cabPartList.Count() - 1,
                                                                                                             lengthTZ, 0, cabParameterList(cabParameterActive).cabPartList.Count() - 2, lengthTZ, 0, 0, 0, False, "YZ", lengthTY, lengthTZ, 0, 0))
                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                        ' At 90 it runs along Y at the far X edge (startTX +
                                        ' lengthTX), in plane YZ.
                                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(startTX + lengthTX, startTY, startTZ, startTX + lengthTX, startTY + lengthTY, startTZ + lengthTZ, cabParameterList(cabParameterActive).cabPartList.Count() - 1,
                                                                                                             lengthTZ, 0, cabParameterList(cabParameterActive).cabPartList.Count() - 2, lengthTZ, 0, 0, 0, False, "YZ", lengthTY, lengthTZ, 0, 0))
                                    End If
                                End If

                                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopRight < 0 Then
                                    If checkVersionOK(202330) = True Then
                                        drawPart(xPos + xWidth, yPos + offsetOverlapFront + zOverlapTop, cabAreaIn.posZprop + cabAreaIn.heightprop, cabParameterList(cabParameterActive).cabOverlapTopRight * -1, yDepth + backBottomDistance - offsetOverlapFront + offsetOverlapBack - zOverlapTop, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop, bottomPartName, "XZR2", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                End If
                                If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And cabParameterList(cabParameterActive).cabOverlapTopLeft < 0 Then
                                    If checkVersionOK(202330) = True Then
                                        drawPart(xPos + cabParameterList(cabParameterActive).cabOverlapTopLeft, yPos + offsetOverlapFront + zOverlapTop, cabAreaIn.posZprop + cabAreaIn.heightprop, cabParameterList(cabParameterActive).cabOverlapTopLeft * -1, yDepth + backBottomDistance - offsetOverlapFront + offsetOverlapBack - zOverlapTop, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop, bottomPartName, "XZR1", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                End If
                            End If
                        ElseIf checkVersionOK(202511) = True And cabAreaIn.cabAreaParameters.typeOfTop = 7 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 0 Then
                            Dim bottomPartName As String = cabConstants.nameBodenOben
                            If cabAreaIn.lastInRowprop = False And cabAreaIn.directionDividersprop = 2 Then
                                bottomPartName = cabConstants.nameZwischenBoden
                            Else

                                drawPart(xPos, yPos + offsetOverlapFront + zOverlapTop, cabAreaIn.posZprop + cabAreaIn.heightprop, xWidth, yDepth + backBottomDistance - offsetOverlapFront + offsetOverlapBack - zOverlapTop, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop,
                                     bottomPartName, "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                                ' Points 1 to 4 of the newest part's bottom polygon are read:
                                ' points 1 and 2 give one edge, points 4 and 3 the opposite edge.
                                Dim startT As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).posXprop
                                Dim startTX As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partPolygonBottom(1).x
                                Dim lengthTX As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partPolygonBottom(2).x
                                Dim lengthFX As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partPolygonBottom(3).x
                                Dim startFX As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partPolygonBottom(4).x
                                Dim startTY As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partPolygonBottom(1).y
                                Dim lengthTY As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partPolygonBottom(2).y
                                Dim lengthFY As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partPolygonBottom(3).y
                                Dim startFY As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partPolygonBottom(4).y
                                Dim startY As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).posYprop
                                Dim startZ As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).posZprop

                                ' Both edge lengths are plain 2D distances. Example: point 1 at
                                ' (0,0) and point 2 at (400,300) give distTB 500.
                                Dim distTB As Double = Sqrt((lengthTX - startTX) * (lengthTX - startTX) + (lengthTY - startTY) * (lengthTY - startTY))
                                Dim distFB As Double = Sqrt((startFX - lengthFX) * (startFX - lengthFX) + (startFY - lengthFY) * (startFY - lengthFY))

                                Dim lengthTBy As Double = distTB
                                Dim lengthTxy As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).lengthYprop
                                Dim lengthTBz As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).lengthZprop

                                ' The angle of edge 1 to 2 in radians; in the example above,
                                ' Atan(300/400) is about 0.6435. A vertical edge divides by zero
                                ' in Double, giving an infinity, and Atan then returns plus or
                                ' minus pi/2.
                                Dim angleTB As Double = Math.Atan((lengthTY - startTY) / (lengthTX - startTX))
                                Dim angleFB As Double = cabMath.calcRadToDeg(angleTB)

                                ' When the edge from point 4 to 3 is longer, it is used instead:
                                ' its angle is turned by pi, its length replaces lengthTBy, and
                                ' its X start replaces startTX.
                                If distFB > distTB Then
                                    angleTB = Math.Atan((startFY - lengthFY) / (startFX - lengthFX)) + Math.PI
                                    lengthTBy = distFB
                                    angleFB = cabMath.calcRadToDeg(angleTB)
                                    startTX = startFX
                                End If

                                ' The angled connection is added only when the INI entry
                                ' AngularConnectionHorizontal in section CNC is not empty and the
                                ' second-newest part is named nameBodenOben.
                                If INI.Lesen("CNC", "AngularConnectionHorizontal", iniTelteDex) <> "" And cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 2).partName = cabConstants.nameBodenOben Then
                                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(startTX, startY, startZ, startTX + lengthTBy, startY, startZ + lengthTBz, cabParameterList(cabParameterActive).cabPartList.Count() - 2,
                                                                                                                                         lengthTBz, 0, cabParameterList(cabParameterActive).cabPartList.Count() - 1, lengthTBz, 0, 0, 0, False, "XZ", lengthTBy, lengthTBz, 0, 0))

                                    ' The rotation is set on the last entry of cabConnectionAreas,
                                    ' so this must directly follow the add above; the stored value
                                    ' is the negated angle in radians, not degrees.
                                    cabParameterList(cabParameterActive).cabConnectionAreas(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1).connectionAreaRotateZ = -angleTB

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Module
