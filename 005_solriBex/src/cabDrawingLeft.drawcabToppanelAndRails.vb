' Draws the top of a cabinet section on the left side, either as a solid top panel or as front and
' back rails, from the areas of the active entry in cabParameterList. drawcabToppanelLeft walks
' the areas in idCAprop order, sharing one sub-area id, and merges neighbours into one top segment
' until a break condition ends it. It then sizes that segment and passes it to drawPart, or to
' drawRailsLeft for rails. drawRailsLeft reads the rail settings and places a front and a back
' rail inside the span it is given. Besides drawing, the walk writes each finished segment's
' idTopprop back into earlier areas whose idTopprop is empty.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Imports System.Math

Partial Module cabDrawingLeft

    ''' <summary>
    ''' Builds the top for the areas that share cabAreaIn's idSubAreaprop; nothing is drawn when
    ''' topDeleted is set. The local modifyZMin and modifyXLength hold the X start and X length
    ''' passed to drawPart. modifyYMin and modifyYDiffTopFront hold the Y start and Y span.
    ''' </summary>
    Sub drawcabToppanelLeft(ByVal cabAreaIn As cabArea)
        Dim x As Integer, modifyXMin, modifyXLength, modifyYMin, modifyZMin, modifyYDiffTopFront, modifyYLength, zTopMin, yDiffTop, yDiffFront, yDiffBack, modifyYDiffTopBack, yDiffTopFront, yDiffTopTemp, yDiffFrontNext, yDiffBackNext As Double
        Dim drawOneTopPart As Boolean, idFrontLeft As Long, idFrontRight As Long, msThroughTop As Boolean, msThroughTopSet As Boolean, heightDrawing As Double
        ' The areas of the same sub-area, in list order; their first and last idCAprop mark the
        ' ends of the row walked below.
        Dim cabAreaList = (From aa In cabParameterList(cabParameterActive).cabAreaList Where aa.idSubAreaprop = cabAreaIn.idSubAreaprop).ToList

        ' These are the cabinet-wide front and back overlaps. The single-area branch uses them as
        ' they stand, while the multi-area loop replaces them with per-area offsets.
        modifyYLength = cabParameterList(cabParameterActive).cabOverlapTopFront
        modifyYDiffTopBack = cabParameterList(cabParameterActive).cabOverlapTopBack

        If cabParameterList(cabParameterActive).topDeleted = False Then
            modifyXMin = 0

            ' VB evaluates comparisons left to right, so this tests (cabDivideBackLevel >=
            ' idLevelprop) = True. At or below the divide level, the top is lengthened by the back
            ' panel thickness (partType 9) plus cabDistanceBack.
            If cabParameterList(cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop = True Then
                modifyXMin = modifyXMin + cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack
            End If

            ' Back detail 3 takes one back panel thickness off again. At a divided level the two
            ' changes combine to leave only cabDistanceBack.
            If cabParameterList(cabParameterActive).cabDetailBack = 3 Then
                modifyXMin = modifyXMin - cabParameterList(cabParameterActive).partType(9).partTypeThickness
            End If

            ' Several areas under one undivided top are joined into as few top parts as the break
            ' rules below allow. Otherwise only a single area is handled.
            If cabAreaList.Count > 1 And cabParameterList(cabParameterActive).cabDivideTop = False Then
                ' From here on, idCAprop values are used directly as indexes into the active
                ' cabAreaList, so the row's areas are expected at consecutive indexes from
                ' idFrontLeft to idFrontRight.
                idFrontLeft = cabAreaList.First.idCAprop

                idFrontRight = cabAreaList.Last.idCAprop

                ' Start of the first top segment in Y; after each drawn segment it moves to the
                ' start of the next area.
                modifyYMin = cabParameterList(cabParameterActive).cabAreaList(idFrontLeft).posYprop

                msThroughTopSet = False

                ' Each pass decides whether the segment ends at area x. If it does not, the
                ' segment simply grows, because modifyYMin stays put while heightDrawing follows
                ' x.
                For x = idFrontLeft To idFrontRight - 1
                    drawOneTopPart = False
                    ' Far Y edge of area x, the candidate end of the current segment.
                    heightDrawing = cabParameterList(cabParameterActive).cabAreaList(x).posYprop + cabParameterList(cabParameterActive).cabAreaList(x).depthprop
                    modifyYLength = cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.offsetTopFront
                    modifyYDiffTopBack = cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.offsetTopBack

                    ' X start and length come from area x's own back and front top offsets. The
                    ' start is shifted back by modifyXMin, and yDiffBack then moves the start and
                    ' shortens the length by the same amount.
                    modifyZMin = cabParameterList(cabParameterActive).cabAreaList(x).posXprop + modifyYDiffTopBack - modifyXMin
                    modifyXLength = cabParameterList(cabParameterActive).cabAreaList(x).widthprop - modifyYDiffTopBack - modifyYLength + modifyXMin
                    zTopMin = cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.zDiffTop
                    yDiffFront = cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.yDiffFront

                    yDiffBack = cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.yDiffBack
                    yDiffTopFront = cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.yDiffTopFront
                    ' Only negative front differences are kept; a positive value counts as 0 both
                    ' here and in the comparison with the next area.
                    If yDiffTopFront > 0 Then yDiffTopFront = 0
                    modifyZMin = modifyZMin + yDiffBack
                    modifyXLength = modifyXLength - yDiffBack
                    msThroughTop = cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.msThroughTop

                    ' A following area with idSubAreaprop 10 or more is not compared against; the
                    ' values of the area after it (x + 2) are used instead.
                    If x < idFrontRight And cabParameterList(cabParameterActive).cabAreaList(x + 1).idSubAreaprop >= 10 Then
                        yDiffTopTemp = cabParameterList(cabParameterActive).cabAreaList(x + 2).cabAreaParameters.zDiffTop
                        yDiffFrontNext = cabParameterList(cabParameterActive).cabAreaList(x + 2).cabAreaParameters.yDiffFront
                        yDiffBackNext = cabParameterList(cabParameterActive).cabAreaList(x + 2).cabAreaParameters.yDiffBack
                        yDiffTop = cabParameterList(cabParameterActive).cabAreaList(x + 2).cabAreaParameters.yDiffTopFront
                    Else
                        yDiffTopTemp = cabParameterList(cabParameterActive).cabAreaList(x + 1).cabAreaParameters.zDiffTop
                        yDiffFrontNext = cabParameterList(cabParameterActive).cabAreaList(x + 1).cabAreaParameters.yDiffFront
                        yDiffBackNext = cabParameterList(cabParameterActive).cabAreaList(x + 1).cabAreaParameters.yDiffBack
                        yDiffTop = cabParameterList(cabParameterActive).cabAreaList(x + 1).cabAreaParameters.yDiffTopFront
                    End If
                    If yDiffTop > 0 Then yDiffTop = 0

                    ' A segment ends at area x when the top runs through x, when x or the next
                    ' area has a shapeID from 2 to 10, or when any top height or depth difference
                    ' changes between x and the next area.
                    If msThroughTop = True Then
                        drawOneTopPart = True

                    ElseIf x = idFrontRight Then
                        drawOneTopPart = True
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(x).idSubAreaprop < 10 Then
                        If cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.msThroughTop = True Then
                            heightDrawing = cabParameterList(cabParameterActive).cabAreaList(x).posYprop + cabParameterList(cabParameterActive).cabAreaList(x).depthprop
                            drawOneTopPart = True
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.shapeID > 1 And
                            cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.shapeID < 11 Then
                            heightDrawing = cabParameterList(cabParameterActive).cabAreaList(x).posYprop + cabParameterList(cabParameterActive).cabAreaList(x).depthprop
                            drawOneTopPart = True
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(x + 1).cabAreaParameters.shapeID > 1 And
                            cabParameterList(cabParameterActive).cabAreaList(x + 1).cabAreaParameters.shapeID < 11 Then
                            heightDrawing = cabParameterList(cabParameterActive).cabAreaList(x).posYprop + cabParameterList(cabParameterActive).cabAreaList(x).depthprop
                            drawOneTopPart = True
                        ElseIf zTopMin <> yDiffTopTemp Or yDiffFront <> yDiffFrontNext Or yDiffBack <> yDiffBackNext _
                            Or yDiffTop <> yDiffTopFront Then
                            heightDrawing = cabParameterList(cabParameterActive).cabAreaList(x).posYprop + cabParameterList(cabParameterActive).cabAreaList(x).depthprop
                            drawOneTopPart = True
                            ' Marks a break caused by differing heights or depths; with
                            ' cabDetailMS 2 the segment end is then extended by one partType 8
                            ' thickness.
                            msThroughTopSet = True
                        End If
                    End If

                    If drawOneTopPart = True Then
                        ' The left top detail 2 is applied only while modifyYMin still equals the
                        ' row's starting posY, i.e. to the first segment. It moves the start out
                        ' by the partType 5 thickness plus cabOverlapTopLeft.
                        If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 And modifyYMin = cabParameterList(cabParameterActive).cabAreaList(idFrontLeft).posYprop Then
                            modifyYMin = modifyYMin - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).cabOverlapTopLeft
                        End If
                        If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And x = idFrontRight Then
                            heightDrawing = heightDrawing + cabParameterList(cabParameterActive).partType(6).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopRight
                        ElseIf cabParameterList(cabParameterActive).cabDetailMS = 2 And msThroughTopSet = True Then
                            heightDrawing = heightDrawing + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        ElseIf zTopMin > yDiffTopTemp And cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.msThroughTop = False Then
                            heightDrawing = heightDrawing + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        End If
                        ' Y span of the segment, e.g. start 0 and end 600 plus a 19 thickness
                        ' extension give 619.
                        modifyYDiffTopFront = heightDrawing - modifyYMin
                        ' When the span is at least as deep as area 0, the cabinet-wide front and
                        ' back overlaps are applied on top of the per-area values. The part is
                        ' then drawn with parent id 0 and, for rails, area id 0.
                        If cabParameterList(cabParameterActive).cabAreaList(0).depthprop <= modifyYDiffTopFront Then
                            modifyYLength = cabParameterList(cabParameterActive).cabOverlapTopFront
                            modifyYDiffTopBack = cabParameterList(cabParameterActive).cabOverlapTopBack
                            modifyZMin = modifyZMin + modifyYDiffTopBack
                            modifyXLength = modifyXLength - modifyYLength - modifyYDiffTopBack
                            ' VB binds And tighter than Or, so rails are drawn when area x has top
                            ' type 2, or when area 0 has type 2 and cabAreaIn's type is not 0. A
                            ' panel uses the partType 1 thickness.
                            If cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.typeOfTop = 1 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 2 Then
                                drawPart(modifyZMin, modifyYMin, cabParameterList(cabParameterActive).cabAreaList(x).posZprop + cabParameterList(cabParameterActive).cabAreaList(x).heightprop,
                                 modifyXLength, modifyYDiffTopFront, cabParameterList(cabParameterActive).partType(1).partTypeThickness, 0,
                                 nameBodenOben, "XY", cabParameterList(cabParameterActive).cabAreaList(x).idCAprop, "f0")
                            ElseIf cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.typeOfTop = 2 Or cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.typeOfTop <> 0 Then
                                ' The sixth argument is the front offset held in modifyYLength;
                                ' drawRailsLeft adds it to both rail Y positions.
                                drawRailsLeft(cabAreaIn, modifyZMin, modifyXLength, modifyYMin, modifyYDiffTopFront, modifyYLength, yDiffTopFront, x, 0)
                            End If
                        Else
                            modifyXLength = modifyXLength - cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.yDiffBack
                            If cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.offsetBack > 0 Then
                                ' When offsetBack is positive the length is replaced outright;
                                ' cabEndLeftDepthprop cancels, leaving -(posX + modifyXMin).
                                modifyXLength = cabParameterList(cabParameterActive).cabEndLeftDepthprop - (cabParameterList(cabParameterActive).cabEndLeftDepthprop + cabParameterList(cabParameterActive).cabAreaList(x).posXprop) - modifyXMin
                            End If
                            If cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.typeOfTop = 1 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 2 Then
                                ' Shorter segments are attached to area x's parent area rather
                                ' than to parent 0.
                                drawPart(modifyZMin, modifyYMin, cabParameterList(cabParameterActive).cabAreaList(x).posZprop + cabParameterList(cabParameterActive).cabAreaList(x).heightprop,
                                 modifyXLength, modifyYDiffTopFront, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabParameterList(cabParameterActive).cabAreaList(x).idParentCAprop,
                                 nameBodenOben, "XY", cabParameterList(cabParameterActive).cabAreaList(x).idCAprop, "f0")
                            ElseIf cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.typeOfTop = 2 Or cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.typeOfTop <> 0 Then
                                drawRailsLeft(cabAreaIn, modifyZMin, modifyXLength, modifyYMin, modifyYDiffTopFront, modifyYLength, yDiffTopFront, x,
                                cabParameterList(cabParameterActive).cabAreaList(x).idCAprop)
                            End If
                        End If
                        ' Earlier areas that have no idTopprop yet take over area x's idTopprop.
                        ' These are normally the areas merged into this segment, since earlier
                        ' segments already filled theirs.
                        For x2 As Integer = x - 1 To 0 Step -1
                            If cabParameterList(cabParameterActive).cabAreaList(x2).idTopprop.Count = 0 Then
                                cabParameterList(cabParameterActive).cabAreaList(x2).idTopprop = cabParameterList(cabParameterActive).cabAreaList(x).idTopprop
                            End If
                        Next
                        drawOneTopPart = False
                        msThroughTopSet = False
                        ' The next segment starts at the following area's posY. A sub-area of 10
                        ' or more right after x is skipped unless it is the last area of the row.
                        If x < idFrontRight Then
                            modifyYMin = cabParameterList(cabParameterActive).cabAreaList(x + 1).posYprop
                            If cabParameterList(cabParameterActive).cabAreaList(x + 1).idSubAreaprop >= 10 And x + 1 < idFrontRight Then
                                modifyYMin = cabParameterList(cabParameterActive).cabAreaList(x + 2).posYprop
                            End If
                        End If
                        ' With cabDetailMS 2 the next start is pulled back by a partType 8
                        ' thickness unless area x runs through the top. Otherwise it is pulled
                        ' back only when the next area's top is higher than area x's.
                        If cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                            If cabParameterList(cabParameterActive).cabAreaList(x).cabAreaParameters.msThroughTop = False Then
                                modifyYMin = modifyYMin - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                            End If
                        ElseIf zTopMin < yDiffTopTemp And msThroughTop = False Then
                            modifyYMin = modifyYMin - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        End If
                    End If
                Next
            Else
                ' Only a first sub-area that is not last in its row is drawn here, using its own
                ' position and size plus the first left area's yDiffTopFront.
                If cabAreaIn.lastInRowprop = False And cabAreaIn.idSubAreaprop = 1 Then
                    yDiffTopFront = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDLeft).cabAreaParameters.yDiffTopFront
                    modifyZMin = cabAreaIn.posXprop - modifyXMin
                    modifyXLength = cabAreaIn.widthprop
                    modifyYMin = cabAreaIn.posYprop
                    modifyYDiffTopFront = cabAreaIn.depthprop

                    ' The left detail applies to the first area in the row: the start moves out
                    ' and the span grows by the same partType 5 thickness plus cabOverlapTopLeft,
                    ' so the far edge stays put.
                    If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 And cabAreaIn.firstInRowprop = True Then
                        modifyYMin = modifyYMin - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).cabOverlapTopLeft
                        modifyYDiffTopFront = modifyYDiffTopFront + cabParameterList(cabParameterActive).partType(5).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopLeft
                    End If
                    If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And cabAreaIn.lastInRowprop = True Then
                        modifyYDiffTopFront = modifyYDiffTopFront + cabParameterList(cabParameterActive).partType(6).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopRight
                    End If
                    ' A negative offsetBack lengthens the top by its absolute value, e.g. width
                    ' 560 and offsetBack -10 give 570.
                    If cabAreaIn.cabAreaParameters.offsetBack < 0 Then modifyXLength = modifyXLength - cabAreaIn.cabAreaParameters.offsetBack
                    If cabAreaIn.cabAreaParameters.typeOfTop = 1 And cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop <> 2 Then
                        ' The cabinet-wide front overlap and yDiffTopFront shift the start, and
                        ' both back overlap and modifyXMin are added to the length. E.g. posX 0,
                        ' modifyXMin 0, width 560, front overlap 2, back overlap 0, yDiffTopFront
                        ' 0 give start -2 and length 558.
                        drawPart(modifyZMin - modifyYLength - yDiffTopFront, modifyYMin, cabAreaIn.posZprop + cabAreaIn.heightprop,
                            modifyXLength + modifyXMin - modifyYLength + modifyYDiffTopBack - yDiffTopFront, modifyYDiffTopFront, cabParameterList(cabParameterActive).partType(1).partTypeThickness,
                            cabAreaIn.idCAprop,
                           nameBodenOben, "XY", cabAreaIn.idCAprop, "f0")
                    ElseIf cabAreaIn.cabAreaParameters.typeOfTop = 2 Or cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.typeOfTop <> 0 Then
                        ' Rail settings are looked up on area 0 (ac = 0), and the rails carry
                        ' cabAreaIn's id.
                        drawRailsLeft(cabAreaIn, modifyZMin, modifyXLength, modifyYMin, modifyYDiffTopFront, modifyYLength, yDiffTopFront, 0,
                                cabAreaIn.idCAprop)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws up to two rails along the Y span [ystop, ystop + yltop], both offset by modifyYMin
    ''' plus ydifftopFront1. Each rail is xltop long starting at xstop, and each has cabAreaIn as
    ''' parent and areaID as its area id.
    ''' </summary>
    Sub drawRailsLeft(ByVal cabAreaIn As cabArea, ByVal xstop As Double, ByVal xltop As Double, ByVal ystop As Double,
                  ByVal yltop As Double, ByVal modifyYMin As Double, ByVal ydifftopFront1 As Double, ByVal ac As Integer, ByVal areaID As Integer)
        Dim railFrontType As Integer, railBackType As Integer, railFrontWidth As Integer, railBackWidth As Integer
        Dim yltopSpeicher As Double

        ' Area ac supplies the rail settings only if it has top type 2 itself; otherwise those of
        ' area 0 are used.
        If cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.typeOfTop = 2 Then
            railFrontType = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railFrontType
            railFrontWidth = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railFrontWidth
            railBackType = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railBackType
            railBackWidth = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railBackWidth
        Else
            railFrontType = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontType
            railFrontWidth = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontWidth
            railBackType = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railBackType
            railBackWidth = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railBackWidth
        End If
        ' The incoming span is kept because yltop is reused for each rail's own Y size and the
        ' back rail is aligned to the span's far end.
        yltopSpeicher = yltop
        ' Type 1 is a flat rail, railFrontWidth deep in Y and one partType 28 thickness high. A
        ' width of 0 or less draws nothing.
        If railFrontType = 1 Then
            yltop = railFrontWidth
            If yltop > 0 Then
                Dim modifyZMinNew = cabAreaIn.posZprop + cabAreaIn.heightprop
                drawPart(xstop, ystop + modifyYMin + ydifftopFront1, modifyZMinNew,
                 xltop, yltop, cabParameterList(cabParameterActive).partType(28).partTypeThickness, cabAreaIn.idCAprop,
                 nameRail, "XY", areaID, "f0")
            End If
        ElseIf railFrontType = 2 Then
            yltop = cabParameterList(cabParameterActive).partType(28).partTypeThickness
            If yltop > 0 Then
                ' Type 2 stands upright: one thickness deep in Y and railFrontWidth high, lowered
                ' so Z plus height equals the flat rail's top. E.g. top 720, width 80, thickness
                ' 19 give Z 659 and 659 + 80 = 739 = 720 + 19.
                Dim modifyZMinNew = cabAreaIn.posZprop + cabAreaIn.heightprop - railFrontWidth + cabParameterList(cabParameterActive).partType(28).partTypeThickness
                drawPart(xstop, ystop + modifyYMin + ydifftopFront1, modifyZMinNew,
                    xltop, yltop, railFrontWidth, cabAreaIn.idCAprop,
                    nameRail, "XY", areaID, "f0")
            End If
        End If

        If railBackType = 1 Then
            yltop = railBackWidth
            If yltop > 0 Then
                ' The back rail ends at the far end of the original span: with ystop 0, span 600
                ' and width 100 it starts at 500, both plus the same offsets as the front rail.
                drawPart(xstop, ystop - yltop + yltopSpeicher + modifyYMin + ydifftopFront1, cabAreaIn.posZprop + cabAreaIn.heightprop,
                     xltop, yltop, cabParameterList(cabParameterActive).partType(28).partTypeThickness,
                     cabAreaIn.idCAprop, nameRail, "XY", areaID, "f0")
            End If
        ElseIf railBackType = 2 Then
            yltop = cabParameterList(cabParameterActive).partType(28).partTypeThickness
            If yltop > 0 Then
                drawPart(xstop, ystop - yltop + yltopSpeicher + modifyYMin + ydifftopFront1, cabAreaIn.posZprop + cabAreaIn.heightprop - railBackWidth + cabParameterList(cabParameterActive).partType(28).partTypeThickness,
                     xltop, yltop, railBackWidth,
                     cabAreaIn.idCAprop, nameRail, "XY", areaID, "f0")
            End If
        End If

    End Sub

End Module
