Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Partial Module cabDrawingLeft

    ''' <summary>
    ''' Draws one to three stacked layers of the vertical divider on the left side of an area, one
    ''' per cabDetailMS, and links the new parts to the neighbouring areas. The list must hold an
    ''' entry at idCAprop + 1, which is read without a bounds check.
    ''' </summary>
    Sub drawcabVerticalDividerLeft(cabAreaIn As cabArea) 'verticale div. section

        Dim rightOverlapXW As Double = 0 'additional overlap as a vertical right area
        Dim bottomOverlapXW As Double = 0 'additional overlap as a bottom left area
        Dim topOverlapXW As Double = 0 'additional overlap as a top left area
        ' Subtracted from X and added to the length, this extends the part toward the back.
        Dim backOverlapXW As Double = 0
        ' The number of layers drawn, 1 to 3, taken from cabDetailMS.
        Dim cabDivOffsetXW As Integer

        Dim cabAreaDivs As Integer = 1

        Dim topOverlapXWdivided As Double = 0

        Dim rightOverlapXWdivided As Double = 0

        ' This default name is kept only for a single layer. Two or three layers switch to
        ' nameSeite.
        Dim nameMiddle = nameMittelSeite ' name the part ... att middle page removing disabled because it make a lot of confusion.

        Dim MiddleSideCAID As Integer
        With cabAreaIn

            MiddleSideCAID = .idCAprop
        End With

        Dim backDetail As Double = 0
        Select Case cabParameterList(cabParameterActive).cabDetailMS
            Case 1
                backDetail = cabParameterList(cabParameterActive).partType(8).partTypeThickness '1 single verticals (thin)
                cabDivOffsetXW = 1
            Case 2
                backDetail = cabParameterList(cabParameterActive).partType(29).partTypeThickness '2 double verticals (mid and sides)
                cabDivOffsetXW = 2
                nameMiddle = nameSeite
            Case 3
                backDetail = cabParameterList(cabParameterActive).partType(7).partTypeThickness '3 triple verticals (back, mid and front)
                cabDivOffsetXW = 3
                nameMiddle = nameSeite
        End Select


        With cabAreaIn

            ' The back overlap applies only when the back is divided at this level, or when this
            ' area is lastAreaIDLeft - 1.
            If cabParameterList(cabParameterActive).cabDivideBackLevel >= .idLevelprop Or .idCAprop = cabParameterList(cabParameterActive).lastAreaIDLeft - 1 Then 'nur wenn Rückwand geteilt

                ' Example: back thickness 8 plus back distance 2 gives 10. Back type 3 then leaves
                ' 2, and back type 5 leaves 0.
                backOverlapXW = backOverlapXW + cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack

                If cabParameterList(cabParameterActive).cabDetailBack = 3 Then
                    backOverlapXW = backOverlapXW - cabParameterList(cabParameterActive).partType(9).partTypeThickness 'wenn Breite 2-teilig, dann immer Einschiebeschiene
                End If

                If cabParameterList(cabParameterActive).cabDetailBack = 5 Then backOverlapXW = 0

            End If

            If cabParameterList(cabParameterActive).cabDivideBottom Or .cabAreaParameters.msThroughBottom Then
                ' Example: bottom 19 plus plinth 100 gives 119. On level 2 and higher it is always
                ' reset to 0.
                bottomOverlapXW = cabParameterList(cabParameterActive).partType(2).partTypeThickness
                If cabParameterList(cabParameterActive).cabDividePlinth Or .cabAreaParameters.msThroughPlinth Then
                    If cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                        bottomOverlapXW = bottomOverlapXW + cabParameterList(cabParameterActive).cabPlinthHeight
                    End If
                End If
                If .idLevelprop > 1 Then bottomOverlapXW = 0 'if level 2 then no bottom overlap

            End If

            If cabParameterList(cabParameterActive).cabDivideTop Or .cabAreaParameters.msThroughTop Then
                topOverlapXW = cabParameterList(cabParameterActive).partType(1).partTypeThickness
                If .idLevelprop > 1 Then topOverlapXW = 0 'if level 2 then no Top overlap
                topOverlapXWdivided = topOverlapXW
            End If

            'if cabtype = mid/center = schr: overlap top for offset if zdifftop of the right part looks above the first x offset part prepare pre2
            If Not cabParameterList(cabParameterActive).cabAreaList(.idCAprop).lastInRowprop Then
                If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop > .cabAreaParameters.zDiffTop Then
                    ' The part rises by the step to the right neighbour's top. Example: tops at 0
                    ' and 40 add 40.
                    topOverlapXW = topOverlapXW + cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop - .cabAreaParameters.zDiffTop
                    topOverlapXWdivided = topOverlapXW
                End If

            End If

            'if cabtype = mid/center = schr: overlap bottom for offset if zdiffbottom of the right part looks into the first x offset part
            'prepare pre2 
            If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom < .cabAreaParameters.zDiffBottom Then
                ' The part goes down by the amount the right neighbour's bottom lies lower.
                bottomOverlapXW = bottomOverlapXW + .cabAreaParameters.zDiffBottom - cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom
            End If


            'if cabtype = mid/center = schr: overlap right for offset if yDiffFront of the right part is bigger
            If .cabAreaParameters.yDiffFront < cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffFront Then
                ' The right overlap is the amount by which the neighbour's front offset exceeds
                ' this area's, and the divided value keeps it for later layers.
                rightOverlapXWdivided = rightOverlapXWdivided + cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffFront - .cabAreaParameters.yDiffFront
                rightOverlapXW = rightOverlapXWdivided
            End If

            'if cabtype = mid/center = schr: overlap bottom for offset if next cabArea yDiffFront <> .yDiffFront or .yDiffBack <> nextyDiffBack (den Sockel)
            If (.cabAreaParameters.yDiffFront <> cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffFront Or
                .cabAreaParameters.yDiffBack <> cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffBack) And Not cabParameterList(cabParameterActive).cabDivideTop And Not .cabAreaParameters.msThroughTop Then

                If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop = .cabAreaParameters.zDiffTop Then
                    topOverlapXW = topOverlapXW + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                End If

                ' Keeps the divided value in step with the changed top overlap.
                topOverlapXWdivided = topOverlapXW


                ' The bottom overlap is computed again from scratch here. This drops the plinth
                ' height and the level-2 reset set earlier.
                If cabParameterList(cabParameterActive).cabDivideBottom Or .cabAreaParameters.msThroughBottom Or
                    cabParameterList(cabParameterActive).cabDivideTop Or
                    cabParameterList(cabParameterActive).cabDivideTop Or
                    cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom = cabParameterList(cabParameterActive).cabAreaList(.idCAprop).cabAreaParameters.zDiffBottom Then

                    bottomOverlapXW = cabParameterList(cabParameterActive).partType(2).partTypeThickness
                Else
                    bottomOverlapXW = 0
                End If

                'if cabtype = mid/center = schr: overlap bottom for offset if zdiffbottom of the right part looks into the first x offset part version 2
                If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom < .cabAreaParameters.zDiffBottom Then
                    bottomOverlapXW = bottomOverlapXW + .cabAreaParameters.zDiffBottom - cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom
                End If

            End If


        End With


        '
        ' classic no overlap design
        '
        Dim partThick As Double = 0
        ' The extra length toward the back, along X, not Z.
        Dim lenghtZ As Double
        Dim cabDivOffsetY As Double


        ' One pass per layer. If cabDetailMS is not 1, 2 or 3, cabDivOffsetXW stays 0 and nothing
        ' is drawn or linked.
        For t = 1 To cabDivOffsetXW
            ' With two or three layers, the first layer never gets a right overlap.
            If cabParameterList(cabParameterActive).cabDetailMS >= 2 And t = 1 Then
                rightOverlapXW = 0
            Else

                'in 3 detail case prepare special rightOverlap for offset rising more than upper area
                If cabParameterList(cabParameterActive).cabDetailMS = 3 And t = 2 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.yDiffFront < cabAreaIn.cabAreaParameters.yDiffFront Then
                    ' In the triple case, the middle layer gets no right overlap when the
                    ' neighbour's front sits further back.
                    rightOverlapXW = 0
                    'for 2 detail and third level (last detail) offset middle overlap for upper area offset
                ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And t = 2 And rightOverlapXWdivided <> 0 Then
                    rightOverlapXW = rightOverlapXWdivided
                ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And t = cabParameterList(cabParameterActive).cabDetailMS And rightOverlapXWdivided = 0 Then
                    ' When no step was found earlier, the last layer gets the raw front
                    ' difference, which may be negative or 0.
                    rightOverlapXW = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.yDiffFront - cabAreaIn.cabAreaParameters.yDiffFront
                End If
            End If

            If cabParameterList(cabParameterActive).cabDetailMS >= 2 And t = 1 Then
                ' topOverlapXWdivided only sets the height of the marker cube. Drawn parts always
                ' use topOverlapXW for their height.
                topOverlapXWdivided = 0
                If cabParameterList(cabParameterActive).cabDivideTop Or cabAreaIn.cabAreaParameters.msThroughTop Then
                    topOverlapXWdivided = topOverlapXWdivided + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                End If

                'in 3 detail x offset case prepare topOverlap height
            ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 And t = 2 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop < cabAreaIn.cabAreaParameters.zDiffTop Then
                topOverlapXWdivided = cabParameterList(cabParameterActive).partType(1).partTypeThickness


            ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 And t = 3 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop < cabAreaIn.cabAreaParameters.zDiffTop Then
                ' The last of three layers reaches the neighbour's top step plus one top
                ' thickness.
                topOverlapXWdivided = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop - cabAreaIn.cabAreaParameters.zDiffTop + cabParameterList(cabParameterActive).partType(1).partTypeThickness

            ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And t = 2 And topOverlapXW <> 0 And topOverlapXW <> cabParameterList(cabParameterActive).partType(1).partTypeThickness Then
                topOverlapXWdivided = topOverlapXW

            ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And t = cabParameterList(cabParameterActive).cabDetailMS And (topOverlapXW = 0 Or topOverlapXW = cabParameterList(cabParameterActive).partType(1).partTypeThickness) Then
                ' The last layer follows the neighbour's top step, and adds the top thickness when
                ' the top is divided.
                topOverlapXWdivided = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop - cabAreaIn.cabAreaParameters.zDiffTop

                If cabParameterList(cabParameterActive).cabDivideTop Or cabAreaIn.cabAreaParameters.msThroughTop Then topOverlapXWdivided = topOverlapXWdivided + cabParameterList(cabParameterActive).partType(1).partTypeThickness

            End If

            If cabDivOffsetXW = 3 And t = 2 Then
                backDetail = cabParameterList(cabParameterActive).partType(15).partTypeThickness
            End If


            'Schleifenauslass x offset
            'until third run in case of x offset 3 left
            If Not (cabDivOffsetXW > 1 And t = 1) Then
                If cabDivOffsetXW > 1 And t = cabDivOffsetXW Then
                    Dim nextAreaID As Integer = cabAreaIn.idCAprop + 1
                End If
            End If


            If cabAreaIn.cabAreaParameters.offsetBack < 0 Then
                cabDivOffsetY = cabAreaIn.cabAreaParameters.offsetVerticalFront - cabAreaIn.cabAreaParameters.overlapVerticalFront 'front overlap only in offset case
                ' A negative offsetBack lengthens the part toward the back. Example: 0 - (-30) + 0
                ' - 2 gives 28.
                lenghtZ = cabAreaIn.cabAreaParameters.offsetVerticalBack - cabAreaIn.cabAreaParameters.offsetBack + cabAreaIn.cabAreaParameters.overlapVerticalBack - cabParameterList(cabParameterActive).cabDistanceBack
            ElseIf cabAreaIn.cabAreaParameters.offsetBack > 0 Then
                cabDivOffsetY = cabAreaIn.cabAreaParameters.offsetVerticalFront - cabAreaIn.cabAreaParameters.overlapVerticalFront 'front overlap only in offset case
                lenghtZ = cabAreaIn.cabAreaParameters.offsetVerticalBack + cabAreaIn.cabAreaParameters.overlapVerticalBack + cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).depthprop - backOverlapXW
            Else
                cabDivOffsetY = cabAreaIn.cabAreaParameters.offsetVerticalFront - cabAreaIn.cabAreaParameters.overlapVerticalFront 'front overlap only in offset case
                ' lenghtZ is subtracted from X and added to the length, so it extends the part
                ' backward. cabDivOffsetY only shortens its front end.
                lenghtZ = cabAreaIn.cabAreaParameters.offsetVerticalBack + cabAreaIn.cabAreaParameters.overlapVerticalBack
            End If

            'use the surface thickness of the sidesurface for inner parts right
            If t = 1 And cabDivOffsetXW > 1 Then
                ' The first of several layers is named and sized as the right inner side surface.
                nameMiddle = nameSeiteInnenRechts
                backDetail = cabParameterList(cabParameterActive).partType(30).partTypeThickness
            End If

            'left cab surface thickness for left inner surface
            If t = cabDivOffsetXW And cabDivOffsetXW > 1 Then
                ' The last of several layers is named and sized as the left inner side surface.
                ' With one layer, partType(8) and nameMiddle stay as set above.
                nameMiddle = nameSeiteInnenLinks
                backDetail = cabParameterList(cabParameterActive).partType(29).partTypeThickness
            End If

            'Front Lift in F8
            If cabAreaIn.idLevelprop = 1 And cabDivOffsetY = 0 _
                And cabParameterList(cabParameterActive).cabDetailEdgeAutomatics _
                And cabParameterList(cabParameterActive).cabDivideTop = cabParameterList(cabParameterActive).cabDivideBottom _
                And cabParameterList(cabParameterActive).cabDivideTop Then

                ' A negative Y offset lengthens the part at the front by the edge thickness. A
                ' positive cabDistanceEdgeAutomatics replaces that amount.
                cabDivOffsetY = -cabParameterList(cabParameterActive).partType(5).partTypeEdgeFront.edgeThickness
                If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then cabDivOffsetY = -cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
            End If

            'execute the divider
            Dim cabDrawAreaOverlayDone As Boolean = False
            ' The split around sibling areas runs only for the last of several layers. The branch
            ' at 287 does the same for the first layer on level 1.
            If cabParameterList(cabParameterActive).cabAreaList.Count > 1 And cabDivOffsetXW > 1 And t = cabDivOffsetXW Then
                'begin middleparts

                Dim offsetParts As List(Of cabArea) = cabParameterList(cabParameterActive).cabAreaList.Where(Function(CA) CA.idParentCAprop = cabAreaIn.idParentCAprop).ToList.OrderBy(Function(b) b.posZprop).ToList 'check what areas are generated in offset
                If offsetParts.Count > 0 Then

                    'vertical divider offset right part generate from bottomlevel
                    Dim nextZ As Double = cabAreaIn.posZprop - bottomOverlapXW
                    ' The top end of the full divider, including both overlaps, is where the last
                    ' filler part ends.
                    Dim highestZ As Double = nextZ + cabAreaIn.heightprop + bottomOverlapXW + topOverlapXW
                    Dim gapZht As Double = cabAreaIn.heightprop
                    Dim prevCAid As Integer = -1
                    Dim prevPID As Double = -1

                    For Each item In offsetParts
                        ' The free height between the end of the last span and the bottom of this
                        ' sibling.
                        gapZht = item.posZprop - nextZ
                        ' Only gaps over 50 units get a filler part. Smaller gaps, and areas that
                        ' touch or overlap, get no part.
                        If item.posZprop - nextZ > 50 Then 'an area is not touch the other = gap
                            drawPart(cabAreaIn.posXprop - backOverlapXW - lenghtZ, cabAreaIn.posYprop + cabAreaIn.depthprop + partThick, nextZ, (cabAreaIn.widthprop + backOverlapXW + rightOverlapXW + lenghtZ) - cabDivOffsetY, backDetail, gapZht, cabAreaIn.idCAprop, nameMiddle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                            ' Keeps the index of the first filler part, so the later linking loop
                            ' starts there.
                            If prevCAid = -1 Then prevCAid = cabParameterList(cabParameterActive).cabPartList.Count - 1
                        End If
                        ' The next gap starts at the top of this sibling.
                        nextZ = item.posZprop + item.heightprop
                    Next

                    'gap  at least gap 0 for drawing
                    gapZht = highestZ - nextZ
                    ' The part above the last sibling is drawn only if it is taller than the top's
                    ' total thickness plus 1.
                    If gapZht > (cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes + 1) Then
                        drawPart(cabAreaIn.posXprop - backOverlapXW - lenghtZ, cabAreaIn.posYprop + cabAreaIn.depthprop + partThick, nextZ, (cabAreaIn.widthprop + backOverlapXW + rightOverlapXW + lenghtZ) - cabDivOffsetY, backDetail, gapZht, cabAreaIn.idCAprop, nameMiddle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If

                    'set prevPID
                    prevPID = cabParameterList(cabParameterActive).cabPartList.Count - 1

                    'set back part to new middle parts
                    If prevCAid = -1 Then
                        ' With no filler part drawn, linking starts and ends at the newest part.
                        prevCAid = prevPID
                        ' With no parts in cabPartList this ends the whole routine, so any
                        ' remaining layers and links are not processed.
                        If prevCAid = -1 Then Exit Sub
                    End If

                    ' These are the areas whose idBackprop list holds this area's id. They are
                    ' sorted by Z.
                    Dim secondOffsetParts As List(Of cabArea) = cabParameterList(cabParameterActive).cabAreaList.Where(Function(CA) CA.idBackprop.Contains(cabAreaIn.idCAprop)).ToList.OrderBy(Function(b) b.posZprop).ToList ' right parts with same back part then in offset

                    For Each item In secondOffsetParts
                        'add old back to the new inner areas left
                        For i As Integer = prevCAid To prevPID
                            ' Part i must span the top edge of the area: it starts at or below it
                            ' and ends above it. Example: a part from Z 0 to 720 links to an area
                            ' whose top is at 400.
                            If cabParameterList(cabParameterActive).cabPartList(i).posZprop <= item.posZprop + item.heightprop And cabParameterList(cabParameterActive).cabPartList(i).posZprop + cabParameterList(cabParameterActive).cabPartList(i).lengthZprop > item.posZprop + item.heightprop Then
                                ' The last layer becomes the left part of these areas, while the
                                ' first-layer path at 329 registers the right part instead.
                                cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, item.idCAprop, i) 'if the part i touch right in dividerCreate
                            End If
                        Next
                    Next

                    ' Skips the t = 1 back/top/bottom/front linking below for this pass.
                    cabDrawAreaOverlayDone = True 'nothing else to do go homw

                Else
                    drawPart(cabAreaIn.posXprop - backOverlapXW - lenghtZ, cabAreaIn.posYprop + cabAreaIn.depthprop + partThick, cabAreaIn.posZprop - bottomOverlapXW, (cabAreaIn.widthprop + backOverlapXW + rightOverlapXW + lenghtZ) - cabDivOffsetY, backDetail, cabAreaIn.heightprop + bottomOverlapXW + topOverlapXW, cabAreaIn.idCAprop, nameMiddle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If
                'end middleparts

            ElseIf cabParameterList(cabParameterActive).cabAreaList.Count > 1 And t = 1 And cabAreaIn.idLevelprop < 2 Then
                ' Same split as the last-layer branch, for the first layer of a level-1 area.
                Dim offsetParts As List(Of cabArea) = cabParameterList(cabParameterActive).cabAreaList.Where(Function(CA) CA.idParentCAprop = cabAreaIn.idParentCAprop).ToList.OrderBy(Function(b) b.posZprop).ToList 'check what areas are generated in offset
                If offsetParts.Count > 0 Then

                    'vertical divider offset right part generate from bottomlevel
                    Dim nextZ As Double = cabAreaIn.posZprop - bottomOverlapXW
                    Dim highestZ As Double = nextZ + cabAreaIn.heightprop + bottomOverlapXW + topOverlapXW
                    Dim gapZht As Double = cabAreaIn.heightprop
                    Dim prevCAid As Integer = -1
                    Dim prevPID As Double = -1

                    For Each item In offsetParts
                        gapZht = item.posZprop - nextZ
                        ' Only gaps over 50 units get a filler part.
                        If item.posZprop - nextZ > 50 Then 'an area is not touch the other = gap
                            drawPart(cabAreaIn.posXprop - backOverlapXW - lenghtZ, cabAreaIn.posYprop + cabAreaIn.depthprop + partThick, nextZ, (cabAreaIn.widthprop + backOverlapXW + rightOverlapXW + lenghtZ) - cabDivOffsetY, backDetail, gapZht, cabAreaIn.idCAprop, nameMiddle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                            ' Keeps the index of the first filler part for the linking loop.
                            If prevCAid = -1 Then prevCAid = cabParameterList(cabParameterActive).cabPartList.Count - 1
                        End If
                        nextZ = item.posZprop + item.heightprop
                    Next

                    'gap  at least gap 0 for drawing
                    gapZht = highestZ - nextZ
                    ' The top part is drawn only if it is taller than the top thickness plus 1.
                    If gapZht > (cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes + 1) Then
                        drawPart(cabAreaIn.posXprop - backOverlapXW - lenghtZ, cabAreaIn.posYprop + cabAreaIn.depthprop + partThick, nextZ, (cabAreaIn.widthprop + backOverlapXW + rightOverlapXW + lenghtZ) - cabDivOffsetY, backDetail, gapZht, cabAreaIn.idCAprop, nameMiddle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If

                    'set prevPID
                    prevPID = cabParameterList(cabParameterActive).cabPartList.Count - 1

                    'set back part to new middle parts
                    If prevCAid = -1 Then
                        prevCAid = prevPID
                        ' With an empty cabPartList this leaves the routine, and later layers are
                        ' skipped.
                        If prevCAid = -1 Then Exit Sub
                    End If

                    Dim secondOffsetParts As List(Of cabArea) = cabParameterList(cabParameterActive).cabAreaList.Where(Function(CA) CA.idBackprop.Contains(cabAreaIn.idCAprop)).ToList.OrderBy(Function(b) b.posZprop).ToList ' right parts with same back part then in offset

                    For Each item In secondOffsetParts

                        'add old back to the new inner areas left
                        For i As Integer = prevCAid To prevPID
                            If cabParameterList(cabParameterActive).cabPartList(i).posZprop <= item.posZprop + item.heightprop And cabParameterList(cabParameterActive).cabPartList(i).posZprop + cabParameterList(cabParameterActive).cabPartList(i).lengthZprop > item.posZprop + item.heightprop Then
                                ' The first layer is registered as the right part of the areas
                                ' behind it. The last layer, at 275, is registered as the left
                                ' part.
                                cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, item.idCAprop, i) 'if the part i touch right in dividerCreate
                            End If
                        Next

                    Next

                    cabDrawAreaOverlayDone = True 'nothing else to do go homw

                Else
                    drawPart(cabAreaIn.posXprop - backOverlapXW - lenghtZ, cabAreaIn.posYprop + cabAreaIn.depthprop + partThick, cabAreaIn.posZprop - bottomOverlapXW, (cabAreaIn.widthprop + backOverlapXW + rightOverlapXW + lenghtZ) - cabDivOffsetY, backDetail, cabAreaIn.heightprop + bottomOverlapXW + topOverlapXW, cabAreaIn.idCAprop, nameMiddle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If

            Else : drawPart(cabAreaIn.posXprop - backOverlapXW - lenghtZ, cabAreaIn.posYprop + cabAreaIn.depthprop + partThick, cabAreaIn.posZprop - bottomOverlapXW, (cabAreaIn.widthprop + backOverlapXW + rightOverlapXW + lenghtZ) - cabDivOffsetY, backDetail, cabAreaIn.heightprop + bottomOverlapXW + topOverlapXW, cabAreaIn.idCAprop, nameMiddle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0) 'Begin drawPart without offset
            End If

            'back part topPartList & bottomPartList grow in DrawpartAPI

            If t = 1 And Not cabDrawAreaOverlayDone Then
                'add left part to backpart
                cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, cabAreaIn.idCAprop, cabParameterList(cabParameterActive).cabPartList.Count - 1)

                'get left parts from parent area
                'add all parts from parent area
                If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Count > 0 Then
                    ' The area takes over the parent's first top part, and the next line does the
                    ' same for the bottom.
                    cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, cabAreaIn.idCAprop, cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop(0))
                End If
                If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBottomprop.Count > 0 Then
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, cabAreaIn.idCAprop, cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBottomprop(0))
                End If

                'connect first part with front door(s)
                If cabAreaIn.firstInRowprop And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 Then
                    ' Only the first area in a row is linked to the parent's front part.
                    cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, cabAreaIn.idCAprop, cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop(0))
                End If


                'if the new part will be divided the next areas need a back connection
                If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).idSubAreaprop >= 10 Then
                    'add back part to last new part, parts with prifix 10, top 20, bottom 30

                    If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 2).lastInRowprop Then
                        'add back part to cabarea (left door part)
                        If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop.Count > 0 Then cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, cabAreaIn.idCAprop + 2, cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop(0))
                        ' The parent's first back, top and bottom parts are taken over when the
                        ' parent has them.
                        If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Count > 0 Then cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, cabAreaIn.idCAprop + 2, cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop(0))
                        If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBottomprop.Count > 0 Then cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, cabAreaIn.idCAprop + 2, cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBottomprop(0))
                    End If
                    'add back part to the last new part
                ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).lastInRowprop And cabAreaIn.idLevelprop = 1 Then

                    'add front part to last new part in case it is a cab section with a door cab area on level 1
                    cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)

                Else
                    'add front part to vertical divider part
                    cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, cabAreaIn.idCAprop + 1, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                End If


            Else
                ' The next area's left part is set only after the last layer, so it points to the
                ' outermost layer. cabAreaDivs is always 1 here.
                If t = cabDivOffsetXW And Not cabAreaIn.lastInRowprop Then 'set left part only in case of last vertical part
                    cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, cabAreaIn.idCAprop + cabAreaDivs, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                End If
            End If


            'cubeML after drawParts Cabinet Left
            If cabAreaIn.cabAreaParameters.cabIDLevel < 2 And Not cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).lastInRowprop Then
                ' The marker cube sits 1 unit right of the area at mid-height. Example: posZ 100,
                ' bottom 19, height 700, top 19 gives 81 + 738 / 2 = 450.
                TelteDex2017.drawCubeTCmidways(cabAreaIn.posXprop + cabAreaIn.widthprop + rightOverlapXW + 1, cabAreaIn.posYprop + cabAreaIn.depthprop + partThick - 1, cabAreaIn.posZprop - bottomOverlapXW + (cabAreaIn.heightprop + bottomOverlapXW + topOverlapXWdivided) / 2, cubeTCSize, 0, 0, -Math.PI / 2, "cubeMLV" & cabAreaIn.idCAprop)


            End If

            ' Each layer starts where the previous one ended in Y, so this sum must come after the
            ' drawPart call and the cube. With three layers, the middle layer advances by
            ' partType(15) before its thickness is set back to partType(7).
            partThick = partThick + backDetail


            'backDetail in case of 3 parts
            If cabDivOffsetXW = 3 And t = 2 Then backDetail = cabParameterList(cabParameterActive).partType(7).partTypeThickness 'if triple verticals? then setup the back width

        Next

    End Sub


End Module
