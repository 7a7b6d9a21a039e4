' Draws the internal fittings of one cabinet area for the right-hand view, choosing a drawer,
' shelf, lower base or top frame by the interior's typeID and building each from drawPart or
' drawDrawerMiddle. Each branch first narrows the vertical band given by ukInterior and
' heightInterior, then places parts in it. Both values are passed by value, so these changes stay
' inside the call. A typeID outside 2 to 5 draws nothing.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

Partial Module cabDrawingRight
#Region "Interior"
    ''' <summary>
    ''' ukInterior is the lower edge of the free band and heightInterior its height, while areaIDStr
    ''' only goes into the drawn parts' names.
    ''' </summary>
    Public Sub drawcabInteriorRight(ByVal cabAreaIn As cabArea, ByVal interiorIn As cabAreaParameter.interior, ByVal ukInterior As Double, ByVal heightInterior As Double, ByVal depthInterior As Double, ByVal areaIDStr As String)
        ''set position
        Dim positionY As Double
        ' Sub-area 10 puts the interior against the back: with posY 0, depth 600 and depthInterior
        ' 400, positionY is 200. Other areas use the parent area's offset when it is nonzero, else
        ' the cabinet-wide one.
        If cabAreaIn.idSubAreaprop = 10 Then
            positionY = cabAreaIn.posYprop + cabAreaIn.depthprop - depthInterior
        Else
            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior <> 0 Then
                positionY = cabAreaIn.posYprop + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
            Else
                positionY = cabAreaIn.posYprop + cabParameterList(cabParameterActive).cabOffsetInterior
            End If
        End If

        If interiorIn.typeID = 2 Then 'open Drawer
            ' If the band fits drawer plus distBottom, the drawer is raised by distBottom. If it
            ' fits only the drawer, the drawer goes to the top. Example: height 300, drawerHeight
            ' 200, distBottom 150 fails 300 > 350, so ukInterior rises by 100 and the height
            ' becomes 200.
            If interiorIn.distBottom > 0 Then
                If heightInterior > interiorIn.drawerHeight + interiorIn.distBottom Then
                    ukInterior = ukInterior + interiorIn.distBottom
                    heightInterior = heightInterior - interiorIn.distBottom
                ElseIf heightInterior > interiorIn.drawerHeight Then
                    ukInterior = ukInterior + heightInterior - interiorIn.drawerHeight
                    heightInterior = interiorIn.drawerHeight
                End If
            Else
                ' With no bottom gap the lower edge stays put, and only the height shrinks, by
                ' distTop or down to drawerHeight.
                If heightInterior > interiorIn.drawerHeight + interiorIn.distTop Then
                    ukInterior = ukInterior
                    heightInterior = heightInterior - interiorIn.distTop
                ElseIf heightInterior > interiorIn.drawerHeight Then
                    ukInterior = ukInterior
                    heightInterior = interiorIn.drawerHeight
                End If
            End If
            ' The drawer is drawn from drawerHeight and the adjusted ukInterior, not from
            ' heightInterior.
            Call drawDrawerMiddle(cabAreaIn, interiorIn.drawerHeight, ukInterior, 2, cabAreaIn.cabAreaParameters.areaIDString, cabAreaIn.posYprop, interiorIn.drawerDepth)
        ElseIf interiorIn.typeID = 3 Then 'fach
            ' In the shelf, base and top branches, a positive distBottom becomes the band height
            ' above ukInterior. Otherwise distTop is taken off the band height.
            If interiorIn.distBottom > 0 Then
                heightInterior = interiorIn.distBottom
            ElseIf interiorIn.distTop > 0 Then
                heightInterior = heightInterior - interiorIn.distTop
            End If
            Dim backY As Double
            ' The shelf's position is taken along X: distBack in from the far edge, or mid-width.
            If interiorIn.distBack > 0 Then
                backY = cabAreaIn.posXprop + cabAreaIn.widthprop - interiorIn.distBack
            Else
                backY = cabAreaIn.posXprop + cabAreaIn.widthprop / 2
            End If

            Dim Width As Double = cabAreaIn.widthprop
            ' The last area in a row spans its own depth plus the depth of area 0.
            If cabAreaIn.lastInRowprop = True Then
                Width = cabAreaIn.depthprop + cabParameterList(cabParameterActive).cabAreaList(0).depthprop
            End If

            ' The shelf is centred on backY, and its top face lies at ukInterior + heightInterior.
            Call drawPart(backY - cabParameterList(cabParameterActive).partType(18).partTypeThickness / 2, cabAreaIn.posYprop, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabParameterList(cabParameterActive).partType(18).partTypeThickness, Width, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.idCAprop, "interiorCR\" & areaIDStr, "YZ", cabAreaIn.idCAprop, "f0")
        ElseIf interiorIn.typeID = 5 Then 'lowerBase
            If interiorIn.distBottom > 0 Then
                heightInterior = interiorIn.distBottom
            ElseIf interiorIn.distTop > 0 Then
                heightInterior = heightInterior - interiorIn.distTop
            End If
            ' heightBase is the fixed drop from the band's top to the rail's top.
            Dim heightBase As Double = 50

            Dim backY As Double
            ' middleY keeps positionY from before the mid-depth shift below, because the floor
            ' board starts there.
            Dim middleY As Double = positionY
            If interiorIn.distBack > 0 Then
                backY = cabAreaIn.posYprop + (cabAreaIn.depthprop - interiorIn.distBack)
            Else
                positionY = positionY + cabAreaIn.depthprop / 2
                backY = positionY
            End If

            Call drawPart(cabAreaIn.posXprop, backY - cabParameterList(cabParameterActive).partType(18).partTypeThickness / 2, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness - heightBase, cabAreaIn.widthprop, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.idCAprop, "interiorCR\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0")
            ' The floor runs from middleY to the back: posY 0, depth 600 and middleY 20 give a
            ' board 580 deep, flush with the band top.
            Call drawPart(cabAreaIn.posXprop, middleY, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(4).partTypeThickness, cabAreaIn.widthprop, cabAreaIn.posYprop - middleY + cabAreaIn.depthprop, cabParameterList(cabParameterActive).partType(4).partTypeThickness, cabAreaIn.idCAprop, nameFachBoden, "XY", cabAreaIn.idCAprop, "f0")
        ElseIf interiorIn.typeID = 4 Then 'top
            If interiorIn.distBottom > 0 Then
                heightInterior = interiorIn.distBottom
            ElseIf interiorIn.distTop > 0 Then
                heightInterior = heightInterior - interiorIn.distTop
            End If
            Dim backY As Double
            If interiorIn.distBack > 0 Then
                backY = cabAreaIn.posYprop + (cabAreaIn.depthprop - interiorIn.distBack)
            Else
                positionY = positionY + cabAreaIn.depthprop / 2
                backY = positionY
            End If
            Dim heightTop As Double = 50

            ' The top frame uses partType 19 for all its parts, starting with two short uprights
            ' at the left and right edges, each a fifth of the band height.
            Call drawPart(cabAreaIn.posXprop, backY - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior / 5, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0")
            Call drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - cabParameterList(cabParameterActive).partType(19).partTypeThickness, backY - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior / 5, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0")
            ' Taller uprights stand at the same spots and end heightTop below the band top, so a
            ' height of 500 gives 450.
            Call drawPart(cabAreaIn.posXprop, backY - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior - heightTop, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0")
            Call drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - cabParameterList(cabParameterActive).partType(19).partTypeThickness, backY - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior - heightTop, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0")
            ' The cross bar's upper face lies heightTop below the band top.
            Call drawPart(cabAreaIn.posXprop, backY - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(19).partTypeThickness - heightTop, cabAreaIn.widthprop, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0")
            ' The centre post starts at mid-height and ends at the bar's upper face: with height
            ' 500 it runs from 250 to 450 above ukInterior.
            Call drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop / 2 - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, backY - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior + heightInterior / 2, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior / 2 - heightTop, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0")
        End If
    End Sub
#End Region

End Module
