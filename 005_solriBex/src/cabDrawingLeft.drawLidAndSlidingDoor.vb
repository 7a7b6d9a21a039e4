' Generates lid hinge drillings and sliding door panels with their drillings, writing everything
' into the active cabinet parameter set held in globalVars. drawLidLeft spaces hinge positions
' across the lid width and calls drawLidHolesLeft once per position. drawLidHolesLeft adds one
' hardware entry per call and turns each hole of the chosen hinge template into a Drilling on the
' top, bottom or last-listed part. drawSlidingDoorLeft lays out panels, plain or framed, across
' the area width on two alternating Y lanes. For type 1 panels, when a sliding door template
' exists, it calls drawSlidingDoorHolesLeft to drill the template's holes into the surrounding
' carcass parts and the matching front. drawLidLeft and drawSlidingDoorLeft take the last entry of
' cabPartList as a target part, so the order in which parts are appended matters.
Partial Module cabDrawingLeft

    ''' <summary>
    ''' Places hinges along a lid of width doorWidth starting at doorPosX. doorHingePos 1 works from
    ''' the lid's lower edge doorPosZ1 and 2 from its upper edge doorPosZ2, and that choice is
    ''' passed through to drawLidHolesLeft.
    ''' </summary>
    Public Sub drawLidLeft(ByVal cabAreaIn As cabArea, doorWidth As Double, doorPosX As Double, doorPosY As Double,
                              doorPosZ1 As Double, doorPosZ2 As Double, ByVal doorHingePos As Integer)

        ' Starts from the cabinet-wide lid hinge name and style 1. The branches below may replace
        ' the name with the area's onlay, half-onlay or inlay name, but only when that area name
        ' is non-empty.
        Dim activeHingeName = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayNameLid
        Dim activeHingeStyle = 1
        If doorHingePos = 1 Then
            ' Style follows where the lid's lower edge sits relative to the area bottom posZprop:
            ' more than 8 below gives style 1, below by up to 8 gives style 2, above gives style
            ' 3. Example with posZprop 100: doorPosZ1 90 gives 1, 95 gives 2, 105 gives 3. Exactly
            ' 100 matches no branch and keeps the defaults.
            If doorPosZ1 < cabAreaIn.posZprop - 8 Then
                If Not cabAreaIn.cabAreaParameters.areaHingeOnlayName = "" Then
                    activeHingeName = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                End If
                activeHingeStyle = 1
            ElseIf doorPosZ1 < cabAreaIn.posZprop Then
                If Not cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName = "" Then
                    activeHingeName = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                End If
                activeHingeStyle = 2
            ElseIf doorPosZ1 > cabAreaIn.posZprop Then
                If Not cabAreaIn.cabAreaParameters.areaHingeInlayName = "" Then
                    activeHingeName = cabAreaIn.cabAreaParameters.areaHingeInlayName
                End If
                activeHingeStyle = 3
            End If
        ElseIf doorHingePos = 2 Then
            ' Same three-way choice mirrored on the upper edge against the area top posZprop +
            ' heightprop. A doorPosZ2 exactly at the top keeps the defaults.
            If doorPosZ2 > cabAreaIn.posZprop + cabAreaIn.heightprop + 8 Then
                If Not cabAreaIn.cabAreaParameters.areaHingeOnlayName = "" Then
                    activeHingeName = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                End If
                activeHingeStyle = 1
            ElseIf doorPosZ2 > cabAreaIn.posZprop + cabAreaIn.heightprop Then
                If Not cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName = "" Then
                    activeHingeName = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                End If
                activeHingeStyle = 2
            ElseIf doorPosZ2 < cabAreaIn.posZprop + cabAreaIn.heightprop Then
                If Not cabAreaIn.cabAreaParameters.areaHingeInlayName = "" Then
                    activeHingeName = cabAreaIn.cabAreaParameters.areaHingeInlayName
                End If
                activeHingeStyle = 3
            End If
        End If

        Dim doorWidthLid As Double = doorWidth
        ' Both X values come from the first two bottom-polygon points of the last part in the
        ' active list, so that part must have at least two points or Item throws.
        Dim doorleftPosX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom.Item(0).x
        Dim doorRightPosX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom.Item(1).x

        doorWidthLid = doorWidth
        ' Index of the last part in the active list. drawLidHolesLeft drills every Y-direction
        ' hole into this part.
        Dim idRight As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

        Dim hingeCount As Integer
        ' Only hinge templates of type 4 or 5 are considered, and only the first one found is
        ' used. With none, no hinges or drillings are produced.
        Dim createHingeList As List(Of cncHinges) = (From hinge In globalVars.cabCNCHingesList Where (hinge.hingeType = 4 Or hinge.hingeType = 5)).ToList


        ' Number of intermediate gaps: the usable width (width minus the bottom and top hinge
        ' distances) divided by cabHingeMaxDist, truncated by Int. Example: width 600, distances
        ' 100 and 100, max 300 gives Int(400/300) = 1.
        hingeCount = Int((doorWidthLid - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop) / globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist)
        ' Int rounds toward negative infinity, so any negative usable width yields -1 or less and
        ' skips hinge placement entirely. A usable width of zero gives 0 and still places hinges.
        If hingeCount > -1 Then
            ' Spacing splits the usable width into hingeCount + 1 steps, truncated to a whole
            ' number. In the example, Int(400/2) = 200.
            Dim hingeDistX As Integer = Int((doorWidthLid - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop) / (hingeCount + 1))
            Dim startPosX As Double = doorPosX + globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom
            If createHingeList.Count > 0 Then
                ' Runs hingeCount + 2 times so that positions cover both ends: the example gives X
                ' = doorPosX + 100, + 300 and + 500. Because hingeDistX is truncated, the last
                ' position can fall short of the top distance by less than hingeCount + 1 units.
                For w = 0 To hingeCount + 1
                    ' The area bottom and top are passed as the second Z reference pair, so a hole
                    ' template can be measured either from the lid edges or from the area bounds.
                    drawLidHolesLeft(cabAreaIn, createHingeList.Item(0), doorPosZ1, doorPosZ2, cabAreaIn.posZprop, cabAreaIn.posZprop + cabAreaIn.heightprop, doorPosY, startPosX + hingeDistX * w, doorHingePos, idRight)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one hinge to the hardware list and converts every hole of its template into a Drilling
    ''' on a carcass part. referencePosX1 is the hinge position along the lid, and the Z reference
    ''' pair is chosen per hole.
    ''' </summary>
    Public Sub drawLidHolesLeft(ByVal cabAreaIn As cabArea,
                            ByVal createHinge As cncHinges,
                            ByVal referencePosZL1 As Double,
                            ByVal referencePosZR1 As Double,
                            ByVal referencePosZL2 As Double,
                            ByVal referencePosZR2 As Double,
                            ByVal referencePosY1 As Double,
                            ByVal referencePosX1 As Double,
                            ByVal doorHingePos As Integer,
                            ByVal idRight As Integer)

        Dim referencePosZL As Double = referencePosZL1
        Dim referencePosZR As Double = referencePosZR1
        Dim referencePosY As Double = referencePosY1

        ' Part indices come from the area's id lists. Top uses the last entry of idTopprop while
        ' the others use the first, and each list is assumed to hold at least one entry.
        Dim idLeft As Integer = cabAreaIn.idLeftprop.Item(0)
        Dim idFront As Integer = cabAreaIn.idFrontprop.Item(0)
        Dim idTop As Integer = cabAreaIn.idTopprop.Last
        Dim idBottom As Integer = cabAreaIn.idBottomprop.Item(0)

        Dim drillDiameter As Integer

        ' Counts holes, not hinges. It restarts at 0 on every call and suffixes each drilling
        ' label, giving hingeName_0, hingeName_1 and so on for the holes of one hinge.
        Dim hingeCount As Integer = 0

        'create hinge part
        cabDrawing.addHWtoPartList(createHinge.hingeName, createHinge.hingePrice, createHinge.hingeDescription, 0, "", False)

        ' One increment per call, so the counter rises once for each hinge position placed by
        ' drawLidHolesLeft's caller.
        globalVars.priceDV(globalVars.cabParameterActive).dv_band_stk.valueDV += 1 'create hinge counter

        For Each createHole As cncHoles In createHinge.hingeHoles
            ' holeReferenceID 0 measures from the area bounds and 1 from the lid edges. Any other
            ' ID keeps the pair from the previous hole, or the lid edges for the first hole.
            If createHole.holeReferenceID = 0 Then
                referencePosZL = referencePosZL2
                referencePosZR = referencePosZR2
            ElseIf createHole.holeReferenceID = 1 Then
                referencePosZL = referencePosZL1
                referencePosZR = referencePosZR1
            End If


            ' With the hinge on the lower edge, offsets are taken from referencePosZL. The
            ' template's holePosZ is applied along X and holePosX along Z. An X direction selects
            ' the vertical axis: +1 drills upward into the top part and -1 downward into the
            ' bottom part. Example: ZL 700, holePosX 5, depth 12 and direction +1 give Z 705 to
            ' 717.
            If doorHingePos = 1 Then
                If Math.Abs(createHole.holeDirection.x) = 1 Then
                    If createHole.holeDirection.x = 1 Then
                        ' drillDiameter is set in each branch to 1000 or 1001 and passed as the
                        ' final Drilling argument. No branch reads the value left by an earlier
                        ' hole.
                        drillDiameter = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idTop).partDrillings.Add(New cabParts.Drilling(referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZL + createHole.holePosX, referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZL + (createHole.holeDirection.x * createHole.holeDepth) + createHole.holePosX, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & hingeCount, drillDiameter))
                    ElseIf createHole.holeDirection.x = -1 Then
                        drillDiameter = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idBottom).partDrillings.Add(New cabParts.Drilling(referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZL + createHole.holePosX, referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZL + (createHole.holeDirection.x * createHole.holeDepth) + createHole.holePosX, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & hingeCount, drillDiameter))
                    End If
                ElseIf Math.Abs(createHole.holeDirection.y) = 1 Then
                    ' A Y direction drills into the last-listed part idRight along Y, from
                    ' referencePosY plus holePosY, extending by direction times depth.
                    If createHole.holeDirection.y = 1 Then
                        drillDiameter = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idRight).partDrillings.Add(New cabParts.Drilling(referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZL + createHole.holePosX, referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY + (createHole.holeDirection.y * createHole.holeDepth), referencePosZL + createHole.holePosX, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & hingeCount, drillDiameter))
                    ElseIf createHole.holeDirection.y = -1 Then
                        drillDiameter = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idRight).partDrillings.Add(New cabParts.Drilling(referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZL + createHole.holePosX, referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY + (createHole.holeDirection.y * createHole.holeDepth), referencePosZL + createHole.holePosX, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & hingeCount, drillDiameter))
                    End If
                End If
            ElseIf doorHingePos = 2 Then
                ' With the hinge on the upper edge, offsets are taken from referencePosZR and the
                ' Z end point subtracts direction times depth. Here -1 drills upward into the top
                ' part and +1 downward into the bottom part, the opposite sign convention from the
                ' lower-edge branch.
                If Math.Abs(createHole.holeDirection.x) = 1 Then
                    If createHole.holeDirection.x = -1 Then
                        drillDiameter = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idTop).partDrillings.Add(New cabParts.Drilling(referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZR + createHole.holePosX, referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZR + createHole.holePosX - (createHole.holeDirection.x * createHole.holeDepth), createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & hingeCount, drillDiameter))
                    ElseIf createHole.holeDirection.x = 1 Then
                        drillDiameter = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idBottom).partDrillings.Add(New cabParts.Drilling(referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZR + createHole.holePosX, referencePosX1 + createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZR + createHole.holePosX - (createHole.holeDirection.x * createHole.holeDepth), createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & hingeCount, drillDiameter))
                    End If
                ElseIf Math.Abs(createHole.holeDirection.y) = 1 Then
                    ' For Y holes on the upper edge, the X and Z offsets are subtracted instead of
                    ' added, mirroring the template about the hinge position. Y offsets still add.
                    If createHole.holeDirection.y = 1 Then
                        drillDiameter = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idRight).partDrillings.Add(New cabParts.Drilling(referencePosX1 - createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZR - createHole.holePosX, referencePosX1 - createHole.holePosZ, referencePosY + createHole.holePosY + (createHole.holeDirection.y * createHole.holeDepth), referencePosZR - createHole.holePosX, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & hingeCount, drillDiameter))
                    ElseIf createHole.holeDirection.y = -1 Then
                        drillDiameter = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idRight).partDrillings.Add(New cabParts.Drilling(referencePosX1 - createHole.holePosZ, referencePosY + createHole.holePosY, referencePosZR - createHole.holePosX, referencePosX1 - createHole.holePosZ, referencePosY + createHole.holePosY + (createHole.holeDirection.y * createHole.holeDepth), referencePosZR - createHole.holePosX, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & hingeCount, drillDiameter))
                    End If
                End If
            End If
            ' Incremented for every hole, including holes whose direction matches no branch and so
            ' produce no drilling. Because of this, label suffixes can skip numbers.
            hingeCount += 1
        Next

    End Sub

    ''' <summary>
    ''' Draws the sliding door panels for an area and, for type 1 panels, their drillings. frontC
    ''' and areaIDStr are passed on to every drawPart call.
    ''' </summary>
    Public Sub drawSlidingDoorLeft(ByVal cabAreaIn As cabArea, ByVal frontIn As cabAreaParameter.front, ukFront As Double, heightFront As Double, areaIDStr As String, frontC As Integer)
        Dim createSlidingDoor As cncSlidingDoor
        Dim frontCount As Integer = cabAreaIn.cabAreaParameters.fronts.Count
        Dim referencePosX As Double = cabAreaIn.posXprop
        Dim referencePosX2 As Double = cabAreaIn.posXprop + cabAreaIn.widthprop
        Dim referencePosY As Double = cabAreaIn.posYprop
        Dim referencePosY2 As Double = cabAreaIn.posYprop + cabAreaIn.depthprop
        Dim referencePosZ1 As Double = cabAreaIn.posZprop
        Dim referencePosZ2 As Double = cabAreaIn.posZprop + cabAreaIn.heightprop
        Dim fullFrontHeight As Double = cabAreaIn.heightprop
        Dim fullFrontWidth As Double
        ' fullFrontDepth is the total overlap between neighbouring panels. Each side contributes
        ' half of it (25) through fullFrontDepthHalf and fullFrontWidthCounterOffset.
        Dim fullFrontDepth As Double = 50
        Dim fullFrontDepthHalf As Double = fullFrontDepth / 2
        Dim fullFrontWidthCounterOffset As Double = 0
        Dim fullFrontCount As Integer

        referencePosY = cabAreaIn.posYprop

        ' The first configured sliding door template is used. With none, a new default
        ' cncSlidingDoor supplies the geometry values and no holes are drilled later.
        If globalVars.cabCNCSlidingDoorsList.Count = 0 Then
            createSlidingDoor = New cncSlidingDoor()
        Else
            createSlidingDoor = globalVars.cabCNCSlidingDoorsList.Item(0)
        End If

        ' The panel reaches below the area bottom and above the area top by the template's bottom
        ' and top overlaps.
        referencePosZ1 = referencePosZ1 - createSlidingDoor.slidingDoorOverlapBottom
        referencePosZ2 = referencePosZ2 + createSlidingDoor.slidingDoorOverlapTop

        ' A single front is laid out as if there were two, so it takes half the area width plus
        ' the 25 extension. The Exit For at the loop end stops after that first panel.
        If frontCount = 1 Then
            frontCount = 2
        End If

        ' Worked layout for width 1000 and 2 fronts: fullFrontWidth is 500. Panel 0 runs from posX
        ' to posX + 525 and panel 1 from posX + 475 to posX + 1000, so the panels overlap by 50 in
        ' the middle. With 3 fronts, the middle panel gains 25 on both sides.
        fullFrontWidth = (cabAreaIn.widthprop) / (frontCount)
        For fullFrontCount = 0 To frontCount - 1
            ' Even indices use lane 1 and odd indices lane 2, so each pair of overlapping
            ' neighbours sits at different Y offsets from posYprop.
            If fullFrontCount / 2 = Int(fullFrontCount / 2) Then
                referencePosY = cabAreaIn.posYprop + createSlidingDoor.slidingDoorOffsetLane1
            Else
                referencePosY = cabAreaIn.posYprop + createSlidingDoor.slidingDoorOffsetLane2
            End If

            fullFrontHeight = referencePosZ2 - referencePosZ1
            ' Type 1 is a single full panel with partType(41) thickness. Any other type builds
            ' four frame members plus a filling.
            If createSlidingDoor.slidingDoorType = 1 Then
                cabDrawing.drawPart(referencePosX - fullFrontWidthCounterOffset, referencePosY, referencePosZ1, fullFrontWidth + fullFrontWidthCounterOffset + fullFrontDepthHalf, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, fullFrontHeight, cabAreaIn.idCAprop, "frontSLD\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                ' Holes are only drilled when a real template exists. The last entry of the part
                ' list is passed as the front to drill, and drawSlidingDoorHolesLeft may replace
                ' it with a matching area front. The second Y reference is the lane position plus
                ' the partType(12) thickness.
                If globalVars.cabCNCSlidingDoorsList.Count > 0 Then
                    Dim idFront As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    drawSlidingDoorHolesLeft(cabAreaIn, createSlidingDoor, referencePosX - fullFrontWidthCounterOffset, referencePosX + fullFrontWidth + fullFrontDepthHalf, referencePosY, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, referencePosZ1, referencePosZ2, idFront)
                End If
            Else

                Dim fullFrontThickness As Double
                ' Frame member width comes from the template and falls back to 40 when the
                ' template value is zero or negative.
                If createSlidingDoor.slidingDoorFrameWidth > 0 Then
                    fullFrontThickness = createSlidingDoor.slidingDoorFrameWidth
                Else
                    fullFrontThickness = 40
                End If

                ' The stiles run the full panel height at the panel's outer X edges. The rails fit
                ' between the stiles at the bottom and top; each is fullFrontThickness high and as
                ' long as the panel width minus two stiles.
                cabDrawing.drawPart(referencePosX - fullFrontWidthCounterOffset, referencePosY, referencePosZ1, fullFrontThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, fullFrontHeight, cabAreaIn.idCAprop, "frontSLDF\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0) 'left
                cabDrawing.drawPart(referencePosX + fullFrontWidth + fullFrontDepthHalf - fullFrontThickness, referencePosY, referencePosZ1, fullFrontThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, fullFrontHeight, cabAreaIn.idCAprop, "frontSLDF\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0) 'right
                cabDrawing.drawPart(referencePosX - fullFrontWidthCounterOffset + fullFrontThickness, referencePosY, referencePosZ1, fullFrontWidth + fullFrontWidthCounterOffset + fullFrontDepthHalf - 2 * fullFrontThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, fullFrontThickness, cabAreaIn.idCAprop, "frontSLDF\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0) 'bottom
                cabDrawing.drawPart(referencePosX - fullFrontWidthCounterOffset + fullFrontThickness, referencePosY, referencePosZ2 - fullFrontThickness, fullFrontWidth + fullFrontWidthCounterOffset + fullFrontDepthHalf - 2 * fullFrontThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, fullFrontThickness, cabAreaIn.idCAprop, "frontSLDF\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0) 'top

                ' The filling sits 10 further along Y than the frame. It extends by
                ' slidingDoorFillingOverlap past each inner frame edge in X and Z, so it reaches
                ' under the frame members.
                cabDrawing.drawPart(referencePosX - fullFrontWidthCounterOffset + fullFrontThickness - createSlidingDoor.slidingDoorFillingOverlap, referencePosY + 10, referencePosZ1 + fullFrontThickness - createSlidingDoor.slidingDoorFillingOverlap, fullFrontWidth + fullFrontWidthCounterOffset + fullFrontDepthHalf - 2 * fullFrontThickness + 2 * createSlidingDoor.slidingDoorFillingOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, fullFrontHeight - 2 * fullFrontThickness + 2 * createSlidingDoor.slidingDoorFillingOverlap, cabAreaIn.idCAprop, "frontSLDI\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0) 'inlay

            End If


            ' From the second panel on, each panel starts 25 left of its nominal X and so overlaps
            ' the previous panel.
            fullFrontWidthCounterOffset = fullFrontDepth / 2
            ' After the second-to-last panel, the right-hand extension is dropped for the
            ' remaining panel, so the last panel ends exactly at the area's right edge. With 2
            ' fronts, this happens right after panel 0.
            If fullFrontCount = frontCount - 2 Then
                fullFrontDepthHalf = 0
            End If

            referencePosX = referencePosX + fullFrontWidth

            ' Checks the real front count, not the adjusted frontCount, so a single front produces
            ' only one panel.
            If cabAreaIn.cabAreaParameters.fronts.Count = 1 Then Exit For

        Next

    End Sub

    ''' <summary>
    ''' Drills the sliding door template's holes into the area's left, right, top, bottom and front
    ''' parts, placing each hole relative to one of several reference points.
    ''' </summary>
    Sub drawSlidingDoorHolesLeft(ByVal cabAreaIn As cabArea,
                            ByVal createSlidingDoor As cncSlidingDoor,
                            ByVal referencePosX1 As Double,
                            ByVal referencePosX2 As Double,
                            ByVal referencePosY1 As Double,
                            ByVal referencePosY2 As Double,
                            ByVal referencePosZ1 As Double,
                            ByVal referencePosZ2 As Double,
                            ByVal idFront As Integer)

        Dim referencePosX As Double = referencePosX1
        Dim referencePosY As Double = referencePosY1
        Dim referencePosZ As Double = referencePosZ1

        ' These index lists are assumed to hold at least one entry each. Here top uses the first
        ' entry, unlike drawLidHolesLeft.
        Dim idLeft As Integer = cabAreaIn.idLeftprop.Item(0)
        Dim idRight As Integer = cabAreaIn.idRightprop.Item(0)
        Dim idTop As Integer = cabAreaIn.idTopprop.Item(0)
        Dim idBottom As Integer = cabAreaIn.idBottomprop.Item(0)

        Dim drillDiameter As Integer
        Dim holeCount As Integer = 0

        ' Nothing is drilled when the area has no front parts.
        If cabAreaIn.idFrontprop.Count >= 1 Then

            ' Picks the area front whose X position is within 0.01 of referencePosX1 and whose Z
            ' span strictly contains referencePosZ1. With several matches the last one wins, and
            ' with none the passed-in idFront stays.
            For Each currentFron As Integer In cabAreaIn.idFrontprop
                If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(currentFron).posXprop - referencePosX1) < 0.01 And
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(currentFron).posZprop < referencePosZ1 And
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(currentFron).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(currentFron).lengthZprop > referencePosZ1 Then
                    idFront = currentFron
                End If
            Next

            For Each createSldDoorHole As cncHoles In createSlidingDoor.slidingDoorHoles
                ' IDs 0 and 5 use the area's posXprop and posYprop at the area top Z. IDs 1 and 2
                ' use the door's left and right X at the top, and IDs 3 and 4 use the same X
                ' values at the bottom, all with the second Y reference. ID 6 sets X and Z to the
                ' area's left and bottom but keeps Y from the previous hole. Unknown IDs keep the
                ' previous reference, starting from referencePosX1, Y1 and Z1.
                If createSldDoorHole.holeReferenceID = 0 Then
                    referencePosX = cabAreaIn.posXprop
                    referencePosY = cabAreaIn.posYprop
                    referencePosZ = cabAreaIn.posZprop + cabAreaIn.heightprop
                ElseIf createSldDoorHole.holeReferenceID = 1 Then
                    referencePosX = referencePosX1
                    referencePosY = referencePosY2
                    referencePosZ = referencePosZ2
                ElseIf createSldDoorHole.holeReferenceID = 2 Then
                    referencePosX = referencePosX2
                    referencePosY = referencePosY2
                    referencePosZ = referencePosZ2
                ElseIf createSldDoorHole.holeReferenceID = 3 Then
                    referencePosX = referencePosX1
                    referencePosY = referencePosY2
                    referencePosZ = referencePosZ1
                ElseIf createSldDoorHole.holeReferenceID = 4 Then
                    referencePosX = referencePosX2
                    referencePosY = referencePosY2
                    referencePosZ = referencePosZ1
                ElseIf createSldDoorHole.holeReferenceID = 5 Then
                    referencePosX = cabAreaIn.posXprop
                    referencePosY = cabAreaIn.posYprop
                    referencePosZ = cabAreaIn.posZprop + cabAreaIn.heightprop
                ElseIf createSldDoorHole.holeReferenceID = 6 Then
                    referencePosX = cabAreaIn.posXprop
                    referencePosZ = cabAreaIn.posZprop
                End If


                ' Unlike the lid holes, offsets are applied on their own axes. The direction axis
                ' picks the part: X +1 the right side, X -1 the left side, Y of either sign the
                ' front, Z +1 the top, Z -1 the bottom. The end point moves by direction times
                ' depth along that axis; for example, reference Z 800, holePosZ -5, depth 10 and Z
                ' +1 give 795 to 805 in the top part.
                If Math.Abs(createSldDoorHole.holeDirection.x) = 1 Then
                    If createSldDoorHole.holeDirection.x = 1 Then
                        ' drillDiameter alternates between 1000 and 1001 by direction and is
                        ' handed to Drilling as its last argument.
                        drillDiameter = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idRight).partDrillings.Add(New cabParts.Drilling(referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ, referencePosX + createSldDoorHole.holePosX + (createSldDoorHole.holeDirection.x * createSldDoorHole.holeDepth), referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ, createSldDoorHole.holeDiameter, createSldDoorHole.holeDepth, createSlidingDoor.slidingDoorName & "_" & holeCount, drillDiameter))
                    ElseIf createSldDoorHole.holeDirection.x = -1 Then
                        drillDiameter = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idLeft).partDrillings.Add(New cabParts.Drilling(referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ, referencePosX + createSldDoorHole.holePosX + (createSldDoorHole.holeDirection.x * createSldDoorHole.holeDepth), referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ, createSldDoorHole.holeDiameter, createSldDoorHole.holeDepth, createSlidingDoor.slidingDoorName & "_" & holeCount, drillDiameter))
                    End If
                ElseIf Math.Abs(createSldDoorHole.holeDirection.y) = 1 Then
                    If createSldDoorHole.holeDirection.y = 1 Then
                        drillDiameter = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idFront).partDrillings.Add(New cabParts.Drilling(referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ, referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY + (createSldDoorHole.holeDirection.y * createSldDoorHole.holeDepth), referencePosZ + createSldDoorHole.holePosZ, createSldDoorHole.holeDiameter, createSldDoorHole.holeDepth, createSlidingDoor.slidingDoorName & "_" & holeCount, drillDiameter))
                    ElseIf createSldDoorHole.holeDirection.y = -1 Then
                        drillDiameter = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idFront).partDrillings.Add(New cabParts.Drilling(referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ, referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY + (createSldDoorHole.holeDirection.y * createSldDoorHole.holeDepth), referencePosZ + createSldDoorHole.holePosZ, createSldDoorHole.holeDiameter, createSldDoorHole.holeDepth, createSlidingDoor.slidingDoorName & "_" & holeCount, drillDiameter))
                    End If
                ElseIf Math.Abs(createSldDoorHole.holeDirection.z) = 1 Then
                    If createSldDoorHole.holeDirection.z = 1 Then
                        drillDiameter = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idTop).partDrillings.Add(New cabParts.Drilling(referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ, referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ + (createSldDoorHole.holeDirection.z * createSldDoorHole.holeDepth), createSldDoorHole.holeDiameter, createSldDoorHole.holeDepth, createSlidingDoor.slidingDoorName & "_" & holeCount, drillDiameter))
                    ElseIf createSldDoorHole.holeDirection.z = -1 Then
                        drillDiameter = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Item(idBottom).partDrillings.Add(New cabParts.Drilling(referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ, referencePosX + createSldDoorHole.holePosX, referencePosY + createSldDoorHole.holePosY, referencePosZ + createSldDoorHole.holePosZ + (createSldDoorHole.holeDirection.z * createSldDoorHole.holeDepth), createSldDoorHole.holeDiameter, createSldDoorHole.holeDepth, createSlidingDoor.slidingDoorName & "_" & holeCount, drillDiameter))
                    End If
                End If
                ' Counts every template hole, including any whose direction matches no branch, so
                ' label suffixes follow template order and restart at 0 on each call.
                holeCount += 1
            Next
        End If

    End Sub

End Module
