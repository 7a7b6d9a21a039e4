' Builds the top of a row of cabinet areas for the right-hand drawing, either as boards through
' drawPart or as front and back rails through drawRailsRight. drawcabToppanelRight walks
' consecutive areas of one sub-area group and grows a single panel across them until a break: a
' mirror running through the top, a corner shape, or changed height or offset values against the
' neighbour. At a break it emits the panel and starts the next one at the following area. Both
' methods read every setting from cabParameterList(cabParameterActive). The panel's start, length,
' X start and X length worked out in drawcabToppanelRight are handed to drawRailsRight as its
' ystop, yltop, xstop and xltop.
Partial Module cabDrawingRight

    ''' <summary>
    ''' Draws the top for cabAreaIn's group of areas and writes idTopprop into earlier areas. It
    ''' returns without drawing when the top is deleted, and in the single-area or divided-top case
    ''' it draws only for an area with idSubAreaprop 2 that is not last in its row.
    ''' </summary>
    Sub drawcabToppanelRight(ByVal cabAreaIn As cabArea)

        Dim cabAreax As Integer
        Dim xstop As Double
        Dim xltop As Double
        Dim ystop As Double
        Dim yltop As Double
        ' ButtomMS holds the length along Y of the panel being drawn, not a mirror value.
        Dim ButtomMS As Double
        Dim ydifftopFront As Double
        Dim ydifftopBack As Double
        Dim ydiffMSFront As Double
        Dim ydiffMSBack As Double
        Dim ydifftopFront1 As Double
        Dim ydifftopFrontLeft As Double
        Dim zdiff1 As Double
        Dim zdiff2 As Double
        Dim topMS As Boolean
        Dim drawTopPart As Boolean
        Dim MSModify As Boolean
        Dim firstrowIdTemp As Long
        Dim lastrowIdTemp As Long

        ' These are cabinet-wide overlaps, with the front overlap feeding modifyInnerBack and the
        ' back overlap feeding modifyInnerFront; the row loop overwrites both per area, so only
        ' the single-area branch uses them as set here.
        Dim modifyInnerBack = cabParameterList(cabParameterActive).cabOverlapTopFront
        Dim modifyInnerFront = cabParameterList(cabParameterActive).cabOverlapTopBack


        'draw in cabEursion top
        Dim xx = (From area In cabParameterList(cabParameterActive).cabAreaList
                  Where area.idSubAreaprop = cabAreaIn.idSubAreaprop).ToList

        ' This check comes after xx is built, so a deleted top skips all drawing and leaves every
        ' idTopprop untouched.
        If cabParameterList(cabParameterActive).topDeleted Then
            Exit Sub
        End If

        Dim zMod As Double

        ' zMod lengthens the top along X: back thickness 8 and back distance 10 give 18 when the
        ' back level applies, and 18 - 8 = 10 when cabDetailBack is also 3.
        zMod = 0
        'Arbeitsplattenüberstand
        If cabParameterList(cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
            zMod = zMod + cabParameterList(cabParameterActive).partType(PartTyp.Rueckwand).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack
        End If
        If cabParameterList(cabParameterActive).cabDetailBack = 3 Then
            zMod = zMod - cabParameterList(cabParameterActive).partType(PartTyp.Rueckwand).partTypeThickness
        End If
            ' xx lists every area sharing cabAreaIn's idSubAreaprop, and its first and last
            ' idCAprop are used as indexes into cabAreaList, so the loop also visits any area
            ' lying between them. The loop stops one short of the last id because each pass reads
            ' the following area.
            If xx.Count > 1 And cabParameterList(cabParameterActive).cabDivideTop = False Then
            firstrowIdTemp = xx.First.idCAprop
            lastrowIdTemp = xx.Last.idCAprop
            ' yltop is the Y start of the panel being gathered; it moves only after a panel is
            ' drawn, so areas passed without drawing extend the same panel.
            yltop = cabParameterList(cabParameterActive).cabAreaList(firstrowIdTemp).posYprop
            MSModify = False
            For cabAreax = firstrowIdTemp To lastrowIdTemp - 1

                drawTopPart = False
                ' ystop is reset every pass to the current area's far Y edge, so at a break the
                ' panel ends at the area where the break occurred.
                ystop = cabParameterList(cabParameterActive).cabAreaList(cabAreax).posYprop + cabParameterList(cabParameterActive).cabAreaList(cabAreax).depthprop
                ' Per-area offsets replace the cabinet overlaps, with offsetTopFront going to
                ' modifyInnerBack and offsetTopBack going to modifyInnerFront.
                modifyInnerBack = cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.offsetTopFront
                modifyInnerFront = cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.offsetTopBack
                xstop = cabParameterList(cabParameterActive).cabAreaList(cabAreax).posXprop + modifyInnerFront
                xltop = cabParameterList(cabParameterActive).cabAreaList(cabAreax).widthprop - modifyInnerFront - modifyInnerBack + zMod


                zdiff1 = cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.zDiffTop
                ydifftopFront = cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.yDiffFront
                ydifftopBack = cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.yDiffBack
                ' Positive yDiffTopFront values are clamped to 0, so only a negative value shifts
                ' the rails.
                ydifftopFrontLeft = cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.yDiffTopFront
                If ydifftopFrontLeft > 0 Then
                    ydifftopFrontLeft = 0
                End If
                ' yDiffBack moves the X start forward and shortens the length by the same amount,
                ' keeping the far X edge fixed. For example, posX 0, width 600, no offsets, zMod
                ' 19 and yDiffBack 10 give xstop 10 and xltop 609, still ending at 619.
                xstop = xstop + ydifftopBack
                xltop = xltop - ydifftopBack
                topMS = cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.msThroughTop

                ' The neighbour compared against is the next area, or the one after it when the
                ' next has idSubAreaprop 10 or more, so a sub-area in between never causes a
                ' break; that branch reads cabAreax + 2 from cabAreaList.
                If cabAreax < lastrowIdTemp And cabParameterList(cabParameterActive).cabAreaList(cabAreax + 1).idSubAreaprop >= 10 Then
                    zdiff2 = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 2).cabAreaParameters.zDiffTop
                    ydiffMSFront = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 2).cabAreaParameters.yDiffFront
                    ydiffMSBack = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 2).cabAreaParameters.yDiffBack
                    ydifftopFront1 = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 2).cabAreaParameters.yDiffTopFront
                Else
                    zdiff2 = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 1).cabAreaParameters.zDiffTop
                    ydiffMSFront = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 1).cabAreaParameters.yDiffFront
                    ydiffMSBack = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 1).cabAreaParameters.yDiffBack
                    ydifftopFront1 = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 1).cabAreaParameters.yDiffTopFront
                End If
                If ydifftopFront1 > 0 Then ydifftopFront1 = 0
                ' The break rules apply with the first match winning. A mirror through the top
                ' ends the panel here. Otherwise, for a main area (idSubAreaprop below 10), a
                ' corner shape (shapeID 2 to 10) on this or the next area ends it, as does any
                ' difference in zDiffTop, yDiffFront, yDiffBack or clamped yDiffTopFront against
                ' the neighbour. With no break, the pass ends and the panel keeps growing.
                If topMS Then
                    drawTopPart = True
                Else
                    If cabAreax = lastrowIdTemp Then
                        drawTopPart = True
                    Else
                        If cabParameterList(cabParameterActive).cabAreaList(cabAreax).idSubAreaprop < 10 Then

                            If cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.msThroughTop Then
                                ystop = cabParameterList(cabParameterActive).cabAreaList(cabAreax).posYprop + cabParameterList(cabParameterActive).cabAreaList(cabAreax).depthprop
                                drawTopPart = True
                            ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.shapeID > 1 And
                                        cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.shapeID < 11 Then

                                'Eck
                                ystop = cabParameterList(cabParameterActive).cabAreaList(cabAreax).posYprop + cabParameterList(cabParameterActive).cabAreaList(cabAreax).depthprop
                                drawTopPart = True
                            ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreax + 1).cabAreaParameters.shapeID > 1 And
                                   cabParameterList(cabParameterActive).cabAreaList(cabAreax + 1).cabAreaParameters.shapeID < 11 Then

                                ystop = cabParameterList(cabParameterActive).cabAreaList(cabAreax).posYprop + cabParameterList(cabParameterActive).cabAreaList(cabAreax).depthprop
                                drawTopPart = True
                            ElseIf zdiff1 <> zdiff2 Or ydifftopFront <> ydiffMSFront Or ydifftopBack <> ydiffMSBack Or ydifftopFront1 <> ydifftopFrontLeft Then
                                ystop = cabParameterList(cabParameterActive).cabAreaList(cabAreax).posYprop + cabParameterList(cabParameterActive).cabAreaList(cabAreax).depthprop
                                ' MSModify records that the break came from differing values,
                                ' which the mirror-thickness extension below needs when
                                ' cabDetailMS is 2.
                                MSModify = True
                                drawTopPart = True
                            End If
                        End If
                    End If
                End If
                If drawTopPart Then

                    ' Only the first panel, whose yltop still equals the first area's start, is
                    ' pulled back over the left side board by that board's thickness plus
                    ' cabOverlapTopLeft; with 19 + 2 a start of 0 becomes -21.
                    If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 And yltop = cabParameterList(cabParameterActive).cabAreaList(firstrowIdTemp).posYprop Then
                        yltop = yltop - cabParameterList(cabParameterActive).partType(PartTyp.seitenbretterOben).partTypeThickness - cabParameterList(cabParameterActive).cabOverlapTopLeft
                    End If

                    If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And cabAreax = lastrowIdTemp Then
                        ystop = ystop + cabParameterList(cabParameterActive).partType(PartTyp.seitenbretterObenRechts).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopRight
                    Else
                        ' At a break the panel grows by one mirror thickness to cover the mirror,
                        ' either when cabDetailMS is 2 and values differed, or when this side's
                        ' zDiffTop is higher and no mirror runs through. The next panel's start is
                        ' cut back to match further down.
                        If cabParameterList(cabParameterActive).cabDetailMS = 2 And MSModify Then
                            ystop = ystop + cabParameterList(cabParameterActive).partType(PartTyp.Spiegel).partTypeThickness

                        ElseIf zdiff1 > zdiff2 Then       'wenn Spiegelhöhe rechts höher ist
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.msThroughTop = False Then       'Kein Spiegel durchgezogen
                                ystop = ystop + cabParameterList(cabParameterActive).partType(PartTyp.Spiegel).partTypeThickness
                            End If
                        End If
                    End If
                    ' The length runs from yltop to the possibly extended ystop.
                    ButtomMS = ystop - yltop

                    ' When the gathered length reaches area 0's depth, the cabinet-wide overlaps
                    ' are applied on top of the X values already built from the area's own
                    ' offsets. Otherwise yDiffBack is taken off the length a second time.
                    If cabParameterList(cabParameterActive).cabAreaList(0).depthprop <= ButtomMS Then
                        modifyInnerBack = cabParameterList(cabParameterActive).cabOverlapTopFront
                        modifyInnerFront = cabParameterList(cabParameterActive).cabOverlapTopBack
                        'wenn Mirror tiefer als cab tiefe ausgehschnitt
                        xstop = xstop + modifyInnerFront
                        xltop = xltop - modifyInnerBack - modifyInnerFront

                        ' A board is drawn when the area asks for typeOfTop 1 and area 0 is not
                        ' set to 2. Rails are drawn when the area asks for 2, or when area 0 is
                        ' set to 2 and the area's type is not 0. Any other combination draws
                        ' nothing but still runs the idTopprop copy and the reset below.
                        If cabAreaIn.cabAreaParameters.typeOfTop = 1 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 2 Then

                            ' The board sits at the current area's posZ plus height, with the
                            ' bottom-board thickness; here it passes parent id 0, while the other
                            ' branch passes the area's idParentCAprop.
                            drawPart(xstop, yltop, cabParameterList(cabParameterActive).cabAreaList(cabAreax).posZprop + cabParameterList(cabParameterActive).cabAreaList(cabAreax).heightprop,
                                         xltop, ButtomMS, cabParameterList(cabParameterActive).partType(PartTyp.boden).partTypeThickness, 0, cabConstants.nameBodenOben, "XY", cabParameterList(cabParameterActive).cabAreaList(cabAreax).idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                        ElseIf cabAreaIn.cabAreaParameters.typeOfTop = 2 Or
                            (cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.typeOfTop <> 0) Then
                            ' The panel start yltop becomes drawRailsRight's ystop and the length
                            ' ButtomMS its yltop; ac is 0, so the rail settings come from area 0.
                            drawRailsRight(cabAreaIn, xstop, xltop, yltop, ButtomMS, modifyInnerBack, ydifftopFrontLeft, 0, cabAreaIn.idCAprop)
                        End If
                    Else
                        xltop = xltop - cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.yDiffBack


                        ' A positive offsetBack replaces the computed X length outright instead of
                        ' adjusting it.
                        If (cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.offsetBack) > 0 Then
                            xltop = cabParameterList(cabParameterActive).cabEndLeftDepthprop - (cabParameterList(cabParameterActive).cabEndLeftDepthprop + cabParameterList(cabParameterActive).cabAreaList(cabAreax).posXprop) - zMod
                        End If

                        If cabAreaIn.cabAreaParameters.typeOfTop = 1 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 2 Then

                            drawPart(xstop, yltop, cabParameterList(cabParameterActive).cabAreaList(cabAreax).posZprop + cabParameterList(cabParameterActive).cabAreaList(cabAreax).heightprop,
                                xltop, ButtomMS, cabParameterList(cabParameterActive).partType(PartTyp.boden).partTypeThickness, cabParameterList(cabParameterActive).cabAreaList(cabAreax).idParentCAprop, cabConstants.nameBodenOben, "XY", cabParameterList(cabParameterActive).cabAreaList(cabAreax).idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                        ElseIf cabAreaIn.cabAreaParameters.typeOfTop = 2 Or
                            (cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.typeOfTop <> 0) Then

                            drawRailsRight(cabAreaIn, xstop, xltop, yltop, ButtomMS, modifyInnerBack, ydifftopFrontLeft, 0, cabAreaIn.idCAprop)
                        End If
                    End If

                    ' Every earlier area down to index 0 whose idTopprop is empty receives the
                    ' current area's idTopprop, while areas already filled for an earlier panel
                    ' keep theirs.
                    For x = cabAreax - 1 To 0 Step -1
                        If cabParameterList(cabParameterActive).cabAreaList(x).idTopprop.Count = 0 Then
                            cabParameterList(cabParameterActive).cabAreaList(x).idTopprop = cabParameterList(cabParameterActive).cabAreaList(cabAreax).idTopprop

                        End If
                    Next

                    ' Clearing both flags lets the next pass start a fresh panel.
                    drawTopPart = False
                    MSModify = False

                    ' The next panel starts at the following area, or skips one sub-area
                    ' (idSubAreaprop 10 or more); the guard keeps cabAreax + 2 within the last id.
                    If cabAreax < lastrowIdTemp Then
                        yltop = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 1).posYprop
                        If cabParameterList(cabParameterActive).cabAreaList(cabAreax + 1).idSubAreaprop >= 10 And
                            cabAreax + 1 < lastrowIdTemp Then
                            yltop = cabParameterList(cabParameterActive).cabAreaList(cabAreax + 2).posYprop
                        End If
                    End If
                    ' This is the counterpart of the ystop extension: the new start moves back one
                    ' mirror thickness. With cabDetailMS 2 it happens whenever this area has no
                    ' through mirror; otherwise only when the neighbour's zDiffTop is higher and
                    ' topMS is false.
                    If cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                        If cabParameterList(cabParameterActive).cabAreaList(cabAreax).cabAreaParameters.msThroughTop = False Then
                            yltop = yltop - cabParameterList(cabParameterActive).partType(PartTyp.Spiegel).partTypeThickness
                        End If
                    Else
                        If zdiff1 < zdiff2 Then       'wenn Spiegelhöhe rechts höher ist
                            If topMS = False Then       'Kein Spiegel durchgezogen
                                yltop = yltop - cabParameterList(cabParameterActive).partType(PartTyp.Spiegel).partTypeThickness
                            End If
                        End If
                    End If

                End If

            Next
        Else
            If cabAreaIn.lastInRowprop = False And cabAreaIn.idSubAreaprop = 2 Then
                ' Here ydifftopFrontLeft is taken from the row's first left area.
                ydifftopFrontLeft =
            cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDLeft).cabAreaParameters.yDiffTopFront
                ' Here the panel is taken straight from the area: X start and width, then Y start
                ' and depth.
                xstop = cabAreaIn.posXprop
                xltop = cabAreaIn.widthprop
                ystop = cabAreaIn.posYprop
                ButtomMS = cabAreaIn.depthprop

                ' The start moves back and the length grows by the same side-board amount, so the
                ' far Y edge stays put.
                If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 And cabAreaIn.firstInRowprop = True Then
                    ystop = ystop - cabParameterList(cabParameterActive).partType(PartTyp.seitenbretterOben).partTypeThickness - cabParameterList(cabParameterActive).cabOverlapTopLeft
                    ButtomMS = ButtomMS + cabParameterList(cabParameterActive).partType(PartTyp.seitenbretterOben).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopLeft
                End If

                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And cabAreaIn.lastInRowprop = True Then
                    ButtomMS = ButtomMS + cabParameterList(cabParameterActive).partType(PartTyp.seitenbretterObenRechts).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopRight
                End If

                ' A negative offsetBack lengthens X by its magnitude, so width 600 with offsetBack
                ' -20 gives 620.
                If cabAreaIn.cabAreaParameters.offsetBack < 0 Then
                    xltop = xltop - cabAreaIn.cabAreaParameters.offsetBack
                End If
                If cabAreaIn.cabAreaParameters.typeOfTop = 1 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 2 Then

                    ' Here modifyInnerBack and modifyInnerFront still hold the cabinet overlaps.
                    ' For example, posX 0, width 600, front overlap 20, back overlap 0, zMod 0 and
                    ' ydifftopFrontLeft -15 give start 0 - 20 + 15 = -5 and length 600 - 20 + 15 =
                    ' 595.
                    drawPart(xstop - modifyInnerBack - ydifftopFrontLeft, ystop, cabAreaIn.posZprop + cabAreaIn.heightprop,
                             xltop + zMod - modifyInnerBack + modifyInnerFront - ydifftopFrontLeft, ButtomMS, cabParameterList(cabParameterActive).partType(PartTyp.boden).partTypeThickness, cabAreaIn.idCAprop, cabConstants.nameBodenOben, "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                    Exit Sub

                ElseIf cabAreaIn.cabAreaParameters.typeOfTop = 2 Or
                    (cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.typeOfTop <> 0) Then

                    ' The rails get the unadjusted xstop and xltop, while modifyInnerBack and
                    ' ydifftopFrontLeft only shift their Y position inside drawRailsRight.
                    drawRailsRight(cabAreaIn, xstop, xltop, ystop, ButtomMS, modifyInnerBack, ydifftopFrontLeft, 0, cabAreaIn.idCAprop)
                End If  'draw end cabEursion top
            End If

        End If

    End Sub


    ''' <summary>
    ''' Draws a front and a back rail across the X span xstop..xstop+xltop. ystop is the panel's Y
    ''' start, yltop its length, and modifyYMin and ydifftopFront1 shift both rails along Y. Rail
    ''' settings come from area ac when its typeOfTop is 2, and from area 0 otherwise.
    ''' </summary>
    Public Sub drawRailsRight(ByVal cabAreaIn As cabArea, ByVal xstop As Double, ByVal xltop As Double, ByVal ystop As Double, ByVal yltop As Double, ByVal modifyYMin As Double, ByVal ydifftopFront1 As Double, ByVal ac As Integer, ByVal areaID As Integer)

        Dim topRailFrontType As Integer
        Dim topRailBackType As Integer
        Dim topRailBackWidth As Integer
        Dim topRailFrontWidth As Integer
        Dim yltopBack As Double

        If cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.typeOfTop = 2 Then
            topRailFrontType = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railFrontType
            topRailFrontWidth = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railFrontWidth
            topRailBackType = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railBackType
            topRailBackWidth = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railBackWidth
        Else
            topRailFrontType = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontType
            topRailFrontWidth = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontWidth
            topRailBackType = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railBackType
            topRailBackWidth = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railBackWidth
        End If

        ' yltop is reused as each rail's Y size, so the panel length is saved first for placing
        ' the back rail.
        yltopBack = yltop

        ' Type 1 lays a flat rail whose Y size is the rail width and whose height is the rail
        ' thickness, sitting at the area's posZ plus height.
        If topRailFrontType = 1 Then

            yltop = topRailFrontWidth

            ' A width of 0 or less draws no rail.
            If yltop > 0 Then
                drawPart(xstop, ystop + modifyYMin + ydifftopFront1, cabAreaIn.posZprop + cabAreaIn.heightprop, xltop, yltop, cabParameterList(cabParameterActive).partType(PartTyp.rails).partTypeThickness, cabAreaIn.idCAprop, cabConstants.nameRail, "XY", areaID, "f0", 0, 0, 0, 0, 0, 0)
            End If

        ElseIf topRailFrontType = 2 Then
            'cabinet 1
            yltop = cabParameterList(cabParameterActive).partType(PartTyp.rails).partTypeThickness
            If yltop > 0 Then
                ' Type 2 stands the rail on edge: its Y size is the rail thickness and its height
                ' the rail width, with Z lowered by width minus thickness; posZ 0, height 720,
                ' width 100 and thickness 19 give Z 639.
                drawPart(xstop, ystop + modifyYMin + ydifftopFront1, cabAreaIn.posZprop + cabAreaIn.heightprop - topRailFrontWidth + cabParameterList(cabParameterActive).partType(PartTyp.rails).partTypeThickness, xltop, yltop, topRailFrontWidth, cabAreaIn.idCAprop, cabConstants.nameRail, "XY", areaID, "f0", 0, 0, 0, 0, 0, 0)
            End If
        End If

        ' The back rail is placed so its far edge meets the panel end: start 0, length 1200 and
        ' width 100 give Y 1100 before the modifyYMin and ydifftopFront1 shifts.
        If topRailBackType = 1 Then

            yltop = topRailBackWidth

            If yltop > 0 Then
                drawPart(xstop, ystop - yltop + yltopBack + modifyYMin + ydifftopFront1, cabAreaIn.posZprop + cabAreaIn.heightprop, xltop, yltop, cabParameterList(cabParameterActive).partType(PartTyp.rails).partTypeThickness, cabAreaIn.idCAprop, cabConstants.nameRail, "XY", areaID, "f0", 0, 0, 0, 0, 0, 0)
            End If

        ElseIf topRailBackType = 2 Then
            'cabinet1
            yltop = cabParameterList(cabParameterActive).partType(PartTyp.rails).partTypeThickness
            If yltop > 0 Then
                ' For the standing back rail the Y size is the rail thickness, so a 1200 panel
                ' with thickness 19 puts it at Y 1181, and its Z drops by the back width minus
                ' thickness.
                drawPart(xstop, ystop - yltop + yltopBack + modifyYMin + ydifftopFront1, cabAreaIn.posZprop + cabAreaIn.heightprop - topRailBackWidth + cabParameterList(cabParameterActive).partType(PartTyp.rails).partTypeThickness, xltop, yltop, topRailBackWidth, cabAreaIn.idCAprop, cabConstants.nameRail, "XY", areaID, "f0", 0, 0, 0, 0, 0, 0)
            End If

        End If

    End Sub


End Module
