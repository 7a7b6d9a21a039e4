Imports TelteDex.Constants
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports DevComponents.DotNetBar.Controls
Imports TelteDex
Imports System.Collections.Generic
Imports ccUICSharpPart

Partial Module cabDrawingMiddle

#Region "draw Interior"
    ''' <summary>
    ''' Works out where one interior item sits in the area and draws it. The depth start goes into
    ''' posYinter, the bottom into ukInterior and the usable height into heightInterior. Then it
    ''' branches on typeID: 2 draws a drawer, 3 or 5 a clothes rail, 4 a clothes-rail frame and 7 a
    ''' pair of angled shelves. Only the drawer branch and the frame branch move ukInterior, so the
    ''' caller sees the new bottom for its next item.
    ''' </summary>
    Public Sub drawcabInteriorMiddle(ByVal cabAreaIn As cabArea, ByVal interiorIn As cabAreaParameter.interior, ByRef ukInterior As Double, ByVal heightInterior As Double, ByVal depthInterior As Double, ByVal areaIDStr As String, ByVal interiorC As Integer)

        Dim posYinter As Double

        ' Sub-area 10 pushes the interior against the area's back. For example, posY 20, depth 560
        ' and depthInterior 500 give 80.
        If cabAreaIn.idSubAreaprop = 10 Then
            posYinter = cabAreaIn.posYprop + cabAreaIn.depthprop - depthInterior
        Else
            ' Otherwise the parent area's own offsetInterior is used when it is nonzero, and the
            ' cabinet-wide cabOffsetInterior is the fallback.
            If cabParameterList(cabParameterActive).cabAreaList.Item(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior <> 0 Then
                posYinter = cabAreaIn.posYprop + cabParameterList(cabParameterActive).cabAreaList.Item(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
            Else
                posYinter = cabAreaIn.posYprop + cabParameterList(cabParameterActive).cabOffsetInterior
            End If
        End If

        ' With front type 2 and at least one front, the interior moves back by the front's
        ' thickness. The first front part's thickness is used when a part already exists, else the
        ' total thickness of part type 12.
        If cabAreaIn.cabAreaParameters.Fronttype = 2 And cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
            If cabAreaIn.idFrontprop.Count > 0 Then
                posYinter = posYinter + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partThickness
            Else
                posYinter = posYinter + cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
            End If

        ElseIf cabParameterList(cabParameterActive).cabAreaList.Item(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 And cabParameterList(cabParameterActive).cabAreaList.Item(cabAreaIn.idParentCAprop).cabAreaParameters.fronts.Count > 0 Then
            ' The same front shift is made when the parent area, not this one, has front type 2
            ' with fronts.
            If cabParameterList(cabParameterActive).cabAreaList.Item(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 Then
                posYinter = posYinter + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList.Item(cabAreaIn.idParentCAprop).idFrontprop(0)).partThickness
            Else
                posYinter = posYinter + cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
            End If
        End If


        ' offsetDrawerTop starts as the top gap and is added to ukInterior after drawing, so the
        ' next item starts above the gap. offsetDrawerBottom is subtracted there again.
        If interiorIn.typeID = 2 Then 'Drawer
            Dim offsetDrawerTop As Double = interiorIn.distTop
            Dim offsetDrawerBottom As Double = 0


            ' In startPelraTo mode a bottom distance of exactly 1 counts as no bottom distance.
            If startPelraTo = True AndAlso (interiorIn.distBottom = 1) Then interiorIn.distBottom = 0

            If (interiorIn.distBottom <> 0) And interiorIn.drawerHeight = 0 And startPelraTo Then

                Dim interierHeigt As Double = interiorIn.drawerHeight
                ' drawerHeight is zero in this branch, so interierHeigt always equals
                ' heightInterior here. The first test below therefore holds for any positive
                ' distBottom.
                If interierHeigt = 0 Then interierHeigt = heightInterior

                'BIld(2-4): Wenn der Abstand zwischen B?den node gro? als die Schubladehoche sein.
                If heightInterior + interiorIn.distBottom > interierHeigt Then
                    ' Only the bottom moves up by the gap and the height stays as passed in. For
                    ' example, uk 100 and distBottom 30 give 130.
                    ukInterior = ukInterior + interiorIn.distBottom
                    'BIld(5-9): Wenn Shubladehohe kleine als Interior Hohe(Raumhohe - Obere Abstand) sein, 
                ElseIf heightInterior > interierHeigt Then
                    ukInterior = ukInterior + (heightInterior - interierHeigt)
                    heightInterior = interiorIn.drawerHeight
                    'BIld(10-12):wen Contersunk wird neu berechnet.
                ElseIf (heightInterior + interiorIn.distBottom) <= interierHeigt And (ukInterior + interierHeigt) <= (cabAreaIn.posZprop + cabAreaIn.heightprop) Then
                    ' The drawer starts above the bottom gap, and its height is the full height
                    ' less that gap and any top gap.
                    ukInterior = ukInterior + interiorIn.distBottom
                    heightInterior = (interierHeigt - interiorIn.distBottom)
                    If interiorIn.distTop <> 0 Then heightInterior = heightInterior - interiorIn.distTop
                    'BIld(13-15):wen Contersunk wird neu berechnet.SchuBlade gr??er ist oben Blatten kommt nicht.
                ElseIf (heightInterior + interiorIn.distBottom) <= interierHeigt And (ukInterior + interiorIn.distBottom + interierHeigt) > (cabAreaIn.posZprop + cabAreaIn.heightprop) Then
                    ukInterior = ukInterior + interiorIn.distBottom
                    ' The height is clipped so the drawer ends at the area's top edge. The bottom
                    ' gap is kept in offsetDrawerBottom so that it is taken off again when
                    ' ukInterior is advanced.
                    heightInterior = cabAreaIn.posZprop + cabAreaIn.heightprop - ukInterior
                    If interiorIn.distTop <> 0 Then heightInterior = heightInterior - interiorIn.distTop
                    offsetDrawerBottom = interiorIn.distBottom
                End If

            ElseIf startPelraTo Then
                'BIld(2-4): Nicht abz?glich The Dritte Dimention,deshalb die Drawerhonhe ist gr??er als 10cm.
                If interiorIn.drawerHeight > 10 Then
                    ' A drawerHeight above 10 is taken as a fixed height placed above the bottom
                    ' gap.
                    ukInterior = ukInterior + interiorIn.distBottom
                    heightInterior = interiorIn.drawerHeight
                ElseIf heightInterior + interiorIn.distTop >= interiorIn.drawerHeight Then
                    ukInterior = ukInterior
                    If ukInterior = cabAreaIn.posZprop And interiorIn.distTop > 0 Then
                        ' A drawer starting at the area's bottom with a top gap lifts the whole
                        ' stack so it ends at the area top. For example, posZ 0, height 800,
                        ' drawerHeight 180, distTop 20 and 3 interiors give 800 - 600 = 200.
                        ukInterior = ukInterior + cabAreaIn.heightprop - (interiorIn.drawerHeight + interiorIn.distTop) * cabAreaIn.cabAreaParameters.interiors.Count

                    Else
                        ' The interior index is the number after the last "_" once every "i" is
                        ' removed. "3_i2" gives 2; Val gives 0 for text that is not a number.
                        Dim parts() As String = Split(Replace(areaIDStr, "i", ""), "_")
                        If parts.Count > 0 Then
                            ' Only the last of several interiors is pinned so that its top sits
                            ' distTop below the area top.
                            If Val(parts.Last) = cabAreaIn.cabAreaParameters.interiors.Count And cabAreaIn.cabAreaParameters.interiors.Count > 1 And interiorIn.drawerHeight > 0 And interiorIn.distTop > 0 Then
                                ukInterior = cabAreaIn.posZprop + cabAreaIn.heightprop - (interiorIn.drawerHeight + interiorIn.distTop)
                            End If
                        End If


                    End If
                    heightInterior = heightInterior
                ElseIf heightInterior > interiorIn.drawerHeight Then
                    ukInterior = ukInterior
                    ' The bottom stays where it is and the height is capped to drawerHeight.
                    heightInterior = interiorIn.drawerHeight
                End If
            Else
                ' Without startPelraTo, a bottom gap takes precedence over a fixed drawer height.
                ' The four cases are tested in order and the first match wins.
                If interiorIn.distBottom > 0 Then
                    If heightInterior + interiorIn.distBottom > interiorIn.drawerHeight Then
                        ' For example, height 400, distBottom 30 and drawerHeight 200 give uk + 30
                        ' and height 370.
                        ukInterior = ukInterior + interiorIn.distBottom
                        heightInterior = heightInterior - interiorIn.distBottom
                    ElseIf heightInterior > interiorIn.drawerHeight Then
                        ' The bottom is lifted so a drawer of drawerHeight ends at the top of the
                        ' available height.
                        ukInterior = ukInterior + (heightInterior - interiorIn.drawerHeight)
                        heightInterior = interiorIn.drawerHeight
                    ElseIf (heightInterior + interiorIn.distBottom) < interiorIn.drawerHeight And (ukInterior + interiorIn.distBottom + interiorIn.drawerHeight) <= (cabAreaIn.posZprop + cabAreaIn.heightprop) Then
                        ukInterior = ukInterior + interiorIn.distBottom
                        heightInterior = heightInterior - interiorIn.distBottom
                    ElseIf (heightInterior + interiorIn.distBottom) < interiorIn.drawerHeight And (ukInterior + interiorIn.distBottom + interiorIn.drawerHeight) > (cabAreaIn.posZprop + cabAreaIn.heightprop) Then
                        ukInterior = ukInterior + interiorIn.distBottom
                        ' The drawer is clipped at the area's top edge.
                        heightInterior = cabAreaIn.posZprop + cabAreaIn.heightprop - ukInterior
                    End If
                    ' With a bottom gap no top gap is added when ukInterior is advanced.
                    offsetDrawerTop = 0
                ElseIf interiorIn.drawerHeight > 0 Then
                    ' Same stacking rule as the startPelraTo case above, but here the top gap is
                    ' taken off the height afterwards.
                    If heightInterior + interiorIn.distTop >= interiorIn.drawerHeight Then
                        ukInterior = ukInterior
                        If ukInterior = cabAreaIn.posZprop And interiorIn.distTop > 0 Then
                            ukInterior = ukInterior + cabAreaIn.heightprop - (interiorIn.drawerHeight + interiorIn.distTop) * cabAreaIn.cabAreaParameters.interiors.Count

                        Else
                            Dim parts() As String = Split(Replace(areaIDStr, "i", ""), "_")
                            If parts.Count > 0 Then
                                If Val(parts.Last) = cabAreaIn.cabAreaParameters.interiors.Count And cabAreaIn.cabAreaParameters.interiors.Count > 1 And interiorIn.drawerHeight > 0 And interiorIn.distTop > 0 Then
                                    ukInterior = cabAreaIn.posZprop + cabAreaIn.heightprop - (interiorIn.drawerHeight + interiorIn.distTop)
                                End If
                            End If


                        End If
                        heightInterior = heightInterior - interiorIn.distTop
                    ElseIf heightInterior > interiorIn.drawerHeight Then
                        ukInterior = ukInterior
                        heightInterior = interiorIn.drawerHeight
                    End If
                Else
                    ' With no fixed height, the drawer fills the remaining height less the top
                    ' gap.
                    heightInterior = heightInterior - interiorIn.distTop
                End If
            End If


            ' A drawerHeight of 1 or less means the computed heightInterior is drawn. Above 1, the
            ' stored drawerHeight is drawn even if the height was adjusted above.
            Dim drawerHigh As Double = interiorIn.drawerHeight : If drawerHigh <= 1 Then drawerHigh = heightInterior

            Dim areaIDStrTMP1 As String = cabAreaIn.cabAreaParameters.areaIDString
            ' The drawer ID always ends in "i".
            If areaIDStrTMP1.EndsWith("i") = False Then areaIDStrTMP1 = areaIDStrTMP1 & "i"
            ' The depth is shifted by the drawer offset minus the general offset, which keeps any
            ' front shift already in posYinter. For example, posYinter 40, drawer offset 30 and
            ' interior offset 20 give 50. A positive parent offsetInterior switches to the
            ' parent's pair of offsets.
            Dim posyIntZ As Double = posYinter + (cabParameterList(cabParameterActive).cabOffsetInteriorDrawer - cabParameterList(cabParameterActive).cabOffsetInterior)
            If cabParameterList(cabParameterActive).cabAreaList.Item(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior > 0 Then
                posyIntZ = posYinter + (cabParameterList(cabParameterActive).cabAreaList.Item(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInteriorDrawer - cabParameterList(cabParameterActive).cabAreaList.Item(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior)
            End If
            drawDrawerMiddle(cabAreaIn, drawerHigh, ukInterior, 2, areaIDStrTMP1, posyIntZ, interiorIn.drawerDepth)
            ' Front cubes are drawn only when checkVersionOK(202316) returns true. They get the
            ' index of the last entry in cabPartList.
            If checkVersionOK(202316) Then
                If cabAreaIn.idSubAreaprop >= 10 Then
                    ' In sub-areas of 10 or more, the cube lies beyond the area's back by twice
                    ' (part type 12 thickness + 10). Otherwise it lies 30 before posY.
                    Dim posyIntF As Double = cabAreaIn.posYprop + cabAreaIn.depthprop + 2 * (cabParameterList(cabParameterActive).partType(12).partTypeThickness + 10)
                    drawFrontCubes("IDrawer", cabAreaIn.posXprop, cabAreaIn.widthprop, posyIntF, ukInterior, drawerHigh, cabParameterList(cabParameterActive).cabPartList.Count - 1, 12, cabAreaIn.idCAprop, interiorC)
                Else
                    drawFrontCubes("IDrawer", cabAreaIn.posXprop, cabAreaIn.widthprop, cabAreaIn.posYprop - 30, ukInterior, drawerHigh, cabParameterList(cabParameterActive).cabPartList.Count - 1, 12, cabAreaIn.idCAprop, interiorC)
                End If
            End If

            ' Moves the bottom up for the next interior. For example, uk 130, drawerHigh 200, top
            ' gap 20 and no bottom offset give 350.
            ukInterior = ukInterior + drawerHigh + offsetDrawerTop - offsetDrawerBottom

        ElseIf interiorIn.typeID = 3 Or interiorIn.typeID = 5 Then 'ClothesRail

            ' Here heightInterior becomes the rail's height above the area bottom. It is
            ' distBottom when set, else the area height less distTop, else the value passed in.
            If interiorIn.distBottom > 0 Then
                heightInterior = interiorIn.distBottom
            ElseIf interiorIn.distTop > 0 Then
                heightInterior = cabAreaIn.heightprop - interiorIn.distTop
            End If

            If interiorIn.distBack > 0 Then
                ' distBack is measured forward from the area's back. Without it, the rail sits
                ' half the depth behind posYinter, which already includes the offsets.
                posYinter = cabAreaIn.posYprop + (cabAreaIn.depthprop - interiorIn.distBack)
            Else
                posYinter = posYinter + cabAreaIn.depthprop / 2

            End If


            ' The rail is drawn only when its underside, its top less the part type 18 thickness,
            ' lies below the area top.
            If cabAreaIn.posZprop + heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness < cabAreaIn.posZprop + cabAreaIn.heightprop Then
                Dim nameKC As String = cabParameterList(cabParameterActive).cabClothRailName
                ' Hardware names the rail unless it is empty or "komisch". Otherwise the cabinet
                ' default name is used.
                If interiorIn.hardware <> "" And interiorIn.hardware <> "komisch" Then nameKC = interiorIn.hardware
                ' Only the first CNC definition with a matching name is used.
                Dim cabCNCClothRailL As List(Of cncClothRail) = cabCNCClothRailList.Where(Function(cr As cncClothRail) cr.clothRailName = nameKC).ToList()
                If cabCNCClothRailL.Count = 0 Then
                    ' With no definition, a square bar of part type 18 thickness spans the full
                    ' width, centred on posYinter, with its top at posZ + heightInterior.
                    drawPart(cabAreaIn.posXprop, posYinter - cabParameterList(cabParameterActive).partType(18).partTypeThickness / 2, cabAreaIn.posZprop + heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.widthprop, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.idCAprop, "interiorCR\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                Else
                    If cabCNCClothRailL(0).clothRailDistTop > 0 And cabCNCClothRailL(0).patternHoles.Count > 0 Then
                        ' From here on heightInterior is an absolute Z. When the first hole points
                        ' along z, the rail hangs clothRailDistTop below the area top: posZ 0,
                        ' height 800 and distTop 60 give 740.
                        If cabCNCClothRailL(0).patternHoles(0).holeDirection.z = 1 Then
                            heightInterior = cabAreaIn.posZprop + cabAreaIn.heightprop - cabCNCClothRailL(0).clothRailDistTop
                        Else
                            heightInterior = cabAreaIn.posZprop + heightInterior
                        End If
                    Else
                        ' Without a positive top distance or any holes, clothRailDistTop is
                        ' subtracted from the absolute rail height.
                        heightInterior = cabAreaIn.posZprop + heightInterior - cabCNCClothRailL(0).clothRailDistTop
                    End If


                    ' The bar is shortened by clothRailDistSide at both ends.
                    drawPart(cabAreaIn.posXprop + cabCNCClothRailL(0).clothRailDistSide, posYinter - cabParameterList(cabParameterActive).partType(18).partTypeThickness / 2, heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.widthprop - cabCNCClothRailL(0).clothRailDistSide - cabCNCClothRailL(0).clothRailDistSide, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.idCAprop, "interiorCR\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    ' The hole pattern gets the same absolute rail height in all four height
                    ' arguments.
                    drawClothRailHolesMiddle(cabAreaIn, cabCNCClothRailL(0), heightInterior, heightInterior, heightInterior, heightInterior, posYinter, cabAreaIn.posXprop)
                End If

            End If
        ElseIf interiorIn.typeID = 5 Then 'lange ClothesRail
            If interiorIn.distBottom > 0 Then
                heightInterior = interiorIn.distBottom
            ElseIf interiorIn.distTop > 0 Then
                heightInterior = heightInterior - interiorIn.distTop
            End If

            Dim platteT As Double = 50
            Dim posY2 As Double = posYinter
            If interiorIn.distBack > 0 Then
                posYinter = cabAreaIn.posYprop + (cabAreaIn.depthprop - interiorIn.distBack)
            Else
                posYinter = posYinter + cabAreaIn.depthprop / 2
            End If

            If ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness < cabAreaIn.posZprop + cabAreaIn.heightprop Then

                drawPart(cabAreaIn.posXprop, posYinter - cabParameterList(cabParameterActive).partType(18).partTypeThickness / 2, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness - platteT, cabAreaIn.widthprop, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.idCAprop, "interiorCR\" & areaIDStr, "XZ", cabAreaIn.idParentCAprop, "f0", 0, 0, 0, 0, 0, 0)

                drawPart(cabAreaIn.posXprop, posY2, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(4).partTypeThickness, cabAreaIn.widthprop, cabAreaIn.posYprop - posY2 + cabAreaIn.depthprop, cabParameterList(cabParameterActive).partType(4).partTypeThickness, cabAreaIn.idCAprop, nameFachBoden, "XY", cabAreaIn.idParentCAprop, "f0", 0, 0, 0, 0, 0, 0)
            End If

        ElseIf interiorIn.typeID = 4 Then 'clothesRail dimension

            ' A bottom gap lifts the frame's base. heightInterior is left unchanged by both
            ' assignments below.
            If interiorIn.distBottom > 0 Then
                heightInterior = heightInterior
                ukInterior = ukInterior + interiorIn.distBottom
            ElseIf interiorIn.distTop > 0 Then
                heightInterior = heightInterior
            End If
            ' The top gap always shortens the frame. For example, height 800, distBottom 50 and
            ' distTop 100 give uk + 50 and height 700.
            If interiorIn.distTop > 0 Then heightInterior = heightInterior - interiorIn.distTop

            If interiorIn.distBack > 0 Then
                ' Depth placement uses the same rule as the clothes rail.
                posYinter = cabAreaIn.posYprop + (cabAreaIn.depthprop - interiorIn.distBack)
            Else
                posYinter = posYinter + cabAreaIn.depthprop / 2

            End If

            ' A fixed 50 is subtracted from the post heights and from the top bar's height.
            Dim platteT As Double = 50
            ' Short posts at the left and right ends are a fifth of the frame height, so 140 for
            ' 700.
            drawPart(cabAreaIn.posXprop, posYinter - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior / 5, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - cabParameterList(cabParameterActive).partType(19).partTypeThickness, posYinter - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior / 5, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            ' Full posts stand at the same two ends, the frame height less 50, so 650 for 700.
            drawPart(cabAreaIn.posXprop, posYinter - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior - platteT, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - cabParameterList(cabParameterActive).partType(19).partTypeThickness, posYinter - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior - platteT, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            ' A horizontal bar spans the width with its top 50 below the frame top.
            drawPart(cabAreaIn.posXprop, posYinter - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(19).partTypeThickness - platteT, cabAreaIn.widthprop, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            ' A centred post runs from mid-height up to the bar, so from uk + 350 with height 300
            ' for 700.
            drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop / 2 - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, posYinter - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior + heightInterior / 2, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior / 2 - platteT, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            Dim nameKC As String = cabParameterList(cabParameterActive).cabClothRailName
            If interiorIn.hardware <> "" And interiorIn.hardware <> "komisch" Then nameKC = interiorIn.hardware
            Dim cabCNCClothRailL2 As List(Of cncClothRail) = cabCNCClothRailList.Where(Function(cr As cncClothRail) cr.clothRailName = nameKC).ToList()
            ' Holes are added at the frame base only when a rail definition with the name exists.
            If cabCNCClothRailL2.Count <> 0 Then
                drawClothRailHolesMiddle(cabAreaIn, cabCNCClothRailL2(0), ukInterior, ukInterior, ukInterior, ukInterior, posYinter, cabAreaIn.posXprop)

            End If

        ElseIf interiorIn.typeID = 7 Then 'interior  spiegWinkal
            ' The width and height are taken as the legs of a right triangle, and alpha is the
            ' angle opposite the height.
            Dim b As Double = heightInterior
            Dim A As Double = cabAreaIn.widthprop
            Dim alpha As Double = Math.Atan(b / A)
            Dim alphaDegree As Double = calcRadToDeg(alpha)
            Dim a2 As Double = A - cabParameterList(cabParameterActive).partType(4).partTypeThickness / Math.Sin(alpha) + 0.5
            Dim alphaDegreeS As Double = calcRadToDeg(Math.Atan(b / a2))
            Dim c As Double
            c = Math.Sqrt(a2 * a2 + b * b)
            ' c, the hypotenuse of width and height, is the length of both shelves. For example,
            ' width 600 and height 800 give 1000.
            c = Math.Sqrt(A * A + b * b)
            Dim depthB As Double = cabAreaIn.depthprop
            ' When cabDetailBack is 0, the shelf depth is the cabinet depth less twice
            ' cabOffsetInterior, not the area depth.
            If cabParameterList(cabParameterActive).cabDetailBack = 0 Then depthB = cabDepth - cabParameterList(cabParameterActive).cabOffsetInterior - cabParameterList(cabParameterActive).cabOffsetInterior
            ' The first shelf starts at the area's left edge and its mid-thickness sits at
            ' ukInterior.
            drawPart(cabAreaIn.posXprop, posYinter, ukInterior - cabParameterList(cabParameterActive).partType(4).partTypeThickness / 2, c, depthB, cabParameterList(cabParameterActive).partType(4).partTypeThickness, cabAreaIn.idCAprop, nameFachBoden & "WK", "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
            ' The second shelf starts at the right edge with "YX" in place of "XY".
            drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop, posYinter, ukInterior - cabParameterList(cabParameterActive).partType(4).partTypeThickness / 2, c, depthB, cabParameterList(cabParameterActive).partType(4).partTypeThickness, cabAreaIn.idCAprop, nameFachBoden & "WK", "YX", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
        End If


    End Sub
#End Region
End Module
