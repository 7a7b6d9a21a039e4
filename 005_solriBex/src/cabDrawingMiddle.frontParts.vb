''' <summary>
''' Parts of the main (middle) section: its fronts, sliding doors and plinth board, and the helpers
''' of its vertical dividers, holes and face frame.
''' </summary>
Partial Module cabDrawingMiddle

    ''' <summary>
    ''' A front (door, drawer front, flap ...) of an area of the middle section, drawn in the XZ
    ''' plane in front of the area: its X edges follow the gaps, sides, dividers and overlaps as in
    ''' the side sections (drawcabFrontPartsLeft), posY is the front's outer face (one front
    ''' thickness before the area, or cabDistInlayFront behind it for an inset front), and the
    ''' middle section's own routines draw the parts, doors, drawers, lids and handles.
    ''' panelHeight is the height already taken into heightFront by the caller.
    ''' </summary>
    Public Sub drawcabFrontPartsMiddle(cabAreaIn As cabArea, frontIn As cabAreaParameter.front, ukFront As Double, heightFront As Double,
                                       areaIDStr As String, frontC As Integer, Optional panelHeight As Double = 0)
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        Dim handleDistHandleVertical As Double = cab.cabHandleDistHandleVertical
        Dim handleDistHandleHorizontal As Double = cab.cabHandleDistHandleHorizontal
        Dim handleDistHoles As Double = cab.cabHandleDistHoles
        Dim handlePosHandleZMax As Double = cab.cabHandlePosHandleZMax
        Dim handleWidth As Double = 40
        Dim handleThickness As Double = 8
        Dim gapInside As Double = cab.cabGapInsideprop
        Dim frontPosZ1 As Double = cabAreaIn.posZprop
        Dim frontPosZ2 As Double = cabAreaIn.posZprop + cabAreaIn.heightprop

        cabAreaIn.cabAreaParameters.gapBottom = cab.cabGapBottomprop
        cabAreaIn.cabAreaParameters.gapTop = cab.cabGapTopprop
        cabAreaIn.cabAreaParameters.gapLeft = cab.cabGapLeftprop
        cabAreaIn.cabAreaParameters.gapRight = cab.cabGapRightprop

        Dim posY As Double
        If cabAreaIn.idSubAreaprop <> 10 Then
            posY = cabAreaIn.posYprop - cab.partType(jhFrontTechnical).partTypeThickness
            If cabAreaIn.cabAreaParameters.Fronttype = 2 Then posY = cabAreaIn.posYprop + cab.cabDistInlayFront
        End If

        ' Left edge: at the left side it covers the side less the outer gap, at a divider half the
        ' divider less half the inside gap; an inset front (Fronttype 2) keeps inside the area.
        Dim inside As cabArea = cab.cabAreaList(0)
        Dim posX1 As Double = cabAreaIn.posXprop
        If cabAreaIn.cabAreaParameters.Fronttype = 2 Or (posX1 = inside.posXprop And cab.cabOverlapLeftSideFront > 0) Then
            posX1 += cab.cabGapLeftprop
        ElseIf posX1 = inside.posXprop And cab.cabTrimFlushToFront And cab.cabTrimLeftType = 2 Then
            posX1 = posX1 - cab.partType(cabConstants.SidePanelLeft).partTypeThickness / 2 + gapInside / 2
        ElseIf posX1 = inside.posXprop Then
            posX1 = posX1 - cab.partType(cabConstants.SidePanelLeft).partTypeThickness + cab.cabGapLeftprop
        ElseIf cab.cabDetailMS = 2 Then
            posX1 = posX1 - cab.partType(cabConstants.nameMittelSeiteID).partTypeThicknessGes / 2 + cab.cabGapLeftprop
        Else
            posX1 = posX1 - cab.partType(cabConstants.nameMittelSeiteID).partTypeThicknessGes / 2 + gapInside / 2
        End If
        Dim posX2 As Double = cabAreaIn.posXprop + cabAreaIn.widthprop
        If cabAreaIn.cabAreaParameters.Fronttype = 2 Or (posX2 = inside.posXprop + inside.widthprop And cab.cabOverlapRightSideFront > 0) Then
            posX2 -= cab.cabGapRightprop
        ElseIf posX2 = inside.posXprop + inside.widthprop And cab.cabTrimFlushToFront And cab.cabTrimRightType = 2 Then
            posX2 = posX2 + cab.partType(cabConstants.SidePanelRight).partTypeThickness / 2 - gapInside / 2
        ElseIf posX2 = inside.posXprop + inside.widthprop Then
            posX2 = posX2 + cab.partType(cabConstants.SidePanelRight).partTypeThickness - cab.cabGapRightprop
        ElseIf cab.cabDetailMS = 2 Then
            posX2 = posX2 + cab.partType(cabConstants.nameMittelSeiteID).partTypeThicknessGes / 2 - cab.cabGapRightprop
        Else
            posX2 = posX2 + cab.partType(cabConstants.nameMittelSeiteID).partTypeThicknessGes / 2 - gapInside / 2
        End If
        posX1 -= cabAreaIn.cabAreaParameters.overlapFrontLeft
        posX2 += cabAreaIn.cabAreaParameters.overlapFrontRight
        Dim x As Double = posX2 - posX1

        If frontIn.typeID = 0 Then
            ' No front: the area is not marked as used.
            Exit Sub
        ElseIf frontIn.typeID = 90 Then
            ' The profile spans the area and the two carcass thicknesses beside it.
            Dim profileLength As Double = cabAreaIn.widthprop + 2 * cab.partType(jhCarcass01).partTypeThickness
            addHWtoPartList(cabConstants.nameProfile & "_" & profileLength.ToString, 0, "", 0, "", False)
            drawFrontPartMiddle(cabAreaIn.posXprop - cab.partType(jhCarcass01).partTypeThickness, posY, ukFront, profileLength, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "profile\" & areaIDStr, "XZ", frontC, 31)
        ElseIf frontIn.typeID = 1 Or frontIn.typeID = 51 Then
            'front
            If frontIn.typeID = 51 Then
                ' Type 51 puts a blind panel on the left half and a door with its handle
                ' on the right half. The blind is x/2 − gap/2 wide, e.g. 300 − 1.5 =
                ' 298.5.
                drawFrontPartMiddle(posX1, posY, ukFront, x / 2 - cab.cabGapInsideprop / 2, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)
                drawFrontPartMiddle(posX1 + x / 2 + cab.cabGapInsideprop / 2, posY, ukFront, x / 2 - cab.cabGapInsideprop / 2, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)

                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1 + x / 2, posX1 + x, 1, frontIn, 0)
                drawHandle(posX1 + x - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, True)
            Else
                ' This is a single door over the full width. Door side 1 puts the handle
                ' near the right edge, one horizontal handle distance in.
                drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1, posX1 + x, 1, frontIn, 0)
                drawHandle(posX1 + x - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, True)
            End If
        ElseIf frontIn.typeID = 2 Or frontIn.typeID = 82 Then
            If frontIn.typeID = 82 Then
                ' Type 82 mirrors 51: a door with its handle on the left half and a blind
                ' panel on the right half.
                drawFrontPartMiddle(posX1, posY, ukFront, x / 2 - cab.cabGapInsideprop / 2, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1, posX1 + x / 2, 2, frontIn, 0)
                drawHandle(posX1 + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                drawFrontPartMiddle(posX1 + x / 2 + cab.cabGapInsideprop / 2, posY, ukFront, x / 2 - cab.cabGapInsideprop / 2, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)
            Else
                ' This is a single door with side 2, with the handle near the left edge.
                drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "XZ", frontC, 13)
                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1, posX1 + x, 2, frontIn, 0)
                drawHandle(posX1 + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
            End If
        ElseIf frontIn.typeID = 3 Or frontIn.typeID = 53 Or frontIn.typeID = 83 Then
            'mid gap
            If frontIn.typeID = 53 Then
                ' Type 53 has a blind left half followed by two quarter-width doors, with
                ' handles at the inner edges of the doors.
                drawFrontPartMiddle(posX1, posY, ukFront, x / 2 - cab.cabGapInsideprop / 2, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)
                drawFrontPartMiddle(posX1 + x / 2 + cab.cabGapInsideprop / 2, posY, ukFront, x / 4 - cab.cabGapInsideprop, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1 + x / 2, posX1 + x, 1, frontIn, 0)
                drawHandle(posX1 + (x / 2) + (cab.cabGapInsideprop / 2) + (x / 4) - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, True)

                drawFrontPartMiddle(posX1 + (3 * x / 4) + (cab.cabGapInsideprop / 2), posY, ukFront, x / 4 - (cab.cabGapInsideprop / 2), cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "XZ", frontC, 13)
                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1 + (3 * x / 4), posX1 + x, 2, frontIn, 0)

                drawHandle(posX1 + (3 * x / 4) + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)

            ElseIf frontIn.typeID = 83 Then
                ' Type 83 has two quarter-width doors on the left and a blind panel over
                ' the right half.
                drawFrontPartMiddle(posX1, posY, ukFront, x / 4 - cab.cabGapInsideprop / 2, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1, posX1 + x / 4, 1, frontIn, 0)
                drawHandle(posX1 + (x / 4) - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, True)

                'Front mitte
                drawFrontPartMiddle(posX1 + (x / 4) + (cab.cabGapInsideprop / 2), posY, ukFront, x / 4 - (cab.cabGapInsideprop), cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "XZ", frontC, 13)
                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1 + (x / 4), posX1 + (x / 2), 2, frontIn, 0)
                drawHandle(posX1 + (x / 4) + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                drawFrontPartMiddle(posX1 + (x / 2) + (cab.cabGapInsideprop / 2), posY, ukFront, x / 2 - (cab.cabGapInsideprop / 2), cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)
            Else
                ' This is a pair of doors split by one inside gap. Each is x/2 − gap/2
                ' wide, e.g. x = 600 and gap 3 give 0–298.5 and 301.5–600.
                drawFrontPartMiddle(posX1, posY, ukFront, x / 2 - cab.cabGapInsideprop / 2, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "XZ", frontC, 12)
                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1, posX1 + x / 2, 1, frontIn, 0)
                drawHandle(posX1 + (x / 2) - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)

                drawFrontPartMiddle(posX1 + (x / 2) + (cab.cabGapInsideprop / 2), posY, ukFront, x / 2 - (cab.cabGapInsideprop / 2), cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "XZ", frontC, 13)
                drawDoorMiddle(cabAreaIn, heightFront, ukFront, posY + cab.partType(jhFrontTechnical).partTypeThickness, posX1 + (x / 2) + cab.cabGapInsideprop / 2, posX1 + x, 2, frontIn, 0)
                drawHandle(posX1 + (x / 2) + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
            End If
        ElseIf frontIn.typeID = 4 Then 'blind
            ' The blind is a single full-width panel with no handle.
            drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "XZ", frontC, 10)
        ElseIf frontIn.typeID = 5 Then 'foldDrawer
            drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDR\" & areaIDStr, "XZ", frontC, 13)
            ' The drawer body is passed posY plus the front thickness, so it starts at the
            ' inner face of the drawer front.
            drawDrawerMiddle(cabAreaIn, heightFront, ukFront, 1, frontC.ToString, posY + cab.partType(jhFrontTechnical).partTypeThickness, frontIn.drawerDepth)
            ' The handle's hole span is centred on the front, e.g. 600 / 2 − 160 / 2 = 220
            ' from posX1.
            drawHandle(posX1 + (x / 2) - (handleDistHoles / 2), x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)

        ElseIf frontIn.typeID = 30 Then 'liftLid
            ' Lift lids take their thickness from the flap-lid part, not the technical
            ' front. Types 30 and 32 pass twice the vertical handle distance as the handle
            ' height, instead of heightFront.
            drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFlapLid).partTypeThicknessGes, heightFront, cabAreaIn.idCAprop, "frontLIDo\" & areaIDStr, "XZ", frontC, 53)
            drawLidMiddle(cabAreaIn, x, posX1, posY + cab.partType(jhFlapLid).partTypeThicknessGes, frontPosZ1, frontPosZ2, 2)
            drawHandle(posX1 + (x / 2) - (handleDistHoles / 2), x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, handleDistHandleVertical * 2, handlePosHandleZMax, 0, 0, 0, 0, False)
        ElseIf frontIn.typeID = 31 Then 'liftLid
            drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFlapLid).partTypeThicknessGes, heightFront, cabAreaIn.idCAprop, "frontLIDu\" & areaIDStr, "XZ", frontC, 53)
            drawLidMiddle(cabAreaIn, x, posX1, posY + cab.partType(jhFlapLid).partTypeThicknessGes, frontPosZ1, frontPosZ2, 1)
            drawHandle(posX1 + (x / 2) - (handleDistHoles / 2), x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
        ElseIf frontIn.typeID = 32 Then 'liftLid two doors
            Dim ufF2up As Double = ukFront
            ' This splits the height into two panels separated by one inside gap. For
            ' example, a height of 700 and gap 3 give 348.5 each, the second starting
            ' 351.5 above ukFront.
            Dim ufF2low As Double = ukFront + heightFront / 2 + cab.cabGapInsideprop / 2
            Dim hF2up As Double = heightFront / 2 - cab.cabGapInsideprop / 2
            Dim hF2low As Double = heightFront / 2 - cab.cabGapInsideprop / 2

            drawFrontPartMiddle(posX1, posY, ufF2up, x, cab.partType(jhFlapLid).partTypeThicknessGes, hF2up, cabAreaIn.idCAprop, "frontLIDfo\" & areaIDStr, "XZ", frontC, 53)
            drawFrontPartMiddle(posX1, posY, ufF2low, x, cab.partType(jhFlapLid).partTypeThicknessGes, hF2low, cabAreaIn.idCAprop, "frontLIDfu\" & areaIDStr, "XZ", frontC, 53)
            drawLidMiddle(cabAreaIn, x, posX1, posY + cab.partType(jhFlapLid).partTypeThicknessGes, frontPosZ1, frontPosZ2, 2)
            drawHandle(posX1 + (x / 2) - (handleDistHoles / 2), x, handleDistHandleHorizontal, posY, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, handleDistHandleVertical * 2, handlePosHandleZMax, 0, 0, 0, 0, False)
        ElseIf frontIn.typeID = 901 Then
            ' Appliance fronts are one full-size panel each, with no door body or handle.
            ' Part codes 54 to 57 tell them apart.
            drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, nameOfen, "XZ", frontC, 54)
        ElseIf frontIn.typeID = 902 Then
            drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, nameMikrowelle, "XZ", frontC, 55)
        ElseIf frontIn.typeID = 903 Then
            drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, nameSpuehlmaschine, "XZ", frontC, 56)
        ElseIf frontIn.typeID = 904 Then
            drawFrontPartMiddle(posX1, posY, ukFront, x, cab.partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, nameKuehlschrank, "XZ", frontC, 57)

        ElseIf frontIn.typeID = 905 Then
            ' Only the first panel whose name matches the hob part type is used.
            Dim listPanels As List(Of Panels) = (From a In globalVars.cabPanelList Where a.panelName = cab.partType(jhCookingbolw).partTypePanel.panelName).ToList

            ' The hob sits on top of the countertop, and also on the cornice when the top
            ' trim type is 3. For example, 0 + 720 + 40 = 760.
            Dim uKcookingbolw As Double = cabAreaIn.posZprop + cabAreaIn.heightprop + cab.partType(jhCountertop).partTypeThickness
            If cab.cabTrimTopType = 3 Then
                uKcookingbolw += cab.partType(jhCornice).partTypeThickness
            End If

            Dim heightCookingbolw As Double = 600
            Dim widthCookingbolw As Double = 450

            ' The size falls back to 600 × 450 when no panel matches. The zero checks
            ' below also catch a matched panel with no raw size.
            If listPanels.Count > 0 Then
                heightCookingbolw = listPanels.Item(0).panelRawLength
                widthCookingbolw = listPanels.Item(0).panelRawWidth
            End If

            If heightCookingbolw = 0 Then heightCookingbolw = 600
            If widthCookingbolw = 0 Then widthCookingbolw = 450

            ' The hob is drawn flat in XY as a 10-thick panel, using the panel's raw width
            ' and length.
            drawFrontPartMiddle(posX1, posY, uKcookingbolw, widthCookingbolw, heightCookingbolw, 10, cabAreaIn.idCAprop, nameHerd, "XY", frontC, 59)

        ElseIf frontIn.typeID = 906 Then
            ' The sink uses the same lookup, height and fallback rules as the hob, but
            ' with the sink part type and part code 58.
            Dim listPanels As List(Of Panels) = (From a In globalVars.cabPanelList Where a.panelName = cab.partType(jhSink).partTypePanel.panelName).ToList

            Dim uKcookingbolw As Double = cabAreaIn.posZprop + cabAreaIn.heightprop + cab.partType(jhCountertop).partTypeThickness
            If cab.cabTrimTopType = 3 Then
                uKcookingbolw += cab.partType(jhCornice).partTypeThickness
            End If

            Dim heightCookingbolw As Double = 600
            Dim widthCookingbolw As Double = 450

            If listPanels.Count > 0 Then
                heightCookingbolw = listPanels.Item(0).panelRawLength
                widthCookingbolw = listPanels.Item(0).panelRawWidth
            End If

            If heightCookingbolw = 0 Then heightCookingbolw = 600
            If widthCookingbolw = 0 Then widthCookingbolw = 450

            drawFrontPartMiddle(posX1, posY, uKcookingbolw, widthCookingbolw, heightCookingbolw, 10, cabAreaIn.idCAprop, nameSpuele, "XY", frontC, 58)

        End If

        cabAreaIn.cabAreaParameters.usedFront = 1
    End Sub

    ''' <summary>
    ''' Sliding doors of an area: drawSlidingDoorLeft lays them in lanes along X behind the area's
    ''' front (XZ plane), which is the middle section's own layout, so the middle section uses it.
    ''' </summary>
    Public Sub drawSlidingDoorMiddle(cabAreaIn As cabArea, frontIn As cabAreaParameter.front, ukFront As Double, heightFront As Double, areaIDStr As String, frontC As Integer)
        cabDrawingLeft.drawSlidingDoorLeft(cabAreaIn, frontIn, ukFront, heightFront, areaIDStr, frontC)
    End Sub

    ''' <summary>
    ''' The long plinth board (or bottom trim) of the middle section: one board along X from xPosIn,
    ''' width long, at yPosIn from zPos up, as thick as the cross-section is deep and height high.
    ''' Nothing is drawn without a plinth (cabPlinthType 0).
    ''' </summary>
    Public Sub drawPlinthMiddle(polygonCrossection As List(Of vec3DTC), panelName As String, xPosIn As Double, yPosIn As Double, zPos As Double,
                                width As Double, depth As Double, height As Double, cabAreaIn As cabArea)
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 0 Then Exit Sub
        Dim thickness As Double = polygonCrossection.Max(Function(p) p.x) - polygonCrossection.Min(Function(p) p.x)
        cabDrawing.drawPart(xPosIn, yPosIn, zPos, width, thickness, height, cabAreaIn.idCAprop, panelName, "XZ", cabAreaIn.idCAprop)
    End Sub

    ' ---- areas met by a vertical divider (drawcabVerticalDividerMiddle) ----

    ''' <summary>
    ''' The area whose right-hand divider drawcabVerticalDividerMiddle is drawing; the predicates
    ''' below test other areas against that divider (at posX + width of this area).
    ''' </summary>
    Private dividerArea As cabArea

    Private Function overlapsDividerHeight(a As cabArea) As Boolean
        Return a IsNot dividerArea AndAlso a.idLevelprop >= dividerArea.idLevelprop _
            AndAlso a.posZprop < dividerArea.posZprop + dividerArea.heightprop AndAlso a.posZprop + a.heightprop > dividerArea.posZprop
    End Function

    ''' <summary>Areas that reach across the divider, so the divider is broken where they are.</summary>
    Private Function reachesAcrossDivider(a As cabArea) As Boolean
        Dim divX As Double = dividerArea.posXprop + dividerArea.widthprop
        Return overlapsDividerHeight(a) AndAlso a.posXprop < divX - 1 AndAlso a.posXprop + a.widthprop > divX + 1
    End Function

    ''' <summary>Areas right of the divider: their left side is the divider.</summary>
    Private Function liesRightOfDivider(a As cabArea) As Boolean
        Dim divX As Double = dividerArea.posXprop + dividerArea.widthprop
        Dim thick As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.nameMittelSeiteID).partTypeThickness
        Return overlapsDividerHeight(a) AndAlso a.posXprop >= divX - 1 AndAlso a.posXprop <= divX + thick + 1
    End Function

    ''' <summary>Areas left of the divider: their right side is the divider.</summary>
    Private Function liesLeftOfDivider(a As cabArea) As Boolean
        Dim divX As Double = dividerArea.posXprop + dividerArea.widthprop
        Return overlapsDividerHeight(a) AndAlso Math.Abs(a.posXprop + a.widthprop - divX) <= 1
    End Function

    ''' <summary>
    ''' True when a hole at (positionX + holeX, positionY + holeY) lies on the XY face of part
    ''' idPart of the active cabinet.
    ''' </summary>
    Private Function isHoleInPart(idPart As Integer, holeX As Double, holeY As Double, referencePosX As Double, positionX As Double, positionY As Double, positionZ As Double) As Boolean
        Dim parts As List(Of cabParts) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList
        If idPart < 0 Or idPart >= parts.Count Then Return False
        Dim p As cabParts = parts(idPart)
        Dim x As Double = positionX + holeX, y As Double = positionY + holeY
        Return x >= p.posXprop And x <= p.posXprop + p.lengthXprop And y >= p.posYprop And y <= p.posYprop + p.lengthYprop
    End Function

    ''' <summary>
    ''' Face frame in front of the carcass at depth posY: two stiles and two rails of the face frame
    ''' width (cabTrimFaceFrameWidth) and the thickness of part type 62 around area 0, moved by
    ''' offsetX.
    ''' </summary>
    Public Sub drawFaceFrame(offsetX As Double, posY As Double)
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        If cab.cabAreaList.Count = 0 Then Exit Sub
        Dim a As cabArea = cab.cabAreaList(0)
        Dim w As Double = cab.cabTrimFaceFrameWidth
        Dim t As Double = cab.partType(cabConstants.nameFaceFrameID).partTypeThickness
        Dim x0 As Double = a.posXprop + offsetX, z0 As Double = a.posZprop
        If w <= 0 Or t <= 0 Or a.widthprop <= 2 * w Or a.heightprop <= 2 * w Then Exit Sub
        cabDrawing.drawPart(x0, posY, z0, w, t, a.heightprop, 0, cabConstants.nameFaceFrame, "XZ", a.idCAprop, "f0")
        cabDrawing.drawPart(x0 + a.widthprop - w, posY, z0, w, t, a.heightprop, 0, cabConstants.nameFaceFrame, "XZ", a.idCAprop, "f0")
        cabDrawing.drawPart(x0 + w, posY, z0, a.widthprop - 2 * w, t, w, 0, cabConstants.nameFaceFrame, "XZ", a.idCAprop, "f0")
        cabDrawing.drawPart(x0 + w, posY, z0 + a.heightprop - w, a.widthprop - 2 * w, t, w, 0, cabConstants.nameFaceFrame, "XZ", a.idCAprop, "f0")
    End Sub
End Module
