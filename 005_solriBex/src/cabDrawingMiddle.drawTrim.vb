' Draws the front trims of the active cabinet by turning the settings of the active entry in
' globalVars.cabParameterList into drawPart calls, each with a box position, size, name and plane.
' The flush-to-front setting has its own short path that places the type 2 trims just in front of
' the front plane, draws the type 3 side panels, and then returns. Otherwise the side trims and
' side panels are drawn first, and the left and right x limits they leave decide where a straight
' top trim runs. When a top trim is set but one side has no trim, the top trim instead follows the
' top outlines of the parts in cabIDsTopPanel. That outline is flattened to one height and passed
' with two end angles to drawPartsOnLine.
Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Returns nothing; its output is the drawPart and drawPartsOnLine calls it makes. Every size
    ''' comes from globalVars.cabParameterList(globalVars.cabParameterActive) and from
    ''' globalVars.cabWidth, cabDepth and cabHeight, so these must be set before the call. Indexes
    ''' into partType, cabAreaList, cabPartList and partPolygonTop are not range-checked here, so a
    ''' missing entry raises an exception from that collection.
    ''' </summary>
    Sub drawTrimMiddle(polygonCrossection As List(Of vec3DTC), panelName As String, xPosIn As Double, yPosIn As Double, zPos As Double, width As Double, depth As Double, height As Double, cabAreaIn As cabArea)
        ' End angles for drawPartsOnLine. Branches in the top path overwrite them when an end of
        ' the path meets a side trim, an end of type 5, or a top trim of type 1.
        Dim endWinkelLeft As Double = 0.0
        Dim endWinkelRight As Double = cabConstants.TwoPi

        ' Point path for the top trim, filled only in the branch where a side has trim type 0.
        ' Until it is rebuilt from copies near the end, some entries are the same objects as the
        ' part polygons' points.
        Dim polygon As New List(Of vec3DTC)

        ' Y shifts of the left and right type 2 trims in non-flush mode. Each is 0 unless both the
        ' angle width and the angle depth of that end are above zero.
        Dim gapYL = 0.0
        Dim gapYR = 0.0
        ' X limits of the straight top trim. They start at the cabinet's left edge and at that
        ' edge plus cabWidth, and a type 2 side trim pulls its side inward by that trim's height.
        ' Example: cabPosXprop 0, cabWidth 1200 and a right height of 50 give trimPosRight 1150.
        Dim trimPosLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
        Dim trimPosRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabWidth
        ' X of a plain type 3 right panel, set so that its outer face is on the right edge. In
        ' non-flush mode it also becomes the right limit of the top trim.
        Dim partPosXoben As Double

        ' Flush mode: each type 2 trim box starts its part-type thickness in front of the front
        ' plane at cabPosYprop - cabDepth, so its back face lies on that plane. The block ends
        ' with Exit Sub, so none of the non-flush code below runs.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront = True Then
            ' Half the partType(1) thickness less half cabGapInsideprop; it is added to the top
            ' trim's height and taken from its z, so the trim grows downward. Example: thickness
            ' 19 and gap 3 give 9.5 - 1.5 = 8, so with cabTrimTopHeight 50 and cabParaHeightprop
            ' 720 the box runs from z 662 to 720 and is 58 high.
            Dim trimCorrection As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness / 2) - (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2)

            ' Only a type 2 side trim narrows the top trim. For types 0 and 3 the top trim keeps
            ' the cabinet edge as its limit on that side.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 Then
                trimPosLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then
                trimPosRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight
            End If

            ' Drawn before the side trims because the type 2 side branches below reassign
            ' trimCorrection. Placing this call after them would size the top trim with the
            ' partType(5) or partType(6) correction instead of the partType(1) one. Nothing is
            ' drawn for a zero height.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight > 0 Then
                drawPart(trimPosLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(10).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight - trimCorrection, trimPosRight - trimPosLeft, globalVars.cabParameterList(globalVars.cabParameterActive).partType(10).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight + trimCorrection, 0, cabConstants.nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
            End If

            ' Type 3 left side with cabEndLeftprop 5: an XZ panel whose y lies in front of the
            ' first left area's posYprop by the partType(5) and partType(49) thicknesses, and
            ' which is partType(49) thick. Its x length is the end depth less the left angle
            ' distance, plus the front and back overlaps. Its height is cabHeight plus the bottom
            ' and top overlaps, starting the bottom overlap below cabPosZprop.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
                drawPart(trimPosLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom, globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthLeftprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness, globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapTop, 0, cabConstants.nameSichtseiteLinks, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)

            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 Then
                ' Any other left end: a YZ panel at the left edge, partType(49) thick in x,
                ' spanning the depth between the front and back angle distances and widened by
                ' both overlaps. Example: cabDepth 600, distances 20 front and 10 back, and
                ' overlaps 5 each give a y length of 580, starting 15 behind the front plane and
                ' ending 5 short of cabPosYprop.
                drawPart(trimPosLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom, globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness, globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthBackprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack, globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapTop, 0, cabConstants.nameSichtseiteLinks, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 Then
                ' A type 2 left trim with zero height draws nothing. The top trim limit set
                ' earlier still stands.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight > 0 Then
                    ' Recomputed from partType(5). The left trim starts at cabPosXprop and its
                    ' width grows by this amount toward +x. Example: thickness 19 and gap 3 turn a
                    ' height of 50 into a width of 58.
                    trimCorrection = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2) - (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2)
                    drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight + trimCorrection, globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop, 0, cabConstants.nameBlendeLinks, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                End If
            End If

            ' Right counterpart of the type 3 panel with cabEndRightprop 5, using partType(6),
            ' partType(50) and the first right area. Its x start is the right edge of
            ' cabParaWidthprop, moved back by the end depth, forward by
            ' cabEndRightAngleDistWidthprop, and back again by the front overlap.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 5 Then
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDRight).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom, globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthRightprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness, globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapTop, 0, cabConstants.nameSichtseiteRechts, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)


            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 Then
                ' The box grows in +x by the partType(50) thickness, so subtracting it puts the
                ' outer face on cabPosXprop + cabParaWidthprop. Example: 0, 1200 and thickness 19
                ' give x 1181.
                partPosXoben = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness
                drawPart(partPosXoben, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom, globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness, globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthBackprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBack, globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapTop, 0, cabConstants.nameSichtseiteRechts, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight > 0 Then
                    ' Recomputed from partType(6). The x start moves left by the correction while
                    ' the width grows by the same amount, so the right face stays at cabPosXprop +
                    ' cabWidth. Example: width 1200, height 50 and correction 8 give x 1142 and a
                    ' width of 58, ending at 1200.
                    trimCorrection = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness / 2) - (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2)
                    drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight - trimCorrection, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(46).partTypeThickness, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight + trimCorrection, globalVars.cabParameterList(globalVars.cabParameterActive).partType(46).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop, 0, cabConstants.nameBlendeRechts, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                End If
            End If
            ' Leaves here, so flush mode never builds the top path and never calls
            ' drawPartsOnLine.
            Exit Sub
        End If


        ' With cabEndLeftprop 5, a top trim runs along y beside the left end. It is partType(45)
        ' thick in x, offset inward by cabTrimTopOffsetFront, and sits at cabHeight -
        ' cabTrimTopHeight. It is drawn whatever the top trim type is.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
            ' The y start moves by the left trim height, or by nothing when the left type is 0.
            ' Example: cabEndLeftLengthprop 600, left height 50 and cabDepth 300 give a start 550
            ' in front of cabPosYprop and a length of 600 - 50 - 300 = 250, ending at cabPosYprop
            ' - cabDepth.
            Dim tempPosZoben = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 0 Then
                tempPosZoben = 0
            End If
            drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + tempPosZoben, globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - tempPosZoben - globalVars.cabDepth, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight, 0, cabConstants.nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
        End If

        ' Non-flush type 2 left trim; a zero height draws nothing. The box is cabParaHeightprop
        ' tall from z 0.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight > 0 Then
                ' gapYL moves the trim back only when both angle distances of the left end are
                ' positive. Example: width 30 and depth 40 give gapYL 40, while width 0 leaves it
                ' at 0.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop > 0 Then
                    gapYL = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop
                End If
                ' With cabEndLeftprop 5 the left trim lies along y: partType(45) thick in x,
                ' cabTrimLeftHeight long, and starting at cabPosYprop - cabEndLeftLengthprop.
                ' gapYL does not enter this case.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
                    drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop, 0, globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight, globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop, 0, cabConstants.nameBlendeLinks, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                Else
                    ' Otherwise the trim lies along x from cabPosXprop, is cabTrimLeftHeight wide,
                    ' and sits at the front plane moved back by gapYL plus cabTrimLeftOffsetFront.
                    drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + gapYL + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOffsetFront, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop, 0, cabConstants.nameBlendeLinks, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                End If
            End If
        End If

        ' Non-flush type 2 right trim, with the same zero-height and angle-distance rules as the
        ' left one. It has no separate case for cabEndRightprop 5.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthprop > 0 Then
                    gapYR = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthprop
                End If
                ' Its right face is at cabPosXprop + cabWidth, and it is partType(46) thick in y.
                ' Example: width 1200 and height 50 start it at x 1150.
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + gapYR + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOffsetFront, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(46).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop, 0, cabConstants.nameBlendeRechts, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
            End If
        End If


        ' Limits reset for the straight top trim. trimPosRight is pulled in by cabTrimRightHeight
        ' whatever the right type is, and it keeps that value for right type 0 and for type 3 with
        ' cabEndRightprop 5; only the plain type 3 branch replaces it.
        trimPosLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
        trimPosRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight

        ' The side panels are placed the same way as in flush mode. Here the left limit stays at
        ' cabPosXprop for type 3 and only moves for type 2.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
            drawPart(trimPosLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom, globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthLeftprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness, globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapTop, 0, cabConstants.nameSichtseiteLinks, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 Then
            drawPart(trimPosLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom, globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness, globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthBackprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack, globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapTop, 0, cabConstants.nameSichtseiteLinks, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 Then
            ' The top trim starts where the type 2 left trim ends. Example: cabPosXprop 0 and left
            ' height 50 give 50.
            trimPosLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
        End If

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 5 Then
            ' The x start is the right edge of cabParaWidthprop, moved back by the end depth,
            ' forward by cabEndRightAngleDistWidthRightprop, and back by the front overlap.
            ' trimPosRight is not changed here.
            drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthRightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDRight).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom, globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthRightprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness, globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapTop, 0, cabConstants.nameSichtseiteRechts, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 Then
            partPosXoben = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness
            drawPart(partPosXoben, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom, globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness, globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthBackprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBack, globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapTop, 0, cabConstants.nameSichtseiteRechts, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
            ' The straight top trim then stops at the inner face of this panel, 1181 in the
            ' earlier example.
            trimPosRight = partPosXoben
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then
            trimPosRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight
        End If

        ' Both sides have some trim, so the top trim is one straight box between the two limits,
        ' offset back by cabTrimTopOffsetFront and partType(10) thick. Example: limits 50 and 1150
        ' give a 1100-wide box. A top type other than 2, or a zero height, draws no top trim at
        ' all.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType <> 0 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight > 0 Then
                drawPart(trimPosLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight, trimPosRight - trimPosLeft, globalVars.cabParameterList(globalVars.cabParameterActive).partType(10).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight, 0, cabConstants.nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
            End If

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight <> 0 Then


            ' Reached when one side has type 0 and a top type and height are set. The top trim
            ' then follows the top outlines of the parts in cabIDsTopPanel, taken in list order
            ' and joined into one path.
            Dim cabPartID As Integer
            ' A Double with no initializer starts at 0, so maxPosX never goes below 0 and only
            ' grows over the loop.
            Dim maxPosX As Double
            Dim angleFlag As Boolean = False

            ' cabPartID is the position in cabIDsTopPanel, not a part id: 0 selects the opening
            ' logic and Count - 1 the closing logic.
            cabPartID = 0
            For Each currentCabPartIDForDrawing As Integer In globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsTopPanel
                ' After this step maxPosX is the largest x of point 2 over this part and all
                ' earlier ones, and of point 3 as well when cabEndLeftprop is 5. Each part's
                ' partPolygonTop therefore needs at least three points, or four in that case.
                maxPosX = cabMath.maxWert(maxPosX, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(2).x)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
                    maxPosX = cabMath.maxWert(maxPosX, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(3).x)
                End If

                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).angleLeftprop <> 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).angleRightprop <> 0 Then
                    angleFlag = True
                End If

                ' The first part opens the path. With no left trim it first adds the part's
                ' second-to-last point by reference, which needs at least two points. With a left
                ' trim it sets the left end angle to piHalbe and starts at point 0.
                If cabPartID = 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 0 Then
                        polygon.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop.Count - 2))
                    Else
                        endWinkelLeft = cabConstants.piHalbe
                    End If
                    Dim punkt = 0
                    Dim nextPosX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).x
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop.Count > 0 Then
                        ' Walks the points from index 0 until one lies within 0.01 of the part's
                        ' right end, posXprop + lengthXprop, or until the sentinel -99999 is set.
                        ' The test runs before each pass, so a point 0 already at the right end
                        ' adds nothing. Example: posXprop 0 and lengthXprop 600 stop at the first
                        ' x from 599.99 to 600.01.
                        Do Until nextPosX = -99999 Or Math.Abs(nextPosX - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).lengthXprop)) < 0.01
                            ' The point is copied with New, so the edits below change only the
                            ' path and leave the part's partPolygonTop as it is.
                            polygon.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).x, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).y, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).z))
                            ' With cabEndLeftprop 5, y is raised to -cabDepth when it lies below
                            ' it. Example: cabDepth 600 turns y -650 into -600.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 And polygon.Last.y < -globalVars.cabDepth Then
                                polygon.Last.y = -globalVars.cabDepth
                            End If
                            ' Left detail shift by the partType(5) thickness, applied to every
                            ' point copied in this loop when cabDetailTopLeftprop is 1 and the top
                            ' type is not 1. The direction depends on cabAngleZprop: -x for 0, -y
                            ' for 270 and +y for 90; any other angle gets no shift.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                                    polygon.Last.x = polygon.Last.x - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                                End If
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                                    polygon.Last.y = polygon.Last.y - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                                End If
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                                    polygon.Last.y = polygon.Last.y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                                End If
                            End If

                            punkt = punkt + 1
                            ' The sentinel ends the walk when the points run out, or when the next
                            ' point's x equals maxPosX while maxPosX is short of area 0's right
                            ' edge, posXprop + widthprop. That equality is exact, not within 0.01.
                            If punkt >= globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop.Count Then
                                nextPosX = -99999
                            ElseIf maxPosX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).x And maxPosX < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop Then
                                nextPosX = -99999
                            Else
                                nextPosX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).x
                            End If
                        Loop
                        ' Reached only when the walk stopped at the part's right end. That point
                        ' is added by reference. A single top panel with no right trim also adds
                        ' the point after it; otherwise the right end angle becomes -piHalbe.
                        If nextPosX <> -99999 Then
                            polygon.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt))
                            punkt = punkt + 1
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsTopPanel.Count = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 0 Then
                                polygon.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt))
                            Else
                                endWinkelRight = -cabConstants.piHalbe
                            End If
                        End If
                    End If

                Else
                    ' The last listed part closes the path. So does any later part once maxPosX is
                    ' within 0.01 of area 0's right edge.
                    If cabPartID = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsTopPanel.Count - 1 Or Math.Abs(maxPosX - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 Then
                        Dim punkt = 0
                        ' Adds points by reference from index 0 until one is at the part's right
                        ' end or has y exactly 0. It stops early at the second-to-last index, so
                        ' punkt is at most Count - 1 afterwards.
                        Do Until Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).x - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).lengthXprop)) < 0.01 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).y = 0
                            polygon.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt))
                            punkt = punkt + 1
                            If punkt = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop.Count - 1 Then Exit Do
                        Loop
                        ' The closing point is a copy, shifted by the partType(6) thickness when
                        ' cabDetailTopRightprop is 1 and the top type is not 1. The directions
                        ' mirror the left shift: +x for 0, +y for 270 and -y for 90.
                        polygon.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).x, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).y, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).z))
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                                polygon.Last.x = polygon.Last.x + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                            End If
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                                polygon.Last.y = polygon.Last.y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                            End If
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                                polygon.Last.y = polygon.Last.y - globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                            End If
                        End If
                        punkt = punkt + 1
                        ' With no right trim and a top type other than 2, the point after the
                        ' closing one is added with the same shift, so punkt must still be a valid
                        ' index. Otherwise the path ends here and the right end angle is -piHalbe.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 2 Then
                            polygon.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).x, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).y, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).z))
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                                    polygon.Last.x = polygon.Last.x + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                                End If
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                                    polygon.Last.y = polygon.Last.y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                                End If
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                                    polygon.Last.y = polygon.Last.y - globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                                End If
                            End If
                        Else
                            endWinkelRight = -cabConstants.piHalbe
                        End If
                        ' Once the path has reached area 0's right edge, the remaining listed
                        ' parts are skipped.
                        If Math.Abs(maxPosX - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 Then Exit For
                    Else
                        ' Middle parts add only points with y below 0. After the walk they always
                        ' add the point at the part's right end, or the last point if no point
                        ' lies there.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop.Count > 0 Then
                            Dim punkt = 0
                            Do Until Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).x - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).lengthXprop)) < 0.01
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt).y < 0.0 Then
                                    polygon.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt))
                                End If
                                punkt = punkt + 1
                                ' Past the last index, punkt steps back one so that the add after
                                ' the loop uses the last point.
                                If punkt > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop.Count - 1 Then
                                    punkt = punkt - 1
                                    Exit Do
                                End If
                            Loop
                            polygon.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(currentCabPartIDForDrawing).partPolygonTop(punkt))
                            punkt = punkt + 1
                        End If
                    End If
                End If
                cabPartID = cabPartID + 1
            Next
            ' Every point is copied with z set to cabHeight - cabTrimTopHeight, so the whole path
            ' lies at one height. Example: 720 and 50 give z 670 for all points. The copies also
            ' make the edits below leave the part polygons untouched.
            Dim newPolygon As List(Of vec3DTC) = New List(Of vec3DTC)
            For i = 0 To polygon.Count - 1
                newPolygon.Add(New vec3DTC(polygon(i).x, polygon(i).y, globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight))
            Next
            ' The path is rebuilt point by point, and each new point is tested against the edges
            ' of area 0 as it is added.
            polygon.Clear()
            For i = 0 To newPolygon.Count - 1
                polygon.Add(New vec3DTC(newPolygon(i).x, newPolygon(i).y, newPolygon(i).z))
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    ' For angle 0, a point within 0.01 of area 0's left x moves left by the
                    ' partType(5) thickness, under the same detail and top type rules used
                    ' earlier.
                    If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop - polygon.Last.x) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                        polygon.Last.x = polygon.Last.x - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    ' For angle 270, y is compared with area 0's edges measured from roomDepth1
                    ' and negated. Example: roomDepth1 3000 and posXprop 500 give -2500 for the
                    ' left edge. A point at the left edge moves down by the partType(5) thickness,
                    ' and a point at the right edge moves up by the partType(6) thickness.
                    If Math.Abs(-(roomDepth1 - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop)) - polygon.Last.y) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                        polygon.Last.y = polygon.Last.y - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                    End If
                    If Math.Abs(-(roomDepth1 - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) - polygon.Last.y) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                        polygon.Last.y = polygon.Last.y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                    End If
                    ' Also for 270: a first point at exactly cabPosXprop sets endWinkelLeft to
                    ' piHalbe. A final point at exactly cabPosXprop sets endWinkelRight to the
                    ' fixed 4.71238898038469.
                    If polygon.First.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop Then
                        endWinkelLeft = cabConstants.piHalbe
                    End If
                    If polygon.Last.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop And i = newPolygon.Count - 1 Then
                        endWinkelRight = 4.71238898038469
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    ' For angle 90 only a point at area 0's posYprop moves, by +partType(5)
                    ' thickness. There is no right-edge test for this angle.
                    If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop - polygon.Last.y) < 0.01 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                        polygon.Last.y = polygon.Last.y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                    End If
                End If

            Next

            ' Top type 1 fixes both end angles from cabAngleZprop and drops end points: the first
            ' one for 90 and 270, the first and last for any other angle. RemoveRange throws when
            ' too few points remain, so the path needs at least one point for 90 or 270 and two
            ' otherwise.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 1 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    endWinkelLeft = piViertel
                    endWinkelRight = piViertel
                    polygon.RemoveRange(0, 1)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    endWinkelLeft = cabConstants.Pi
                    endWinkelRight = cabConstants.Pi
                    polygon.RemoveRange(0, 1)
                Else
                    endWinkelLeft = cabConstants.piHalbe
                    endWinkelRight = 4.71238898038469
                    polygon.RemoveRange(polygon.Count - 1, 1)
                    polygon.RemoveRange(0, 1)
                End If
                ' An end of type 5 drops one more point on its side and sets its angle to Pi on
                ' the left or angle0Grad on the right; the Count checks keep these steps from
                ' throwing on an empty path. Example: five points at angle 0 with both ends of
                ' type 5 keep only the middle point.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 And polygon.Count > 0 Then
                    endWinkelLeft = cabConstants.Pi
                    polygon.RemoveRange(0, 1)
                End If

                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 5 And polygon.Count > 0 Then
                    endWinkelRight = cabConstants.angle0Grad
                    polygon.RemoveRange(polygon.Count - 1, 1)
                End If

            Else
                ' First and Last throw on an empty list, so a side trim here needs at least one
                ' collected point. x is set from cabPosXprop and the trim widths, as the path is
                ' absolute. With a single point, both lines set the same point.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType <> 0 Then
                    polygon.First.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType <> 0 Then
                    polygon.Last.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight
                End If
            End If

            ' cabAreaIn is read here for idCAprop, so it must not be Nothing on this path. The
            ' cross-section, panelName and both end angles go to drawPartsOnLine together with the
            ' flattened path.
            drawPartsOnLine(polygonCrossection, polygon, False, panelName, 0, cabAreaIn.idCAprop, endWinkelLeft, endWinkelRight, 0, 0)

        End If

    End Sub

End Module
