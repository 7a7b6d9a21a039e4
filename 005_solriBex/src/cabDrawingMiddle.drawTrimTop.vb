' Emits the top trim and the left and right side trims or side panels for the active cabinet,
' cabParameterList(cabParameterActive), reading its parameters, part and area lists and the shared
' values cabWidth, cabDepth and cabHeight. The body is a decision tree that leaves through Exit
' Sub once a case has drawn its parts: no top panels, both ends of type 5, a flush-to-front
' layout, side trims on both sides, a frame without side trims, and last a polyline traced along
' the top panels' bottom polygons. Straight pieces go to drawPart or the trim helpers; the
' polyline goes to drawPartsOnLine with lastAngle and angleToDraw.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators

Partial Module cabDrawingMiddle

    '******************************************************************************
    '* Funktionsname: drawTrimTopMiddle
    '******************************************************************************
    Public Sub drawTrimTopMiddle(ByVal polygonCrossection As List(Of vec3DTC), ByVal panelName As String, ByVal xPosIn As Double, ByVal yPosIn As Double, ByVal zPos As Double, ByVal width As Double, ByVal depth As Double, ByVal height As Double, ByVal cabAreaIn As cabArea)

        ' Polyline collected point by point from the top panels' bottom polygons in the last
        ' branch. Each point goes in through polygonPlinthPath_Add, and then the z of the list's
        ' last entry is set to zPos, so the whole trim outline lies in one horizontal plane. The
        ' list is cleared after a finished segment when top panels sit at different heights, so
        ' one call can draw several separate polylines.
        Dim polygonPlinth As New List(Of vec3DTC)

        ' Angle pair in radians handed to drawPartsOnLine along with the polyline. The defaults 0
        ' and 2π are replaced per rotation and per end type before each call. For example, an
        ' unrotated cabinet usually gets π/2 and 3π/2, a rotated one 3π/4 or π/4, and a type 5 end
        ' turns the matching value into π or 0.
        Dim lastAngle As Double = 0
        Dim angleToDraw As Double = 2 * Math.PI
        ' Holds the angled-end depth of whichever side assigned it last. The right-trim blocks
        ' copy the right end's angle depth into it and the left-trim blocks copy the left end's,
        ' so a later call sees the earlier side's value when its own test fails. It is the first
        ' argument of every drawLeftTrim, drawRightTrim and drawTopTrim call and is also added to
        ' their y start; it stays 0 when no angled end applies.
        Dim cabEndLeftAngleDistDepthProp As Double = 0

        ' Three-state value settled before the drawing cases. It becomes 2 when either end has an
        ' angled corner (both angle distances above 0). It becomes 0 when an end is of type 6, or
        ' when the top panels of an unrotated cabinet are not level and aligned. Otherwise it
        ' stays 1. Later cases test it: flush mode needs anything but 2, the offset-based frames
        ' need 1, and the final polyline is shifted when it is 2.
        Dim partTopErrorCounter As Integer = 1
        ' Run-axis coordinate of the current bottom-polygon point and of the panel's far end. The
        ' run axis is x for 0° and y for 90° and 270°. The walking loops below stop when the two
        ' values come within 0.01 of each other.
        Dim pointPos As Double = 0
        Dim partEndPos As Double = 0

        If cabParameterActive = 9 Then
            cabParameterActive = cabParameterActive
        End If


        ' No top panels: only the side pieces are drawn and the method then returns. The right
        ' side is handled before the left. A left side panel (type 3) returns at once, and every
        ' other outcome reaches the Exit Sub at the end of this block, so the top-panel logic
        ' below never runs here.
        If cabParameterList(cabParameterActive).cabIDsTopPanel.Count = 0 Then
            ' Right trim type 3 is a full side panel of part type 50 thickness placed flush with
            ' the cabinet's right outer face. Its x is cabPosXprop plus the width minus the panel
            ' thickness; with width 600 and thickness 19 the panel starts at cabPosXprop + 581 and
            ' ends exactly at the outer face.
            If cabParameterList(cabParameterActive).cabTrimRightType = 3 Then
                Dim tempPosX As Double = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).partType(50).partTypeThickness
                ' The panel reaches below the cabinet by the bottom overlap and above it by the
                ' top overlap. Its length along y adds the front and back overlaps to cabDepth.
                ' Because drawPart receives cabPosZprop minus tempPosZ, a bottom overlap of 10
                ' lowers the start by 10 while the height grows by both overlaps.
                Dim tempPosZ As Double = cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom
                Dim tempPanelHeight As Double = cabHeight + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop
                Dim tempPanelLengthOffsetTop As Double = cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront
                Dim tempPanelLength As Double = cabDepth + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBack
                ' On a plinth the plinth height is taken off both the downward offset and the
                ' height, so the panel starts higher but ends at the same top. For example, a
                ' bottom overlap of 10 and a plinth of 100 give tempPosZ = -90, a start 90 above
                ' cabPosZprop, and a height 100 smaller.
                If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                    tempPosZ -= cabParameterList(cabParameterActive).cabPlinthHeight
                    tempPanelHeight -= cabParameterList(cabParameterActive).cabPlinthHeight
                End If
                If cabParameterList(cabParameterActive).cabEndRightprop = 1 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                    tempPanelLengthOffsetTop += cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop
                    tempPanelLength -= cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop
                End If
                ' The calls show drawPart's order: start x, y, z, then sizes along x, y and z, a
                ' number, the part name and the plane. A YZ part therefore gets the thickness as
                ' its x size and its length along y. The y start is cabPosYprop - cabDepth minus
                ' the front offset, so with a front overlap of 10 the panel begins 10 below the
                ' cabinet's front line in y.
                drawPart(tempPosX, cabParameterList(cabParameterActive).cabPosYprop - cabDepth - tempPanelLengthOffsetTop, cabParameterList(cabParameterActive).cabPosZprop - tempPosZ,
                                    cabParameterList(cabParameterActive).partType(50).partTypeThickness, tempPanelLength, tempPanelHeight,
                                    0, nameSichtseiteRechts, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
            ElseIf cabParameterList(cabParameterActive).cabTrimRightType = 2 Then
                ' Right trim type 2 is a frame strip drawn by drawRightTrim. Its bottom offset
                ' defaults to cabTrimRightOffsetBottom and is replaced by the plinth height when
                ' the trim stands on a plinth or on legs. So a trim on a 100 plinth starts at 100
                ' whatever offset is configured.
                Dim tempOffsetTop As Double = cabParameterList(cabParameterActive).cabTrimRightOffsetBottom
                If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And (cabParameterList(cabParameterActive).cabPlinthType > 0 Or cabParameterList(cabParameterActive).cabPlinthLegs) Then
                    tempOffsetTop = cabParameterList(cabParameterActive).cabPlinthHeight
                End If
                ' Only a right end of type 1 with both angle distances set passes its depth on.
                ' That depth is then added to the trim's y start in the call below, moving the
                ' start back by that depth, and it is also passed as the first argument.
                If cabParameterList(cabParameterActive).cabEndRightprop = 1 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 And cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 Then
                    cabEndLeftAngleDistDepthProp = cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop
                End If
                ' Top overlap for the trim. Detail 1 passes cabOverlapTopRight as given. Detail 2
                ' with any positive overlap passes minus the thickness of part type 1 instead,
                ' e.g. -19 for a 19 part. When neither test holds the value stays 0.
                Dim tempTopOverlap As Double = 0
                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 1 Then
                    tempTopOverlap = cabParameterList(cabParameterActive).cabOverlapTopRight
                End If
                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And cabParameterList(cabParameterActive).cabOverlapTopRight > 0 Then
                    tempTopOverlap = -cabParameterList(cabParameterActive).partType(1).partTypeThickness
                End If
                ' The y start is the front line plus the carried angle depth plus the configured
                ' front offset. For example, cabPosYprop 0, cabDepth 560, angle depth 0 and front
                ' offset 20 give y = -540. The last argument is the trim height.
                drawRightTrim(cabEndLeftAngleDistDepthProp, tempOffsetTop, tempTopOverlap, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabEndLeftAngleDistDepthProp + cabParameterList(cabParameterActive).cabTrimRightOffsetFront, cabParameterList(cabParameterActive).cabTrimRightHeight)
            End If
            ' The left side repeats the right-side logic with the left parameters and part type 49
            ' for the panel thickness. It runs after the right side, so any right trim or panel
            ' has already been drawn when a left panel returns early.
            If cabParameterList(cabParameterActive).cabTrimLeftType = 3 Then
                Dim tempPosZ As Double = cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom
                Dim tempPanelHeight As Double = cabHeight + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop
                Dim tempPanelLengthOffsetTop As Double = cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront
                Dim tempPanelLength As Double = cabDepth + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack
                If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth And cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                    tempPosZ -= cabParameterList(cabParameterActive).cabPlinthHeight
                    tempPanelHeight -= cabParameterList(cabParameterActive).cabPlinthHeight
                End If
                If cabParameterList(cabParameterActive).cabEndLeftprop = 1 And cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 Then
                    tempPanelLengthOffsetTop += cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop
                    tempPanelLength -= cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop
                End If
                ' The left panel starts at cabPosXprop itself, flush with the left outer face. The
                ' right panel, by contrast, is moved inward by its own thickness so that it too
                ' ends at the outer face.
                drawPart(cabParameterList(cabParameterActive).cabPosXprop, cabParameterList(cabParameterActive).cabPosYprop - cabDepth - tempPanelLengthOffsetTop, cabParameterList(cabParameterActive).cabPosZprop - tempPosZ,
                                    cabParameterList(cabParameterActive).partType(49).partTypeThickness, tempPanelLength, tempPanelHeight,
                                    0, nameSichtseiteLinks, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                Exit Sub
            ElseIf cabParameterList(cabParameterActive).cabTrimLeftType = 2 Then
                ' The left angle depth is taken here without testing the left end type. If this
                ' test fails, the variable still holds whatever the right-side block above stored,
                ' and that value is what drawLeftTrim receives and what is added to its y start.
                If cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 And cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop > 0 Then
                    cabEndLeftAngleDistDepthProp = cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop
                End If
                Dim tempOffsetTop As Double = cabParameterList(cabParameterActive).cabTrimLeftOffsetBottom
                If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth And (cabParameterList(cabParameterActive).cabPlinthType > 0 Or cabParameterList(cabParameterActive).cabPlinthLegs) Then
                    tempOffsetTop = cabParameterList(cabParameterActive).cabPlinthHeight
                End If
                Dim tempTopOverlap As Double = 0
                If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 1 Then
                    tempTopOverlap = cabParameterList(cabParameterActive).cabOverlapTopLeft
                End If
                If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 And cabParameterList(cabParameterActive).cabOverlapTopLeft > 0 Then
                    tempTopOverlap = -cabParameterList(cabParameterActive).partType(1).partTypeThickness
                End If
                ' Same y formula as the right trim: the front line plus the carried angle depth
                ' plus the left front offset. The trim height comes from cabTrimLeftHeight.
                drawLeftTrim(cabEndLeftAngleDistDepthProp, tempOffsetTop, tempTopOverlap, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabEndLeftAngleDistDepthProp + cabParameterList(cabParameterActive).cabTrimLeftOffsetFront, cabParameterList(cabParameterActive).cabTrimLeftHeight)
            End If
            ' With no top panels there is no outline to trace, so the method ends after the side
            ' pieces.
            Exit Sub
        Else
            ' Both ends of type 5: five strips of part type 10 thickness are drawn, each
            ' cabTrimTopHeight tall and hanging down from the cabinet top at z = cabPosZprop +
            ' cabHeight - cabTrimTopHeight. They run around the left end, across the cabinet front
            ' and around the right end, and then the method returns without side trims or the
            ' polyline.
            If cabParameterList(cabParameterActive).cabEndLeftprop = 5 And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                ' Front strip of the left end. It runs along x from cabPosXprop at the y where the
                ' left end begins, which is cabPosYprop - cabEndLeftLengthprop plus the plinth
                ' left offset. Its width is the end depth less the plinth front offset and one
                ' strip thickness, which leaves room for the y strip that follows.
                drawPart(cabParameterList(cabParameterActive).cabPosXprop, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop + cabParameterList(cabParameterActive).cabPlinthOffsetLeft,
                             cabParameterList(cabParameterActive).cabPosZprop + cabHeight - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).cabEndLeftDepthprop - cabParameterList(cabParameterActive).cabPlinthOffsetFront - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).partType(10).partTypeThickness,
                             cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 10, 0, 0, 0, 0, 0)
                ' Strip along y on the inner side of the left end, starting at the x where the
                ' first strip stops. Its length runs from the end's start to the cabinet front,
                ' corrected by the plinth leg offsets; e.g. end length 1200, cabDepth 600 and leg
                ' offsets 0 give 600.
                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabEndLeftDepthprop - cabParameterList(cabParameterActive).cabPlinthOffsetFront, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop + cabParameterList(cabParameterActive).cabPlinthOffsetLeft,
                             cabParameterList(cabParameterActive).cabPosZprop + cabHeight - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabEndLeftLengthprop - cabDepth - cabParameterList(cabParameterActive).cabPlinthLegOffsetLeft + cabParameterList(cabParameterActive).cabPlinthLegOffsetFront,
                             cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 10, 0, 0, 0, 0, 0)


                ' Front strip across the full cabinet width, at the cabinet front line plus the
                ' plinth front offset.
                drawPart(cabParameterList(cabParameterActive).cabPosXprop, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabPlinthOffsetFront, cabParameterList(cabParameterActive).cabPosZprop + cabHeight - cabParameterList(cabParameterActive).cabTrimTopHeight, cabWidth,
                             cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 10, 0, 0, 0, 0, 0)
                ' Right-end counterpart of the left y strip. Its x is placed at the right end's
                ' inner side: cabPosXprop + cabWidth - cabEndRightDepthprop + the plinth front
                ' offset.
                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabEndRightDepthprop + cabParameterList(cabParameterActive).cabPlinthOffsetFront, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).cabPlinthOffsetRight, cabParameterList(cabParameterActive).cabPosZprop + cabHeight - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabEndRightLengthprop - cabDepth - cabParameterList(cabParameterActive).cabPlinthLegOffsetRight + cabParameterList(cabParameterActive).cabPlinthLegOffsetFront,
                             cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 10, 0, 0, 0, 0, 0)
                ' Front strip of the right end. It starts one strip thickness further right than
                ' the y strip so that the two meet at the corner without overlapping.
                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabEndRightDepthprop + cabParameterList(cabParameterActive).cabPlinthOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness,
                             cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).cabPlinthOffsetRight, cabParameterList(cabParameterActive).cabPosZprop + cabHeight - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).cabEndRightDepthprop - cabParameterList(cabParameterActive).cabPlinthOffsetFront, cabParameterList(cabParameterActive).partType(10).partTypeThickness,
                             cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 10, 0, 0, 0, 0, 0)
                Exit Sub
            Else


                ' Angled ends: if either end type is non-zero and has both angle distances set,
                ' the counter becomes 2. The left end is tested first, but both tests give the
                ' same value, so the order only matters for reading.
                If cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop > 0 And cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 And cabParameterList(cabParameterActive).cabEndLeftprop <> 0 Then
                    partTopErrorCounter = 2
                ElseIf cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 And cabParameterList(cabParameterActive).cabEndRightprop <> 0 Then
                    partTopErrorCounter = 2
                End If

                ' A type 6 end forces 0, but only while no angled end has already set 2. So 2
                ' always wins over 6.
                If cabParameterList(cabParameterActive).cabEndLeftprop = 6 And partTopErrorCounter = 1 Then
                    partTopErrorCounter = 0
                End If
                If cabParameterList(cabParameterActive).cabEndRightprop = 6 And partTopErrorCounter = 1 Then
                    partTopErrorCounter = 0
                End If
                ' For an unrotated cabinet still at 1, every top panel other than a rail must lie
                ' within 5 of the first one in both z and y. For example, a first panel at z 720
                ' and another at 726 differ by 6, which sets 0 and keeps the later frame cases
                ' that require 1 from drawing.
                If partTopErrorCounter = 1 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then

                    ' The first entry of cabIDsTopPanel is the reference for the comparison. The
                    ' Else branch is only reached when the list has entries, so index 0 exists.
                    Dim posZFirstArea As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabIDsTopPanel(0)).posZprop
                    Dim posYFirstArea As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabIDsTopPanel(0)).posYprop
                    For Each i In cabParameterList(cabParameterActive).cabIDsTopPanel
                        If Math.Abs(posZFirstArea - cabParameterList(cabParameterActive).cabPartList(i).posZprop) > 5 And cabParameterList(cabParameterActive).cabPartList(i).partName <> nameRail Then
                            partTopErrorCounter = 0
                        End If
                        If Math.Abs(posYFirstArea - cabParameterList(cabParameterActive).cabPartList(i).posYprop) > 5 And cabParameterList(cabParameterActive).cabPartList(i).partName <> nameRail Then
                            partTopErrorCounter = 0
                        End If
                    Next
                End If

                ' Default span of the top trim is the whole cabinet width. The cases below narrow
                ' it by side trims or side panels so that the top trim fits between them.
                Dim xLeft As Double = cabParameterList(cabParameterActive).cabPosXprop
                Dim xRight As Double = cabParameterList(cabParameterActive).cabPosXprop + cabWidth

                ''''''''''''''''''''''''''''''''''''''''''''''''''''
                '* Check ob Oberseite rechts und links gesetzt sind, 
                '* wenn ja wird die Länge verkürzt

                If cabParameterList(cabParameterActive).cabTrimFlushToFront And partTopErrorCounter <> 2 Then
                    ' Flush layout, taken only without an angled end. gapToDeduct is half the part
                    ' type 1 thickness less half the inside gap; e.g. 19 and 3 give 9.5 - 1.5 = 8.
                    ' In the side-trim branches below it is recomputed from the side part types
                    ' before it is used.
                    Dim gapToDeduct As Double = 0
                    gapToDeduct = cabParameterList(cabParameterActive).partType(1).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2
                    If cabParameterList(cabParameterActive).cabTrimLeftType = 2 Then
                        ' With a left frame trim the top trim starts after the trim height plus
                        ' half the left part (type 5) thickness, less half the gap. For example,
                        ' height 50, thickness 19 and gap 3 give xLeft = cabPosXprop + 58.
                        xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimLeftHeight + cabParameterList(cabParameterActive).partType(5).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2
                    ElseIf cabParameterList(cabParameterActive).cabTrimLeftType = 3 Then
                        ' A left side panel moves the start inside the panel by its thickness,
                        ' taken from part type 49.
                        xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).partType(49).partTypeThickness
                    End If
                    If cabParameterList(cabParameterActive).cabTrimRightType = 2 Then
                        ' Right counterpart of the left shift. For example, width 600, trim height
                        ' 50, part type 6 thickness 19 and gap 3 give xRight = cabPosXprop + 600 -
                        ' 50 - 8 = cabPosXprop + 542.
                        xRight = cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabTrimRightHeight - (cabParameterList(cabParameterActive).partType(6).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2)
                    ElseIf cabParameterList(cabParameterActive).cabTrimRightType = 3 Then
                        xRight = cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).partType(50).partTypeThickness
                    End If

                    ' The top trim is drawn only for top types 1 or 2 and a positive sum of height
                    ' and top overlap. Its y is the front line minus one part type 10 thickness,
                    ' so it sits in front of the cabinet front.
                    If (cabParameterList(cabParameterActive).cabTrimTopType = 1 Or cabParameterList(cabParameterActive).cabTrimTopType = 2) And cabParameterList(cabParameterActive).cabTrimTopHeight + cabParameterList(cabParameterActive).cabTrimTopOverlapTop > 0 Then
                        xLeft = xLeft
                        xRight = xRight
                        drawTopTrim(cabEndLeftAngleDistDepthProp, xLeft, xRight, cabParameterList(cabParameterActive).cabPosYprop - cabDepth - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight)
                    End If

                    ' Bottom offset for the left trim: the configured value, or on a plinth the
                    ' plinth height plus half the part type 2 thickness less half the gap.
                    ' cabTrimFlushToFront is already true inside this branch, so the inner test
                    ' always passes; e.g. plinth 100, thickness 19 and gap 3 give 108.
                    Dim tempOffsetTop As Double = cabParameterList(cabParameterActive).cabTrimLeftOffsetBottom
                    If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth And cabParameterList(cabParameterActive).cabPlinthType > 0 Then
                        tempOffsetTop = cabParameterList(cabParameterActive).cabPlinthHeight
                        If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                            tempOffsetTop = tempOffsetTop + cabParameterList(cabParameterActive).partType(2).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2
                        End If
                    End If
                    ' A left panel beside a type 5 end lies in the XZ plane across the end's
                    ' depth. Its y is that of the first left area minus the left part and panel
                    ' thicknesses. It does not return, so the right side still follows.
                    If cabParameterList(cabParameterActive).cabTrimLeftType = 3 And cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
                        drawPart(xLeft - cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDLeft).posYprop - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).partType(49).partTypeThickness,
                                 cabParameterList(cabParameterActive).cabPosZprop - cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom, cabParameterList(cabParameterActive).cabEndLeftDepthprop - cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthLeftprop + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack, cabParameterList(cabParameterActive).partType(49).partTypeThickness, cabHeight + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop,
                                 0, nameSichtseiteLinks, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                    ElseIf cabParameterList(cabParameterActive).cabTrimLeftType = 3 Then
                        ' A plain left panel is placed at the cabinet's left face. Its length is
                        ' cabDepth less the front and back angle widths, plus both overlaps.
                        xLeft = cabParameterList(cabParameterActive).cabPosXprop
                        drawPart(xLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop - cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront, cabParameterList(cabParameterActive).cabPosZprop - cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom,
                                  cabParameterList(cabParameterActive).partType(49).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop - cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthBackprop + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack, cabHeight + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop,
                                  0, nameSichtseiteLinks, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                    ElseIf cabParameterList(cabParameterActive).cabTrimLeftType = 2 And cabParameterList(cabParameterActive).cabTrimLeftHeight + cabParameterList(cabParameterActive).cabTrimLeftOverlapLeft > 0 Then
                        ' The left trim height is widened by half the type 5 thickness less half
                        ' the gap, matching the xLeft shift above. For example, height 50,
                        ' thickness 19 and gap 3 give 58.
                        gapToDeduct = cabParameterList(cabParameterActive).partType(5).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2
                        Dim tempTopOverlap As Double = 0
                        If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 1 Then
                            tempTopOverlap = cabParameterList(cabParameterActive).cabOverlapTopLeft
                        End If
                        ' On a plinth or legs this sets tempOffsetTop to the bare plinth height,
                        ' replacing the value computed before this If, including its
                        ' half-thickness part.
                        If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth And (cabParameterList(cabParameterActive).cabPlinthType > 0 Or cabParameterList(cabParameterActive).cabPlinthLegs) Then
                            tempOffsetTop = cabParameterList(cabParameterActive).cabPlinthHeight
                        End If
                        ' The y start is the front line minus the part type 45 thickness, so the
                        ' flush side trim sits one trim thickness toward lower y than the cabinet
                        ' front.
                        drawLeftTrim(cabEndLeftAngleDistDepthProp, tempOffsetTop, tempTopOverlap, cabParameterList(cabParameterActive).cabPosYprop - cabDepth - cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).cabTrimLeftHeight + gapToDeduct)
                    End If

                    ' The right side reuses tempOffsetTop, so it is reset from the right
                    ' parameters before any right-side test.
                    tempOffsetTop = cabParameterList(cabParameterActive).cabTrimRightOffsetBottom
                    If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And cabParameterList(cabParameterActive).cabPlinthType > 0 Then
                        tempOffsetTop = cabParameterList(cabParameterActive).cabPlinthHeight
                        If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                            tempOffsetTop = tempOffsetTop + cabParameterList(cabParameterActive).partType(2).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2
                        End If
                    End If
                    ' A right panel beside a type 5 end is an XZ panel at the right end's depth,
                    ' placed like its left counterpart; this case ends the method.
                    If cabParameterList(cabParameterActive).cabTrimRightType = 3 And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabEndRightDepthprop + cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop - cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDRight).posYprop - cabParameterList(cabParameterActive).partType(6).partTypeThickness - cabParameterList(cabParameterActive).partType(50).partTypeThickness,
                             cabParameterList(cabParameterActive).cabPosZprop - cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom, cabParameterList(cabParameterActive).cabEndRightDepthprop - cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBack, cabParameterList(cabParameterActive).partType(50).partTypeThickness, cabHeight + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop,
                             0, nameSichtseiteRechts, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                        Exit Sub
                    End If
                    ' A plain right panel reuses xLeft as its x: the right outer face minus the
                    ' panel thickness, e.g. width 600 and thickness 19 give cabPosXprop + 581. The
                    ' front shortening by the angle width applies only when both right angle
                    ' distances are non-zero; otherwise deduct is 0.
                    If cabParameterList(cabParameterActive).cabTrimRightType = 3 Then
                        xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).partType(50).partTypeThickness
                        Dim deduct As Double = cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop
                        If cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop = 0 Or cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop = 0 Then
                            deduct = 0
                        End If
                        drawPart(xLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + deduct - cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront, cabParameterList(cabParameterActive).cabPosZprop - cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom,
                                    cabParameterList(cabParameterActive).partType(50).partTypeThickness, cabDepth - deduct - cabParameterList(cabParameterActive).cabEndRightAngleDistWidthBackprop + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBack, cabHeight + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop,
                                    0, nameSichtseiteRechts, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                        Exit Sub
                    ElseIf cabParameterList(cabParameterActive).cabTrimRightType = 2 And cabParameterList(cabParameterActive).cabTrimRightHeight + cabParameterList(cabParameterActive).cabTrimRightOverlapRight > 0 Then
                        ' The right trim height is widened by half the type 6 thickness less half
                        ' the gap, matching the xRight shift above.
                        gapToDeduct = cabParameterList(cabParameterActive).partType(6).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2
                        Dim tempTopOverlap As Double = 0
                        If cabParameterList(cabParameterActive).cabDetailTopRightprop = 1 Then
                            tempTopOverlap = cabParameterList(cabParameterActive).cabOverlapTopRight
                        End If
                        If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And (cabParameterList(cabParameterActive).cabPlinthType > 0 Or cabParameterList(cabParameterActive).cabPlinthLegs) Then
                            tempOffsetTop = cabParameterList(cabParameterActive).cabPlinthHeight
                        End If
                        ' Every right-side outcome that draws something in the flush branch ends
                        ' the method here. With right type 0 or 1, control leaves the If chain and
                        ' the method ends without further parts, because the polyline code lies in
                        ' the other branch.
                        drawRightTrim(cabEndLeftAngleDistDepthProp, tempOffsetTop, tempTopOverlap, cabParameterList(cabParameterActive).cabPosYprop - cabDepth - cabParameterList(cabParameterActive).partType(46).partTypeThickness, cabParameterList(cabParameterActive).cabTrimRightHeight + gapToDeduct)
                        Exit Sub
                    End If
                Else

                    ' Non-flush branch, also taken whenever an angled end set the counter to 2.
                    ' Top type 2 with a type 5 left end first draws two top strips around that
                    ' end. tempTrimLeftHeight is 0 when there is no left trim, so the strips then
                    ' start at the end's front edge.
                    If cabParameterList(cabParameterActive).cabTrimTopType = 2 And cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
                        Dim tempTrimLeftHeight As Double = cabParameterList(cabParameterActive).cabTrimLeftHeight
                        If cabParameterList(cabParameterActive).cabTrimLeftType = 0 Then
                            tempTrimLeftHeight = 0
                        End If
                        ' The first strip takes the part type 45 thickness as its x size and runs
                        ' along y from the end's start to the cabinet front. Its length is end
                        ' length minus trim height minus cabDepth, e.g. 1200 - 50 - 600 = 550.
                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabEndLeftDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop + tempTrimLeftHeight + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabPosZprop + cabHeight - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).cabEndLeftLengthprop - tempTrimLeftHeight - cabDepth, cabParameterList(cabParameterActive).cabTrimTopHeight,
                                     0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                        ' The second strip runs along x from cabPosXprop across the end's depth,
                        ' less the top front offset and one strip thickness, so it stops where the
                        ' first strip begins.
                        drawPart(cabParameterList(cabParameterActive).cabPosXprop, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop + tempTrimLeftHeight + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabPosZprop + cabHeight - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).cabEndLeftDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).partType(45).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight,
                                     0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                    ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 2 And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                        Dim tempTrimLeftHeight As Double = cabParameterList(cabParameterActive).cabTrimLeftHeight
                        If cabParameterList(cabParameterActive).cabTrimRightType = 0 Then
                            tempTrimLeftHeight = 0
                        End If
                        ' Top type 2 with a type 5 right end draws a strip of part type 10 along
                        ' the inside of that end. It runs from the end's start toward the cabinet
                        ' front, with length end length minus trim height minus cabDepth.
                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabEndRightDepthprop + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + tempTrimLeftHeight, cabParameterList(cabParameterActive).cabPosZprop + cabHeight - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabEndRightLengthprop - tempTrimLeftHeight - cabDepth, cabParameterList(cabParameterActive).cabTrimTopHeight,
                                    0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)

                        ' With a connection panel enabled and a positive width, a horizontal XY
                        ' panel one part type 10 thickness high is laid beside the strip. A
                        ' connection area between the strip and that panel is then registered.
                        If cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth > 0 And cabParameterList(cabParameterActive).cabTrimConnectionPanel Then
                            drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabEndRightDepthprop + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + tempTrimLeftHeight, cabParameterList(cabParameterActive).cabPosZprop + cabHeight - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth, cabParameterList(cabParameterActive).cabEndRightLengthprop - tempTrimLeftHeight - cabDepth, cabParameterList(cabParameterActive).partType(10).partTypeThickness,
                                    0, nameBlendeOben, "XY", 0, "f0", 0, 0, 0, 0, 0, 0)
                            ' The two indices take the last two entries of cabPartList as the
                            ' panel from the call just above and the strip from the call before
                            ' it. This depends on each drawPart call adding one entry at the end,
                            ' so a drawPart call placed between them would shift both indices.
                            Dim tempTopconnectionPanel As Integer = cabParameterList(cabParameterActive).cabPartList.Count - 1
                            Dim tempTopPanel As Integer = cabParameterList(cabParameterActive).cabPartList.Count - 2

                            ' The connection line is vertical in the YZ plane at the panel's x. It
                            ' runs from the panel's start point to the far corner given by its y
                            ' and z lengths; the size arguments passed are those differences, e.g.
                            ' a lengthY of 640 and a lengthZ of 19.
                            Dim tempPosX As Double = cabParameterList(cabParameterActive).cabPartList(tempTopconnectionPanel).posXprop
                            Dim point1Y As Double = cabParameterList(cabParameterActive).cabPartList(tempTopconnectionPanel).posYprop
                            Dim point2Y As Double = cabParameterList(cabParameterActive).cabPartList(tempTopconnectionPanel).posYprop + cabParameterList(cabParameterActive).cabPartList(tempTopconnectionPanel).lengthYprop
                            Dim point1Z As Double = cabParameterList(cabParameterActive).cabPartList(tempTopconnectionPanel).posZprop
                            Dim point2Z As Double = cabParameterList(cabParameterActive).cabPartList(tempTopconnectionPanel).posZprop + cabParameterList(cabParameterActive).cabPartList(tempTopconnectionPanel).lengthZprop
                            ' The area is added through changeVarsUI for the active cabinet. It
                            ' carries each part's index, its thickness looked up through its
                            ' partType, and its y rotation.
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(
                                                                cabParameterActive,
                                                                New connectionAreas(
                                                                    tempPosX, point1Y, point1Z, tempPosX, point2Y, point2Z, tempTopPanel, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(tempTopPanel).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(tempTopPanel).rotateYprop,
                                                                    tempTopconnectionPanel, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(tempTopconnectionPanel).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(tempTopconnectionPanel).rotateYprop, 0, 0,
                                                                    True, "YZ", point2Y - point1Y, point2Z - point1Z, 0, 0))
                        End If
                    End If

                    ' Left frame trim in the non-flush branch. The height plus the left overlap
                    ' must be positive, so a zero-height trim with no overlap draws nothing.
                    If cabParameterList(cabParameterActive).cabTrimLeftType = 2 And cabParameterList(cabParameterActive).cabTrimLeftHeight + cabParameterList(cabParameterActive).cabTrimLeftOverlapLeft > 0 Then
                        ' The left angle depth is taken only when both left distances are set;
                        ' otherwise the variable keeps its current value.
                        If cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 And cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop > 0 Then
                            cabEndLeftAngleDistDepthProp = cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop
                        End If
                        Dim tempPosZ As Double = cabParameterList(cabParameterActive).cabTrimLeftOffsetBottom
                        If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth And (cabParameterList(cabParameterActive).cabPlinthType > 0 Or cabParameterList(cabParameterActive).cabPlinthLegs) Then
                            tempPosZ = cabParameterList(cabParameterActive).cabPlinthHeight
                        End If
                        Dim tempTopOverlap As Double = 0
                        If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 1 Then
                            tempTopOverlap = cabParameterList(cabParameterActive).cabOverlapTopLeft
                        End If
                        ' Here detail 2 takes effect only with an overlap greater than 1; e.g. an
                        ' overlap of 0.5 leaves the top overlap at 0.
                        If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 And cabParameterList(cabParameterActive).cabOverlapTopLeft > 1 Then
                            tempTopOverlap = -cabParameterList(cabParameterActive).partType(1).partTypeThickness
                        End If
                        ' A bottom detail 2 with an overlap above 1 lifts the trim start by the
                        ' bottom part (type 2) thickness; e.g. a plinth of 100 and a thickness of
                        ' 19 give 119.
                        If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 2 And cabParameterList(cabParameterActive).cabOverlapBottomLeft > 1 Then
                            tempPosZ += cabParameterList(cabParameterActive).partType(2).partTypeThickness
                        End If
                        ' The y start is the front line plus the carried angle depth plus the left
                        ' front offset, the same formula as in the no-top-panel case.
                        drawLeftTrim(cabEndLeftAngleDistDepthProp, tempPosZ, tempTopOverlap, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabEndLeftAngleDistDepthProp + cabParameterList(cabParameterActive).cabTrimLeftOffsetFront, cabParameterList(cabParameterActive).cabTrimLeftHeight)
                    End If

                    ' Right counterpart of the left frame trim, with the same positivity test on
                    ' height plus right overlap.
                    If cabParameterList(cabParameterActive).cabTrimRightType = 2 And cabParameterList(cabParameterActive).cabTrimRightHeight + cabParameterList(cabParameterActive).cabTrimRightOverlapRight > 0 Then
                        Dim tempPosZ As Double = cabParameterList(cabParameterActive).cabTrimRightOffsetBottom
                        If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And (cabParameterList(cabParameterActive).cabPlinthType > 0 Or cabParameterList(cabParameterActive).cabPlinthLegs) Then
                            tempPosZ = cabParameterList(cabParameterActive).cabPlinthHeight
                        End If
                        ' The carried depth is overwritten with the right end's only for a type 1
                        ' right end with both distances set. Otherwise whatever the left block
                        ' left there is passed on to drawRightTrim.
                        If cabParameterList(cabParameterActive).cabEndRightprop = 1 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 And cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 Then
                            cabEndLeftAngleDistDepthProp = cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop
                        End If
                        Dim tempTopOverlap As Double = 0
                        If cabParameterList(cabParameterActive).cabDetailTopRightprop = 1 Then
                            tempTopOverlap = cabParameterList(cabParameterActive).cabOverlapTopRight
                        End If
                        If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And cabParameterList(cabParameterActive).cabOverlapTopRight > 1 Then
                            tempTopOverlap = -cabParameterList(cabParameterActive).partType(1).partTypeThickness
                        End If
                        If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 2 And cabParameterList(cabParameterActive).cabOverlapBottomRight > 1 Then
                            tempPosZ += cabParameterList(cabParameterActive).partType(2).partTypeThickness
                        End If
                        drawRightTrim(cabEndLeftAngleDistDepthProp, tempPosZ, tempTopOverlap, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabEndLeftAngleDistDepthProp + cabParameterList(cabParameterActive).cabTrimRightOffsetFront, cabParameterList(cabParameterActive).cabTrimRightHeight)
                    End If

                    ' Starting span for the top trim: the left outer face, and the right face less
                    ' the right trim height. The side blocks below refine both ends.
                    xLeft = cabParameterList(cabParameterActive).cabPosXprop
                    xRight = cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabTrimRightHeight


                    ' Left panel beside a type 5 end, as in the flush branch but with the plinth
                    ' adjustment. xLeft is left unchanged here.
                    If cabParameterList(cabParameterActive).cabTrimLeftType = 3 And cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
                        Dim tempPosZ As Double = cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom
                        Dim tempPanelHeight As Double = cabHeight + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop
                        If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth And cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                            tempPosZ -= cabParameterList(cabParameterActive).cabPlinthHeight
                            tempPanelHeight -= cabParameterList(cabParameterActive).cabPlinthHeight
                        End If
                        drawPart(xLeft - cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDLeft).posYprop - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).partType(49).partTypeThickness,
                                 cabParameterList(cabParameterActive).cabPosZprop - tempPosZ, cabParameterList(cabParameterActive).cabEndLeftDepthprop - cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthLeftprop + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack, cabParameterList(cabParameterActive).partType(49).partTypeThickness, tempPanelHeight,
                                 0, nameSichtseiteLinks, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                    ElseIf cabParameterList(cabParameterActive).cabTrimLeftType = 3 Then
                        ' Plain left side panel with the usual overlaps. On a plinth of type 4 it
                        ' is shortened by the part type 48 thickness as well; e.g. a plinth of 100
                        ' and a thickness of 19 lift the start by 119 and take 119 off the height.
                        Dim tempPosZ As Double = cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom
                        Dim tempPanelHeight As Double = cabHeight + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop
                        Dim tempPanelLengthOffsetTop As Double = cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront
                        Dim tempPanelLength As Double = cabDepth + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapBack
                        If cabParameterList(cabParameterActive).cabTrimLeftOnPlinth And cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                            tempPosZ -= cabParameterList(cabParameterActive).cabPlinthHeight
                            tempPanelHeight -= cabParameterList(cabParameterActive).cabPlinthHeight
                            If cabParameterList(cabParameterActive).cabPlinthType = 4 Then
                                tempPosZ -= cabParameterList(cabParameterActive).partType(48).partTypeThickness
                                tempPanelHeight -= cabParameterList(cabParameterActive).partType(48).partTypeThickness
                            End If
                        End If
                        ' For a type 1 left end with an angled corner, the front offset and the
                        ' length both lose the angle depth. The panel therefore starts that much
                        ' further back while its back edge stays put; e.g. a front overlap of 10
                        ' and a depth of 150 put the start at the front line + 140.
                        If cabParameterList(cabParameterActive).cabEndLeftprop = 1 And cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop > 0 Then
                            tempPanelLengthOffsetTop -= cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop
                            tempPanelLength -= cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop
                        End If
                        drawPart(xLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth - tempPanelLengthOffsetTop, cabParameterList(cabParameterActive).cabPosZprop - tempPosZ,
                                    cabParameterList(cabParameterActive).partType(49).partTypeThickness, tempPanelLength, tempPanelHeight,
                                    0, nameSichtseiteLinks, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                        ' After a left panel the top trim starts inside it, one panel thickness
                        ' from the cabinet's left face.
                        xLeft = xLeft + (cabParameterList(cabParameterActive).partType(49).partTypeThickness)
                        ' checkVersionOK gates an extra call that links the panel to area 0. The
                        ' left panel passes False here and the right panel below passes True.
                        If checkVersionOK(202349) Then drawConnectVisualEndpanel(cabParameterList(cabParameterActive).cabAreaList(0), "Sichtseite", False, 0, 0)
                    ElseIf cabParameterList(cabParameterActive).cabTrimLeftType = 2 Then
                        xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimLeftHeight
                    End If

                    ' A right panel beside a type 5 end is placed in the XZ plane at the right
                    ' end's depth, with the plinth adjustment applied to its start and height.
                    If cabParameterList(cabParameterActive).cabTrimRightType = 3 And cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                        Dim tempPosX As Double = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabEndRightDepthprop + cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop - cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront
                        Dim tempPosZ As Double = cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom
                        Dim tempPanelHeight As Double = cabHeight + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop
                        If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                            tempPosZ -= cabParameterList(cabParameterActive).cabPlinthHeight
                            tempPanelHeight -= cabParameterList(cabParameterActive).cabPlinthHeight
                        End If
                        drawPart(tempPosX, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDRight).posYprop - cabParameterList(cabParameterActive).partType(6).partTypeThickness - cabParameterList(cabParameterActive).partType(50).partTypeThickness,
                             cabParameterList(cabParameterActive).cabPosZprop - tempPosZ, cabParameterList(cabParameterActive).cabEndRightDepthprop - cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBack, cabParameterList(cabParameterActive).partType(50).partTypeThickness, tempPanelHeight,
                             0, nameSichtseiteRechts, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                    ElseIf cabParameterList(cabParameterActive).cabTrimRightType = 3 Then
                        ' Plain right panel at the right outer face minus its thickness, with the
                        ' same overlap and plinth rules as the left panel, including the type 4
                        ' reduction.
                        Dim tempPosX As Double = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).partType(50).partTypeThickness
                        Dim tempPosZ As Double = cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom
                        Dim tempPanelHeight As Double = cabHeight + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBottom + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop
                        Dim tempPanelLengthOffsetTop As Double = cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront
                        Dim tempPanelLength As Double = cabDepth + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapFront + cabParameterList(cabParameterActive).cabTrimPanelRightOverlapBack
                        If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                            tempPosZ -= cabParameterList(cabParameterActive).cabPlinthHeight
                            tempPanelHeight -= cabParameterList(cabParameterActive).cabPlinthHeight
                            If cabParameterList(cabParameterActive).cabPlinthType = 4 Then
                                tempPosZ -= cabParameterList(cabParameterActive).partType(48).partTypeThickness
                                tempPanelHeight -= cabParameterList(cabParameterActive).partType(48).partTypeThickness
                            End If
                        End If
                        ' A type 1 right end with an angled corner subtracts the angle width from
                        ' both offset and length. This moves the start back by that width with the
                        ' back edge fixed, as on the left side, but using the width instead of the
                        ' depth.
                        If cabParameterList(cabParameterActive).cabEndRightprop = 1 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                            tempPanelLengthOffsetTop -= cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop
                            tempPanelLength -= cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop
                        End If

                        drawPart(tempPosX, cabParameterList(cabParameterActive).cabPosYprop - cabDepth - tempPanelLengthOffsetTop, cabParameterList(cabParameterActive).cabPosZprop - tempPosZ,
                                    cabParameterList(cabParameterActive).partType(50).partTypeThickness, tempPanelLength, tempPanelHeight,
                                     0, nameSichtseiteRechts, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)

                        ' The top trim then ends at the right panel's inner face.
                        xRight = tempPosX
                        If checkVersionOK(202349) Then drawConnectVisualEndpanel(cabParameterList(cabParameterActive).cabAreaList(0), "Sichtseite", True, 0, 0)
                    ElseIf cabParameterList(cabParameterActive).cabTrimRightType = 2 Then
                        ' A right frame trim ends the top trim at its inner edge, and type 0 keeps
                        ' the full width. Any other type leaves the value set before the side
                        ' blocks.
                        xRight = cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabTrimRightHeight
                    ElseIf cabParameterList(cabParameterActive).cabTrimRightType = 0 Then
                        xRight = cabParameterList(cabParameterActive).cabPosXprop + cabWidth
                    End If

                    'Oberste rahmenleiste zeichnen

                    If cabParameterList(cabParameterActive).cabTrimLeftType <> 0 And cabParameterList(cabParameterActive).cabTrimRightType <> 0 And cabParameterList(cabParameterActive).cabTrimLeftOffsetFront < 30 And cabParameterList(cabParameterActive).cabTrimRightOffsetFront < 30 Then
                        ' Side trims on both sides with both front offsets under 30: the top trim
                        ' spans xLeft to xRight at the front line plus the top front offset.
                        If (cabParameterList(cabParameterActive).cabTrimTopType = 1 Or cabParameterList(cabParameterActive).cabTrimTopType = 2) And cabParameterList(cabParameterActive).cabTrimTopHeight + cabParameterList(cabParameterActive).cabTrimTopOverlapTop > 0 Then
                            drawTopTrim(cabEndLeftAngleDistDepthProp, xLeft, xRight, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabTrimTopHeight)

                            ' A top side strip is drawn only when the side panel does not itself
                            ' reach over the top, i.e. its top overlap is at most 0. Each strip
                            ' runs along y from behind the front strip; its length is the depth
                            ' minus both offsets and one strip thickness, e.g. 600 - 20 - 0 - 19 =
                            ' 561.
                            If cabParameterList(cabParameterActive).cabTrimTopPanelLeft And cabParameterList(cabParameterActive).cabTrimTopType > 0 And cabParameterList(cabParameterActive).cabTrimPanelLeftOverlapTop <= 0 Then
                                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabParaDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                            End If
                            ' The right strip sits at the right face minus the top right offset
                            ' and one strip thickness.
                            If cabParameterList(cabParameterActive).cabTrimTopPanelRight And cabParameterList(cabParameterActive).cabTrimTopType > 0 And cabParameterList(cabParameterActive).cabTrimPanelRightOverlapTop <= 0 Then
                                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabParaDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                            End If
                            ' The back strip spans exactly xLeft to xRight. Only this case returns
                            ' explicitly; otherwise control leaves the If chain and the method
                            ' ends, because the polyline code lies in the other branch.
                            If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                drawPart(xLeft, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, xRight - xLeft, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                Exit Sub
                            End If
                        End If
                    Else
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        '' Rahmen ohne Seiten trimmen

                        If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.shapeID <> 11 Then
                            ' Frame without side trims on both sides, unless area 0 has shape 11.
                            ' For an unrotated cabinet whose right end is 0 or above 3, the
                            ' heights from maxHeightatXLeft and maxHeightatXRight at the two outer
                            ' faces are compared with the cabinet top minus 1. If either is lower,
                            ' the full frame is drawn; e.g. a top at 2200 and a left value of 2100
                            ' satisfy 2100 < 2199.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 And (cabParameterList(cabParameterActive).cabEndRightprop = 0 Or cabParameterList(cabParameterActive).cabEndRightprop > 3) Then
                                If maxHeightatXLeft(cabParameterList(cabParameterActive).cabPosXprop, cabParameterList(cabParameterActive).cabPosXprop, 0, 0, slSZ, slA) < cabParameterList(cabParameterActive).cabPosZprop + cabHeight - 1 Or
                                    maxHeightatXRight(cabParameterList(cabParameterActive).cabPosXprop + cabWidth, cabParameterList(cabParameterActive).cabPosXprop + cabWidth, 0, 0, srSZ, srA) < cabParameterList(cabParameterActive).cabPosZprop + cabHeight - 1 Then
                                    ' Each top side strip is drawn when its flag is set. The left
                                    ' one also moves xLeft by the left offset, so the back strip
                                    ' starts at it.
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelLeft And cabParameterList(cabParameterActive).cabTrimTopType > 0 Then
                                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabParaDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        xLeft += cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                    End If
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelRight And cabParameterList(cabParameterActive).cabTrimTopType > 0 Then
                                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabParaDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                    ' Back strip via drawTopTrim. It is narrowed by the side part
                                    ' thickness (type 5 on the left, type 6 on the right) for top
                                    ' type 1, or when that side has no trim and its top overlap
                                    ' reaches the trim height.
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelBack And cabParameterList(cabParameterActive).cabTrimTopType > 0 Then
                                        Dim tempXLeft As Double = xLeft
                                        Dim tempXRight As Double = xRight
                                        If cabParameterList(cabParameterActive).cabTrimTopType = 1 Or (cabParameterList(cabParameterActive).cabTrimLeftType = 0 And cabParameterList(cabParameterActive).cabOverlapTopLeft >= cabParameterList(cabParameterActive).cabTrimTopHeight) Then
                                            tempXLeft += cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopType = 1 Or (cabParameterList(cabParameterActive).cabTrimRightType = 0 And cabParameterList(cabParameterActive).cabOverlapTopRight >= cabParameterList(cabParameterActive).cabTrimTopHeight) Then
                                            tempXRight -= cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                        End If
                                        drawTopTrim(cabEndLeftAngleDistDepthProp, tempXLeft, tempXRight, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).partType(10).partTypeThickness - cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabTrimTopHeight)
                                    End If
                                    ' Front strip: top type 1 spans between the inner faces of the
                                    ' side parts. Type 2 keeps xLeft and xRight, less the right
                                    ' offset when a right top strip is drawn.
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelFront And cabParameterList(cabParameterActive).cabTrimTopType > 0 Then
                                        If cabParameterList(cabParameterActive).cabTrimTopType = 1 Then
                                            xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                            xRight = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                        ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                                            If cabParameterList(cabParameterActive).cabTrimTopPanelRight And cabParameterList(cabParameterActive).cabTrimTopType > 0 Then
                                                xRight -= cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                            End If
                                        End If
                                        drawTopTrim(cabEndLeftAngleDistDepthProp, xLeft, xRight, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabTrimTopHeight)
                                    End If
                                    ' This case always returns, whether or not any flag drew a
                                    ' part.
                                    Exit Sub
                                Else
                                    ' Area 0 with top type 6 sets the counter to 1, overriding any
                                    ' earlier value including 2, so the frame below is drawn even
                                    ' for uneven top panels.
                                    If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 6 Then
                                        partTopErrorCounter = 1
                                    End If
                                    ' With a top type and a counter of 1, the frame is placed by
                                    ' the top offsets. Type 1 uses the side part thicknesses
                                    ' instead, and type 3 ends at the inner face of the part type
                                    ' 50 panel.
                                    If cabParameterList(cabParameterActive).cabTrimTopType <> 0 And partTopErrorCounter = 1 Then
                                        xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                        xRight = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                        If cabParameterList(cabParameterActive).cabTrimTopType = 1 Then
                                            xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                            xRight = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                        ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                                            xRight = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).partType(50).partTypeThickness
                                        End If

                                        ' deductleft records how far a left trim moved xLeft, so
                                        ' the left top strip can start after it; a left panel
                                        ' (type 3) moves nothing.
                                        Dim deductleft As Double = 0
                                        ' Right trims other than panels shorten xRight by the trim
                                        ' height.
                                        If (cabParameterList(cabParameterActive).cabTrimRightType > 0) And Not (cabParameterList(cabParameterActive).cabTrimRightType = 3) Then
                                            xRight = xRight - cabParameterList(cabParameterActive).cabTrimRightHeight
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimLeftType = 3 Then
                                            xLeft += 0
                                            deductleft = 0
                                        ElseIf cabParameterList(cabParameterActive).cabTrimLeftType > 0 Then
                                            xLeft = xLeft + cabParameterList(cabParameterActive).cabTrimLeftHeight
                                            deductleft = cabParameterList(cabParameterActive).cabTrimLeftHeight
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelFront Then
                                            drawTopTrim(cabEndLeftAngleDistDepthProp, xLeft, xRight, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabTrimTopHeight)
                                        End If
                                        ' The left and right top strips are drawn only for top
                                        ' type 2. The left one starts after the left trim; the
                                        ' right one ends at xRight.
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelLeft And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                                            drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft + deductleft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelRight And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                                            drawPart(xRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                            drawPart(xLeft, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, xRight - xLeft, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight,
                                                 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        ' This case returns after drawing whatever its flags
                                        ' request.
                                        Exit Sub
                                    End If
                                End If
                            ElseIf cabParameterList(cabParameterActive).cabTrimTopType <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                ' Cabinet rotated 90°: only the right side is tested. The position
                                ' passed to maxHeightatXRight is roomWidth - cabPosYprop; e.g.
                                ' roomWidth 4000 and cabPosYprop 1200 query 2800.
                                If maxHeightatXRight(roomWidth - cabParameterList(cabParameterActive).cabPosYprop, roomWidth - cabParameterList(cabParameterActive).cabPosYprop, 0, 0, srSZ, srA) < cabParameterList(cabParameterActive).cabPosZprop + cabHeight - 1 Then
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelLeft Then
                                        ' At 90° the left strip is drawn in plane XZ while the
                                        ' right strip uses YZ; positions and sizes are built as in
                                        ' the unrotated case.
                                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabParaDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelRight Then
                                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabParaDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                        ' The back strip sits between the two side strips. Its
                                        ' width is the para width minus both top offsets and two
                                        ' strip thicknesses; e.g. 800 - 0 - 0 - 38 = 762.
                                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness - cabParameterList(cabParameterActive).cabTrimTopOffsetLeft - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight,
                                                 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelFront Then
                                        ' The front strip overhangs by the top overlaps on each
                                        ' side and is narrowed by any side panel. For example,
                                        ' width 800, offsets 0, overlaps 5 and two 19 panels give
                                        ' a start at cabPosXprop + 14 and a width of 810 - 19 - 19
                                        ' = 772.
                                        Dim tempPosX As Double = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft - cabParameterList(cabParameterActive).cabTrimTopOverlapLeft
                                        Dim tempWidth As Double = cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).cabTrimTopOffsetLeft + cabParameterList(cabParameterActive).cabTrimTopOverlapRight + cabParameterList(cabParameterActive).cabTrimTopOverlapLeft
                                        If cabParameterList(cabParameterActive).cabTrimLeftType = 3 Then
                                            tempPosX += cabParameterList(cabParameterActive).partType(49).partTypeThickness
                                            tempWidth -= cabParameterList(cabParameterActive).partType(49).partTypeThickness
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimRightType = 3 Then
                                            tempWidth -= cabParameterList(cabParameterActive).partType(50).partTypeThickness
                                        End If
                                        drawPart(tempPosX, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, tempWidth, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight,
                                         0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                    ' This case returns after drawing.
                                    Exit Sub
                                Else
                                    ' No open side at 90°: the same offset-based frame as the
                                    ' unrotated case is drawn, but without the side-trim
                                    ' adjustments to xLeft and xRight.
                                    If cabParameterList(cabParameterActive).cabTrimTopType <> 0 And partTopErrorCounter = 1 Then
                                        xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                        xRight = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                        If cabParameterList(cabParameterActive).cabTrimTopType = 1 Then
                                            xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                            xRight = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelFront Then
                                            drawTopTrim(cabEndLeftAngleDistDepthProp, xLeft, xRight, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabTrimTopHeight)
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelLeft And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                                            drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelRight And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                                            drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                            drawPart(xLeft, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, xRight - xLeft, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight,
                                                 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        Exit Sub
                                    End If
                                End If
                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 And cabParameterList(cabParameterActive).cabTrimTopType <> 0 Then
                                ' Cabinet rotated 270°: only the left side is tested, with
                                ' cabPosYprop as the position passed to maxHeightatXLeft.
                                If maxHeightatXLeft(cabParameterList(cabParameterActive).cabPosYprop, cabParameterList(cabParameterActive).cabPosYprop, 0, 0, slSZ, slA) < cabParameterList(cabParameterActive).cabPosZprop + cabHeight - 1 Then
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelLeft Then
                                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabParaDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelRight Then
                                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabParaDepthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness - cabParameterList(cabParameterActive).cabTrimTopOffsetLeft - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight,
                                                 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                    End If
                                    ' The front strip reuses xLeft and xRight as the side blocks
                                    ' before this branch left them.
                                    If cabParameterList(cabParameterActive).cabTrimTopPanelFront Then
                                        drawTopTrim(cabEndLeftAngleDistDepthProp, xLeft, xRight, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabTrimTopHeight)
                                    End If
                                    Exit Sub
                                Else
                                    ' No open side at 270°: same offset-based frame as for 90°,
                                    ' drawn only with a counter of 1.
                                    If cabParameterList(cabParameterActive).cabTrimTopType <> 0 And partTopErrorCounter = 1 Then
                                        xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                        xRight = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                        If cabParameterList(cabParameterActive).cabTrimTopType = 1 Then
                                            xLeft = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                            xRight = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelFront Then
                                            drawTopTrim(cabEndLeftAngleDistDepthProp, xLeft, xRight, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, cabParameterList(cabParameterActive).cabTrimTopHeight)
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelLeft And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                                            drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelRight And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                                            drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                            drawPart(xLeft, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop - cabParameterList(cabParameterActive).cabTrimTopHeight, xRight - xLeft, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight,
                                                     0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If

                        ' Reached when area 0 has shape 11 or no earlier case returned. Here the
                        ' trim follows the outline of the top panels instead of being built from
                        ' straight parts. Nothing is drawn when the top type is 0 or the cabinet's
                        ' top is deleted.
                        If cabParameterList(cabParameterActive).cabTrimTopType <> 0 Then
                            ' Nur Rahmen darstellen
                            If Not cabParameterList(cabParameterActive).topDeleted Then
                                ' Rotated cabinets start with both angles at 3π/4 (135°); the
                                ' values may be replaced inside the loop and after it.
                                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                    lastAngle = Math.PI / 4 * 3
                                    angleToDraw = Math.PI / 4 * 3
                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                    lastAngle = Math.PI / 4 * 3
                                    angleToDraw = Math.PI / 4 * 3
                                End If
                                ' areaCounter is the position of the current panel in
                                ' cabIDsTopPanel. kArea is a phase flag: 1 before the first panel,
                                ' 0 while a polyline is open, and 2 right after a segment was
                                ' closed at a height step, which makes the next panel start a new
                                ' polyline.
                                Dim areaCounter As Integer = 0
                                Dim kArea As Integer = 1
                                ' pointToAdd is reused for every point. Each add passes a fresh
                                ' vec3DTC built from its fields, so later changes to pointToAdd do
                                ' not change the points already passed.
                                Dim pointToAdd As New vec3DTC(0, 0, 0, "")
                                For Each i In cabParameterList(cabParameterActive).cabIDsTopPanel
                                    ' Top type 1 with a divided trim or cabParaNoVDprop of 0
                                    ' handles only the first top panel. That block returns at its
                                    ' end, so later panels are never visited.
                                    If cabParameterList(cabParameterActive).cabTrimTopType = 1 And (cabParameterList(cabParameterActive).cabDivideTrimTop Or cabParameterList(cabParameterActive).cabParaNoVDprop = 0) Then
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelFront Then
                                            ' A bottom polygon with 5 entries is drawn as one
                                            ' straight front strip at the parent area's x and y
                                            ' plus the front offset, with the panel's length. Any
                                            ' other count is traced as a polyline.
                                            If cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count = 5 Then
                                                drawPart(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabPartList(i).idParentAreaprop).posXprop, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabPartList(i).idParentAreaprop).posYprop + cabParameterList(cabParameterActive).cabTrimTopOffsetFront, zPos,
                                                cabParameterList(cabParameterActive).cabPartList(i).partLength, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                            Else
                                                ' Angles for the traced front: π/4 for both at 90°,
                                                ' 3π/4 and π/4 at 270°, and π/2 and 3π/2 when
                                                ' unrotated.
                                                If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                    lastAngle = Math.PI / 4
                                                    angleToDraw = Math.PI / 4
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                    lastAngle = Math.PI / 4 * 3
                                                    angleToDraw = Math.PI / 4
                                                Else
                                                    lastAngle = Math.PI / 2
                                                    angleToDraw = 3 / 2 * Math.PI
                                                End If

                                                ' All points except the last three are copied at
                                                ' height zPos; e.g. a polygon with 8 entries
                                                ' contributes indices 0 to 4.
                                                For m As Integer = 0 To cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count - 4
                                                    polygonPlinthPath_Add(polygonPlinth, cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(m))
                                                    polygonPlinth.Last.z = zPos
                                                Next
                                                drawPartsOnLine(polygonCrossection, polygonPlinth, False, panelName, 0, cabAreaIn.idCAprop, lastAngle, angleToDraw, 0, 0)
                                            End If
                                        End If
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                            ' The back strip lies at the area's y plus the panel
                                            ' width, minus the back offset and one strip
                                            ' thickness. It is drawn at z 0 rather than at zPos.
                                            drawPart(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabPartList(i).idParentAreaprop).posXprop, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabPartList(i).idParentAreaprop).posYprop + cabParameterList(cabParameterActive).cabPartList(i).partWidth - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, 0,
                                                         cabParameterList(cabParameterActive).cabPartList(i).partLength, cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If
                                        Exit Sub
                                    End If

                                    ' A panel takes part only if its parent area's ID string
                                    ' contains neither "a" nor "b". While kArea is above 0 (the
                                    ' first panel, or the first after a closed segment), its top
                                    ' polygon's first point must also lie within 2 of zPos; in the
                                    ' open phase any height passes.
                                    If Not cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabPartList(i).idParentAreaprop).cabAreaParameters.areaIDString.Contains("a") AndAlso
                                       Not cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabPartList(i).idParentAreaprop).cabAreaParameters.areaIDString.Contains("b") AndAlso
                                       Not (Math.Abs(cabParameterList(cabParameterActive).cabPartList(i).partPolygonTop(0).z - zPos) > 2 And kArea > 0) Then
                                        ' Step one starts a polyline, either on the first panel or
                                        ' on the first panel after a height step.
                                        If areaCounter = 0 Or kArea > 0 Then
                                            '1. Schritt: linken Punkt hinzufügen
                                            pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count - 2).x
                                            pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count - 2).y
                                            pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count - 2).z

                                            ' The starting point is the second-to-last entry of
                                            ' the bottom polygon. With left detail 1 and a top
                                            ' type other than 1, it is pushed outward by the left
                                            ' part (type 5) thickness: -x at 0°, -y at 270° and +y
                                            ' at 90°. At 0° this needs an existing left side and
                                            ' kArea other than 2.
                                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 And kArea <> 2 And cabParameterList(cabParameterActive).leftDeleted = False Then
                                                    pointToAdd.x -= cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                                End If
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                                                    pointToAdd.y -= cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                                End If
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                                                    pointToAdd.y += cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                                End If
                                            End If

                                            ' The point is added with its z then set to zPos, like
                                            ' every other point.
                                            polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                            polygonPlinth.Last.z = zPos

                                            ' kPunkt walks the bottom polygon from index 0. The
                                            ' end coordinate that stops the first run is posX +
                                            ' lengthX at 0°, posY + lengthY at 270° and posY at
                                            ' 90°.
                                            Dim kPunkt As Integer = 0
                                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).x
                                                partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posXprop + cabParameterList(cabParameterActive).cabPartList(i).lengthXprop
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posYprop + cabParameterList(cabParameterActive).cabPartList(i).lengthYprop
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posYprop
                                            End If

                                            ' Points are added until one lies within 0.01 of the
                                            ' end coordinate. If none does, the index check
                                            ' further down leaves the whole method once the index
                                            ' passes the last point.
                                            Do Until Math.Abs(pointPos - partEndPos) < 0.01
                                                pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).x
                                                pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).z

                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                    ' The first point gets the left thickness offset.
                                                    ' With an angled left end it also moves along the
                                                    ' slope by thickness × depth / width, e.g. 19 × 200
                                                    ' / 400 = 9.5.
                                                    If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 And kPunkt = 0 And kArea <> 2 And cabParameterList(cabParameterActive).leftDeleted = False Then
                                                        pointToAdd.x = pointToAdd.x - cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                                        If cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 Then
                                                            pointToAdd.y = pointToAdd.y + (cabParameterList(cabParameterActive).partType(5).partTypeThickness) * (cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop / cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop)
                                                        End If
                                                    End If

                                                    ' For a type 5 left end whose first area has
                                                    ' dividers, the first point moves to area 1's y and
                                                    ' the index skips one, so polygon index 1 is never
                                                    ' added.
                                                    If cabParameterList(cabParameterActive).cabEndLeftprop = 5 And kPunkt = 0 And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDLeft).noDividersprop > 0 Then
                                                        pointToAdd.y = cabParameterList(cabParameterActive).cabAreaList(1).posYprop
                                                        kPunkt += 1
                                                    End If
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                    If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 And kPunkt = 0 Then
                                                        pointToAdd.y = pointToAdd.y - cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                                        If cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 Then
                                                            pointToAdd.x = pointToAdd.x - (cabParameterList(cabParameterActive).partType(5).partTypeThickness) * (cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop / cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop)
                                                        End If
                                                    End If

                                                    ' At 270° a type 5 left end moves the first point to
                                                    ' area 1's x and skips one index, without the
                                                    ' divider test.
                                                    If cabParameterList(cabParameterActive).cabEndLeftprop = 5 And kPunkt = 0 Then
                                                        pointToAdd.x = cabParameterList(cabParameterActive).cabAreaList(1).posXprop
                                                        kPunkt += 1
                                                    End If
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                    If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 And kPunkt = 0 Then
                                                        pointToAdd.y = pointToAdd.y + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                                        If cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 Then
                                                            pointToAdd.x = pointToAdd.x + (cabParameterList(cabParameterActive).partType(5).partTypeThickness) * (cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop / cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop)
                                                        End If
                                                    End If
                                                End If

                                                ' A type 5 right end at 0° replaces the point's y
                                                ' with the right end's start plus its angle width
                                                ' and top right offset, at index 2 with no left end
                                                ' or index 4 with one, and skips an index. With an
                                                ' angled right end an extra point is added first;
                                                ' the next moves by the angle width plus the
                                                ' thickness slope, and its y is set to the end's
                                                ' start.
                                                If cabParameterList(cabParameterActive).cabEndRightprop = 5 And cabParameterList(cabParameterActive).cabEndLeftprop = 0 And kPunkt = 2 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                    pointToAdd.y = -cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).cabPosYprop + cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop + cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                                    kPunkt += 1
                                                    If cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop > 0 Then
                                                        polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                        polygonPlinth.Last.z = zPos
                                                        kPunkt += 0
                                                        If cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop > 0 Then
                                                            pointToAdd.x = pointToAdd.x + cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop + cabParameterList(cabParameterActive).partType(6).partTypeThickness * (cabParameterList(cabParameterActive).cabEndRightAngleDistDepthRightprop / cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop)
                                                        End If
                                                        pointToAdd.y = -cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).cabPosYprop
                                                    End If
                                                ElseIf cabParameterList(cabParameterActive).cabEndRightprop = 5 And cabParameterList(cabParameterActive).cabEndLeftprop <> 0 And kPunkt = 4 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                    pointToAdd.y = -cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).cabPosYprop + cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop + cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                                    kPunkt += 1
                                                    If cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop > 0 Then
                                                        polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                        polygonPlinth.Last.z = zPos
                                                        kPunkt += 0
                                                        If cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop > 0 Then
                                                            pointToAdd.x = pointToAdd.x + cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop + cabParameterList(cabParameterActive).partType(6).partTypeThickness * (cabParameterList(cabParameterActive).cabEndRightAngleDistDepthRightprop / cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop)
                                                        End If
                                                        pointToAdd.y = -cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).cabPosYprop
                                                    End If
                                                End If

                                                ' Left end type 6 with cabParaNoVDprop 0: the first
                                                ' point moves in y by the top front offset plus the
                                                ' left thickness scaled by (right end length -
                                                ' cabDepth) / (cabWidth - right end depth); e.g. 19
                                                ' × 400 / 800 = 9.5.
                                                If cabParameterList(cabParameterActive).cabEndLeftprop = 6 And kPunkt = 0 And cabParameterList(cabParameterActive).cabParaNoVDprop = 0 Then
                                                    pointToAdd.y = pointToAdd.y + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(5).partTypeThickness * (cabParameterList(cabParameterActive).cabEndRightLengthprop - cabDepth) / (cabWidth - cabParameterList(cabParameterActive).cabEndRightDepthprop)
                                                End If

                                                polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                polygonPlinth.Last.z = zPos
                                                kPunkt += 1
                                                ' Running out of polygon points ends the whole
                                                ' method, not just this panel, so the points
                                                ' collected so far are not drawn.
                                                If cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count <= kPunkt Then
                                                    Exit Sub
                                                End If

                                                'variablen neu setzen
                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).x
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                End If
                                            Loop

                                            '2. Schritt 
                                            pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).x
                                            pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                            pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).z

                                            ' Step two adds the point at the end coordinate. With
                                            ' cabDetailMS at least 1 and a divided top, it moves
                                            ' right by the part type 8 thickness.
                                            If cabParameterList(cabParameterActive).cabDetailMS >= 1 And cabParameterList(cabParameterActive).cabDivideTop Then
                                                pointToAdd.x += cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                            End If

                                            ' With a type 5 right end, index 4 or 6 gets the right
                                            ' end's start plus the top right offset as its y, and
                                            ' one index is skipped.
                                            If cabParameterList(cabParameterActive).cabEndRightprop = 5 And kPunkt = 4 Then
                                                pointToAdd.y = -cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).cabPosYprop + cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                                kPunkt += 1
                                            ElseIf cabParameterList(cabParameterActive).cabEndRightprop = 5 And kPunkt = 6 Then
                                                pointToAdd.y = -cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).cabPosYprop + cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                                kPunkt += 1
                                            End If
                                            polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                            polygonPlinth.Last.z = zPos
                                            kPunkt += 1

                                            ' A single top panel also takes the following point,
                                            ' the outer right corner. With right detail 1 and a
                                            ' plinth type other than 1, this point and the
                                            ' previous one are pushed out by the part type 6
                                            ' thickness: along y for an angled type 5 end,
                                            ' otherwise along x with a slope correction.
                                            If cabParameterList(cabParameterActive).cabIDsTopPanel.Count = 1 Then
                                                pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).x
                                                pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).z
                                                If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 And cabParameterList(cabParameterActive).cabPlinthType <> 1 Then
                                                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                        If cabParameterList(cabParameterActive).cabEndRightprop = 5 And cabParameterList(cabParameterActive).cabAngleZprop = 0 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop > 0 Then
                                                            polygonPlinth.Last.y += cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                            pointToAdd.y -= cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                        Else
                                                            polygonPlinth.Last.x += cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                            If cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                                                                polygonPlinth.Last.y += (cabParameterList(cabParameterActive).partType(6).partTypeThickness) * (cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop / cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop)
                                                            End If
                                                            pointToAdd.x += cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                        End If
                                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 And panelName <> nameBlendeOben Then
                                                        polygonPlinth.Last.y += cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                        If cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                                                            polygonPlinth.Last.x -= (cabParameterList(cabParameterActive).partType(6).partTypeThickness) * (cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop / cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop)
                                                        End If

                                                        pointToAdd.y += cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 And panelName <> nameBlendeOben Then
                                                        polygonPlinth.Last.y -= cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                        If cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                                                            polygonPlinth.Last.x += (cabParameterList(cabParameterActive).partType(6).partTypeThickness) * (cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop / cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop)
                                                        End If

                                                        pointToAdd.y = pointToAdd.y - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                    End If
                                                End If
                                                polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                polygonPlinth.Last.z = zPos
                                            End If

                                            ' For the last panel of a new segment (kArea 2), the
                                            ' rest of its points up to the end coordinate are
                                            ' added with the right detail offset, then one more
                                            ' point.
                                            If areaCounter = cabParameterList(cabParameterActive).cabIDsTopPanel.Count - 1 And kArea = 2 Then
                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).x
                                                    partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posXprop + cabParameterList(cabParameterActive).cabPartList(i).lengthXprop
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                    partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posYprop + cabParameterList(cabParameterActive).cabPartList(i).lengthYprop
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                    partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posYprop
                                                End If
                                                ' Unlike the first walk, this loop also stops at the
                                                ' last index, so it cannot run past the polygon.
                                                Do Until Math.Abs(pointPos - partEndPos) < 0.01 Or kPunkt = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count - 1
                                                    pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).x
                                                    pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                    pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).z
                                                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                        If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                                                            pointToAdd.x += cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                        End If
                                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                        If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                                                            pointToAdd.y += cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                        End If
                                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                        If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                                                            pointToAdd.y -= cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                        End If
                                                    End If

                                                    polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                    polygonPlinth.Last.z = zPos
                                                    kPunkt += 1
                                                Loop

                                                pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).x
                                                pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).z
                                                polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                polygonPlinth.Last.z = zPos
                                                kPunkt += 1

                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 And kPunkt < cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).x
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 And kPunkt < cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 And kPunkt < cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom.Count Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kPunkt).y
                                                End If
                                            End If

                                            ' From here the polyline is open, and later panels go
                                            ' to the middle-panel or last-panel branches.
                                            kArea = 0
                                        ElseIf areaCounter = cabParameterList(cabParameterActive).cabIDsTopPanel.Count - 1 Then
                                            ' Last top panel joining an open polyline: the walk
                                            ' starts again at index 0 and runs to the end
                                            ' coordinate. Its first point may shift by the divider
                                            ' (type 8) thickness so the outline steps around the
                                            ' divider.
                                            Dim kArrayTopPanel As Integer = 0
                                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x
                                                partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posXprop + cabParameterList(cabParameterActive).cabPartList(i).lengthXprop
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posYprop + cabParameterList(cabParameterActive).cabPartList(i).lengthYprop
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posYprop
                                            End If
                                            Do Until Math.Abs(pointPos - partEndPos) < 0.01
                                                pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x
                                                pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).z

                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                    ' At 0° a first point with a larger y than the last
                                                    ' point moves right unless the top is divided, and
                                                    ' moves left when cabDetailMS is 2. A first point
                                                    ' with a smaller y moves left.
                                                    If kArrayTopPanel = 0 And pointToAdd.y > polygonPlinth.Last.y And Not cabParameterList(cabParameterActive).cabDivideTop Then
                                                        pointToAdd.x = pointToAdd.x + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    ElseIf kArrayTopPanel = 0 And pointToAdd.y > polygonPlinth.Last.y And cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                                                        pointToAdd.x = pointToAdd.x - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    ElseIf kArrayTopPanel = 0 And pointToAdd.y < polygonPlinth.Last.y Then
                                                        pointToAdd.x -= cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    End If
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                    ' At 270° and 90° the divider shift goes along y,
                                                    ' chosen by comparing x, then y, with the last
                                                    ' point.
                                                    If kArrayTopPanel = 0 And pointToAdd.x < polygonPlinth.Last.x Then
                                                        pointToAdd.y = pointToAdd.y + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    ElseIf kArrayTopPanel = 0 And pointToAdd.y > polygonPlinth.Last.y Then
                                                        pointToAdd.y = pointToAdd.y - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    End If
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                    If kArrayTopPanel = 0 And pointToAdd.x < polygonPlinth.Last.x Then
                                                        pointToAdd.y = pointToAdd.y - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    ElseIf kArrayTopPanel = 0 And pointToAdd.y > polygonPlinth.Last.y Then
                                                        pointToAdd.y = pointToAdd.y + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    End If
                                                End If

                                                polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                polygonPlinth.Last.z = zPos
                                                kArrayTopPanel += 1
                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                End If
                                            Loop

                                            ' The end point gets the right detail offset, then the
                                            ' final corner is added as it is.
                                            pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x
                                            pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                            pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).z

                                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                                                    pointToAdd.x += cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                End If
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                                                    pointToAdd.y += cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                End If
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 And cabParameterList(cabParameterActive).cabTrimTopType <> 1 Then
                                                    pointToAdd.y = pointToAdd.y - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                End If
                                            End If
                                            polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                            polygonPlinth.Last.z = zPos
                                            kArrayTopPanel += 1

                                            pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x
                                            pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                            pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).z
                                            polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                            polygonPlinth.Last.z = zPos
                                        Else
                                            '' Trimhöhe oben und unten einzeichnen
                                            Dim kArrayTopPanel As Integer = 0
                                            ' Middle panel: at 0°, the previous panel's last point
                                            ' moves right by the divider thickness when it lies at
                                            ' lower y than this panel's first point, which joins
                                            ' the two outlines across the divider.
                                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                If polygonPlinth.Last.y > cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y Then
                                                    polygonPlinth.Last.x = polygonPlinth.Last.x
                                                ElseIf polygonPlinth.Last.y < cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y Then
                                                    polygonPlinth.Last.x = polygonPlinth.Last.x + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                End If
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                If polygonPlinth.Last.x < cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x Then
                                                    polygonPlinth.Last.y = polygonPlinth.Last.y
                                                ElseIf polygonPlinth.Last.x > cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x Then
                                                    polygonPlinth.Last.y = polygonPlinth.Last.y + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                End If
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                If polygonPlinth.Last.x < cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x Then
                                                    polygonPlinth.Last.y = polygonPlinth.Last.y
                                                ElseIf polygonPlinth.Last.x > cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x Then
                                                    polygonPlinth.Last.y = polygonPlinth.Last.y - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                End If
                                            End If
                                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x
                                                partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posXprop + cabParameterList(cabParameterActive).cabPartList(i).lengthXprop
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posYprop + cabParameterList(cabParameterActive).cabPartList(i).lengthYprop
                                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                partEndPos = cabParameterList(cabParameterActive).cabPartList(i).posYprop
                                            End If
                                            ' The middle panel's points are added up to its end
                                            ' coordinate.
                                            Do Until Math.Abs(pointPos - partEndPos) < 0.01
                                                pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x
                                                pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).z

                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                    ' At 0° a point at lower y than the previous end
                                                    ' moves left by the divider thickness, but only if
                                                    ' this panel's top polygon at the same index lies at
                                                    ' zPos.
                                                    If polygonPlinth.Last.y > cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y AndAlso
                                                        cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabIDsTopPanel(areaCounter)).partPolygonTop(kArrayTopPanel).z = zPos Then
                                                        pointToAdd.x = pointToAdd.x - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    End If
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                    If polygonPlinth.Last.x < cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x Then
                                                        pointToAdd.y = pointToAdd.y - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    End If
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                    If polygonPlinth.Last.x < cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x Then
                                                        pointToAdd.y = pointToAdd.y + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                                    End If
                                                End If

                                                polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                polygonPlinth.Last.z = zPos
                                                kArrayTopPanel += 1

                                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                                    pointPos = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                End If
                                            Loop
                                            ' A panel whose top at the reached index is not at
                                            ' zPos marks a height step. The current segment is
                                            ' closed with an upper frame point, drawn and cleared,
                                            ' and kArea 2 makes the next matching panel start a
                                            ' new polyline.
                                            If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabIDsTopPanel(areaCounter)).partPolygonTop(kArrayTopPanel).z <> zPos Then
                                                'Oberste Trimleiste
                                                'oberer Rahmenpunkt
                                                kArrayTopPanel += 1
                                                ' The upper frame point takes its x from two indices
                                                ' back and its y and z from the new index.
                                                pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel - 2).x
                                                pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).z
                                                polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                polygonPlinth.Last.z = zPos
                                                ' Top type 1 drops the last two points and the first
                                                ' before drawing. Type 3 closes the outline by
                                                ' repeating its first two points and draws it as
                                                ' nameBenchtop with angles 0 and π.
                                                If cabParameterList(cabParameterActive).cabTrimTopType = 1 Then
                                                    lastAngle = (Math.PI / 2)
                                                    angleToDraw = 3 / 2 * Math.PI
                                                    polygonPlinth.RemoveRange(polygonPlinth.Count - 2, 2)
                                                    polygonPlinth.RemoveRange(0, 1)
                                                ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                                                    polygonPlinthPath_Add(polygonPlinth, polygonPlinth(0))
                                                    polygonPlinthPath_Add(polygonPlinth, polygonPlinth(1))
                                                    drawPartsOnLine(polygonCrossection, polygonPlinth, False, nameBenchtop, 0, cabAreaIn.idCAprop, 0, Math.PI, 0, 0)
                                                End If
                                                ' The segment is drawn with panelName only if its
                                                ' first point lies at zPos and the top type is not
                                                ' 4.
                                                If Math.Abs(polygonPlinth.First.z - zPos) < 0.01 And cabParameterList(cabParameterActive).cabTrimTopType <> 4 Then
                                                    drawPartsOnLine(polygonCrossection, polygonPlinth, False, panelName, 0, cabAreaIn.idCAprop, lastAngle, angleToDraw, 0, 0)
                                                End If
                                                polygonPlinth.Clear()

                                                kArea = 2
                                            Else
                                                'unterer Rahmenpunkt
                                                pointToAdd.x = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).x
                                                ' No height step: the lower frame point is added and
                                                ' the polyline stays open for the next panel.
                                                pointToAdd.y = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).y
                                                pointToAdd.z = cabParameterList(cabParameterActive).cabPartList(i).partPolygonBottom(kArrayTopPanel).z
                                                polygonPlinthPath_Add(polygonPlinth, New vec3DTC(pointToAdd.x, pointToAdd.y, pointToAdd.z, ""))
                                                polygonPlinth.Last.z = zPos
                                            End If
                                            kArrayTopPanel += 1
                                        End If
                                    End If
                                    ' areaCounter advances for every panel, including skipped
                                    ' ones, so it always matches the panel's position in
                                    ' cabIDsTopPanel used by the look-ups above.
                                    areaCounter += 1
                                Next

                                ' After the loop, unless top type 1 is combined with a divided
                                ' trim, the polyline ends are trimmed per top type and the extra
                                ' straight strips are drawn.
                                If Not (cabParameterList(cabParameterActive).cabTrimTopType = 1 And cabParameterList(cabParameterActive).cabDivideTrimTop) Then

                                    If cabParameterList(cabParameterActive).cabTrimTopType = 1 Then
                                        'Unten
                                        If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                            ' Type 1 draws its back strip across area 0's width at
                                            ' z 0.
                                            drawPart(cabParameterList(cabParameterActive).cabAreaList(0).posXprop, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, 0, cabParameterList(cabParameterActive).cabAreaList(0).widthprop,
                                             cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                        End If

                                        ' Type 1 drops end points and sets the angles per
                                        ' rotation. A type 5 left end drops one more first point
                                        ' with lastAngle π; a type 5 right end drops one more last
                                        ' point with angleToDraw 0.
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                            lastAngle = Math.PI / 4
                                            angleToDraw = Math.PI / 4
                                            polygonPlinth.RemoveRange(0, 1)
                                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                            lastAngle = Math.PI / 4 * 3
                                            angleToDraw = Math.PI / 4
                                            polygonPlinth.RemoveRange(polygonPlinth.Count - 1, 1)
                                            polygonPlinth.RemoveRange(0, 1)
                                        Else
                                            lastAngle = Math.PI / 2
                                            angleToDraw = 3 / 2 * Math.PI
                                            polygonPlinth.RemoveRange(polygonPlinth.Count - 1, 1)
                                            polygonPlinth.RemoveRange(0, 1)
                                        End If

                                        If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
                                            lastAngle = Math.PI
                                            polygonPlinth.RemoveRange(0, 1)
                                        End If

                                        If cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
                                            angleToDraw = 0
                                            polygonPlinth.RemoveRange(polygonPlinth.Count - 1, 1)
                                        End If
                                    ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                                        ' Type 3 closes the outline by repeating its first two
                                        ' points, draws it as nameBenchtop and ends the method.
                                        polygonPlinthPath_Add(polygonPlinth, polygonPlinth(0))
                                        polygonPlinthPath_Add(polygonPlinth, polygonPlinth(1))
                                        drawPartsOnLine(polygonCrossection, polygonPlinth, False, nameBenchtop, 0, cabAreaIn.idCAprop, 0, Math.PI, 0, 0)

                                        Exit Sub
                                    ElseIf cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                            ' Type 2 at 0°, unless the left end is an angled type
                                            ' 1: the first point is dropped and the new first
                                            ' point moves in by the left offset. A left top strip
                                            ' along y is drawn there, lengthened by area 0's shape
                                            ' depth when its shape is 1.
                                            If (cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop = 0 Or Not cabParameterList(cabParameterActive).cabEndLeftprop = 1) And polygonPlinth.Count > 0 Then
                                                lastAngle = Math.PI / 2
                                                polygonPlinth.RemoveRange(0, 1)
                                                If cabParameterList(cabParameterActive).cabTrimTopPanelLeft Then
                                                    polygonPlinth(0).x = polygonPlinth(0).x + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                                    Dim recessdepth As Double = 0
                                                    If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.shapeID = 1 Then recessdepth = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.shapeDepth
                                                    drawPart(polygonPlinth(0).x, cabParameterList(cabParameterActive).cabPosYprop - cabDepth - recessdepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, zPos,
                                             cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth + recessdepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                                Else
                                                    polygonPlinth(0).x = polygonPlinth(0).x + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                                End If
                                            End If

                                            ' Right end, unless it is type 11 with an angled
                                            ' depth: the last point is dropped and the new last
                                            ' point moves in. For type 5 or 6 ends the back offset
                                            ' is used and a y strip along the end's length is
                                            ' drawn.
                                            If (cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop = 0 Or Not cabParameterList(cabParameterActive).cabEndRightprop = 11) And polygonPlinth.Count > 0 Then
                                                angleToDraw = 3 / 2 * Math.PI
                                                polygonPlinth.RemoveRange(polygonPlinth.Count - 1, 1)
                                                If cabParameterList(cabParameterActive).cabTrimTopPanelRight Then
                                                    If cabParameterList(cabParameterActive).cabEndRightprop = 5 Or cabParameterList(cabParameterActive).cabEndRightprop = 6 Then
                                                        polygonPlinth(polygonPlinth.Count - 1).x = polygonPlinth.Last.x - cabParameterList(cabParameterActive).cabTrimTopOffsetBack
                                                        drawPart(polygonPlinth(polygonPlinth.Count - 1).x - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).cabTrimTopOffsetRight + (2 * cabParameterList(cabParameterActive).partType(10).partTypeThickness), zPos,
                                                              cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabEndRightLengthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - (2 * cabParameterList(cabParameterActive).partType(10).partTypeThickness), cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                                    ElseIf cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                                                        ' Angled right end: the point moves in by the right
                                                        ' offset, and for types 1 and 3 also by the right
                                                        ' thickness in x and y. A point at the back line
                                                        ' cabPosYprop then closes the run, and angleToDraw
                                                        ' becomes π.
                                                        polygonPlinth(polygonPlinth.Count - 1).x = polygonPlinth.Last.x - cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                                        If cabParameterList(cabParameterActive).cabEndRightprop = 3 Or cabParameterList(cabParameterActive).cabEndRightprop = 1 Then
                                                            polygonPlinth(polygonPlinth.Count - 1).x = polygonPlinth.Last.x - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                            polygonPlinth(polygonPlinth.Count - 1).y = polygonPlinth.Last.y - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                                                        End If
                                                        polygonPlinthPath_Add(polygonPlinth, New vec3DTC(polygonPlinth.Last.x, cabParameterList(cabParameterActive).cabPosYprop, polygonPlinth.Last.z, ""))
                                                        angleToDraw = Math.PI
                                                    Else
                                                        ' Other right ends: recessDepth is cabDepth unless
                                                        ' the last top panel's first bottom point lies above
                                                        ' -cabDepth in y, in which case its absolute y is
                                                        ' used; e.g. y -520 with depth 560 gives 520. Area
                                                        ' shape 11 adds its shape depth.
                                                        Dim recessDepth As Double = cabDepth
                                                        If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabIDsTopPanel.Last).partPolygonBottom(0).y > -1 * cabDepth Then
                                                            recessDepth = Math.Abs(cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabIDsTopPanel.Last).partPolygonBottom(0).y)
                                                        End If
                                                        polygonPlinth(polygonPlinth.Count - 1).x = polygonPlinth.Last.x - cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                                        Dim recessDepthArea As Double = 0
                                                        If cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.shapeID = 11 Then
                                                            recessDepthArea = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.shapeDepth
                                                        End If
                                                        drawPart(polygonPlinth(polygonPlinth.Count - 1).x - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - recessDepth - recessDepthArea + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, zPos,
                                                    cabParameterList(cabParameterActive).partType(10).partTypeThickness, recessDepth + recessDepthArea - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                                    End If
                                                Else
                                                    polygonPlinth(polygonPlinth.Count - 1).x = polygonPlinth.Last.x - cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                                End If
                                            End If

                                            If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                                ' The back strip spans the polyline's first to last
                                                ' x, less two strip thicknesses, so it fits between
                                                ' the side strips.
                                                drawPart(polygonPlinth(0).x + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, zPos,
                                                         polygonPlinth.Last.x - polygonPlinth(0).x - cabParameterList(cabParameterActive).partType(10).partTypeThickness - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).partType(10).partTypeThickness,
                                                         cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                            End If
                                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                            ' At 90° the same trimming works along y: the start
                                            ' moves down by the left offset and the end up by the
                                            ' right offset.
                                            If cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop = 0 Or Not cabParameterList(cabParameterActive).cabEndLeftprop = 1 Then
                                                lastAngle = 0
                                                polygonPlinth.RemoveRange(0, 1)
                                                If cabParameterList(cabParameterActive).cabTrimTopPanelLeft Then
                                                    polygonPlinth(0).y = polygonPlinth(0).y - cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                                    drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, zPos,
                                             cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                                End If
                                            End If
                                            If cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop = 0 Or Not cabParameterList(cabParameterActive).cabEndRightprop = 1 Then
                                                angleToDraw = 2 * Math.PI
                                                polygonPlinth.RemoveRange(polygonPlinth.Count - 1, 1)
                                                If cabParameterList(cabParameterActive).cabTrimTopPanelRight Then
                                                    polygonPlinth(polygonPlinth.Count - 1).y = polygonPlinth.Last.y + cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                                    drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, zPos,
                                             cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                                End If
                                            ElseIf cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                                                If cabParameterList(cabParameterActive).cabTrimTopPanelRight Then
                                                    ' An angled type 1 right end at 90° gets an extra
                                                    ' point at x = roomWidth + cabPosYprop, and
                                                    ' angleToDraw becomes π/2.
                                                    polygonPlinthPath_Add(polygonPlinth, New vec3DTC(roomWidth + cabParameterList(cabParameterActive).cabPosYprop, polygonPlinth.Last.y, polygonPlinth.Last.z, ""))
                                                    angleToDraw = Math.PI / 2
                                                End If
                                            End If

                                            If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                                Dim tempdeduct As Double = 0
                                                ' With an angled type 1 right end, the back strip
                                                ' loses one more strip thickness.
                                                If cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 And cabParameterList(cabParameterActive).cabEndRightprop = 1 Then
                                                    tempdeduct = cabParameterList(cabParameterActive).partType(10).partTypeThickness
                                                End If
                                                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, zPos,
                                             cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetLeft - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness - cabParameterList(cabParameterActive).partType(10).partTypeThickness - tempdeduct, cabParameterList(cabParameterActive).partType(10).partTypeThickness,
                                             cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                            End If
                                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                            ' At 270° the directions are mirrored: the start moves
                                            ' up by the left offset and the end down by the right
                                            ' offset.
                                            If cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop = 0 Or Not cabParameterList(cabParameterActive).cabEndLeftprop = 1 Then
                                                lastAngle = Math.PI
                                                polygonPlinth.RemoveRange(0, 1)
                                                If cabParameterList(cabParameterActive).cabTrimTopPanelLeft Then
                                                    polygonPlinth(0).y = polygonPlinth(0).y + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft
                                                    drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, zPos,
                                             cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                                End If
                                            End If
                                            If cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop = 0 Or Not cabParameterList(cabParameterActive).cabEndRightprop = 1 Then
                                                angleToDraw = Math.PI / 2
                                                polygonPlinth.RemoveRange(polygonPlinth.Count - 1, 1)
                                                If cabParameterList(cabParameterActive).cabTrimTopPanelRight Then
                                                    polygonPlinth(polygonPlinth.Count - 1).y = polygonPlinth.Last.y - cabParameterList(cabParameterActive).cabTrimTopOffsetRight
                                                    drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabTrimTopOffsetFront + cabParameterList(cabParameterActive).partType(10).partTypeThickness, zPos,
                                             cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabDepth - cabParameterList(cabParameterActive).cabTrimTopOffsetFront - cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "YZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                                End If
                                            ElseIf cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 Then
                                                If cabParameterList(cabParameterActive).cabTrimTopPanelRight Then
                                                    ' An angled type 1 right end at 270° gets an extra
                                                    ' point at x = -cabPosYprop, and angleToDraw becomes
                                                    ' 2π.
                                                    polygonPlinthPath_Add(polygonPlinth, New vec3DTC(-1 * cabParameterList(cabParameterActive).cabPosYprop, polygonPlinth.Last.y, polygonPlinth.Last.z, ""))
                                                    angleToDraw = Math.PI * 2
                                                End If
                                            End If
                                            If cabParameterList(cabParameterActive).cabTrimTopPanelBack Then
                                                Dim tempdeduct As Double = 0
                                                If cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 And cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop > 0 And cabParameterList(cabParameterActive).cabEndRightprop = 1 Then
                                                    tempdeduct = cabParameterList(cabParameterActive).partType(10).partTypeThickness
                                                End If
                                                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabTrimTopOffsetLeft + cabParameterList(cabParameterActive).partType(10).partTypeThickness, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabTrimTopOffsetBack - cabParameterList(cabParameterActive).partType(10).partTypeThickness, zPos,
                                             cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabTrimTopOffsetLeft - cabParameterList(cabParameterActive).cabTrimTopOffsetRight - cabParameterList(cabParameterActive).partType(10).partTypeThickness - cabParameterList(cabParameterActive).partType(10).partTypeThickness - tempdeduct, cabParameterList(cabParameterActive).partType(10).partTypeThickness,
                                             cabParameterList(cabParameterActive).cabTrimTopHeight, 0, nameBlendeOben, "XZ", 0, "f0", 0, 0, 0, 0, 0, 0)
                                            End If
                                        End If
                                    End If

                                    'print letzte Trimleiste falls isolinierter Trim
                                    If polygonPlinth.Count <> 0 Then
                                        ' Whatever polyline remains is drawn, unless it is empty,
                                        ' does not start at zPos, or is of top type 3.
                                        If Math.Abs(polygonPlinth.First.z - zPos) < 0.01 And Not cabParameterList(cabParameterActive).cabTrimTopType = 3 Then

                                            ' Without a left top strip, a first point at y 0 is
                                            ' dropped and the start angle becomes π/2.
                                            If Not cabParameterList(cabParameterActive).cabTrimTopPanelLeft And polygonPlinth(0).y = 0 Then
                                                polygonPlinth.RemoveAt(0)
                                                lastAngle = (Math.PI / 2)
                                            End If

                                            ' Type 6 right end with three points and
                                            ' cabParaNoVDprop 0: the last point is dropped without
                                            ' a right strip, and the first point moves to the left
                                            ' part's inner face without a left strip; the start
                                            ' angle is π/4.
                                            If cabParameterList(cabParameterActive).cabEndRightprop = 6 And polygonPlinth.Count = 3 And cabParameterList(cabParameterActive).cabParaNoVDprop = 0 Then
                                                If Not cabParameterList(cabParameterActive).cabTrimTopPanelRight Then
                                                    polygonPlinth.RemoveAt(polygonPlinth.Count - 1)
                                                End If

                                                If Not cabParameterList(cabParameterActive).cabTrimTopPanelLeft Then
                                                    polygonPlinth(0).x = cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                                End If
                                                lastAngle = Math.PI / 4
                                            ElseIf cabParameterList(cabParameterActive).cabEndLeftprop = 1 And polygonPlinth(0).y = polygonPlinth(1).y And cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 Then
                                                'Winkelpanelecke links
                                                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                                    ' An angled type 1 left end whose first two points
                                                    ' share a y gets a start angle of π/2 at 270° and
                                                    ' 3π/2 otherwise.
                                                    lastAngle = Math.PI / 2
                                                Else
                                                    lastAngle = Math.PI * 3 / 2
                                                End If

                                            ElseIf cabParameterList(cabParameterActive).cabEndLeftprop = 1 And Not (polygonPlinth(0).y = polygonPlinth(1).y) And Not (polygonPlinth(0).x = polygonPlinth(1).x) And cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop > 0 Then
                                                '2 Winkelpanels hintereinander
                                                lastAngle = (2 * Math.PI)
                                            End If


                                            ' Flush layout with an angled end: the whole polyline
                                            ' moves one strip thickness toward lower y and down by
                                            ' half the type 1 thickness less half the gap; e.g. 19
                                            ' and 3 lower it by 8.
                                            If cabParameterList(cabParameterActive).cabTrimFlushToFront And partTopErrorCounter = 2 Then
                                                For n As Integer = 0 To polygonPlinth.Count - 1
                                                    polygonPlinth(n).y = polygonPlinth(n).y - cabParameterList(cabParameterActive).partType(10).partTypeThickness
                                                    polygonPlinth(n).z = polygonPlinth(n).z - cabParameterList(cabParameterActive).partType(1).partTypeThickness / 2 + cabParameterList(cabParameterActive).cabGapInsideprop / 2
                                                Next
                                            ElseIf cabParameterList(cabParameterActive).leftDeleted Then
                                                ' With the left side deleted, the first point moves
                                                ' up in y by the left part thickness.
                                                polygonPlinth(0).y += cabParameterList(cabParameterActive).partType(5).partTypeThickness
                                            End If

                                            ' Final draw of the remaining polyline with the angle
                                            ' pair chosen above.
                                            drawPartsOnLine(polygonCrossection, polygonPlinth, False, panelName, 0, cabAreaIn.idCAprop, lastAngle, angleToDraw, 0, 0)
                                        End If
                                    End If
                                End If
                            End If

                        End If

                    End If
                End If
            End If
        End If

    End Sub

End Module
