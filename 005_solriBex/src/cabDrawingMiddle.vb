Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Imports System.Security.AccessControl
Imports System.Windows.Forms

Imports devDept.Serialization
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Tessellation
Imports devDept.Eyeshot.Tessellator


Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Marks an area with a 50-unit cube placed just under the area's top edge, at the area's
    ''' left X. The cube sits in front of the cabinet, or behind it when the sub-area id is 10
    ''' or more. Its Y is offset from area 0's front so that cubes of different levels do not
    ''' overlap.
    ''' </summary>
    Sub DrawAreaCubeMiddle(ByVal cabArea As cabArea, distSide As Double, distTop As Double)

        ' dZ is the cube edge. The Z passed below reduces to posZ + height - dZ/2, so the
        ' cube's upper face is flush with the area top: an area at posZ 100 with height 720
        ' gives Z 795.
        Dim dZ As Integer = 50
        ' Default front offset is minus the virtual panel thickness, minus 5 per level, minus
        ' 1. With thickness 19 and level 2 that is -19 - 10 - 1 = -30, so each deeper level
        ' steps 5 units further forward.
        Dim dY As Double = (0 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cncPartTypes.virtualPanel).partTypeThickness) - ((cabArea.idLevelprop) * 5) - 1

        ' Sub-area ids of 10 or above take a positive offset past area 0's depth, which places
        ' the cube behind the cabinet instead of in front.
        If cabArea.idSubAreaprop >= 10 Then
            dY = (cabArea.depthprop) + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cncPartTypes.virtualPanel).partTypeThickness + ((cabArea.idLevelprop) * 5) + 5 + 10
            ' This offset is area 0's depth plus the panel thickness, plus 5 per level, plus
            ' 15. With depth 560, thickness 19 and level 1 that is 560 + 19 + 5 + 15 = 599.
            dY = (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cncPartTypes.virtualPanel).partTypeThickness + ((cabArea.idLevelprop) * 5) + 5 + 10
            ' If the area starts beyond the back of area 0, the area's own depth is added as
            ' well and the extra 5 is dropped. With depth0 560, area depth 300, thickness 19
            ' and level 1 that is 560 + 300 + 19 + 5 + 10 = 894.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop < cabArea.posYprop Then
                dY = (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop) + (cabArea.depthprop) + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cncPartTypes.virtualPanel).partTypeThickness + ((cabArea.idLevelprop) * 5) + 10
            End If
        Else
            ' A front-side area with at least one front uses that first front's thickness in
            ' place of the panel thickness. The cube then clears the front itself: thickness
            ' 22 at level 0 gives -23.
            If cabArea.cabAreaParameters.fronts.Count > 0 Then
                dY = (0 - (cabArea.cabAreaParameters.fronts(0).useFrontThickness)) - ((cabArea.idLevelprop) * 5) - 1
            End If
        End If



        ' Both distances are zeroed here, so the values passed in never change the cube
        ' position.
        distSide = 0
        distTop = 0

        ' The four branches cycle with the level modulo 4, where Int(x/4) = x/4 tests
        ' divisibility. Level 5 fails the first test and passes (5-1)/4 = 1, so it takes the
        ' second branch. The branches differ only in their three angle arguments. The
        ' next-to-last argument, dZ * (level \ 4), grows by 50 every four levels: level 6
        ' gives 50. It is an integer division: Int(level / 4) there makes Mono 6.8's JIT abort
        ' on this method ("wrong maximal instruction length ... fconv_to_r8_x").
        If cabArea.idLevelprop = 0 Or Int(cabArea.idLevelprop / 4) = (cabArea.idLevelprop / 4) Then
            ' Y is area 0's posY plus dY, not this area's own posY, so all area cubes of one
            ' level share one depth plane.
            TelteDex2017.drawCubeTCArea(cabArea.posXprop + distSide, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + dY, cabArea.posZprop + distTop + ((cabArea.heightprop) - (distTop) - (distTop)) - dZ / 2, dZ, 0, -Math.PI / 2, 0, "cubeArea", cabArea.idCAprop, dZ * (cabArea.idLevelprop \ 4), 0)
        ElseIf cabArea.idLevelprop = 1 Or Int((cabArea.idLevelprop - 1) / 4) = ((cabArea.idLevelprop - 1) / 4) Then
            TelteDex2017.drawCubeTCArea(cabArea.posXprop + distSide, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + dY, cabArea.posZprop + distTop + ((cabArea.heightprop) - (distTop) - (distTop)) - dZ / 2, dZ, 0, -Math.PI / 2, -Math.PI / 2, "cubeArea", cabArea.idCAprop, dZ * (cabArea.idLevelprop \ 4), 0)
        ElseIf cabArea.idLevelprop = 2 Or Int((cabArea.idLevelprop - 2) / 4) = ((cabArea.idLevelprop - 2) / 4) Then
            TelteDex2017.drawCubeTCArea(cabArea.posXprop + distSide, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + dY, cabArea.posZprop + distTop + ((cabArea.heightprop) - (distTop) - (distTop)) - dZ / 2, dZ, Math.PI, -Math.PI / 2, 0, "cubeArea", cabArea.idCAprop, dZ * (cabArea.idLevelprop \ 4), 0)
        ElseIf cabArea.idLevelprop = 3 Or Int((cabArea.idLevelprop - 3) / 4) = ((cabArea.idLevelprop - 3) / 4) Then
            TelteDex2017.drawCubeTCArea(cabArea.posXprop + distSide, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + dY, cabArea.posZprop + distTop + ((cabArea.heightprop) - (distTop) - (distTop)) - dZ / 2, dZ, Math.PI, Math.PI / 2, 0, "cubeArea", cabArea.idCAprop, dZ * (cabArea.idLevelprop \ 4), 0)
        End If


    End Sub

    ''' <summary>
    ''' Marks an interior area with a cube at its top right, starting two cube widths (100) in
    ''' from the area's right edge. Unlike DrawAreaCubeMiddle, it measures Y from the area's own
    ''' front or back, and it passes 1 rather than 0 as the final argument.
    ''' </summary>
    Sub DrawInteriorAreaCubeMiddle(ByVal cabArea As cabArea, distSide As Double, distTop As Double)

        Dim dZ As Integer = 50
        ' The (level + 2) term puts interior cubes two 5-unit steps further forward than area
        ' cubes of the same level. With thickness 19 and level 1 this gives -19 - 15 - 1 =
        ' -35.
        Dim dY As Double = (0 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cncPartTypes.virtualPanel).partTypeThickness) - ((cabArea.idLevelprop + 2) * 5) - 1

        If cabArea.idSubAreaprop >= 10 Then
            ' For rear sub-areas the offset becomes positive: thickness + 5 per level + 1. It
            ' is added to the area's back face (posY + depth) below.
            dY = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(cncPartTypes.virtualPanel).partTypeThickness) + ((cabArea.idLevelprop) * 5) + 1
        End If

        ' Zeroed before use, so the caller's values have no effect.
        distSide = 0
        distTop = 0


        ' The cube is drawn only when the area's bottom or top differs from its parent's,
        ' meaning the area is a height slice of the parent. A child spanning 0..720 inside a
        ' 0..720 parent gets no cube, while one spanning 0..360 does. idParentCAprop must be a
        ' valid index into cabAreaList.
        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).posZprop = cabArea.posZprop Or Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).heightprop = cabArea.posZprop + cabArea.heightprop Then
            If cabArea.idSubAreaprop >= 10 Then
                ' X = posX + width - 100: an area at posX 0 with width 600 places the cube at
                ' 500. Y starts at this area's back face.
                TelteDex2017.drawCubeTCArea(cabArea.posXprop + cabArea.widthprop - (2 * dZ), cabArea.posYprop + cabArea.depthprop + dY, cabArea.posZprop + distTop + ((cabArea.heightprop) - (distTop) - (distTop)) - dZ / 2, dZ, 0, -Math.PI / 2, 0, "cubeArea", cabArea.idCAprop, dZ * (cabArea.idLevelprop \ 4), 1)
            Else
                ' Front areas measure from their own front posY, so the cube follows the area
                ' rather than area 0.
                TelteDex2017.drawCubeTCArea(cabArea.posXprop + cabArea.widthprop - (2 * dZ), cabArea.posYprop + dY, cabArea.posZprop + distTop + ((cabArea.heightprop) - (distTop) - (distTop)) - dZ / 2, dZ, 0, -Math.PI / 2, 0, "cubeArea", cabArea.idCAprop, dZ * (cabArea.idLevelprop \ 4), 1)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Draws the active cabinet's panels from area 0, which spans the whole cabinet, then its
    ''' resize arrows, end and room arrows, and bounding cubes. All inputs come from globalVars
    ''' and the active cabParameterList entry, so these must be set before the call. Panels are
    ''' skipped in detail mode 4, but the arrows are still drawn.
    ''' </summary>
    Sub drawPartsOfCabinetMiddle()

        ' Everything below indexes cabAreaList(0), so an empty list ends the call before any
        ' drawing.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count = 0 Then Exit Sub


        ' With cabDetailMS equal to 4, no panels are drawn at all. Execution falls through to
        ' the arrow section.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS <> 4 Then
            drawcabSideLeftMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
            If TelteDex2017.Model1.Entities.Count > 0 Then
                Dim dPosY As Double = TelteDex2017.Model1.Entities(0).BoxMin.Y
            End If

            ' A single full-width top is drawn unless the top is divided and there is at least
            ' one vertical divider. The bottom panel below follows the same rule with
            ' cabDivideBottom.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = False Or globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 Then
                drawcabToppanelMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = False Or globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 Then
                drawcabBottompanelMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
            End If
            drawcabSideRightMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
            ' middle back
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel = 0 Or (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0) Then
                ' Reached when the back divide level is 0, or when the cabinet has neither
                ' horizontal nor vertical dividers.
                drawcabBackMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
            End If

            ' at middle
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).noDividersprop = 0 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = enumCabEnd.enumCabEndAngleLeft Or globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = enumCabEnd.enumCabEndFreeLeft) Then
                ' An extra left end side is drawn only for an angled or free left end, and
                ' only when the first left area has no dividers. firstAreaIDLeft must index
                ' cabAreaList.
                drawcabSideLeftLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
            End If
            If TelteDex2017.Model1.Entities.Count > 0 Then
                Dim dPosY As Double = TelteDex2017.Model1.Entities(0).BoxMin.Y
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDRight).noDividersprop = 0 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = enumCabEnd.enumCabEndAngleRight Or globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = enumCabEnd.enumCabEndFreeRight) Then
                ' The right end side is drawn when area 0 has no fronts. It is skipped only
                ' when area 0's first front id points to a part whose name equals
                ' nameSeiteRechts.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idFrontprop.Count = 0 Then
                    drawcabSideRightRight(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
                ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idFrontprop(0)).partName = nameSeiteRechts Then
                    drawcabSideRightRight(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
                End If
            End If
            If TelteDex2017.Model1.Entities.Count > 0 Then
                Dim dPosY As Double = TelteDex2017.Model1.Entities(0).BoxMin.Y
            End If

        End If

        ' Arrows and bounding cubes are left out whenever exportOBJreal is True.
        If (globalVars.movingMouse = globalVars.movingMouse Or globalVars.moveCabinetXY = True) And Not globalVars.exportOBJreal Then

            ' The cabinet spans from posY - depth to posY, so Y = posY - depth/2 is its
            ' mid-depth. For a cabinet other than index 0, the height arrow moves to the
            ' bottom and points down when either of two things holds: left snap slot 1 is 3,
            ' 4, 7 or 8, or any of the four top snap-area slots is set (above -1). The
            ' right-snap case below has no index condition. Otherwise the arrow sits at the
            ' top, e.g. posX 1000, width 600, depth 560, height 720 gives (1300, -280, 720).
            If globalVars.cabParameterActive > 0 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 3 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 4 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 7 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 8 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopBack(1) > -1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaLeftTopFront(1) > -1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(1) > -1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(1) > -1) Then
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop)), 200, 80, 50, 70, New Vector3D(0, 0, -1), "ArrowCabHeight-", 0)
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 3 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 4 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 7 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 8 Then
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop)), 200, 80, 50, 70, New Vector3D(0, 0, -1), "ArrowCabHeight-", 0)
            Else
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight), 200, 80, 50, 70, New Vector3D(0, 0, 1), "ArrowCabHeight", 0)
            End If

            ' Left or right snap slot 1 equal to 31 or 41 fixes which side carries the width
            ' arrow. The "-" tag marks the arrow on the left face pointing toward -X.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 31 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 41 Then
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop), Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2), 200, 80, 50, 70, New Vector3D(-1, 0, 0), "ArrowCabWidth-", 0)
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 31 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 41 Then
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2), 200, 80, 50, 70, New Vector3D(1, 0, 0), "ArrowCabWidth", 0)
            Else
                ' With nothing attached on the right (all three right slots below 0), or with
                ' cabinet 0 active, the width arrow goes on the right face. Otherwise it goes
                ' on the left face.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopBack(1) < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapAreaRightTopFront(1) < 0 Then
                    drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2), 200, 80, 50, 70, New Vector3D(1, 0, 0), "ArrowCabWidth", 0)
                ElseIf globalVars.cabParameterActive = 0 Then
                    drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2), 200, 80, 50, 70, New Vector3D(1, 0, 0), "ArrowCabWidth", 0)
                Else
                    drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop), Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2), 200, 80, 50, 70, New Vector3D(-1, 0, 0), "ArrowCabWidth-", 0)
                End If

            End If

            ' The depth arrow appears only when startPelraTo is set. It sits on the back face
            ' pointing +Y for a non-first cabinet whose left snap slot 1 is 1 or 4, and on the
            ' front face (posY - depth) pointing -Y otherwise.
            If globalVars.startPelraTo Then
                If globalVars.cabParameterActive > 0 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = 4) Then
                    drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop), Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2), 200, 80, 50, 70, New Vector3D(0, 1, 0), "ArrowCabDepth-", 0)
                Else
                    drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth / 2, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2), 200, 80, 50, 70, New Vector3D(0, -1, 0), "ArrowCabDepth", 0)
                End If
            End If


            ' dRotate turns an end angle in degrees into radians relative to 90: 135 gives
            ' -(45/180)π = -π/4, and 90 gives 0. An angle of 0 is forced to 0 rather than
            ' +π/2. The right-end block can overwrite the left value, and whichever value
            ' remains is passed to both end arrows.
            Dim dRotate As Double = 0
            ' A straight left end (neither angled nor free) with isLight False gets two
            ' floor-level arrows 100 units left of the cabinet. One sits at the front pointing
            ' +Y, the other at the back pointing -Y.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop <> enumCabEnd.enumCabEndAngleLeft And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop <> enumCabEnd.enumCabEndFreeLeft And globalVars.isLight = False Then
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + -100, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + 0), 200, 80, 50, 70, New Vector3D(0, 1, 0), "ArrowCabEndLeftAngleDist", 0)
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + -100, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop), Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + 0), 200, 80, 50, 70, New Vector3D(0, -1, 0), "ArrowCabEndLeftAngleDistBack", 0)
            Else
                dRotate = -1 * (((globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleprop) - 90) / 180) * Math.PI
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleprop = 0 Then dRotate = 0
            End If


            ' Mirrors the left case, 100 units beyond the right face at posX + cabWidth + 100.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop <> enumCabEnd.enumCabEndAngleRight And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop <> enumCabEnd.enumCabEndFreeRight And globalVars.isLight = False Then
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth + 100, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + -globalVars.cabDepth, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + 0), 200, 80, 50, 70, New Vector3D(0, 1, 0), "ArrowCabEndRightAngleDist", 0)
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + globalVars.cabWidth + 100, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop), Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + 0), 200, 80, 50, 70, New Vector3D(0, -1, 0), "ArrowCabEndRightAngleDistBack", 0)
            Else
                dRotate = -1 * (((globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleprop) - 90) / 180) * Math.PI
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleprop = 0 Then dRotate = 0

                ' This arrow uses absolute coordinates that are not offset by the cabinet
                ' position. X = right area posX + width - end depth + angle-distance depth,
                ' and Y = -(end length) - 100. With values 0, 600, 300, 50 and 400 it lands at
                ' (350, -500, 0).
                drawArrowTC(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDRight).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDRight).widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthRightprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightLengthprop - 100, 0), 200, 80, 50, 70, New Vector3D(1, 0, 0), "ArrowCabEndRightAngleDistRight", dRotate)
            End If

            ' Only an angled left end uses its end length for the arrow's Y offset; every
            ' other end type, free included, uses the cabinet depth. A length of 450 places
            ' the arrow at posY - 450.
            Dim dDepth As Double = -(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - 0)
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop <> enumCabEnd.enumCabEndAngleLeft Then dDepth = -globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop

            If globalVars.isLight = False Then
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + 0, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + dDepth, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2), 200, 80, 50, 70, New Vector3D(0, -1, 0), "ArrowCabEndLeft", dRotate)
            End If


            ' Same rule for the right end. The arrow's X below is taken from
            ' Val(cabParaWidthprop) rather than cabWidth.
            dDepth = -(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightLengthprop - 0)
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop <> enumCabEnd.enumCabEndAngleRight Then dDepth = -globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop

            If globalVars.isLight = False Then
                drawArrowTC(New Point3D(Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop) + 0, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop) + dDepth, Val(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop) + globalVars.cabHeight / 2), 200, 80, 50, 70, New Vector3D(0, -1, 0), "ArrowCabEndRight", dRotate)
            End If


            If TelteDex2017.Model1.Entities.Count > 0 Then
                Dim dPosY As Double = TelteDex2017.Model1.Entities(0).BoxMin.Y
            End If
            ' Sloped-wall arrows appear only while cabinet 0 is active and drawRoom3D is above
            ' 0. Each side gets a downward height arrow at its wall and a width arrow at
            ' ceiling height. The right side is measured back from roomWidth.
            If globalVars.cabParameterActive = 0 And globalVars.drawRoom3D > 0 Then
                drawArrowTC(New Point3D(0, 0, slSZ), 200, 80, 50, 70, New Vector3D(0, 0, -1), "ArrowSLHeight", 0)
                drawArrowTC(New Point3D(slSX, 0, roomHeight), 200, 80, 50, 70, New Vector3D(-1, 0, 0), "ArrowSLWidth", 0)

                drawArrowTC(New Point3D(roomWidth, 0, srSZ), 200, 80, 50, 70, New Vector3D(0, 0, -1), "ArrowSRHeight", 0)
                drawArrowTC(New Point3D(roomWidth - srSX, 0, roomHeight), 200, 80, 50, 70, New Vector3D(1, 0, 0), "ArrowSRWidth", 0)
            End If

            ' The two corners are the cabinet box grown by 1 on every side: X from posX - 1 to
            ' posX + width + 1, and Y from posY - depth - 1 to posY + 1. A cabinet at posX 0
            ' with width 600 therefore spans -1 to 601.
            TelteDex2017.drawCubesTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabWidth + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight + 1)

        End If

    End Sub


End Module
