' Builds the 3D parts, part-list hardware entries and CNC drillings for the interior fittings of a
' cabinet area in the left-hand drawing. drawcabInteriorLeft chooses what to build by interior
' type. Drawers go to drawDrawerLeft. A clothes rail is drawn as a bar and, when a matching CNC
' rail definition exists, passed on to drawClothRailHolesLeft. Types 4 and 5 are built directly
' from bars, posts and a shelf through cabDrawing.drawPart. All sizes and part thicknesses are
' read from the active entry of the shared cabParameterList, so cabParameterActive must select the
' cabinet that owns cabAreaIn before either method runs.
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities

Partial Module cabDrawingLeft

    ''' <summary>
    ''' ukInterior is the Z of the interior's lower edge and heightInterior its height above that
    ''' edge; both are local copies adjusted per type. depthInterior only matters for sub-area 10,
    ''' and type IDs other than 2, 3, 4 and 5 draw nothing.
    ''' </summary>
    Public Sub drawcabInteriorLeft(ByVal cabAreaIn As cabArea, ByVal interiorIn As cabAreaParameter.interior, ByVal ukInterior As Double, ByVal heightInterior As Double, ByVal depthInterior As Double, ByVal areaIDStr As String)

        ' offset starts as a Y position inside the area; type 3 replaces it with an X position.
        Dim offset As Double
        ' Sub-area 10 puts the interior flush with the back of the area: e.g. posY 0, depth 560
        ' and depthInterior 500 give offset 60.
        If cabAreaIn.idSubAreaprop = 10 Then
            offset = cabAreaIn.posYprop + cabAreaIn.depthprop - depthInterior
        Else
            ' Otherwise the parent area's own interior offset wins over the cabinet-wide default,
            ' with zero counting as not set.
            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior <> 0 Then
                offset = cabAreaIn.posYprop + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
            Else
                offset = cabAreaIn.posYprop + cabParameterList(cabParameterActive).cabOffsetInterior
            End If
        End If

        If interiorIn.typeID = 2 Then
            ' With a bottom distance, the drawer stack is raised by distBottom if that still
            ' leaves room for drawerHeight: e.g. height 600, drawerHeight 200 and distBottom 100
            ' give ukInterior +100 and height 500.
            If interiorIn.distBottom > 0 Then
                If heightInterior > interiorIn.drawerHeight + interiorIn.distBottom Then
                    ukInterior += interiorIn.distBottom
                    heightInterior -= interiorIn.distBottom
                Else
                    ' Not enough room for the full bottom distance: the lower edge is raised as
                    ' far as possible so the height equals drawerHeight, e.g. height 250 and
                    ' drawerHeight 200 raise ukInterior by 50.
                    If heightInterior > interiorIn.drawerHeight Then
                        ukInterior += heightInterior - interiorIn.drawerHeight
                        heightInterior = interiorIn.drawerHeight
                    End If
                End If
            Else
                ' Without a bottom distance the lower edge stays put and only distTop is taken off
                ' the height, again clamped to drawerHeight.
                If heightInterior > interiorIn.drawerHeight + interiorIn.distTop Then
                    ukInterior += 0
                    heightInterior -= interiorIn.distTop
                Else
                    If heightInterior > interiorIn.drawerHeight Then
                        ukInterior += 0
                        heightInterior = interiorIn.drawerHeight
                    End If
                End If
            End If
            ' drawDrawerLeft receives the adjusted lower edge and drawerHeight, together with the
            ' area's own areaIDString.
            drawDrawerLeft(cabAreaIn, interiorIn.drawerHeight, ukInterior, 2, cabAreaIn.cabAreaParameters.areaIDString, 0)
        ElseIf interiorIn.typeID = 3 Then
            ' Type 3 (clothes rail): a positive distBottom sets the rail height above ukInterior
            ' directly; otherwise a positive distTop is taken off the full height.
            If interiorIn.distBottom > 0 Then
                heightInterior = interiorIn.distBottom
            Else
                If interiorIn.distTop > 0 Then
                    heightInterior -= interiorIn.distTop
                End If
            End If
            ' From here offset is an X position: distBack from the area's left side, or the middle
            ' of its width.
            If interiorIn.distBack > 0 Then
                offset = cabAreaIn.posXprop + interiorIn.distBack
            Else
                offset = cabAreaIn.posXprop + cabAreaIn.widthprop / 2
            End If
            Dim depth As Double = cabAreaIn.depthprop
            ' When the parent area is last in its row, the bar is lengthened by the depth of
            ' cabinet area 0.
            If cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).lastInRowprop Then
                depth = cabAreaIn.depthprop + cabParameterList(cabParameterActive).cabAreaList(0).depthprop
            End If
            Dim createHinge As cncClothRail
            Dim createHingeName As String = cabParameterList(cabParameterActive).cabClothRailName
            ' The interior's hardware name overrides the cabinet default unless it is empty or the
            ' literal "komisch".
            If Not interiorIn.hardware = "" And interiorIn.hardware <> "komisch" Then
                createHingeName = interiorIn.hardware
            End If
            Dim qCabCNCHinge = From item In cabCNCClothRailList
                               Where item.clothRailName = createHingeName
            Dim itmqhinge As List(Of cncClothRail) = qCabCNCHinge.ToList
            ' No CNC definition for that name: only the bar is drawn, centred on offset, with its
            ' top at ukInterior + heightInterior; no drillings or part-list entries are made.
            If itmqhinge.Count = 0 Then
                cabDrawing.drawPart(offset - cabParameterList(cabParameterActive).partType(18).partTypeThickness / 2, cabAreaIn.posYprop, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabParameterList(cabParameterActive).partType(18).partTypeThickness, depth, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.idCAprop, "interiorCR\" & areaIDStr, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
            Else
                createHinge = itmqhinge(0)
                ' With a top distance and a hole pattern whose first hole drills upwards, the
                ' height becomes an absolute Z measured down from the area's top; with any other
                ' first hole it becomes posZ plus the relative height. If either test fails,
                ' clothRailDistTop is simply subtracted.
                If createHinge.clothRailDistTop > 0 And createHinge.patternHoles.Count > 0 Then
                    If createHinge.patternHoles(0).holeDirection.z = 1 Then
                        heightInterior = cabAreaIn.posZprop + cabAreaIn.heightprop - createHinge.clothRailDistTop
                    Else
                        heightInterior = cabAreaIn.posZprop + heightInterior
                    End If
                Else
                    heightInterior -= createHinge.clothRailDistTop
                End If
                ' Same bar as in the no-definition case, but at the height computed above.
                cabDrawing.drawPart(offset - cabParameterList(cabParameterActive).partType(18).partTypeThickness / 2, cabAreaIn.posYprop, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabParameterList(cabParameterActive).partType(18).partTypeThickness, depth, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.idCAprop, "interiorCR\" & areaIDStr, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                ' That height serves as all four Z references, offset as the Y reference and the
                ' area's left edge as the X reference for the hole pattern.
                drawClothRailHolesLeft(cabAreaIn, createHinge, heightInterior, heightInterior, heightInterior, heightInterior, offset, cabAreaIn.posXprop)
            End If

        ElseIf interiorIn.typeID = 5 Then
            ' Type 5 uses the same height rules as type 3.
            If interiorIn.distBottom > 0 Then
                heightInterior = interiorIn.distBottom
            Else
                If interiorIn.distTop > 0 Then
                    heightInterior -= interiorIn.distTop
                End If
            End If
            ' The rail hangs 50 units below the shelf drawn with it.
            Dim heightDivider As Double = 50
            ' formerOffset keeps the original Y so the shelf can start there after offset moves to
            ' the rail position.
            Dim formerOffset As Double = offset
            ' A positive distBack is measured forward from the back of the area; otherwise the
            ' rail sits half the area depth behind the original offset.
            If interiorIn.distBack > 0 Then
                offset = cabAreaIn.posYprop + (cabAreaIn.depthprop - interiorIn.distBack)
            Else
                offset += cabAreaIn.depthprop / 2
            End If
            ' Rail: a bar of part type 18 across the full width, centred on offset, its top 50
            ' below the shelf's top.
            cabDrawing.drawPart(cabAreaIn.posXprop, offset - cabParameterList(cabParameterActive).partType(18).partTypeThickness / 2, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(18).partTypeThickness - heightDivider, cabAreaIn.widthprop, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabParameterList(cabParameterActive).partType(18).partTypeThickness, cabAreaIn.idCAprop, "interiorCR\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
            ' Shelf of part type 4 from formerOffset to the back of the area, its top at
            ' ukInterior + heightInterior: e.g. posY 0, depth 560 and formerOffset 20 give a shelf
            ' depth of 540.
            cabDrawing.drawPart(cabAreaIn.posXprop, formerOffset, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(4).partTypeThickness, cabAreaIn.widthprop, cabAreaIn.posYprop - formerOffset + cabAreaIn.depthprop, cabParameterList(cabParameterActive).partType(4).partTypeThickness, cabAreaIn.idCAprop, cabConstants.nameFachBoden, "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
        ElseIf interiorIn.typeID = 4 Then
            ' Type 4 follows the same height and offset rules as type 5, but all its parts use
            ' part type 19 and share the interiorCL name.
            If interiorIn.distBottom > 0 Then
                heightInterior = interiorIn.distBottom
            Else
                If interiorIn.distTop > 0 Then
                    heightInterior -= interiorIn.distTop
                End If
            End If
            If interiorIn.distBack > 0 Then
                offset = cabAreaIn.posYprop + (cabAreaIn.depthprop - interiorIn.distBack)
            Else
                offset += cabAreaIn.depthprop / 2
            End If
            Dim heightDivider As Double = 50
            ' Short posts at the left and right edges, one fifth of the height tall: e.g.
            ' heightInterior 1000 gives 200.
            cabDrawing.drawPart(cabAreaIn.posXprop, offset - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior / 5, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            cabDrawing.drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - cabParameterList(cabParameterActive).partType(19).partTypeThickness, offset - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior / 5, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            ' Full posts at both edges, 50 short of the height (950 for 1000), so they end level
            ' with the top of the cross bar.
            cabDrawing.drawPart(cabAreaIn.posXprop, offset - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior - heightDivider, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            cabDrawing.drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - cabParameterList(cabParameterActive).partType(19).partTypeThickness, offset - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior - heightDivider, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            ' Cross bar across the full width, its top at the same level as the posts' tops.
            cabDrawing.drawPart(cabAreaIn.posXprop, offset - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior + heightInterior - cabParameterList(cabParameterActive).partType(19).partTypeThickness - heightDivider, cabAreaIn.widthprop, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            ' Centre post from half height up to that same top: with height 1000 it runs from 500
            ' to 950 above ukInterior.
            cabDrawing.drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop / 2 - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, offset - cabParameterList(cabParameterActive).partType(19).partTypeThickness / 2, ukInterior + heightInterior / 2, cabParameterList(cabParameterActive).partType(19).partTypeThickness, cabParameterList(cabParameterActive).partType(19).partTypeThickness, heightInterior / 2 - heightDivider, cabAreaIn.idCAprop, "interiorCL\" & areaIDStr, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Adds the rail's hardware lines to the part list and turns each hole of the rail's pattern
    ''' into a drilling on the side or top part it enters. The Z positions come from the ZL/ZR
    ''' references, chosen per hole by its reference ID. referencePosY1 and referencePosX1 give the
    ''' other two coordinates.
    ''' </summary>
    Public Sub drawClothRailHolesLeft(ByVal cabAreaIn As cabArea, ByVal createHinge As cncClothRail, ByVal referencePosZL1 As Double, ByVal referencePosZR1 As Double, ByVal referencePosZL2 As Double, ByVal referencePosZR2 As Double, ByVal referencePosY1 As Double, ByVal referencePosX1 As Double)
        ' refZL and refZR are not reset per hole, so a hole whose reference ID is neither 0 nor 1
        ' reuses the values left by the hole before it.
        Dim refZL As Double = referencePosZL1
        Dim refZR As Double = referencePosZR1
        Dim refY As Double = referencePosY1
        Dim partLeft As Integer
        Dim partRight As Integer
        Dim partTop As Integer
        ' countH numbers the pattern's holes, and each drilling is named after the rail plus that
        ' index; a mirrored copy shares the index of its source hole.
        Dim countH As Integer = 0
        Dim direction As Integer
        ' The left target is the area's first left part, else the parent's first front part; 0
        ' stands for none.
        If cabAreaIn.idLeftprop.Count > 0 Then
            partLeft = cabAreaIn.idLeftprop.Item(0)
        Else
            If Not cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count = 0 Then
                partLeft = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Item(0)
            Else
                partLeft = 0
            End If
        End If
        ' The right target likewise falls back to the parent's first back part.
        If cabAreaIn.idRightprop.Count > 0 Then
            partRight = cabAreaIn.idRightprop.Item(0)
        Else
            If Not cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop.Count = 0 Then
                partRight = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop.Item(0)
            Else
                partRight = 0
            End If
        End If
        'Top
        If cabAreaIn.idTopprop.Count >= 1 Then
            ' A top part qualifies when its Z lies within 0.01 of the rail height plus
            ' clothRailDistTop and its X lies within cabShelfDist + 0.01 of the X reference; if
            ' several match, the last one is kept.
            For Each idpart As Integer In cabAreaIn.idTopprop
                If Math.Abs(cabParameterList(cabParameterActive).cabPartList(idpart).posZprop - (referencePosZL1 + createHinge.clothRailDistTop)) < 0.01 And Math.Abs(cabParameterList(cabParameterActive).cabPartList(idpart).posXprop - referencePosX1) < (cabParameterList(cabParameterActive).cabShelfDist + 0.01) Then
                    partTop = idpart
                End If
            Next
            ' Because 0 means not found, an area with idCI above 0 then falls back to its last top
            ' part.
            If partTop = 0 And cabAreaIn.idCI > 0 Then
                partTop = cabAreaIn.idTopprop.Last
            End If
        Else
            ' An area without top parts uses the parent's last top part.
            If Not cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Count = 0 Then
                partTop = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Last
            Else
                partTop = 0
            End If
        End If

        ' A square-metre price on part type 18 replaces the rail's own price, but only for the
        ' separate rail entry below.
        Dim cabinetHingePrice As String = createHinge.clothRailPrice
        If cabParameterList(cabParameterActive).partType(18).partTypePanel.panelPriceSQM > 0 Then
            cabinetHingePrice = cabParameterList(cabParameterActive).partType(18).partTypePanel.panelPriceSQM
        End If

        ' Outside startPelraTo, the fitting is always listed once with length 0.
        If Not startPelraTo AndAlso cabAreaIn.cabAreaParameters.interiors(0).typeID <> 3 Then
            cabDrawing.addHWtoPartList(createHinge.clothRailName, createHinge.clothRailPrice, createHinge.clothRailDescription, 0, "", False)
        End If
        ' The billing choice looks at the area's first interior. For type 3 the rail is billed by
        ' length, the area width less twice clothRailDistSide, e.g. 800 - 2 × 20 = 760. Outside
        ' startPelraTo a separate rail entry of that length carries the panel price, and the
        ' fitting itself is listed with length 0.
        If cabAreaIn.cabAreaParameters.interiors(0).typeID = 3 Then
            If startPelraTo Then
                cabDrawing.addHWtoPartList(createHinge.clothRailName, createHinge.clothRailPrice, createHinge.clothRailDescription, cabAreaIn.widthprop - createHinge.clothRailDistSide * 2, "", False)
            Else
                cabDrawing.addHWtoPartList(cabConstants.nameClothRail, cabinetHingePrice, createHinge.clothRailDescription, cabAreaIn.widthprop - createHinge.clothRailDistSide * 2, "", False)
                cabDrawing.addHWtoPartList(createHinge.clothRailName, createHinge.clothRailPrice, createHinge.clothRailDescription, 0, "", False)
            End If


        End If
        For Each itemhole As cncHoles In createHinge.patternHoles
            ' Reference 0 uses the second pair of Z references and 1 the area's bottom. Reference
            ' 20 moves the X reference to the area's front Y, and that change carries into later
            ' holes.
            If itemhole.holeReferenceID = 0 Then
                refZL = referencePosZL2
                refZR = referencePosZR2
            ElseIf itemhole.holeReferenceID = 1 Then
                refZL = cabAreaIn.posZprop
                refZR = cabAreaIn.posZprop
            ElseIf itemhole.holeReferenceID = 20 Then
                referencePosX1 = cabAreaIn.posYprop
            End If
            ' Holes along X go into the right part for +1 (code 1000) and the left part for -1
            ' (code 1001). The end point is the start moved holeDepth along the direction, and the
            ' refY-based value is passed before the X-reference value.
            If Math.Abs(itemhole.holeDirection.x) = 1 Then
                If itemhole.holeDirection.x = 1 Then
                    direction = 1000
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partRight, New cabParts.Drilling(refY + itemhole.holePosY, referencePosX1 + itemhole.holePosX, refZL + itemhole.holePosZ, refY + itemhole.holePosY, referencePosX1 + itemhole.holePosX + itemhole.holeDirection.x * itemhole.holeDepth, refZL + itemhole.holePosZ, itemhole.holeDiameter, itemhole.holeDepth, createHinge.clothRailName & "_" & countH, direction))
                ElseIf itemhole.holeDirection.x = -1 Then
                    direction = 1001
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partLeft, New cabParts.Drilling(refY + itemhole.holePosY, referencePosX1 + itemhole.holePosX, refZL + itemhole.holePosZ, refY + itemhole.holePosY, referencePosX1 + itemhole.holePosX + itemhole.holeDirection.x * itemhole.holeDepth, refZL + itemhole.holePosZ, itemhole.holeDiameter, itemhole.holeDepth, createHinge.clothRailName & "_" & countH, direction))
                End If
            ElseIf Math.Abs(itemhole.holeDirection.z) = 1 Then
                ' Holes along Z go into the top part, +1 coded 1001 and -1 coded 1000, with the
                ' X-reference value passed first; a hole with any other direction yields no
                ' drilling.
                If itemhole.holeDirection.z = 1 Then
                    direction = 1001
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partTop, New cabParts.Drilling(referencePosX1 + itemhole.holePosX, refY + itemhole.holePosY, refZL + itemhole.holePosZ, referencePosX1 + itemhole.holePosX, refY + itemhole.holePosY, refZL + itemhole.holePosZ + itemhole.holeDirection.z * itemhole.holeDepth, itemhole.holeDiameter, itemhole.holeDepth, createHinge.clothRailName & "_" & countH, direction))
                ElseIf itemhole.holeDirection.z = -1 Then
                    direction = 1000
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partTop, New cabParts.Drilling(referencePosX1 + itemhole.holePosX, refY + itemhole.holePosY, refZL + itemhole.holePosZ, referencePosX1 + itemhole.holePosX, refY + itemhole.holePosY, refZL + itemhole.holePosZ + itemhole.holeDirection.z * itemhole.holeDepth, itemhole.holeDiameter, itemhole.holeDepth, createHinge.clothRailName & "_" & countH, direction))
                End If
            End If
            ' Reference IDs of 20 or more add a mirrored second hole. With 20 the X reference
            ' moves to the back (posY + depth) and hole offsets are subtracted from it, and only
            ' -1 X holes are mirrored, into the right part. Z holes are mirrored from the area's
            ' right edge, e.g. posX 0, width 800 and holePosX 30 give 770.
            If itemhole.holeReferenceID >= 20 Then
                If itemhole.holeReferenceID = 20 Then
                    referencePosX1 = cabAreaIn.posYprop + cabAreaIn.depthprop
                End If
                If Math.Abs(itemhole.holeDirection.x) = 1 Then
                    If itemhole.holeDirection.x = -1 Then
                        direction = 1000
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partRight, New cabParts.Drilling(refY + itemhole.holePosY, referencePosX1 - itemhole.holePosX, refZR + itemhole.holePosZ, refY + itemhole.holePosY, referencePosX1 - itemhole.holePosX - itemhole.holeDirection.x * itemhole.holeDepth, refZR + itemhole.holePosZ, itemhole.holeDiameter, itemhole.holeDepth, createHinge.clothRailName & "_" & countH, direction))
                    End If
                ElseIf Math.Abs(itemhole.holeDirection.z) = 1 Then
                    If itemhole.holeDirection.z = 1 Then
                        direction = 1001
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partTop, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop - itemhole.holePosX, refY + itemhole.holePosY, refZL + itemhole.holePosZ, cabAreaIn.posXprop + cabAreaIn.widthprop - itemhole.holePosX, refY + itemhole.holePosY, refZL + itemhole.holePosZ + itemhole.holeDirection.z * itemhole.holeDepth, itemhole.holeDiameter, itemhole.holeDepth, createHinge.clothRailName & "_" & countH, direction))
                    ElseIf itemhole.holeDirection.z = -1 Then
                        direction = 1000
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partTop, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop - itemhole.holePosX, refY + itemhole.holePosY, refZL + itemhole.holePosZ, cabAreaIn.posXprop + cabAreaIn.widthprop - itemhole.holePosX, refY + itemhole.holePosY, refZL + itemhole.holePosZ + itemhole.holeDirection.z * itemhole.holeDepth, itemhole.holeDiameter, itemhole.holeDepth, createHinge.clothRailName & "_" & countH, direction))
                    End If
                End If
            End If

            ' Incremented once per pattern hole, including holes that produce no drilling.
            countH = countH + 1
        Next
    End Sub

End Module
