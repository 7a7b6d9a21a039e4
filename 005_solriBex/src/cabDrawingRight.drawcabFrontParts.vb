' Draws all parts of one cabinet area's front: panels, doors, drawers, lids, handles, corner trims
' and fixed placeholder parts. The single Sub reads gaps and handle distances from the active
' entry of globalVars.cabParameterList and copies the gaps into the area's own parameters. It then
' works out a coordinate posXfront and two span edges, posY1 and posY2, narrows them by gaps and
' widens them by the area's overlaps, and takes their difference as lengthFront. One branch is
' chosen in order: cabEndLeftLeftprop 1 or 5, shapeID 1 or 11, or else the front typeID, and it
' hands its coordinates to drawPart, drawFrontPartRight, drawDoorRight, drawDrawerRight,
' drawLidRight or drawHandleRight. Unless the last branch meets typeID 0 and leaves early, the
' area is then marked with usedFront = 1.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports System
Imports System.Reflection
Imports System.Math

Partial Module cabDrawingRight

#Region "draw CabinetParts"
    ''' <summary>
    ''' Draws the front of cabAreaIn as described by frontIn. ukFront and heightFront go into the
    ''' same argument slots where the corner trim calls pass the area's posZprop and heightprop, so
    ''' they set the vertical start and size of the front parts. areaIDStr is appended after a
    ''' prefix and a backslash to form each part name, and frontC is passed on to the front parts
    ''' and the drawer. The Sub returns nothing; its results are the drawn parts and the values
    ''' written back into cabAreaIn.cabAreaParameters.
    ''' </summary>
    Sub drawcabFrontPartsRight(cabAreaIn As cabArea, frontIn As cabAreaParameter.front, ukFront As Double, heightFront As Double, areaIDStr As String, frontC As Integer)


        ' posXfront is set only when idSubAreaprop is not 10; otherwise it keeps the Double
        ' default 0 for every call that follows.
        Dim posXfront As Double
        Dim depthFront As Double
        Dim posYFront As Double
        Dim lengthFront As Double
        Dim widthFrontOuter As Double

        Dim posXfrontLBL As Double
        Dim lengthFrontLBL As Double


        ' Handle spacing comes from the active parameter set and is passed to every
        ' drawHandleRight call; lengthHandle and depthHandle are fixed at 40 and 8 rather than
        ' read from it, and several corner calls pass them in exchanged slots.
        Dim handleDistHandleHorizontal As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHandleVertical
        Dim handleDistHandleVertical As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHandleHorizontal
        Dim handleDistHoles As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHoles
        Dim heightHandleDistTopFront As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePosHandleZMax
        Dim lengthHandle As Double = 40.0
        Dim depthHandle As Double = 8.0


        ' posY1 and posY2 start as the two edges of the span the front will cover, taken from
        ' posYprop and posYprop + depthprop, and are adjusted by the edge rules below. posZ1 and
        ' posZ2 are the area's bottom and top and are read only by the lid branches.
        Dim posY1 As Double = cabAreaIn.posYprop
        Dim posY2 As Double = cabAreaIn.posYprop + cabAreaIn.depthprop
        Dim posZ1 As Double = cabAreaIn.posZprop
        Dim posZ2 As Double = cabAreaIn.posZprop + cabAreaIn.heightprop
        ' distInlay only matters for Fronttype 2, where it is added to posXfront.
        Dim distInlay As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront
        Dim gapLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        Dim gapRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        Dim gapTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        Dim gapBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

        ' gapInside keeps cabGapInsideprop and supplies the half-gap at shared dividers in the
        ' edge rules below.
        Dim gapInsideLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInside As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop

        ' From here on, gapInsideLeft, gapInsideRight, gapInsideTop and gapInsideBottom hold the
        ' outer side gaps rather than cabGapInsideprop, so gapInsideLeft equals gapLeft and
        ' gapInsideRight equals gapRight wherever they are used below.
        gapInsideLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        gapInsideRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        gapInsideTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        gapInsideBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

        ' The active gaps are written into the area's own parameters before any branch runs, so
        ' even an area whose typeID 0 leaves early carries them after the call.
        cabAreaIn.cabAreaParameters.gapBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop
        cabAreaIn.cabAreaParameters.gapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        cabAreaIn.cabAreaParameters.gapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        cabAreaIn.cabAreaParameters.gapRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop


        ' posXfront is the area's posXprop moved back by the thickness of partType(12); when
        ' idSubAreaprop is 10 neither assignment runs and posXfront stays 0.
        If cabAreaIn.idSubAreaprop <> 10 Then
            posXfront = (cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness)
            ' For Fronttype 2 the thickness is added back and distInlay is added. Example:
            ' posXprop 0, thickness 19, distInlay 2 gives -19 normally, and -19 + 19 + 2 = 2 for
            ' Fronttype 2.
            If cabAreaIn.cabAreaParameters.Fronttype = 2 Then
                posXfront = posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + distInlay
            End If
        End If


        ' The left edge takes the first rule that matches. Fronttype 2, or an edge on area 0's
        ' posXprop while cabOverlapLeftSideFront is positive, only adds the left gap. An edge on
        ' the first left area's posYprop moves out by half or all of the partType(5) thickness,
        ' depending on the flush trim setting. Any other edge sits on a divider and moves out by
        ' half of partType(8)'s partTypeThicknessGes. Example for a divider with cabDetailMS not
        ' 2: 500 - 19 / 2 + 3 / 2 = 492.
        If cabAreaIn.cabAreaParameters.Fronttype = 2 Or (posY1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideFront > 0) Then
            posY1 = posY1 + gapInsideLeft
        ElseIf posY1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 Then
            posY1 = posY1 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2 + gapInside / 2
        ElseIf posY1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop Then
            posY1 = posY1 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness + gapLeft
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
            posY1 = posY1 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes / 2 + gapLeft
        Else
            posY1 = posY1 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes / 2 + gapInside / 2
        End If
        ' For a level 1 area that is not first in its row, with directionDividersprop 1 and
        ' cabDetailMS 1, the left edge moves in by another side gap when its posYprop lies beyond
        ' that of the area at idCAprop - 1 and idSubAreaprop is below 10. Because And does not
        ' short-circuit, that neighbouring entry must exist whenever the outer condition holds.
        If (Not cabAreaIn.firstInRowprop And cabAreaIn.directionDividersprop = 1) And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And cabAreaIn.idLevelprop = 1 Then
            If cabAreaIn.posYprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop - 1).posYprop And cabAreaIn.idSubAreaprop < 10 Then posY1 = posY1 + gapInsideLeft
        End If
        ' Applies the same extra left gap to level 2 areas, judged through their parent's row
        ' flags and the parent's neighbour at idCAprop - 1. Since VB And evaluates every operand,
        ' cabAreaList(idParentCAprop) is read for every area reaching this test, not only level 2
        ' ones.
        If (Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).firstInRowprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).directionDividersprop = 1) And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And cabAreaIn.idLevelprop = 2 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).posYprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idCAprop - 1).posYprop Then
                posY1 = posY1 + gapInsideLeft
            End If
        End If



        ' The right edge mirrors the left rules against the right end of area 0, posXprop +
        ' widthprop, using partType(6) for the end thickness and gapRight for the outer gap.
        ' Example for a divider with cabDetailMS not 2: 1000 + 19 / 2 - 3 / 2 = 1008.
        If cabAreaIn.cabAreaParameters.Fronttype = 2 Or (posY2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapRightSideFront > 0) Then
            posY2 = posY2 - gapInsideRight
        ElseIf posY2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then
            posY2 = posY2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness / 2 - gapInside / 2
        ElseIf posY2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop Then
            posY2 = posY2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - gapRight
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
            posY2 = posY2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes / 2 - gapRight
        Else
            posY2 = posY2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes / 2 - gapInside / 2
        End If

        ' Mirrors the extra left gap for the right edge, comparing with the neighbour at idCAprop
        ' + 1, which must therefore exist whenever the outer condition holds.
        If (Not cabAreaIn.lastInRowprop And cabAreaIn.directionDividersprop = 1) And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And cabAreaIn.idLevelprop = 1 Then
            If cabAreaIn.posYprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).posYprop And cabAreaIn.idSubAreaprop < 10 Then posY2 = posY2 - gapInsideRight
        End If
        ' Level 2 counterpart of the extra right gap, judged through the parent and the parent's
        ' neighbour at idCAprop + 1.
        If (Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).lastInRowprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).directionDividersprop = 1) And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And cabAreaIn.idLevelprop = 2 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).posYprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idCAprop + 1).posYprop Then
                posY2 = posY2 - gapInsideRight
            End If
        End If

        ' The area's own overlaps widen the front on both sides after all gap rules. Example:
        ' edges 492 and 1008 with overlaps of 5 become 487 and 1013.
        posY1 = posY1 - cabAreaIn.cabAreaParameters.overlapFrontLeft
        posY2 = posY2 + cabAreaIn.cabAreaParameters.overlapFrontRight

        ' lengthFront is the span between the final edges; both branches compute it the same way.
        ' Example: 1013 - 487 = 526. The corner branches below replace it with their own lengths.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).firstInRowprop Then
            lengthFront = posY2 - posY1
        Else
            lengthFront = posY2 - posY1
        End If

        ' Layout 1 of cabEndLeftLeftprop applies only to areas with idCAprop below 2 or whose
        ' parent is area 1. The front is split into a straight piece from posXprop +
        ' cabEndLeftAngleDistWidthprop to posY2, and a diagonal piece ending at that same point.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLeftprop = 1 And (cabAreaIn.idCAprop < 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).idParentCAprop = 1) Then
            lengthFront = posY2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - cabAreaIn.posXprop
            ' The diagonal's angle in degrees comes from the depth/width ratio of the cut.
            ' Example: width 300 and depth 300 give Atan(1) = 45 degrees.
            Dim angleFront As Double = Atan(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop / globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop) / PI * 180
            Call drawPart(cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop, posXfront, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL1\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, angleFront, -1, -1, -1, 0, 0)
            ' lengthFront is replaced by the diagonal length only after the straight piece is
            ' drawn, since that call needs the straight length. Example: Sqrt(300^2 + 300^2) ≈
            ' 424.26. Every later call in this branch, including the handles, receives this
            ' diagonal length.
            lengthFront = Sqrt(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop ^ 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop ^ 2)

            ' The diagonal piece starts one diagonal length before the cut point and is rotated by
            ' angleFront about the point (posXprop + width, posXfront + thickness, 0), so its end
            ' stays at the cut point.
            Call drawPart(cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - lengthFront, posXfront, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL2\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, angleFront, cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, 0, 0, 0)

            ' typeID 1 puts the handle near posY2 on the straight piece. typeID 2 puts it one
            ' handle distance from the start of the diagonal and rotates it with angleFront about
            ' the same point as the diagonal piece, so it follows that piece. typeID 3 and 5 draw
            ' no handle here.
            If frontIn.typeID = 1 Then
                Call drawHandleRight(posY2 - handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)

            ElseIf frontIn.typeID = 2 Then

                Call drawHandleRight(cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - lengthFront + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleWL\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, angleFront, cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, 0, False)
            ElseIf frontIn.typeID = 3 Then
            ElseIf frontIn.typeID = 5 Then
            End If

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLeftprop = 5 And (cabAreaIn.idCAprop < 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).idParentCAprop = 1) Then
            ' Layout 5 draws two front pieces at right angles. The first starts at X0 =
            ' cabEndLeftDepthprop + partType(12) thickness + cabGapInsideprop and runs to posY2,
            ' so its length is posY2 - X0.
            lengthFront = posY2 - (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop)
            If frontIn.typeID = 1 Then
                ' Only typeID 1, 2, 3 and 5 add handles; every case draws the same first piece at
                ' X0, and its handle for typeID 1 lands at posY2 - handleDistHandleVertical.
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posXfront, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                Call drawHandleRight(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop + lengthFront - handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
                ' The second piece's length is cabEndLeftLengthprop less globalVars.cabDepth, the
                ' thickness and the inside gap. Example: 1100 - 600 - 19 - 3 = 478.
                lengthFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                ' The second piece is drawn at (cabEndLeftDepthprop, -cabEndLeftLengthprop +
                ' gapLeft) with the thickness and length slots exchanged, so it runs along the
                ' other axis.
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, lengthFront, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)

            ElseIf frontIn.typeID = 2 Then
                ' For typeID 2 the handle goes on the second piece one handle distance from its
                ' start, with depthHandle and lengthHandle in exchanged slots to match that
                ' piece's direction.
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posXfront, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                lengthFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, lengthFront, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                Call drawHandleRight(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, lengthFront, handleDistHandleVertical, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + handleDistHandleVertical, depthHandle, handleDistHandleHorizontal, lengthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 3 Then
                ' typeID 3 puts one handle near the start of the first piece and sizes the second
                ' piece from cabEndLeftLengthCornerCabinet instead of cabEndLeftLengthprop, with
                ' its handle one handle distance before that piece's far end.
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posXfront, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                Call drawHandleRight(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
                lengthFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthCornerCabinet - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthCornerCabinet + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, lengthFront, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                Call drawHandleRight(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, lengthFront, handleDistHandleVertical, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthCornerCabinet + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + lengthFront - handleDistHandleVertical, depthHandle, handleDistHandleHorizontal, lengthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 5 Then
                ' typeID 5 centres the handle holes on each piece: start + length / 2 -
                ' handleDistHoles / 2, plus one handle distance on the first piece. Example: a 478
                ' long second piece with 128 between holes puts the handle at its start + 175.
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posXfront, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                Call drawHandleRight(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop + handleDistHandleVertical + lengthFront / 2 - handleDistHoles / 2, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, handleDistHoles, depthHandle, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
                lengthFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, lengthFront, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                Call drawHandleRight(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, lengthFront, handleDistHandleVertical, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + lengthFront / 2 - handleDistHoles / 2, handleDistHoles, handleDistHandleHorizontal, lengthHandle, depthHandle, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)

                ' For typeID 5 two trim pieces close the corner. Their angle in degrees is Atan of
                ' the area's right end beyond cabEndLeftDepthprop, over cabEndLeftLengthprop less
                ' partType(5) thickness and cabParaDepthprop. Example: 400 over 400 gives 45
                ' degrees.
                Dim angleCornerTrim As Double = Atan((cabAreaIn.posXprop + cabAreaIn.widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop) / (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop)) / PI * 180
                ' The first trim length is the area's depthprop divided by the sine of that angle.
                ' Example: 560 / Sin(45°) ≈ 792. A zero angle makes the Double division return
                ' infinity rather than throw.
                Dim widthTrim = cabAreaIn.depthprop / Sin(angleCornerTrim / 180 * PI)
                ' Both trims are rotated by -(180 - angleCornerTrim) about their own start point.
                ' Example: 45 degrees gives -135.
                Call drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop, cabAreaIn.posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, cabAreaIn.posZprop, widthTrim, globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, cabAreaIn.heightprop, cabAreaIn.idCAprop, "sockelWL2\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, -(180 - angleCornerTrim), cabAreaIn.posXprop + cabAreaIn.widthprop, cabAreaIn.posYprop, cabAreaIn.posZprop, 0, 0)

                ' The second trim length is cabEndLeftDepthprop less cabCornerDistanceBack and the
                ' partType(5) thickness, divided by the cosine of the angle. Example: (600 - 100 -
                ' 19) / Cos(45°) ≈ 680.2.
                widthTrim = (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabCornerDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness) / Cos(angleCornerTrim / 180 * PI)

                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, cabAreaIn.posZprop, widthTrim, globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, cabAreaIn.heightprop, cabAreaIn.idCAprop, "sockelWL2\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, -(180 - angleCornerTrim), globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, cabAreaIn.posZprop, 0, 0)

            Else
                ' Any other typeID, including 0, still draws both pieces under layout 5 but adds
                ' no handle; the early exit for 0 exists only in the final branch.
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posXfront, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                lengthFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                Call drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, lengthFront, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
            End If
        ElseIf cabAreaIn.cabAreaParameters.shapeID = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.cabAreaParameters.cabIDLevel1).cabAreaParameters.shapeID = 1 Then
            ' Shape 1 on both this area and its level 1 area splits the front into a straight left
            ' segment of shapeDistLeft, a slanted middle segment, and a straight right segment of
            ' shapeDistRight; the middle takes the rest of widthprop.
            Dim lengthFront1 As Double = cabAreaIn.cabAreaParameters.shapeDistLeft
            Dim lengthFront3 As Double = cabAreaIn.cabAreaParameters.shapeDistRight
            Dim lengthFront2 As Double = cabAreaIn.widthprop - lengthFront1 - lengthFront3

            ' calcBisectingAngleDiffXY receives the left segment's start, the knee at its end, the
            ' middle's far end shifted by yDiffFront, and the partType(12) thickness; its x is
            ' added twice to the middle length below.
            Dim diff2 = cabMath.calcBisectingAngleDiffXY(New vec3DTC(posY1, 0, 0), New vec3DTC(posY1 + lengthFront1, 0, 0), New vec3DTC(cabAreaIn.posXprop + cabAreaIn.widthprop - lengthFront3, cabAreaIn.cabAreaParameters.yDiffFront, 0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness)
            ' The middle segment is rotated by -Atan(yDiffFront / lengthFront2) degrees. Example:
            ' width 900, both side distances 200 and yDiffFront 100 give lengthFront2 500 and
            ' about -11.31 degrees. If the side distances fill the width, lengthFront2 is 0 and
            ' Atan returns ±90 degrees, or NaN when yDiffFront is also 0.
            Dim rotFront As Double = -atan(cabAreaIn.cabAreaParameters.yDiffFront / lengthFront2) / PI * 180
            ' The slanted length is the hypotenuse plus twice diff2.x. Example: Sqrt(500^2 +
            ' 100^2) ≈ 509.9, then plus 2 * diff2.x.
            lengthFront2 = Sqrt(lengthFront2 ^ 2 + cabAreaIn.cabAreaParameters.yDiffFront ^ 2) + diff2.x + diff2.x

            ' The outer segments absorb the gap and overlap shifts of the edges, so the middle
            ' always starts at posXprop + shapeDistLeft and the right segment at posXprop +
            ' widthprop - shapeDistRight. Example: posXprop 0, posY1 -17 and posY2 917 give 200 +
            ' 17 = 217 on each side.
            lengthFront1 = lengthFront1 + cabAreaIn.posXprop - posY1
            lengthFront3 = lengthFront3 + posY2 - (cabAreaIn.posXprop + cabAreaIn.widthprop)

            ' Outer segments are drawn only when their length is positive. The left segment and
            ' the middle sit at posXfront - yDiffFront, the right one at posXfront, and the middle
            ' rotates about its own start point.
            If lengthFront1 > 0 Then Call drawPart(posY1, posXfront - cabAreaIn.cabAreaParameters.yDiffFront, ukFront, lengthFront1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL1\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, rotFront, -1, -1, -1, 0, 0)
            Call drawPart(posY1 + lengthFront1, posXfront - cabAreaIn.cabAreaParameters.yDiffFront, ukFront, lengthFront2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL2\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, rotFront, posY1 + lengthFront1, posXfront - cabAreaIn.cabAreaParameters.yDiffFront, 0, 0, 0)
            If lengthFront3 > 0 Then Call drawPart(posY2 - lengthFront3, posXfront, ukFront, lengthFront3, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL3\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, rotFront, -1, -1, -1, 0, 0)

            ' Handles use the full lengthFront span. typeID 1 sits near posY2 at posXfront, on the
            ' right segment; typeID 2 sits near posY1 at the shifted posXfront - yDiffFront, on
            ' the left segment, with rotFront passed.
            If frontIn.typeID = 1 Then
                Call drawHandleRight(posY2 - handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 2 Then
                Call drawHandleRight(posY1 + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront - cabAreaIn.cabAreaParameters.yDiffFront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleWL\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, rotFront, cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, 0, False)
            ElseIf frontIn.typeID = 3 Then
            ElseIf frontIn.typeID = 5 Then
            End If

        ElseIf cabAreaIn.cabAreaParameters.shapeID = 11 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.cabAreaParameters.cabIDLevel1).cabAreaParameters.shapeID = 11 Then
            ' Shape 11 mirrors shape 1: the right segment is the one shifted by yDiffFront, the
            ' middle rotates the other way, and the bisecting-angle call gets a negated yDiffFront
            ' and a thickness of 0.
            Dim lengthFront1 As Double = cabAreaIn.cabAreaParameters.shapeDistLeft
            Dim lengthFront3 As Double = cabAreaIn.cabAreaParameters.shapeDistRight
            Dim lengthFront2 As Double = cabAreaIn.widthprop - lengthFront1 - lengthFront3

            Dim diff2 = cabMath.calcBisectingAngleDiffXY(New vec3DTC(posY1, 0, 0), New vec3DTC(posY1 + lengthFront1, 0, 0), New vec3DTC(cabAreaIn.posXprop + cabAreaIn.widthprop - lengthFront3, -cabAreaIn.cabAreaParameters.yDiffFront, 0), 0)
            ' rotFront has the opposite sign to shape 1. Example: yDiffFront 100 over 500 gives
            ' about +11.31 degrees.
            Dim rotFront As Double = atan(cabAreaIn.cabAreaParameters.yDiffFront / lengthFront2) / PI * 180
            lengthFront2 = Sqrt(lengthFront2 ^ 2 + cabAreaIn.cabAreaParameters.yDiffFront ^ 2) + diff2.x + diff2.x

            lengthFront1 = lengthFront1 + cabAreaIn.posXprop - posY1
            lengthFront3 = lengthFront3 + posY2 - (cabAreaIn.posXprop + cabAreaIn.widthprop)

            ' Here the left segment and middle sit at posXfront and the right segment at posXfront
            ' - yDiffFront. The middle rotates about (its start, posXfront + thickness, 0), and
            ' the part names are exchanged relative to shape 1.
            If lengthFront1 > 0 Then Call drawPart(posY1, posXfront, ukFront, lengthFront1, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL3\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, rotFront, -1, -1, -1, 0, 0)
            Call drawPart(posY1 + lengthFront1, posXfront, ukFront, lengthFront2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL2\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, rotFront, posY1 + lengthFront1, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, 0, 0, 0)
            If lengthFront3 > 0 Then Call drawPart(posY2 - lengthFront3, posXfront - cabAreaIn.cabAreaParameters.yDiffFront, ukFront, lengthFront3, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL1\" & areaIDStr, "XZ", cabAreaIn.idCAprop, 0, rotFront, -1, -1, -1, 0, 0)

            ' typeID 1's handle near posY2 sits at the shifted posXfront - yDiffFront, on the
            ' right segment; typeID 2's handle near posY1 sits at posXfront, on the left segment.
            If frontIn.typeID = 1 Then
                Call drawHandleRight(posY2 - handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront - cabAreaIn.cabAreaParameters.yDiffFront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 2 Then
                Call drawHandleRight(posY1 + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleWL\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, rotFront, cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, 0, False)
            ElseIf frontIn.typeID = 3 Then
            ElseIf frontIn.typeID = 5 Then
            End If

        Else

            ' typeID 0 leaves before usedFront is set, although the gaps were already copied into
            ' the area's parameters.
            If frontIn.typeID = 0 Then
                Exit Sub
            ElseIf frontIn.typeID = 90 Then
                ' typeID 90 records a hardware entry named nameProfile & "_" & the profile length,
                ' then draws that profile from the area's raw posXprop and posYprop, so gaps and
                ' overlaps have no effect here. Example: depthprop 560 with partType(8) thickness
                ' 19 gives a length of 598 and the suffix "_598".
                Call addHWtoPartList(cabConstants.nameProfile & "_" & (cabAreaIn.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness * 2).ToString, 0, "", 0, "", False)
                Call drawFrontPartRight(cabAreaIn.posXprop, cabAreaIn.posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, cabAreaIn.depthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness * 2, heightFront, cabAreaIn.idCAprop, "profile\" & areaIDStr, "XZ", frontC, 31)

            ElseIf frontIn.typeID = 1 Or frontIn.typeID = 51 Then
                ' typeID 51 halves the span, a blind part first and a door part second. Example:
                ' lengthFront 600 and gap 3 give two 298.5 wide parts, the second starting at
                ' posY1 + 301.5, while drawDoorRight gets posY1 + 300 to posY1 + 600. The handle
                ' is still placed one handle distance from posY1.
                If frontIn.typeID = 51 Then
                    Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)
                    Call drawFrontPartRight(posXfront, posY1 + lengthFront / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, lengthFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1 + lengthFront / 2, posY1 + lengthFront, 1, frontIn, 0)
                    Call drawHandleRight(posY1 + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, True)
                Else
                    ' A plain typeID 1 draws one full-width "frontDOL" part (code 12) and its door
                    ' with side value 1. The handle goes one handle distance from posY1, and is
                    ' the only single-door handle passed True as its last argument.
                    Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1, posY1 + lengthFront, 1, frontIn, 0)
                    Call drawHandleRight(posY1 + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, True)
                End If
            ElseIf frontIn.typeID = 2 Or frontIn.typeID = 82 Then
                ' typeID 82 swaps the typeID 51 layout: the door half comes first with
                ' drawDoorRight side value 2 over posY1 to posY1 + lengthFront / 2, and the blind
                ' half second.
                If frontIn.typeID = 82 Then
                    Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1, posY1 + lengthFront / 2, 2, frontIn, 0)

                    Call drawHandleRight(posY1 + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
                    Call drawFrontPartRight(posXfront, posY1 + lengthFront / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, lengthFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)
                Else
                    ' A plain typeID 2 draws one full-width "frontDOR" part (code 13) with door
                    ' side value 2, and puts the handle one handle distance before the far edge
                    ' posY1 + lengthFront.
                    Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "XZ", frontC, 13)
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1, posY1 + lengthFront, 2, frontIn, 0)
                    Call drawHandleRight(posY1 + lengthFront - handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
                End If
            ElseIf frontIn.typeID = 3 Or frontIn.typeID = 53 Or frontIn.typeID = 83 Then

                ' typeID 53 puts a blind half first and two quarter doors in the second half.
                ' Example: lengthFront 1200 and gap 3 give blind 0 to 598.5, "frontDOL" 601.5 wide
                ' 297 to 898.5, and "frontDOR" 901.5 wide 298.5 to 1200, so each join keeps a 3
                ' gap.
                If frontIn.typeID = 53 Then
                    Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)
                    Call drawFrontPartRight(posXfront, posY1 + lengthFront / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, lengthFront / 4 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                    ' The two drawDoorRight calls get posY1 + 600 to 1200 with side 1 and posY1 +
                    ' 900 to 1200 with side 2. The handles land at posY1 + 901.5 -
                    ' handleDistHandleVertical and posY1 + 900 + handleDistHandleVertical.
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1 + lengthFront / 2, posY1 + lengthFront, 1, frontIn, 0)
                    Call drawHandleRight(posY1 + lengthFront / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2 + lengthFront / 4 - handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, True)
                    Call drawFrontPartRight(posXfront, posY1 + 3 * lengthFront / 4 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, lengthFront / 4 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "XZ", frontC, 13)
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1 + 3 * lengthFront / 4, posY1 + lengthFront, 2, frontIn, 0)
                    Call drawHandleRight(posY1 + 3 * lengthFront / 4 + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)

                ElseIf frontIn.typeID = 83 Then

                    ' typeID 83 puts two quarter doors first and a blind half last. Example:
                    ' lengthFront 1200 and gap 3 give "frontDOL" 0 to 298.5, "frontDOR" 301.5 wide
                    ' 297 to 598.5, and blind 601.5 wide 598.5 to 1200. The door ranges are 0 to
                    ' 300 and 300 to 600, with handles at 300 - and 300 +
                    ' handleDistHandleVertical.
                    Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront / 4 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1, posY1 + lengthFront / 4, 1, frontIn, 0)

                    Call drawHandleRight(posY1 + lengthFront / 4 - handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, True)
                    Call drawFrontPartRight(posXfront, posY1 + lengthFront / 4 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, lengthFront / 4 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "XZ", frontC, 13)
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1 + lengthFront / 4, posY1 + lengthFront / 2, 2, frontIn, 0)

                    Call drawHandleRight(posY1 + lengthFront / 4 + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)


                    Call drawFrontPartRight(posXfront, posY1 + lengthFront / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, lengthFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)


                Else
                    ' A plain typeID 3 splits into two halves, each lengthFront / 2 - gap / 2
                    ' wide. Example: 1200 and gap 3 give 0 to 598.5 and 601.5 to 1200. The second
                    ' door's range starts after the half gap, and both handles are set one handle
                    ' distance from the middle, posY1 + 600.
                    Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1, posY1 + lengthFront / 2, 1, frontIn, 0)
                    Call drawHandleRight(posY1 + lengthFront / 2 - handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
                    Call drawFrontPartRight(posXfront, posY1 + lengthFront / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, lengthFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "XZ", frontC, 13)
                    Call drawDoorRight(cabAreaIn, heightFront, ukFront, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, posY1 + lengthFront / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, posY1 + lengthFront, 2, frontIn, 0)
                    Call drawHandleRight(posY1 + lengthFront / 2 + handleDistHandleVertical, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)

                End If

            ElseIf frontIn.typeID = 4 Then
                ' typeID 4 is one full-width blind part with code 10 and no door or handle.
                Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)

            ElseIf frontIn.typeID = 5 Then
                ' typeID 5 draws a full-width "frontDR" part, passes posXfront plus the
                ' partType(12) thickness to drawDrawerRight, and centres the handle holes.
                ' Example: lengthFront 600 and 128 between holes give posY1 + 236.
                Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDR\" & areaIDStr, "XZ", frontC, 13)
                Call drawDrawerRight(cabAreaIn, heightFront, ukFront, 1, frontC.ToString, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness)
                Call drawHandleRight(posY1 + lengthFront / 2 - handleDistHoles / 2, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 30 Then
                ' typeID 30 uses partTypeThicknessGes of partType(53) and the "YZ" plane for the
                ' front. drawLidRight gets the span, the face behind the front, the area's bottom
                ' and top, and mode 2. The handle gets handleDistHandleHorizontal * 2 in the slot
                ' where the other types pass heightFront.
                Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(53).partTypeThicknessGes, heightFront, cabAreaIn.idCAprop, "frontLIDo\" & areaIDStr, "YZ", frontC, 53)
                Call drawLidRight(cabAreaIn, lengthFront, posY1, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(53).partTypeThicknessGes, posZ1, posZ2, 2)
                Call drawHandleRight(posY1 + lengthFront / 2 - handleDistHoles / 2, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, handleDistHandleHorizontal * 2, heightHandleDistTopFront, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 31 Then
                ' typeID 31 matches typeID 30 except drawLidRight gets mode 1 and the handle gets
                ' the real heightFront.
                Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(53).partTypeThicknessGes, heightFront, cabAreaIn.idCAprop, "frontLIDu\" & areaIDStr, "YZ", frontC, 53)
                Call drawLidRight(cabAreaIn, lengthFront, posY1, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(53).partTypeThicknessGes, posZ1, posZ2, 1)
                Call drawHandleRight(posY1 + lengthFront / 2 - handleDistHoles / 2, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, heightFront, heightHandleDistTopFront, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 32 Then
                ' typeID 32 splits the front's height into two parts with a gap between. Example:
                ' heightFront 720 and gap 3 give 358.5 each, one starting at ukFront and the other
                ' at ukFront + 361.5. The lid and handle are drawn as for typeID 30.
                Dim ukFrontHigh As Double = ukFront
                Dim ukFrontLow As Double = ukFront + heightFront / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                Dim heightFrontHigh As Double = heightFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                Dim heightFrontLow As Double = heightFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                Call drawFrontPartRight(posXfront, posY1, ukFrontHigh, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(53).partTypeThicknessGes, heightFrontHigh, cabAreaIn.idCAprop, "frontLIDfo\" & areaIDStr, "YZ", frontC, 53)
                Call drawFrontPartRight(posXfront, posY1, ukFrontLow, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(53).partTypeThicknessGes, heightFrontLow, cabAreaIn.idCAprop, "frontLIDfu\" & areaIDStr, "YZ", frontC, 53)
                Call drawLidRight(cabAreaIn, lengthFront, posY1, posXfront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(53).partTypeThicknessGes, posZ1, posZ2, 2)
                Call drawHandleRight(posY1 + lengthFront / 2 - handleDistHoles / 2, lengthFront, handleDistHandleVertical, posXfront, lengthHandle, handleDistHandleHorizontal, depthHandle, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, handleDistHandleHorizontal * 2, heightHandleDistTopFront, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 901 Then
                ' typeIDs 901 to 904 draw a single full-size part named by a cabConstants name,
                ' with part codes 54 to 57, and add no door, drawer or handle.
                Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, cabConstants.nameOfen, "XZ", frontC, 54)
            ElseIf frontIn.typeID = 902 Then
                Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, cabConstants.nameMikrowelle, "XZ", frontC, 55)
            ElseIf frontIn.typeID = 903 Then
                Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, cabConstants.nameSpuehlmaschine, "XZ", frontC, 56)
            ElseIf frontIn.typeID = 904 Then
                Call drawFrontPartRight(posXfront, posY1, ukFront, lengthFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, heightFront, cabAreaIn.idCAprop, cabConstants.nameKuehlschrank, "XZ", frontC, 57)
            ElseIf frontIn.typeID = 905 Then
                ' typeID 905 looks up the panel named in partType(59) in cabPanelList; only the
                ' first match's raw length and width are used.
                Dim Panels1Query = From a In globalVars.cabPanelList Where a.panelName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(59).partTypePanel.panelName Select a
                Dim PanelsShelf = Panels1Query.ToList

                ' The part sits on top of the area: posZprop + heightprop + the partType(1)
                ' thickness, plus the partType(16) thickness when cabTrimTopType is 3. Example:
                ' 100 + 720 + 19 = 839, or 858 with a 19 thick trim.
                Dim heightPanel1 As Double = cabAreaIn.posZprop + cabAreaIn.heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 3 Then heightPanel1 = heightPanel1 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness
                Dim panelRawLengthPanel1 As Double = 600
                Dim panelRawWidthPanel1 As Double = 450

                ' Raw sizes fall back to 600 and 450 when no panel matches or a matched size is 0,
                ' so the part never gets a zero length or width.
                If PanelsShelf.Count > 0 Then
                    panelRawLengthPanel1 = PanelsShelf(0).panelRawLength
                    panelRawWidthPanel1 = PanelsShelf(0).panelRawWidth
                End If
                If panelRawLengthPanel1 = 0 Then panelRawLengthPanel1 = 600
                If panelRawWidthPanel1 = 0 Then panelRawWidthPanel1 = 450

                ' drawFrontPartLeft receives the raw width, raw length and 10 in the slots where
                ' the other types pass length, thickness and height, and the "XY" plane.
                Call drawFrontPartLeft(posXfront, posY1, heightPanel1, panelRawWidthPanel1, panelRawLengthPanel1, 10, cabAreaIn.idCAprop, cabConstants.nameHerd, "XY", frontC, 59)

            ElseIf frontIn.typeID = 906 Then
                ' typeID 906 repeats the typeID 905 steps with the panel of partType(58), a
                ' different cabConstants name and part code 58.
                Dim Panels1Query = From a In globalVars.cabPanelList Where a.panelName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(58).partTypePanel.panelName Select a
                Dim PanelsShelf = Panels1Query.ToList

                Dim heightPanel1 As Double = cabAreaIn.posZprop + cabAreaIn.heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 3 Then heightPanel1 = heightPanel1 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness
                Dim panelRawLengthPanel1 As Double = 600
                Dim panelRawWidthPanel1 As Double = 450

                If PanelsShelf.Count > 0 Then
                    panelRawLengthPanel1 = PanelsShelf(0).panelRawLength
                    panelRawWidthPanel1 = PanelsShelf(0).panelRawWidth
                End If
                If panelRawLengthPanel1 = 0 Then panelRawLengthPanel1 = 600
                If panelRawWidthPanel1 = 0 Then panelRawWidthPanel1 = 450

                Call drawFrontPartLeft(posXfront, posY1, heightPanel1, panelRawWidthPanel1, panelRawLengthPanel1, 10, cabAreaIn.idCAprop, cabConstants.nameSpuele, "XY", frontC, 58)
            End If
        End If
        ' Marks the area's front as drawn; every path reaches this except typeID 0 in the final
        ' branch, which leaves first.
        cabAreaIn.cabAreaParameters.usedFront = 1

    End Sub

#End Region


End Module
