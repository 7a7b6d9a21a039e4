' Works out where one front of a cabinet area sits along Y and draws it, with its doors, handles,
' drawers, lids, appliance panels or corner plinth pieces, through drawPart, drawFrontPartLeft,
' drawDoorLeft, drawHandleLeft, drawDrawerLeft, drawLidLeft and addHWtoPartList. Every size comes
' from the active entry of globalVars.cabParameterList and from entries of its cabAreaList read by
' index, so the area, its parent, its level-1 area and its row neighbours must already be in that
' list. The method first turns the area's Y range into frontPosY1 and frontPosY2 through gap,
' trim, divider, row and overlap rules, and takes their difference as the width x. It then takes
' one drawing path: an angled left end, a corner left end, a sloped shape 1 or 11, or the plain
' frontIn.typeID switch. It writes the outer gaps and usedFront back into
' cabAreaIn.cabAreaParameters, so callers see those values afterwards.
Imports solriBex.cabDrawing

Partial Module cabDrawingLeft

    ''' <summary>
    ''' ukFront and heightFront give the Z start and height of most front pieces and handles; typeID
    ''' 32 splits them, the plinth pieces use the area's own Z, and typeIDs 905 and 906 compute
    ''' their own Z. frontC is handed to drawFrontPartLeft as a number and to drawPart and
    ''' drawDrawerLeft as text.
    ''' </summary>
    Sub drawcabFrontPartsLeft(cabAreaIn As cabArea, frontIn As cabAreaParameter.front,
                               ukFront As Double, heightFront As Double, areaIDStr As String, frontC As Integer)

        'randbedingungen
        Dim x As Double
        ' X of the front plane. It stays 0 when idSubAreaprop is 10, because nothing else assigns
        ' it.
        Dim posX As Double
        'winkel
        Dim aH As Double

        ' Handle spacing read once from the active parameter set and passed unchanged to the
        ' drawHandleLeft calls below.
        Dim handleDistHandleVertical As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHandleVertical
        Dim handleDistHandleHorizontal As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHandleHorizontal
        ' handleDistHoles also centres the drawer and lid handles, whose start is x / 2 -
        ' handleDistHoles / 2.
        Dim handleDistHoles As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHoles
        Dim handlePosHandleZMax As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePosHandleZMax

        ' Fixed handle cross-section of 40 by 8, not taken from the parameter set.
        Dim handleWidth As Double = 40
        Dim handleThickness As Double = 8

        ' frontPosY1 and frontPosY2 start as the area's raw Y extent, posYprop to posYprop +
        ' depthprop, and are then moved by the gap, trim, divider, row and overlap rules; their
        ' difference becomes the front width x.
        Dim frontPosY1 As Double = cabAreaIn.posYprop
        Dim frontPosY2 As Double = cabAreaIn.posYprop + cabAreaIn.depthprop
        ' The area's Z extent; only the lift-lid cases use it, passing it to drawLidLeft.
        Dim frontPosZ1 As Double = cabAreaIn.posZprop
        Dim frontPosZ2 As Double = cabAreaIn.posZprop + cabAreaIn.heightprop

        ' Extra set-back for Fronttype 2, added to the front thickness when posX is computed.
        Dim overlapScribing As Double = 2

        'gap
        Dim gapLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        ' Outer gaps of the active set. gapLeft and gapRight apply where the front meets a trim,
        ' or any divider when cabDetailMS is 2.
        Dim gapRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        Dim gapTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        Dim gapBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

        ' All five inside gaps start as cabGapInsideprop, but the four directional ones are
        ' replaced by the outer gaps just below; only gapInside keeps the inside value.
        Dim gapInsideLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        ' gapInside is halved on each side of a shared divider, so two neighbouring fronts end up
        ' exactly gapInside apart.
        Dim gapInside As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop

        ' From here gapInsideLeft, Right, Top and Bottom equal the outer gaps, so every later
        ' inset by gapInsideLeft or gapInsideRight moves the edge by the outer left or right gap.
        gapInsideLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        gapInsideRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        gapInsideTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        gapInsideBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

        ' Copies the active set's outer gaps into the area's own parameters. This changes the
        ' cabAreaIn object the caller holds, so any value stored there before is replaced.
        cabAreaIn.cabAreaParameters.gapBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop
        cabAreaIn.cabAreaParameters.gapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        cabAreaIn.cabAreaParameters.gapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        cabAreaIn.cabAreaParameters.gapRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop

        'posX
        If cabAreaIn.idSubAreaprop <> 10 Then
            ' The front plane sits at the area's far X edge; posXprop 0 and widthprop 560 give
            ' posX 560.
            posX = cabAreaIn.posXprop + cabAreaIn.widthprop
            If cabAreaIn.cabAreaParameters.Fronttype = 2 Then
                ' Fronttype 2 sets the front back inside the area by its own thickness plus
                ' overlapScribing; a 19 thick technical front moves posX from 560 to 560 - 19 - 2
                ' = 539.
                posX = posX - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness - overlapScribing
            End If
        End If

        'frontPosY1
        If cabAreaIn.cabAreaParameters.Fronttype = 2 Or
        (frontPosY1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop And
        globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideFront > 0) Then
            ' Insets the start by gapInsideLeft, which is the outer left gap, when the front is
            ' Fronttype 2, or when the start equals posXprop of area 0 and cabOverlapLeftSideFront
            ' is positive.
            frontPosY1 = frontPosY1 + gapInsideLeft

        ElseIf frontPosY1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop And
        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront = True And
        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 Then 'trimFlush
            ' Start at the first left area with flush trim of type 2: the front covers half the
            ' left trim and keeps half an inside gap, so trim 20 and gapInside 3 move the start by
            ' -10 + 1.5 = -8.5.
            frontPosY1 = frontPosY1 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimLeft).partTypeThickness / 2 + gapInside / 2

        ElseIf frontPosY1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop Then
            ' Start at the first left area without flush trim: the front runs over the whole left
            ' trim less the outer left gap; trim 20 and gapLeft 2 move it by -18.
            frontPosY1 = frontPosY1 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimLeft).partTypeThickness + gapLeft
        Else
            ' The start lies on an inner divider, so the front covers half its total thickness,
            ' partTypeThicknessGes of jhCarcass01.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                ' cabDetailMS 2 leaves the full outer left gap at each divider edge instead of
                ' half the inside gap.
                frontPosY1 = frontPosY1 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCarcass01).partTypeThicknessGes / 2 + gapLeft
            Else
                ' Default divider edge: thickness 19 and gapInside 3 move the start by -9.5 + 1.5
                ' = -8, and the neighbour's end mirrors this, so a 3 gap remains between the two
                ' fronts.
                frontPosY1 = frontPosY1 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCarcass01).partTypeThicknessGes / 2 + gapInside / 2
            End If
        End If

        'frontPosY1 - first in row
        If cabAreaIn.firstInRowprop = False And cabAreaIn.directionDividersprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And
        cabAreaIn.idLevelprop = 1 Then
            ' Level-1 area that is not first in its row, with dividers in direction 1 and
            ' cabDetailMS 1: if it lies further along Y than the entry at idCAprop - 1 and its
            ' idSubAreaprop is below 10, the start is inset by one more left gap. Row neighbours
            ' must therefore sit at adjacent indices of cabAreaList.
            If cabAreaIn.posYprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop - 1).posYprop And
            cabAreaIn.idSubAreaprop < 10 Then

                ' With a left gap of 2, a start of 392 becomes 394.
                frontPosY1 += gapInsideLeft
            End If
        End If
        ' The same rule for level-2 areas, tested on the parent and on the entry before the
        ' parent. VB's And evaluates every operand, so idParentCAprop must be a valid index for
        ' every area reaching this test, whatever its level.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).firstInRowprop = False And
            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).directionDividersprop = 1 And
            globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And
            cabAreaIn.idLevelprop = 2 Then

            ' Indexes cabAreaList with the parent's own idCAprop minus one, so the parent's
            ' idCAprop must match its position in the list.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).posYprop >
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idCAprop - 1).posYprop Then
                frontPosY1 += gapInsideLeft
            End If
        End If

        'frontPosY2
        If cabAreaIn.cabAreaParameters.Fronttype = 2 Or
        (frontPosY2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop And
        globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapRightSideFront > 0) Then
            ' Mirror of the start rule for the end: inset by gapInsideRight when the front is
            ' Fronttype 2, or when the end equals posXprop + widthprop of area 0 and
            ' cabOverlapRightSideFront is positive.
            frontPosY2 = frontPosY2 - gapInsideRight

        ElseIf frontPosY2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop And
        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront = True And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then 'trimFlush
            ' Flush type-2 right trim: the end reaches half the right trim thickness less half the
            ' inside gap. These end branches compare frontPosY2 with posXprop + widthprop of area
            ' 0, not with a firstAreaIDLeft entry as the start branches do.
            frontPosY2 = frontPosY2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimRight).partTypeThickness / 2 - gapInside / 2

        ElseIf frontPosY2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop Then
            ' Plain right trim: the end runs over the full right trim less gapRight; trim 20 and
            ' gapRight 2 move it by +18.
            frontPosY2 = frontPosY2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimRight).partTypeThickness - gapRight

        Else
            ' Divider at the end: the same halving as at the start with the signs flipped, so 19
            ' and gap 3 move the end by +9.5 - 1.5 = +8.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                frontPosY2 = frontPosY2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCarcass01).partTypeThicknessGes / 2 - gapRight
            Else
                frontPosY2 = frontPosY2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCarcass01).partTypeThicknessGes / 2 - gapInside / 2
            End If
        End If

        'frontPosY2 - last in row
        If cabAreaIn.lastInRowprop = False And cabAreaIn.directionDividersprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And
        cabAreaIn.idLevelprop = 1 Then

            ' Level-1 row rule for the end: compares the area with the entry at idCAprop + 1 and
            ' insets by the right gap when this area lies further along Y. The index is only read
            ' inside the outer If, so only when lastInRowprop is False.
            If cabAreaIn.posYprop > (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).posYprop) And
            cabAreaIn.idSubAreaprop < 10 Then
                frontPosY2 -= gapInsideRight
            End If
        End If
        'frontPosY2 - last in row
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).lastInRowprop = False And
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).directionDividersprop = 1 And
            globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And
        cabAreaIn.idLevelprop = 2 Then

            ' Level-2 version, using the parent and the entry after the parent in the list.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).posYprop >
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idCAprop + 1).posYprop Then
                frontPosY2 -= gapInsideRight
            End If
        End If

        'overlap
        frontPosY1 -= cabAreaIn.cabAreaParameters.overlapFrontLeft
        ' Per-area overlaps widen the front at both ends after every gap rule; start 100, end 500
        ' and overlaps of 10 each give 90 and 510, so x is 420.
        frontPosY2 += cabAreaIn.cabAreaParameters.overlapFrontRight

        'width
        x = frontPosY2 - frontPosY1

        'angle
        Dim idCALevel1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).cabAreaParameters.cabIDLevel1

        ' Angled left end, cabEndLeftLeftprop 1, applied only when idCAprop is below 2 or the list
        ' entry at idCAprop has parent 1: the front becomes a straight piece plus a diagonal piece
        ' across the cut corner.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLeftprop = 1 And
            (cabAreaIn.idCAprop < 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).idParentCAprop = 1) Then
            ' Straight piece length: from the end of the angled section, posXprop +
            ' cabEndLeftAngleDistWidthprop, to frontPosY2.
            x = frontPosY2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - cabAreaIn.posXprop
            ' Diagonal angle in degrees from the cut's depth over its width: 300 by 300 gives 45,
            ' 400 deep by 300 wide about 53.13. In Double arithmetic a zero width with a positive
            ' depth gives an infinite ratio, and so 90.
            aH = Math.Atan(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop / globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop) / Math.PI * 180
            ' Straight piece frontWL1 starts where the angled section ends and passes -1 for the
            ' three values after aH, where the diagonal piece passes a point.
            drawPart(cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop, posX, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL1\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, aH, -1, -1, -1, 0, 0)
            ' x is reused as the diagonal's length, the hypotenuse of width and depth: 300 and 400
            ' give 500. The handle calls below receive this value, not the straight width.
            x = Math.Sqrt(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop * globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop * globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop)
            ' The diagonal piece frontWL2 starts x before the junction with the straight piece, so
            ' it ends there. It gets aH together with that junction point, shifted in X by the
            ' front thickness.
            drawPart(cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - x, posX, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL2\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, aH, cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, 0, 0, 0)

            ' typeID 1 puts its handle handleDistHandleHorizontal in from frontPosY2 on the
            ' straight piece; typeID 3 and 5 draw no handle on this path.
            If frontIn.typeID = 1 Then
                drawHandleLeft(frontPosY2 - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 2 Then
                ' typeID 2 places its handle handleDistHandleHorizontal past the diagonal's start
                ' and gives it the same aH and junction point as the diagonal, so it follows the
                ' slope.
                drawHandleLeft(cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop - x + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleWL\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, aH, cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, 0, False)
            ElseIf frontIn.typeID = 3 Then
            ElseIf frontIn.typeID = 5 Then
            End If

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLeftprop = 5 And
            (cabAreaIn.idCAprop < 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).idParentCAprop = 1) Then

            ' Corner left end, cabEndLeftLeftprop 5: the main front starts after the corner depth,
            ' one front thickness and one inside gap, and runs to frontPosY2; depth 600, thickness
            ' 19 and gap 3 put the start at 622.
            x = frontPosY2 - (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop)

            ' Each typeID draws the main front and then a second piece of the same technical
            ' thickness, placed at -cabEndLeftLengthprop + gapLeft, with its length and thickness
            ' arguments in swapped slots.
            If frontIn.typeID = 1 Then
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posX, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                ' typeID 1 handle sits handleDistHandleHorizontal in from the far end of the main
                ' front.
                drawHandleLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop + x - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                ' Second piece length: the end length minus cabDepth, the front thickness and the
                ' inside gap; 1200 - 600 - 19 - 3 = 578.
                x = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, x, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
            ElseIf frontIn.typeID = 2 Then
                ' typeID 2 draws both pieces first and then puts its handle on the second piece,
                ' handleDistHandleHorizontal in from that piece's start.
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posX, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                x = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, x, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                ' handleThickness and handleWidth trade argument slots here, as the second piece's
                ' length and thickness do.
                drawHandleLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, x, handleDistHandleHorizontal, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + handleDistHandleHorizontal, handleThickness, handleDistHandleVertical, handleWidth, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 3 Then
                ' typeID 3 puts the main-front handle near its start and sizes the second piece
                ' from cabEndLeftLengthCornerCabinet instead of cabEndLeftLengthprop, with that
                ' piece's handle near its far end.
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posX, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                drawHandleLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                x = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthCornerCabinet - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthCornerCabinet + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, x, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                drawHandleLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, x, handleDistHandleHorizontal, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthCornerCabinet + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + x - handleDistHandleHorizontal, handleThickness, handleDistHandleVertical, handleWidth, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
            ElseIf frontIn.typeID = 5 Then
                ' typeID 5 positions each handle with x / 2 - handleDistHoles / 2 on its piece,
                ' and then also draws the corner plinth.
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posX, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                drawHandleLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop + handleDistHandleHorizontal + x / 2 - handleDistHoles / 2, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleDistHoles, handleThickness, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                x = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, x, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                drawHandleLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, x, handleDistHandleHorizontal, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop + x / 2 - handleDistHoles / 2, handleDistHoles, handleDistHandleVertical, handleWidth, handleThickness, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)

                'sockel
                Dim angleSockel As Double = Math.Atan((cabAreaIn.posXprop + cabAreaIn.widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop) / (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimLeft).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop)) / Math.PI * 180
                ' Plinth for the corner: angleSockel, just above, is the slope in degrees of the
                ' area's far X edge less the corner depth against the end length less trim
                ' thickness and cabParaDepthprop. The first plinth length is the area depth over
                ' the sine of that angle; at 30 degrees a depth of 100 gives 200.
                Dim lengthSockel As Double = cabAreaIn.depthprop / Math.Sin(angleSockel / 180 * Math.PI)
                ' Both plinth pieces use the left trim thickness and the area's own Z and height,
                ' and are turned by -(180 - angleSockel), so 30 degrees gives -150.
                drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop, cabAreaIn.posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimLeft).partTypeThickness, cabAreaIn.posZprop, lengthSockel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimLeft).partTypeThickness, cabAreaIn.heightprop, cabAreaIn.idCAprop, "sockelWL2\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, -(180 - angleSockel), cabAreaIn.posXprop + cabAreaIn.widthprop, cabAreaIn.posYprop, cabAreaIn.posZprop, 0, 0)
                ' Second plinth length is the run of corner depth less cabCornerDistanceBack and
                ' trim thickness, over the cosine of the same angle; a run of 173.2 at 30 degrees
                ' gives about 200.
                lengthSockel = (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabCornerDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimLeft).partTypeThickness) / Math.Cos(angleSockel / 180 * Math.PI)
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimLeft).partTypeThickness, cabAreaIn.posZprop, lengthSockel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimLeft).partTypeThickness, cabAreaIn.heightprop, cabAreaIn.idCAprop, "sockelWL2\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, -(180 - angleSockel), globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhTrimLeft).partTypeThickness, cabAreaIn.posZprop, 0, 0)
            Else
                ' Any other typeID, 0 included, draws the two corner pieces without handles; the
                ' early exit for typeID 0 is only in the plain branch further down.
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, posX, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
                x = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop, -globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, x, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", cabAreaIn.idCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
            End If

        Else

            ' Sloped front: drawn only when this area and the level-1 area at index cabIDLevel1
            ' both have shapeID 1. And evaluates both operands, so cabIDLevel1 must be a valid
            ' index for every area reaching this test.
            If cabAreaIn.cabAreaParameters.shapeID = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.cabAreaParameters.cabIDLevel1).cabAreaParameters.shapeID = 1 Then

                Dim shapeDistLeft = cabAreaIn.cabAreaParameters.shapeDistLeft
                Dim shapeDistRight = cabAreaIn.cabAreaParameters.shapeDistRight
                ' Straight width of the sloped middle, without the flat end pieces: 560 - 80 - 80
                ' = 400.
                Dim shapeWidth As Double = cabAreaIn.widthprop - shapeDistLeft - shapeDistRight

                ' cabMath.calcBisectingAngleDiffXY gets the start, the bend and the far end of the
                ' outline, the far end offset by yDiffFront, plus the front thickness. Its x
                ' component is added at both ends of the sloped piece.
                Dim drawOutDis As vec3DTC = cabMath.calcBisectingAngleDiffXY(New vec3DTC(frontPosY1, 0, 0), New vec3DTC(frontPosY1 + shapeDistLeft, 0, 0), New vec3DTC(cabAreaIn.posXprop + cabAreaIn.widthprop - shapeDistRight, cabAreaIn.cabAreaParameters.yDiffFront, 0), globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness)

                'angle
                aH = -(Math.Atan(cabAreaIn.cabAreaParameters.yDiffFront / shapeWidth) / Math.PI * 180)
                ' Sloped length is the hypotenuse of the straight width and yDiffFront plus
                ' drawOutDis.x at each end: 400 and 300 give 500 + 2 * drawOutDis.x. The aH set
                ' just above is the negative slope in degrees, about -36.87 for these numbers.
                shapeWidth = Math.Sqrt(shapeWidth * shapeWidth + cabAreaIn.cabAreaParameters.yDiffFront * cabAreaIn.cabAreaParameters.yDiffFront) + drawOutDis.x + drawOutDis.x
                ' The flat end lengths are widened by the gap and overlap moves already applied to
                ' frontPosY1 and frontPosY2, measured against posXprop and posXprop + widthprop. A
                ' flat piece is drawn only when its result is positive.
                shapeDistLeft += cabAreaIn.posXprop - frontPosY1
                shapeDistRight += frontPosY2 - (cabAreaIn.posXprop + cabAreaIn.widthprop)

                'shapeDistLeft
                If shapeDistLeft > 0 Then
                    ' The left flat piece frontWL1 sits at posX - yDiffFront, while the right flat
                    ' piece stays at posX.
                    drawPart(frontPosY1, posX - cabAreaIn.cabAreaParameters.yDiffFront, ukFront, shapeDistLeft, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL1\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, aH, -1, -1, -1, 0, 0)
                End If
                ' The sloped piece frontWL2 starts where the left flat piece ends and gets aH with
                ' that start as its point.
                drawPart(frontPosY1 + shapeDistLeft, posX - cabAreaIn.cabAreaParameters.yDiffFront, ukFront, shapeWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL2\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, aH, frontPosY1 + shapeDistLeft, posX - cabAreaIn.cabAreaParameters.yDiffFront, 0, 0, 0)

                'shapeDistRight
                If shapeDistRight > 0 Then
                    ' The right flat piece ends exactly at frontPosY2.
                    drawPart(frontPosY2 - shapeDistRight, posX, ukFront, shapeDistRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL3\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, aH, -1, -1, -1, 0, 0)
                End If


                ' The handles use x, the straight width from before this branch, not shapeWidth;
                ' typeID 3 and 5 get no handle.
                If frontIn.typeID = 1 Then
                    drawHandleLeft(frontPosY2 - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                ElseIf frontIn.typeID = 2 Then
                    ' typeID 2 handle sits near frontPosY1 at the offset X of the left piece, with
                    ' the slope angle and the sloped piece's point.
                    drawHandleLeft(frontPosY1 + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX - cabAreaIn.cabAreaParameters.yDiffFront, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleWL\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, aH, frontPosY1 + shapeDistLeft, posX - cabAreaIn.cabAreaParameters.yDiffFront, 0, False)
                ElseIf frontIn.typeID = 3 Then
                ElseIf frontIn.typeID = 5 Then
                End If

            ElseIf cabAreaIn.cabAreaParameters.shapeID = 11 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.cabAreaParameters.cabIDLevel1).cabAreaParameters.shapeID = 11 Then

                ' Shape 11 mirrors shape 1: yDiffFront enters the bisector call negated, the
                ' thickness passed is 0, and aH is positive.
                Dim shapeDistLeft = cabAreaIn.cabAreaParameters.shapeDistLeft
                Dim shapeDistRight = cabAreaIn.cabAreaParameters.shapeDistRight
                Dim shapeWidth As Double = cabAreaIn.widthprop - shapeDistLeft - shapeDistRight

                Dim drawOutDis As vec3DTC = cabMath.calcBisectingAngleDiffXY(New vec3DTC(frontPosY1, 0, 0), New vec3DTC(frontPosY1 + shapeDistLeft, 0, 0), New vec3DTC(cabAreaIn.posXprop + cabAreaIn.widthprop - shapeDistRight, -cabAreaIn.cabAreaParameters.yDiffFront, 0), 0)
                'angle
                aH = Math.Atan(cabAreaIn.cabAreaParameters.yDiffFront / shapeWidth) / Math.PI * 180
                ' The same hypotenuse-plus-draw-out rule as for shape 1.
                shapeWidth = Math.Sqrt(shapeWidth * shapeWidth + cabAreaIn.cabAreaParameters.yDiffFront * cabAreaIn.cabAreaParameters.yDiffFront) + drawOutDis.x + drawOutDis.x
                ' The flat end lengths are widened by the edge moves as for shape 1.
                shapeDistLeft += cabAreaIn.posXprop - frontPosY1
                shapeDistRight += frontPosY2 - (cabAreaIn.posXprop + cabAreaIn.widthprop)

                'shapeDistLeft
                If shapeDistLeft > 0 Then
                    ' Here the left flat piece stays at posX and the right one, frontWL1, moves to
                    ' posX - yDiffFront, the reverse of shape 1.
                    drawPart(frontPosY1, posX, ukFront, shapeDistLeft, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL3\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, aH, -1, -1, -1, 0, 0)
                End If
                ' The sloped piece's point is shifted in X by the front thickness, where shape 1
                ' used posX - yDiffFront.
                drawPart(frontPosY1 + shapeDistLeft, posX, ukFront, shapeWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL2\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, aH, frontPosY1 + shapeDistLeft, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, 0, 0, 0)

                'shapeDistRight
                If shapeDistRight > 0 Then
                    drawPart(frontPosY2 - shapeDistRight, posX - cabAreaIn.cabAreaParameters.yDiffFront, ukFront, shapeDistRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontWL1\" & areaIDStr, "YZ", cabAreaIn.idCAprop, 0, aH, -1, -1, -1, 0, 0)
                End If


                If frontIn.typeID = 1 Then
                    ' The typeID 1 handle follows the right flat piece to posX - yDiffFront.
                    drawHandleLeft(frontPosY2 - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX - cabAreaIn.cabAreaParameters.yDiffFront, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                ElseIf frontIn.typeID = 2 Then
                    ' The typeID 2 handle takes its point from posXprop +
                    ' cabEndLeftAngleDistWidthprop, not from the sloped piece's start.
                    drawHandleLeft(frontPosY1 + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleWL\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, aH, cabAreaIn.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, 0, False)
                ElseIf frontIn.typeID = 3 Then
                ElseIf frontIn.typeID = 5 Then
                End If

            Else

                ' Plain front: typeID 0 leaves at once, drawing nothing and leaving usedFront
                ' unchanged.
                If frontIn.typeID = 0 Then
                    Exit Sub
                ElseIf frontIn.typeID = 90 Then
                    ' Profile front: adds a hardware entry named nameProfile, an underscore and
                    ' the length, which is the depth plus two carcass thicknesses; depth 500 and
                    ' carcass 19 give the suffix 538. The drawn piece has that length and starts
                    ' one carcass thickness before posYprop.
                    addHWtoPartList(nameProfile & "_" & (cabAreaIn.depthprop + (2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCarcass01).partTypeThickness)).ToString, 0, "", 0, "", False)
                    drawFrontPartLeft(cabAreaIn.posXprop, cabAreaIn.posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCarcass01).partTypeThickness, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, cabAreaIn.depthprop + (2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCarcass01).partTypeThickness), heightFront, cabAreaIn.idCAprop, "profile\" & areaIDStr, "YZ", frontC, 31)
                ElseIf frontIn.typeID = 1 Or frontIn.typeID = 51 Then
                    'front
                    If frontIn.typeID = 51 Then
                        ' typeID 51: left half blind (code 10), right half door (code 12), each x
                        ' / 2 - gapInside / 2 wide; x 600 and gap 3 cover 0 to 298.5 and 301.5 to
                        ' 600 from frontPosY1.
                        drawFrontPartLeft(posX, frontPosY1, ukFront, x / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "YZ", frontC, 10)
                        drawFrontPartLeft(posX, frontPosY1 + x / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, x / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", frontC, 12)

                        ' Door mechanics only for the right half, set behind the front by its
                        ' thickness, with 1 as for typeID 1.
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1 + x / 2, frontPosY1 + x, 1, frontIn, 0)
                        ' Handle handleDistHandleHorizontal in from the far end. The final True is
                        ' passed only for typeIDs 1 and 51 and for the first door of 53 and 83.
                        drawHandleLeft(frontPosY1 + x - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, True)
                    Else
                        ' typeID 1: one door across the full width x, code 12, with its handle at
                        ' the far end.
                        drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", frontC, 12)
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1, frontPosY1 + x, 1, frontIn, 0)
                        drawHandleLeft(frontPosY1 + x - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, True)
                    End If
                ElseIf frontIn.typeID = 2 Or frontIn.typeID = 82 Then
                    ' typeID 82: left half door drawn with 2 and its handle near frontPosY1, right
                    ' half blind.
                    If frontIn.typeID = 82 Then
                        drawFrontPartLeft(posX, frontPosY1, ukFront, x / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", frontC, 12)
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1, frontPosY1 + x / 2, 2, frontIn, 0)
                        drawHandleLeft(frontPosY1 + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                        drawFrontPartLeft(posX, frontPosY1 + x / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, x / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "YZ", frontC, 10)
                    Else
                        ' typeID 2: one door labelled frontDOR with code 13, mechanics drawn with
                        ' 2, handle near frontPosY1.
                        drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "YZ", frontC, 13)
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1, frontPosY1 + x, 2, frontIn, 0)
                        drawHandleLeft(frontPosY1 + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                    End If
                ElseIf frontIn.typeID = 3 Or frontIn.typeID = 53 Or frontIn.typeID = 83 Then
                    'mid gap
                    If frontIn.typeID = 53 Then
                        ' typeID 53: blind left half, then two quarter doors. The first is x / 4 -
                        ' gapInside wide because half a gap lies on each side; x 800 and gap 4
                        ' give 0 to 398, 402 to 598 and 602 to 800.
                        drawFrontPartLeft(posX, frontPosY1, ukFront, x / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "YZ", frontC, 10)
                        drawFrontPartLeft(posX, frontPosY1 + x / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, ukFront, x / 4 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", frontC, 12)
                        ' Mechanics for the first quarter door are given the whole right half,
                        ' frontPosY1 + x / 2 to frontPosY1 + x, with 1.
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1 + x / 2, frontPosY1 + x, 1, frontIn, 0)
                        drawHandleLeft(frontPosY1 + (x / 2) + (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2) + (x / 4) - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, True)

                        ' The second quarter door starts at 3x/4 + gap/2 and is x / 4 - gap/2
                        ' wide, so it ends at frontPosY1 + x.
                        drawFrontPartLeft(posX, frontPosY1 + (3 * x / 4) + (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2), ukFront, x / 4 - (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2), globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "YZ", frontC, 13)
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1 + (3 * x / 4), frontPosY1 + x, 2, frontIn, 0)

                        ' Its handle sits handleDistHandleHorizontal past 3x/4 and passes False.
                        drawHandleLeft(frontPosY1 + (3 * x / 4) + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)

                    ElseIf frontIn.typeID = 83 Then
                        ' typeID 83 mirrors 53: two quarter doors on the left, a blind half on the
                        ' right.
                        drawFrontPartLeft(posX, frontPosY1, ukFront, x / 4 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", frontC, 12)
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1, frontPosY1 + x / 4, 1, frontIn, 0)
                        ' The first door's handle sits handleDistHandleHorizontal in from x/4 and
                        ' passes True.
                        drawHandleLeft(frontPosY1 + (x / 4) - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, True)

                        'Front mitte
                        drawFrontPartLeft(posX, frontPosY1 + (x / 4) + (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2), ukFront, x / 4 - (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop), globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "YZ", frontC, 13)
                        ' Mechanics for the middle door, drawn with 2, span x/4 to x/2.
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1 + (x / 4), frontPosY1 + (x / 2), 2, frontIn, 0)
                        drawHandleLeft(frontPosY1 + (x / 4) + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                        ' The blind right half starts at x/2 + gap/2 and is x/2 - gap/2 wide,
                        ' ending at frontPosY1 + x.
                        drawFrontPartLeft(posX, frontPosY1 + (x / 2) + (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2), ukFront, x / 2 - (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2), globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "YZ", frontC, 10)
                    Else
                        ' typeID 3: two half doors, code 12 with 1 on the left and code 13 with 2
                        ' on the right, with handles either side of the middle gap; x 600 and gap
                        ' 3 give 0 to 298.5 and 301.5 to 600.
                        drawFrontPartLeft(posX, frontPosY1, ukFront, x / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOL\" & areaIDStr, "YZ", frontC, 12)
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1, frontPosY1 + x / 2, 1, frontIn, 0)
                        drawHandleLeft(frontPosY1 + (x / 2) - handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)

                        drawFrontPartLeft(posX, frontPosY1 + (x / 2) + (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2), ukFront, x / 2 - (globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2), globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDOR\" & areaIDStr, "YZ", frontC, 13)
                        ' The right door's mechanics start after half the gap, while the left
                        ' door's end exactly at x/2.
                        drawDoorLeft(cabAreaIn, heightFront, ukFront, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, frontPosY1 + (x / 2) + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2, frontPosY1 + x, 2, frontIn, 0)
                        drawHandleLeft(frontPosY1 + (x / 2) + handleDistHandleHorizontal, x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 0, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                    End If
                ElseIf frontIn.typeID = 4 Then 'blind
                    ' typeID 4: a fixed blind panel, with no door or handle.
                    drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "blind\" & areaIDStr, "YZ", frontC, 10)
                ElseIf frontIn.typeID = 5 Then 'foldDrawer
                    ' typeID 5: drawer front (code 13) plus the drawer body from drawDrawerLeft,
                    ' set behind the front by its thickness.
                    drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, "frontDR\" & areaIDStr, "YZ", frontC, 13)
                    drawDrawerLeft(cabAreaIn, heightFront, ukFront, 1, frontC.ToString, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness)
                    ' Drawer handle centred by holes: start x/2 - handleDistHoles/2, so x 600 and
                    ' holes 128 give 236 from frontPosY1. The second value after the handle name
                    ' is 1 here and in the lid cases, 0 for doors.
                    drawHandleLeft(frontPosY1 + (x / 2) - (handleDistHoles / 2), x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)

                ElseIf frontIn.typeID = 30 Then 'liftLid
                    ' typeID 30: lid front using the flap-lid part's total thickness, lid fittings
                    ' drawn with 2, and twice handleDistHandleVertical in place of heightFront for
                    ' the handle.
                    drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFlapLid).partTypeThicknessGes, heightFront, cabAreaIn.idCAprop, "frontLIDo\" & areaIDStr, "YZ", frontC, 53)
                    drawLidLeft(cabAreaIn, x, frontPosY1, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFlapLid).partTypeThicknessGes, frontPosZ1, frontPosZ2, 2)
                    drawHandleLeft(frontPosY1 + (x / 2) - (handleDistHoles / 2), x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, handleDistHandleVertical * 2, handlePosHandleZMax, 0, 0, 0, 0, False)
                ElseIf frontIn.typeID = 31 Then 'liftLid
                    ' typeID 31: as 30 but labelled frontLIDu, with fittings drawn with 1 and
                    ' heightFront passed to the handle.
                    drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFlapLid).partTypeThicknessGes, heightFront, cabAreaIn.idCAprop, "frontLIDu\" & areaIDStr, "YZ", frontC, 53)
                    drawLidLeft(cabAreaIn, x, frontPosY1, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFlapLid).partTypeThicknessGes, frontPosZ1, frontPosZ2, 1)
                    drawHandleLeft(frontPosY1 + (x / 2) - (handleDistHoles / 2), x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, heightFront, handlePosHandleZMax, 0, 0, 0, 0, False)
                ElseIf frontIn.typeID = 32 Then 'liftLid two doors
                    ' typeID 32: two stacked lid panels split by the inside gap; heightFront 700
                    ' and gap 3 give two panels of 348.5, at ukFront and at ukFront + 351.5, so
                    ' 697 plus the 3 gap fill 700.
                    Dim ufF2up As Double = ukFront
                    Dim ufF2low As Double = ukFront + heightFront / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    Dim hF2up As Double = heightFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    Dim hF2low As Double = heightFront / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2

                    drawFrontPartLeft(posX, frontPosY1, ufF2up, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFlapLid).partTypeThicknessGes, hF2up, cabAreaIn.idCAprop, "frontLIDfo\" & areaIDStr, "YZ", frontC, 53)
                    drawFrontPartLeft(posX, frontPosY1, ufF2low, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFlapLid).partTypeThicknessGes, hF2low, cabAreaIn.idCAprop, "frontLIDfu\" & areaIDStr, "YZ", frontC, 53)
                    ' One set of lid fittings serves both panels, drawn with 2 over the area's
                    ' full Z range.
                    drawLidLeft(cabAreaIn, x, frontPosY1, posX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFlapLid).partTypeThicknessGes, frontPosZ1, frontPosZ2, 2)
                    ' The handle takes twice handleDistHandleVertical as its height, as in typeID
                    ' 30.
                    drawHandleLeft(frontPosY1 + (x / 2) - (handleDistHoles / 2), x, handleDistHandleHorizontal, posX, handleWidth, handleDistHandleVertical, handleThickness, handleDistHoles, cabAreaIn.idCAprop, "handleDO\" & areaIDStr, 0, 1, ukFront, handleDistHandleVertical * 2, handlePosHandleZMax, 0, 0, 0, 0, False)
                ElseIf frontIn.typeID = 901 Then
                    ' Appliance fronts 901 to 904 each draw one full-width panel with a fixed name
                    ' and codes 54 to 57, with no door, drawer or handle.
                    drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, nameOfen, "YZ", frontC, 54)
                ElseIf frontIn.typeID = 902 Then
                    drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, nameMikrowelle, "YZ", frontC, 55)
                ElseIf frontIn.typeID = 903 Then
                    drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, nameSpuehlmaschine, "YZ", frontC, 56)
                ElseIf frontIn.typeID = 904 Then
                    drawFrontPartLeft(posX, frontPosY1, ukFront, x, globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhFrontTechnical).partTypeThickness, heightFront, cabAreaIn.idCAprop, nameKuehlschrank, "YZ", frontC, 57)

                ElseIf frontIn.typeID = 905 Then
                    ' typeID 905: collects the panels in cabPanelList whose panelName matches the
                    ' panel of the jhCookingbolw part type; only the first match is used.
                    Dim listPanels As List(Of Panels) = (From a In globalVars.cabPanelList Where a.panelName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCookingbolw).partTypePanel.panelName).ToList

                    ' Z of the piece: top of the area plus the countertop thickness, plus the
                    ' cornice thickness when cabTrimTopType is 3; an area top at 720 with a 38
                    ' countertop gives 758.
                    Dim uKcookingbolw As Double = cabAreaIn.posZprop + cabAreaIn.heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCountertop).partTypeThickness
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 3 Then
                        uKcookingbolw += globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCornice).partTypeThickness
                    End If

                    ' Fallback size 600 by 450, used when no panel matches or when a matched panel
                    ' has a zero length or width.
                    Dim heightCookingbolw As Double = 600
                    Dim widthCookingbolw As Double = 450

                    If listPanels.Count > 0 Then
                        heightCookingbolw = listPanels.Item(0).panelRawLength
                        widthCookingbolw = listPanels.Item(0).panelRawWidth
                    End If

                    ' Each dimension falls back on its own, so a panel with length 0 and width 500
                    ' gives 600 by 500.
                    If heightCookingbolw = 0 Then heightCookingbolw = 600
                    If widthCookingbolw = 0 Then widthCookingbolw = 450

                    ' Drawn flat in the XY plane with widthCookingbolw in the length slot,
                    ' heightCookingbolw in the thickness slot and 10 as height, code 59.
                    drawFrontPartLeft(posX, frontPosY1, uKcookingbolw, widthCookingbolw, heightCookingbolw, 10, cabAreaIn.idCAprop, nameHerd, "XY", frontC, 59)

                ElseIf frontIn.typeID = 906 Then
                    ' typeID 906: the same lookup, Z rule and fallbacks as 905, but for the jhSink
                    ' part type.
                    Dim listPanels As List(Of Panels) = (From a In globalVars.cabPanelList Where a.panelName = globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhSink).partTypePanel.panelName).ToList

                    Dim uKcookingbolw As Double = cabAreaIn.posZprop + cabAreaIn.heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCountertop).partTypeThickness
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 3 Then
                        uKcookingbolw += globalVars.cabParameterList(globalVars.cabParameterActive).partType(jhCornice).partTypeThickness
                    End If

                    Dim heightCookingbolw As Double = 600
                    Dim widthCookingbolw As Double = 450

                    If listPanels.Count > 0 Then
                        heightCookingbolw = listPanels.Item(0).panelRawLength
                        widthCookingbolw = listPanels.Item(0).panelRawWidth
                    End If

                    If heightCookingbolw = 0 Then heightCookingbolw = 600
                    If widthCookingbolw = 0 Then widthCookingbolw = 450

                    ' Sink piece drawn like the cooktop, with code 58.
                    drawFrontPartLeft(posX, frontPosY1, uKcookingbolw, widthCookingbolw, heightCookingbolw, 10, cabAreaIn.idCAprop, nameSpuele, "XY", frontC, 58)

                End If
            End If
        End If


        ' Marks the area's front as used; every path reaches this except the typeID 0 exit in the
        ' plain branch, including typeIDs with no matching case.
        cabAreaIn.cabAreaParameters.usedFront = 1

    End Sub

End Module
