' Computes positions and sizes of the left-side cabinet parts and passes them to drawing routines
' in cabDrawing and TelteDex2017. drawPartsOfCabinetLeft draws the parts shared by the whole
' cabinet, and drawPartsInCabinetLeft draws the parts owned by one area. drawcabBackLeft works out
' how far a back panel reaches past the area on each edge. DrawAreaCubeLeft and
' DrawInteriorAreaCubeLeft place 50-unit "cubeArea" markers near an area's top. Every routine
' reads the active cabinet through globalVars.cabParameterList(globalVars.cabParameterActive), so
' that index and its area list must be set before any call.
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.DllImportAttribute
Imports System.Math
Partial Module cabDrawingLeft

    ''' <summary>
    ''' Places one 50-unit cube for the area beyond its far X edge at Z = posZ + height − 25, and
    ''' picks one of four rotations from the level. Its second-to-last argument, lenCube * (level \
    ''' 4), is 0 for levels 0–3 and 50 for levels 4–7.
    ''' </summary>
    Public Sub DrawAreaCubeLeft(ByVal cabArea As cabArea, ByVal distSide As Double, ByVal distTop As Double)
        ' draw cubes for areas with cabinet areas
        Dim offsetPart As Double
        Dim lenCube As Integer
        ' The X offset steps out by 5 per level: with a partType(12) thickness of 19 and level 2
        ' it is 19 + 10 − 1 = 28 past the area's far X edge.
        offsetPart = globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + cabArea.idLevelprop * 5 - 1

        ' Sub-areas numbered 10 and above put the thickness on the other side, so thickness 19 at
        ' level 2 gives −19 + 10 + 1 = −8.
        If cabArea.idSubAreaprop >= 10 Then
            offsetPart = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + cabArea.idLevelprop * 5 + 1
        End If
        ' distSide and distTop are reset to zero, so the passed values never move the cube, and
        ' the Z formula reduces to posZ + height − lenCube / 2. Being ByVal, the caller's
        ' variables stay untouched.
        lenCube = 50
        distSide = 0
        distTop = 0
        ' Int(x / 4) = x / 4 tests whether x is a multiple of 4, so the four branches cycle the
        ' cube orientation through levels 0–3. The branches are checked in order, so level 4 takes
        ' the first branch and level 5 the second. The cube's last argument is an integer division
        ' (level \ 4): Int(level / 4) there makes Mono 6.8's JIT abort on this method.
        If (cabArea.idLevelprop = 0) Or (Int(cabArea.idLevelprop / 4) = cabArea.idLevelprop / 4) Then
            ' calculate 4 area-cube positions on front plane
            TelteDex2017.drawCubeTCArea(cabArea.posXprop + cabArea.widthprop + offsetPart, cabArea.posYprop + distSide, cabArea.posZprop + distTop + (cabArea.heightprop - distTop - distTop) - lenCube / 2, lenCube, 0, -Math.PI / 2, 0, "cubeArea", cabArea.idCAprop, lenCube * (cabArea.idLevelprop \ 4), 0)

        ElseIf (cabArea.idLevelprop = 1) Or (Int((cabArea.idLevelprop - 1) / 4) = (cabArea.idLevelprop - 1) / 4) Then
            ' calculate 4 area-cube positions on bottom plane
            TelteDex2017.drawCubeTCArea(cabArea.posXprop + cabArea.widthprop + offsetPart, cabArea.posYprop + distSide, cabArea.posZprop + distTop + (cabArea.heightprop - distTop - distTop) - lenCube / 2, lenCube, 0, -Math.PI / 2, -Math.PI / 2, "cubeArea", cabArea.idCAprop, lenCube * (cabArea.idLevelprop \ 4), 0)
        ElseIf (cabArea.idLevelprop = 2) Or (Int((cabArea.idLevelprop - 2) / 4) = (cabArea.idLevelprop - 2) / 4) Then
            ' calculate 4 area-cube positions on back plane
            TelteDex2017.drawCubeTCArea(cabArea.posXprop + cabArea.widthprop + offsetPart, cabArea.posYprop + distSide, cabArea.posZprop + distTop + (cabArea.heightprop - distTop - distTop) - lenCube / 2, lenCube, Math.PI, -Math.PI / 2, 0, "cubeArea", cabArea.idCAprop, lenCube * (cabArea.idLevelprop \ 4), 0)
        ElseIf (cabArea.idLevelprop = 3) Or (Int((cabArea.idLevelprop - 3) / 4) = (cabArea.idLevelprop - 3) / 4) Then
            ' calculate 4 area-cube positions on top plane
            TelteDex2017.drawCubeTCArea(cabArea.posXprop + cabArea.widthprop + offsetPart, cabArea.posYprop + distSide, cabArea.posZprop + distTop + (cabArea.heightprop - distTop - distTop) - lenCube / 2, lenCube, Math.PI, Math.PI / 2, 0, "cubeArea", cabArea.idCAprop, lenCube * (cabArea.idLevelprop \ 4), 0)
        End If


    End Sub

    ''' <summary>
    ''' Draws a marker cube for an interior area only when the area covers part of its parent's
    ''' height. Its Y sits two cube lengths back from the area's far Y edge (posY + depth − 100). It
    ''' passes 1 as the last argument where DrawAreaCubeLeft passes 0.
    ''' </summary>
    Public Sub DrawInteriorAreaCubeLeft(ByVal cabArea As cabArea, ByVal distSide As Double, ByVal distTop As Double)
        ' draw cubes  for interior areas with cabinet areas
        Dim offsetPart As Double
        Dim lenCube As Integer
        ' The signs mirror DrawAreaCubeLeft: thickness 19 at level 1 gives −19 − 5 − 1 = −25, or
        ' +25 for sub-areas numbered 10 and up.
        offsetPart = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - cabArea.idLevelprop * 5 - 1
        If cabArea.idSubAreaprop >= 10 Then
            offsetPart = globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + cabArea.idLevelprop * 5 + 1
        End If
        lenCube = 50
        distSide = 0
        distTop = 0
        ' Skips the cube when the area starts at the parent's bottom and ends at its top, i.e.
        ' spans the parent's whole height; idParentCAprop must be a valid index into cabAreaList.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).posZprop = cabArea.posZprop) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).heightprop = cabArea.posZprop + cabArea.heightprop) Then
            ' no calculation
        Else
            ' Uses the same level \ 4 step as DrawAreaCubeLeft, but the rotation is fixed at (0,
            ' −π/2, 0) for every level.
            TelteDex2017.drawCubeTCArea(cabArea.posXprop + cabArea.widthprop + offsetPart, cabArea.posYprop + cabArea.depthprop - 2 * lenCube, cabArea.posZprop + distTop + (cabArea.heightprop - distTop - distTop) - lenCube / 2, lenCube, 0, -Math.PI / 2, 0, "cubeArea", cabArea.idCAprop, lenCube * (cabArea.idLevelprop \ 4), 1)
        End If
    End Sub

    ''' <summary>
    ''' Draws the parts that belong to the cabinet as a whole: the left side, shared top and bottom
    ''' panels and the angle arrow. Whether the first left area has dividers decides the start area;
    ''' with none, drawing starts from root area 0 and no left side is drawn here.
    ''' </summary>
    Public Sub drawPartsOfCabinetLeft()
        Dim angleEndSide As Double 'angle of left end side in cabinet
        Dim intStartArea As Integer
        intStartArea = globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).noDividersprop = 0 Then
            'cabinet is not divided
            intStartArea = 0 ' draw from root area
        Else
            drawcabSideLeftLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(intStartArea))
        End If
        ' One top panel is drawn here only when top panels are not split per area and
        ' cabEndLeftprop is 5; the split case is handled per level-1 area in
        ' drawPartsInCabinetLeft. Because the inner test repeats the divider check, intStartArea
        ' here is always firstAreaIDLeft.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = False) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5) Then
            ' create top panel parts for all areas
            ' draw top panel only, if the cabinet is divided
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).noDividersprop > 0 Then
                drawcabToppanelLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(intStartArea))
            End If
        End If
        ' Same rule for the bottom panel, driven by cabDivideBottom.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = False) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5) Then
            ' draw bottom panel only, if the cabinet is divided
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).noDividersprop > 0 Then
                ' create bottom panel parts for all areas
                drawcabBottompanelLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(intStartArea))
            End If
        End If
        ' Angle 0 leaves the arrow unrotated; any other value is read as degrees measured from 90
        ' and turned into negative radians, so 120 gives −π × 30 / 180 ≈ −0.524 and 90 also gives
        ' 0.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleprop = 0 Then
            'drawArrow for front view
            angleEndSide = 0
        Else
            angleEndSide = -Math.PI * ((globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleprop - 90.0) / 180)
        End If
        ' The arrow sits 100 before the first left area's Y start at Z 0, with X moved back from
        ' that area's far X edge by cabEndLeftAngleDistDepthLeftprop. It points along −X and is
        ' turned by angleEndSide.
        cabDrawing.drawArrowTC(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthLeftprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop - 100, 0), 200, 80, 50, 70, New Vector3D(-1, 0, 0), "ArrowCabEndLeftAngleDistLeft", angleEndSide)
    End Sub

    ''' <summary>
    ''' Draws the parts owned by one cabinet area in this order: back panel, per-area top and bottom
    ''' panels, divider, hole rows, then front and interior parts.
    ''' </summary>
    Public Sub drawPartsInCabinetLeft(ByVal cabArea As cabArea)
        ' calculate Back side panel
        ' the back panel should be created for the level-0 area
        If cabArea.idLevelprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel Or
            (cabArea.idLevelprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0) Or
            (cabArea.idLevelprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0) Or
            (cabArea.idLevelprop >= 2 And cabArea.idLevelprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel And cabArea.cabAreaParameters.noHDivider = 0 And cabArea.cabAreaParameters.noVDivider = 0) Then

            ' A back is wanted at cabDivideBackLevel itself, at level 0 when the cabinet has no
            ' vertical dividers, and at level 1 when it has no horizontal dividers. It is also
            ' wanted at levels from 2 up to below cabDivideBackLevel when this area has no
            ' dividers of either kind. backDelete still suppresses it in every case.
            If Not cabArea.cabAreaParameters.backDelete Then
                drawcabBackLeft(cabArea)
            End If
        End If
        ' create top panel parts
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = True And cabArea.idLevelprop = 1 Then
            drawcabToppanelLeft(cabArea)
        End If
        ' create bottom panel parts
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom = True And cabArea.idLevelprop = 1 Then
            drawcabBottompanelLeft(cabArea)
        End If

        ' create divider parts
        If cabArea.lastInRowprop = False And cabArea.directionDividersprop = 1 Then
            drawcabVerticalDividerLeft(cabArea)
        ElseIf cabArea.lastInRowprop = False And cabArea.directionDividersprop = 2 And cabArea.idParentCAprop > globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft Then
            drawcabHorizontalDividerLeft(cabArea)
        End If

        ' create holes in side panels
        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1) And (cabArea.cabAreaParameters.cabIDCI = 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDLeft >= 0) Then
            cabDrawing.drawRowOfHoles(cabArea, 1, -1, -1)
        ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDLeft = -1) And (cabArea.cabAreaParameters.cabIDCI = 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType <> 0) Then
            'only draw 1 row of holes from the parent area
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 Then
                ' With lastAreaIDLeft = −1 the rows come from the parent area instead, as one
                ' full-height row when the type is 1 or the cabinet has no horizontal dividers.
                cabDrawing.drawRowOfHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop), 1, -1, -1)
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3 Then
                Dim intCountHoles, intMax As Integer
                ' For types 2 and 3 there is one row per horizontal section. With 2 horizontal
                ' dividers intMax is 3, and areas 1 to 3 of cabAreaList each bound a row from posZ
                ' to posZ + height instead of the −1, −1 the other calls pass.
                intMax = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop + 1
                For intCountHoles = 1 To intMax
                    cabDrawing.drawRowOfHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop), 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(intCountHoles).posZprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(intCountHoles).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(intCountHoles).heightprop)
                Next
            End If
        End If

        ' Fronts and interiors are computed last, after this area's panels, divider and holes.
        If cabArea.cabAreaParameters.fronts.Count > 0 Then
            calcFrontPartsleft(cabArea)
        End If
        If cabArea.cabAreaParameters.interiors.Count > 0 Then
            calcInteriorPartsLeft(cabArea)
        End If
    End Sub

    ''' <summary>
    ''' Sizes and draws the back panel of an area, enlarging it on each edge by how far it reaches
    ''' into a groove or a neighbouring part; areas with idCI above 0 get no back.
    ''' </summary>
    Public Sub drawcabBackLeft(ByVal cabAreaIn As cabArea)
        ' calculate and draw back side panel
        If cabAreaIn.idCI <= 0 Then
            Dim tabOffset As Double
            Dim tabOffsetDBLeft As Double 'offset double back left
            Dim tabOffsetDBRight As Double 'offset double back right
            Dim tabOffsetDBTop As Double 'offset double back top
            Dim tabOffsetDBBottom As Double 'offset double back bottom
            Dim dblRemovalInside As Double 'Removal of insider regions

            tabOffset = 0
            ' Only back detail types 1 and 2 use a groove. Any other value leaves every edge
            ' offset at 0, so the panel matches the area size plus the per-area offsets.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                tabOffset = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDepth
            End If
            tabOffsetDBLeft = tabOffset
            tabOffsetDBRight = tabOffset
            tabOffsetDBTop = tabOffset
            tabOffsetDBBottom = tabOffset
            ' dblRemovalInside is taken off a part's total thickness before halving, for edges
            ' that lie inside the cabinet.
            dblRemovalInside = 5
            ' Edges on the first left area's outer boundary keep the groove depth. An edge inside
            ' it takes half of partType(8) thicknessGes less 5, so 19 gives (19 − 5) / 2 = 7. The
            ' left edge also needs a level above 1 or cabDetailMS below 2.
            If tabOffset > 0 Then
                ' try for the default values to fit the panel into the tab
                If (cabAreaIn.posYprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop) And ((cabAreaIn.idLevelprop > 1) Or (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS < 2)) Then
                    ' corect the offset of double-back panels inside
                    tabOffsetDBLeft = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes - dblRemovalInside) / 2
                End If
                ' The right edge counts as inside when posY + width ends before the first left
                ' area's posY + width.
                If (tabOffset > 0) And (cabAreaIn.posYprop + cabAreaIn.widthprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).widthprop) Then
                    ' corect the offset of double-back panels inside
                    tabOffsetDBRight = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes - dblRemovalInside) / 2
                End If
                ' Bottom and top edges use partType(3) instead of partType(8) for the same
                ' halving.
                If (tabOffset > 0) And (cabAreaIn.posZprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posZprop) Then
                    ' corect the offset of double-back panels in bottom area
                    tabOffsetDBBottom = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThicknessGes - dblRemovalInside) / 2
                End If
                If (tabOffset > 0) And (cabAreaIn.posZprop + cabAreaIn.heightprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).heightprop) Then
                    ' corect the offset of double-back panels in top area
                    tabOffsetDBTop = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThicknessGes - dblRemovalInside) / 2
                End If
                ' The deleted flags are checked after the inside corrections, so a missing top,
                ' bottom, left or right part sets that edge's offset to 0 before the per-area
                ' offsets are applied.
                If globalVars.cabParameterList(globalVars.cabParameterActive).topDeleted Then
                    tabOffsetDBTop = 0
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted Then
                    tabOffsetDBBottom = 0
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).leftDeleted Then
                    tabOffsetDBLeft = 0
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).rightDeleted Then
                    tabOffsetDBRight = 0
                End If
            End If

            ' The panel starts at posY − left and posZ − bottom, and its size adds all four
            ' offsets. So a positive bottom or left value extends it, while a positive top or
            ' right value shortens it. With height 700, top and bottom 7 and offsetBackTop 2, the
            ' height is 700 + 7 + 5 = 712.
            tabOffsetDBBottom = tabOffsetDBBottom + cabAreaIn.cabAreaParameters.offsetBackBottom
            tabOffsetDBTop = tabOffsetDBTop - cabAreaIn.cabAreaParameters.offsetBackTop
            tabOffsetDBLeft = tabOffsetDBLeft + cabAreaIn.cabAreaParameters.offsetBackLeft
            tabOffsetDBRight = tabOffsetDBRight - cabAreaIn.cabAreaParameters.offsetBackRight


            ' Drawn only when lastAreaIDLeft is not −1 and the area is above level 0. The panel
            ' lies in the YZ plane with partType(9) thickness, placed just before the area's X
            ' start so that it ends at posX.
            If globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDLeft > -1 And cabAreaIn.idLevelprop > 0 Then
                cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness, cabAreaIn.posYprop - tabOffsetDBLeft, cabAreaIn.posZprop - tabOffsetDBBottom, globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness, cabAreaIn.depthprop + tabOffsetDBLeft + tabOffsetDBRight, cabAreaIn.heightprop + tabOffsetDBBottom + tabOffsetDBTop, cabAreaIn.idCAprop, cabConstants.nameRW, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub


End Module
