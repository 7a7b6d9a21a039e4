' Builds the parts at the top of a section: front and back rails, an optional front lid with hinge
' holes, and the top panel. Each part is added with drawPart, and the new part is then read back
' as the last entry of the active cabinet's cabPartList. drawRailsMiddle picks its rail settings
' from the section, from cabAreaIn (for a bottom) or from section 0. It draws the front rail and
' then the back rail, and tags the last bare-nameRail part with __VV or __HH. When a lid replaces
' the front rail, it drills hinge holes using the indexes of the lid and the back rail.
' drawcabToppanelMiddleAufwendig either splits the top into panels across first-level sections
' wherever neighbours differ in height or depth offsets, or draws one panel over the given
' section. Both read cabParameterList(cabParameterActive) as shared state, and an index taken from
' cabPartList.Count - 1 is valid only straight after the matching drawPart call.
Partial Module cabDrawingMiddle
    ''' <summary>
    ''' Draws the front rail, then the back rail, for one section's top or bottom. ac is used once
    ''' as passed, to read the section height for posZstop, and is then overwritten with
    ''' cabAreaIn.idCAprop, so every later lookup uses cabAreaIn's own section. ystop and yltop give
    ''' the front edge and the full depth of the band to fill, and yltop is reused below as each
    ''' rail's own depth.
    ''' </summary>
    Public Sub drawRailsMiddle(ByVal cabAreaIn As cabArea, ByVal xstop As Double, ByVal xltop As Double, ByVal ystop As Double, ByVal yltop As Double, ByVal modifyYMin As Double, ByVal ydifftopFront1 As Double, ByVal ac As Integer, ByVal areaID As Integer, Optional ByVal isBottom As Boolean = False)
        Dim railFrontType As Integer
        Dim railBackType As Integer
        Dim railFrontWidth As Integer
        Dim railBackWidth As Integer
        Dim railFrontDist As Integer
        Dim railBackDist As Integer
        ' Top rails start at the upper edge of section ac; for example, posZprop 700 and
        ' heightprop 100 give 800 before the distance offsets below are applied.
        Dim posZstop As Double = cabParameterList(cabParameterActive).cabAreaList(ac).posZprop + cabParameterList(cabParameterActive).cabAreaList(ac).heightprop
        If isBottom Then
            ' A bottom rail sits one partType(28) thickness under the section's base, so posZprop
            ' 100 with a thickness of 19 starts it at 81.
            posZstop = cabParameterList(cabParameterActive).cabAreaList(ac).posZprop - cabParameterList(cabParameterActive).partType(28).partTypeThickness
        End If
        ' Must stay after the posZstop lines, because they read the caller's ac while everything
        ' below reads cabAreaIn's index.
        ac = cabAreaIn.idCAprop

        ' Settings come from the section itself when its top is type 2, from cabAreaIn when a type
        ' 2 bottom is drawn, and otherwise from section 0, which holds the cabinet-wide values.
        If cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.typeOfTop = 2 And Not isBottom Then
            railFrontType = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railFrontType
            railFrontWidth = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railFrontWidth
            railFrontDist = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railFrontDist
            railBackType = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railBackType
            railBackWidth = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railBackWidth
            railBackDist = cabParameterList(cabParameterActive).cabAreaList(ac).cabAreaParameters.railBackDist


            ' Front type 3 is turned into type 1 here, so the drawing code below only has to
            ' handle types 1 and 2.
            If railFrontType = 3 Then
                ' When checkVersionOK(202305) is True, the width of -1 makes the type 1 branch
                ' draw a lid instead of a rail, and the negative width later enables hinge
                ' drilling; the back rail is forced flat with section 0's width. Otherwise the
                ' result is a flat strip 100 wide.
                If cabMath.checkVersionOK(202305) Then
                    railFrontType = 1
                    railFrontWidth = -1
                    railBackType = 1
                    railBackWidth = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railBackWidth
                Else
                    railFrontType = 1
                    railFrontWidth = 100
                End If
            End If
        ElseIf cabAreaIn.cabAreaParameters.typeOfBottom = 2 And isBottom Then
            railFrontType = cabAreaIn.cabAreaParameters.railFrontType
            railFrontWidth = cabAreaIn.cabAreaParameters.railFrontWidth
            railFrontDist = cabAreaIn.cabAreaParameters.railFrontDist
            railBackType = cabAreaIn.cabAreaParameters.railBackType
            railBackWidth = cabAreaIn.cabAreaParameters.railBackWidth
            railBackDist = cabAreaIn.cabAreaParameters.railBackDist

        Else
            railFrontType = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontType
            railFrontWidth = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontWidth
            railFrontDist = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontDist
            railBackType = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railBackType
            railBackWidth = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railBackWidth
            railBackDist = cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.railBackDist
        End If
        ' Only top rails are lowered by their distance; bottom rails keep the position set above.
        If Not isBottom Then
            posZstop = posZstop - railFrontDist
        End If
        ' ylband keeps the full band depth, because yltop is overwritten with each rail's own
        ' depth below.
        Dim ylband As Double = yltop
        Dim posXbandl As Double = 0
        ' These hold the cabPartList indexes of the lid and the flat back rail; -1 means the part
        ' was not drawn, and hinge drilling needs both.
        Dim hasLID1 As Integer = -1
        Dim hasLID2 As Integer = -1


        Dim partNameFrontRail = nameRail & "__VV"
        If cabAreaIn.cabAreaParameters.shapePolygonDXFRail1.Count > 2 Then
            partNameFrontRail = nameRail & "__VV"
        End If

        ' Type 1 is a flat strip in the XY plane, railFrontWidth deep and one partType(28)
        ' thickness high, spanning the full xltop.
        If railFrontType = 1 Then
            yltop = railFrontWidth
            ' A width of zero or less draws no rail, and the -1 set for type 3 leads into the lid
            ' branch.
            If yltop > 0 Then
                drawPart(xstop, ystop + modifyYMin + ydifftopFront1, posZstop + posXbandl, xltop, yltop, cabParameterList(cabParameterActive).partType(28).partTypeThickness, cabParameterList(cabParameterActive).cabAreaList(ac).idCAprop, partNameFrontRail, "XY", areaID, "f0", 0, 0, 0, 0, 0, 0)
                ' The extra rail runs along the end panel only for section 0 or the first section
                ' in the row. The left and right conditions are checked independently.
                If cabParameterList(cabParameterActive).cabEndLeftprop = 5 And (cabAreaIn.idCAprop = 0 Or (cabAreaIn.idLevelprop = 1 And cabAreaIn.firstInRowprop)) Then
                    ' Left end-panel rail: it lies railFrontWidth inside the left end depth and
                    ' runs in Y from behind the end panel (its length minus the partType(5)
                    ' thickness) to ystop + modifyYMin + ydifftopFront1, which is exactly where
                    ' the front rail begins.
                    drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabEndLeftDepthprop - railFrontWidth, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop + cabParameterList(cabParameterActive).partType(5).partTypeThickness, posZstop, railFrontWidth, -cabParameterList(cabParameterActive).cabPosYprop + cabParameterList(cabParameterActive).cabEndLeftLengthprop - cabParameterList(cabParameterActive).partType(5).partTypeThickness - (-ystop - modifyYMin - ydifftopFront1), cabParameterList(cabParameterActive).partType(28).partTypeThickness, cabParameterList(cabParameterActive).cabAreaList(ac).idCAprop, nameRail, "XY", areaID, "f0", 0, 0, 0, 0, 0, 0)
                End If
                If cabParameterList(cabParameterActive).cabEndRightprop = 5 And (cabAreaIn.idCAprop = 0 Or (cabAreaIn.idLevelprop = 1 And cabAreaIn.lastInRowprop)) Then
                    ' Right counterpart: x is measured back from the cabinet's right edge by the
                    ' right end depth, and partType(6) takes the place of partType(5) in the Y
                    ' range.
                    drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabEndRightDepthprop, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + cabParameterList(cabParameterActive).partType(6).partTypeThickness, posZstop, railFrontWidth, -cabParameterList(cabParameterActive).cabPosYprop + cabParameterList(cabParameterActive).cabEndRightLengthprop - cabParameterList(cabParameterActive).partType(6).partTypeThickness - (-ystop - modifyYMin - ydifftopFront1), cabParameterList(cabParameterActive).partType(28).partTypeThickness, cabParameterList(cabParameterActive).cabAreaList(ac).idCAprop, nameRail, "XY", areaID, "f0", 0, 0, 0, 0, 0, 0)
                End If
            ElseIf cabMath.checkVersionOK(202305) Then
                ' The lid fills the band from the front position to just before the back rail,
                ' with depth ylband - railBackWidth - cabGapInsideprop - modifyYMin; for example,
                ' 500 - 100 - 2 - 0 gives 398. It uses the partType(53) thickness and a name
                ' specific to areaID.
                drawPart(xstop, ystop + modifyYMin + ydifftopFront1, posZstop + posXbandl, xltop, ylband - railBackWidth - cabParameterList(cabParameterActive).cabGapInsideprop - modifyYMin, cabParameterList(cabParameterActive).partType(53).partTypeThickness, cabParameterList(cabParameterActive).cabAreaList(ac).idCAprop, "frontLIDh\" & areaID, "XY", areaID, "f0", 0, 0, 0, 0, 0, 0)
                ' Read directly after drawPart, so the index points at the lid.
                hasLID1 = cabParameterList(cabParameterActive).cabPartList.Count - 1
            End If
        ElseIf railFrontType = 2 Then

            ' When partType 1 and partType 28 differ in thickness, the rail is shifted by the
            ' difference; thicknesses of 19 and 16 raise posZstop by 3.
            If ac >= 0 And cabParameterList(cabParameterActive).partType(1).partTypeThickness <> cabParameterList(cabParameterActive).partType(28).partTypeThickness Then
                posZstop = posZstop + cabParameterList(cabParameterActive).partType(1).partTypeThickness - cabParameterList(cabParameterActive).partType(28).partTypeThickness
            End If
            ' Type 2 stands upright in the XZ plane: its Y depth is the material thickness and
            ' railFrontWidth becomes its height.
            yltop = cabParameterList(cabParameterActive).partType(28).partTypeThickness
            If yltop > 0 And isBottom Then
                drawPart(xstop, ystop + modifyYMin + ydifftopFront1, posZstop + 0, xltop, yltop, railFrontWidth, cabParameterList(cabParameterActive).cabAreaList(ac).idCAprop, partNameFrontRail, "XZ", areaID, "f0", 0, 0, 0, 0, 0, 0)
            ElseIf yltop > 0 Then
                ' A top rail hangs down so its upper face ends one thickness above posZstop;
                ' posZstop 790, width 80 and thickness 16 start it at 726 and end it at 806.
                drawPart(xstop, ystop + modifyYMin + ydifftopFront1, posZstop - railFrontWidth + cabParameterList(cabParameterActive).partType(28).partTypeThickness, xltop, yltop, railFrontWidth, cabParameterList(cabParameterActive).cabAreaList(ac).idCAprop, partNameFrontRail, "XZ", areaID, "f0", 0, 0, 0, 0, 0, 0)
            End If
        End If

        ' Only the last part in the list is examined, and only when its name ends with the bare
        ' nameRail. A front rail named with __VV is left alone, while an end-panel rail drawn last
        ' gets __VV appended.
        If cabParameterList(cabParameterActive).cabPartList.Count <> 0 AndAlso cabParameterList(cabParameterActive).cabPartList.Last.idPartStr IsNot Nothing Then
            If cabParameterList(cabParameterActive).cabPartList.Last.idPartStr.ToUpper.EndsWith(nameRail.ToUpper) Then
                cabParameterList(cabParameterActive).cabPartList.Last.idPartStr = cabParameterList(cabParameterActive).cabPartList.Last.idPartStr & "__VV"
            End If
        End If

        ' Undoes the front distance and applies the back one; 800 - 10 gave 790 for the front, and
        ' 790 + 10 - 20 gives 780 for the back rail.
        If Not isBottom Then
            posZstop = posZstop + railFrontDist - railBackDist
        End If

        Dim partNameBackRail = nameRail & "__HH"
        If cabAreaIn.cabAreaParameters.shapePolygonDXFRail2.Count > 2 Then
            partNameBackRail = nameRail & "__HH"
        End If

        ' Reset so the back rail is placed from ystop and ylband only, without the front-side
        ' shift.
        modifyYMin = 0

        If railBackType = 1 Then
            yltop = railBackWidth
            If yltop > 0 Then
                ' Placed flush with the back of the band, with a Y start of ystop + ylband -
                ' railBackWidth; for example, 0 + 500 - 100 = 400.
                drawPart(xstop, ystop + modifyYMin + ylband - yltop, posZstop + posXbandl, xltop, yltop, cabParameterList(cabParameterActive).partType(28).partTypeThickness, cabParameterList(cabParameterActive).cabAreaList(ac).idCAprop, partNameBackRail, "XY", areaID, "f0", 0, 0, 0, 0, 0, 0)
                ' hasLID2 feeds the hinge drilling below, and the same index is also stored in the
                ' section's idBottomprop.
                hasLID2 = cabParameterList(cabParameterActive).cabPartList.Count - 1
                cabAreaIn.idBottomprop.Add(cabParameterList(cabParameterActive).cabPartList.Count - 1)
            End If
        ElseIf railBackType = 2 Then
            yltop = cabParameterList(cabParameterActive).partType(28).partTypeThickness
            If yltop > 0 Then
                If isBottom Then
                    ' Upright back rail for a bottom: it sits one thickness in from the band's
                    ' back edge, is moved by cabOverlapBottomBack and rises from posZstop; the top
                    ' variant below is not stored in idBottomprop.
                    drawPart(xstop, ystop + modifyYMin + ylband - yltop + cabParameterList(cabParameterActive).cabOverlapBottomBack, posZstop, xltop, yltop, railBackWidth, cabParameterList(cabParameterActive).cabAreaList(ac).idCAprop, partNameBackRail, "XZ", areaID, "f0", 0, 0, 0, 0, 0, 0)
                    cabAreaIn.idBottomprop.Add(cabParameterList(cabParameterActive).cabPartList.Count - 1)
                Else
                    ' Hangs down from the top in the same way as the upright front rail.
                    drawPart(xstop, ystop + modifyYMin + ylband - yltop, posZstop - railBackWidth + cabParameterList(cabParameterActive).partType(28).partTypeThickness, xltop, yltop, railBackWidth, cabParameterList(cabParameterActive).cabAreaList(ac).idCAprop, partNameBackRail, "XZ", areaID, "f0", 0, 0, 0, 0, 0, 0)
                End If
            End If
        End If

        ' Same tagging as after the front rail, using __HH, so the last bare-nameRail part is
        ' marked as a back rail.
        If cabParameterList(cabParameterActive).cabPartList.Count <> 0 AndAlso cabParameterList(cabParameterActive).cabPartList.Last.idPartStr IsNot Nothing Then
            If cabParameterList(cabParameterActive).cabPartList.Last.idPartStr.ToUpper.EndsWith(nameRail.ToUpper) Then
                cabParameterList(cabParameterActive).cabPartList.Last.idPartStr = cabParameterList(cabParameterActive).cabPartList.Last.idPartStr & "__HH"
            End If
        End If

        ' Hinge holes are drilled only for a negative front width (the converted type 3 case) when
        ' both the lid and a flat back rail were drawn in this call.
        If railFrontWidth < 0 And hasLID1 >= 0 And hasLID2 >= 0 Then
            Dim tempXl As Double = xltop
            Dim hingeBasedOnName As String = cabParameterList(cabParameterActive).cabHingeOnlayName
            Dim hingeBasedOnType As Integer = 6

            ' Y position of the lid's back edge; for cabinets turned to 270 or 90 degrees the
            ' lid's X values are used instead, and for 90 they are measured from roomWidth.
            Dim ystopNew As Double = cabParameterList(cabParameterActive).cabPartList(hasLID1).posYprop + cabParameterList(cabParameterActive).cabPartList(hasLID1).lengthYprop

            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                ystopNew = -cabParameterList(cabParameterActive).cabPartList(hasLID1).posXprop
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                ystopNew = -1 * (roomWidth - (cabParameterList(cabParameterActive).cabPartList(hasLID1).posXprop + cabParameterList(cabParameterActive).cabPartList(hasLID1).lengthXprop))
            End If

            ' Only the first hinge record matching the onlay name and type 6 is used for every
            ' hole.
            Dim cncHingesListFiltered As List(Of cncHinges) = cabCNCHingesList.Where(Function(a) a.hingeName = hingeBasedOnName And a.hingeType = hingeBasedOnType).ToList
            Dim i As Integer
            ' Counts intermediate gaps over the usable width between cabHingeDistBottom and
            ' cabHingeDistTop; a width of 1000 with 100 and 100 and a max distance of 400 gives
            ' Int(800 / 400) = 2.
            Dim cntNrHinges As Integer = CInt(Int((tempXl - cabParameterList(cabParameterActive).cabHingeDistBottom - cabParameterList(cabParameterActive).cabHingeDistTop) / cabParameterList(cabParameterActive).cabHingeMaxDist))
            Dim dist As Double
            Dim startHingeX As Double
            ' A negative usable width gives a negative count and skips drilling.
            If cntNrHinges > -1 Then
                ' Spreads the holes evenly: Round(800 / 3, 2) = 266.67 in the example.
                dist = Math.Round((tempXl - cabParameterList(cabParameterActive).cabHingeDistBottom - cabParameterList(cabParameterActive).cabHingeDistTop) / (cntNrHinges + 1), 2)
                startHingeX = xstop + cabParameterList(cabParameterActive).cabHingeDistBottom
                If cncHingesListFiltered.Count > 0 Then
                    ' Runs cntNrHinges + 2 times, so the example places 4 holes at offsets 0,
                    ' 266.67, 533.33 and about 800 from startHingeX, the last one near xltop -
                    ' cabHingeDistTop.
                    For i = 0 To cntNrHinges + 1
                        drawHorizontalLidHolesHingeMiddle(cabAreaIn, cncHingesListFiltered(0), ystopNew, ystopNew, posZstop, posZstop, ystopNew, startHingeX + dist * i, 1, hasLID2, hasLID1)
                    Next
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Draws the top panel. With more than one first-level section and an undivided top, it walks
    ''' every index from the first to the last such section and emits one panel per run of sections
    ''' with equal offsets; otherwise it draws one panel over cabAreaIn.
    ''' </summary>
    Public Sub drawcabToppanelMiddleAufwendig(ByVal cabAreaIn As cabArea)

        Dim i As Integer
        Dim iSearch As Integer
        Dim posXstop As Double
        Dim posXltop As Double
        Dim posYstop As Double
        Dim posXstart As Double
        Dim posYstart As Double
        Dim heightstart As Double
        Dim ystopd As Double
        Dim hasToBeDrawn As Boolean

        'list for all areas with first level
        Dim cabAreaListFirstLevel As List(Of cabArea) = cabParameterList(cabParameterActive).cabAreaList.Where(Function(a) a.idLevelprop = 1 And a.directionDividersprop = 1 And a.idSubAreaprop = 0).ToList

        Dim yltopDef1 As Double
        Dim yltopDef2 As Double

        Dim ydiff1 As Double
        Dim ydiff2 As Double
        Dim changeInDiff As Boolean
        Dim ydiffprev1 As Double
        Dim ydiffprev2 As Double
        ' Cabinet-wide front and back overlaps; the single-panel path at the end uses these, while
        ' the loop replaces them for each section.
        yltopDef1 = cabParameterList(cabParameterActive).cabOverlapTopFront
        yltopDef2 = cabParameterList(cabParameterActive).cabOverlapTopBack
        Dim posZstop10 As Double = 0
        ' When cabDivideBackLevel is at least this section's level, the top is deepened by the
        ' partType(9) thickness plus cabDistanceBack.
        If cabParameterList(cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
            posZstop10 = posZstop10 + cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack
        End If
        Dim posYdiff As Double
        Dim heightdiffFront As Double
        Dim heightdiffBack As Double
        Dim posYdifftopFront As Double
        If cabAreaListFirstLevel.Count > 1 And Not cabParameterList(cabParameterActive).cabDivideTop Then
            Dim firstId As Long = cabAreaListFirstLevel.First.idCAprop
            Dim lastId As Long = cabAreaListFirstLevel.Last.idCAprop
            ' posXstart is the left edge of the panel being collected and moves on only after a
            ' panel has been drawn.
            posXstart = cabParameterList(cabParameterActive).cabAreaList(firstId).posXprop
            hasToBeDrawn = False
            For iSearch = firstId To lastId
                changeInDiff = False
                posXstop = cabParameterList(cabParameterActive).cabAreaList(iSearch).posXprop + cabParameterList(cabParameterActive).cabAreaList(iSearch).widthprop
                yltopDef1 = cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.offsetTopFront
                yltopDef2 = cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.offsetTopBack
                ' Each section's own offsets narrow the panel at front and back; a positive
                ' yDiffTopFront moves the front further back, while a negative one is ignored.
                posYstart = cabParameterList(cabParameterActive).cabAreaList(iSearch).posYprop + yltopDef1
                heightstart = cabParameterList(cabParameterActive).cabAreaList(iSearch).depthprop - yltopDef1 + yltopDef2
                heightdiffBack = cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.zDiffTop
                ydiff1 = cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.yDiffFront
                ydiff2 = cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.yDiffBack
                posYdifftopFront = cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.yDiffTopFront
                If posYdifftopFront < 0 Then
                    posYdifftopFront = 0
                End If

                posYstart = posYstart + posYdifftopFront
                heightstart = heightstart - posYdifftopFront

                Dim msOnTopBehind As Boolean = cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.msThroughTop
                ' Reads the next section's values to decide whether the panel ends here;
                ' posYdifftopFront now holds the next section's value, and posYdiff holds the
                ' current one unclamped.
                If iSearch < lastId Then
                    heightdiffFront = cabParameterList(cabParameterActive).cabAreaList(iSearch + 1).cabAreaParameters.zDiffTop
                    ydiffprev1 = cabParameterList(cabParameterActive).cabAreaList(iSearch + 1).cabAreaParameters.yDiffFront
                    ydiffprev2 = cabParameterList(cabParameterActive).cabAreaList(iSearch + 1).cabAreaParameters.yDiffBack
                    posYdiff = cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.yDiffTopFront
                    posYdifftopFront = cabParameterList(cabParameterActive).cabAreaList(iSearch + 1).cabAreaParameters.yDiffTopFront
                End If

                ' A panel ends at a section with msThroughTop set, at the last section, or where
                ' the next section differs in zDiffTop, yDiffFront, yDiffBack or yDiffTopFront;
                ' that last comparison applies only to idSubAreaprop below 10.
                If msOnTopBehind Then
                    changeInDiff = True
                ElseIf iSearch = lastId Then
                    changeInDiff = True
                ElseIf cabParameterList(cabParameterActive).cabAreaList(iSearch).idSubAreaprop < 10 Then

                    If cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.msThroughTop Then
                        posXstop = cabParameterList(cabParameterActive).cabAreaList(iSearch).posXprop + cabParameterList(cabParameterActive).cabAreaList(iSearch).widthprop

                        changeInDiff = True
                    ElseIf heightdiffBack <> heightdiffFront Or ydiff1 <> ydiffprev1 Or ydiff2 <> ydiffprev2 Or posYdifftopFront <> posYdiff Then
                        posXstop = cabParameterList(cabParameterActive).cabAreaList(iSearch).posXprop + cabParameterList(cabParameterActive).cabAreaList(iSearch).widthprop

                        hasToBeDrawn = True
                        changeInDiff = True
                    End If
                End If
                If changeInDiff Then
                    ' The first panel extends left over the left side, by the partType(5)
                    ' thickness plus cabOverlapTopLeft, when cabDetailTopLeftprop is 2.
                    If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 And posXstart = cabParameterList(cabParameterActive).cabAreaList(firstId).posXprop Then
                        posXstart = posXstart - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).cabOverlapTopLeft
                    End If
                    ' The last panel covers the right side when cabDetailTopRightprop is 2. An
                    ' inner break covers the partType(8) thickness when cabDetailMS is 2, or when
                    ' this section's zDiffTop exceeds the next one's.
                    If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And iSearch = lastId Then
                        posXstop = posXstop + cabParameterList(cabParameterActive).partType(6).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopRight
                    ElseIf cabParameterList(cabParameterActive).cabDetailMS = 2 And hasToBeDrawn Then

                        posXstop = posXstop + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                    ElseIf heightdiffBack > heightdiffFront And Not cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.msThroughTop Then
                        posXstop = posXstop + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                    End If


                    posXltop = posXstop - posXstart
                    ' A panel at least as wide as section 0 also gets the cabinet-wide overlaps
                    ' and is drawn with 0 as both owner and area. A narrower one loses offsetBack
                    ' instead and is tied to its section and that section's parent.
                    If cabParameterList(cabParameterActive).cabAreaList(0).widthprop <= posXltop Then
                        yltopDef1 = cabParameterList(cabParameterActive).cabOverlapTopFront
                        yltopDef2 = cabParameterList(cabParameterActive).cabOverlapTopBack
                        posYstart = posYstart + yltopDef1
                        heightstart = heightstart - yltopDef1 + yltopDef2
                        ' Z is the top of the section at iSearch, the last section of the run.
                        drawPart(posXstart, posYstart, cabParameterList(cabParameterActive).cabAreaList(iSearch).posZprop + cabParameterList(cabParameterActive).cabAreaList(iSearch).heightprop, posXltop, heightstart + posZstop10, cabParameterList(cabParameterActive).partType(1).partTypeThickness, 0, nameBodenOben, "XY", 0, "f0", 0, 0, 0, 0, 0, 0)
                    Else
                        heightstart = heightstart - cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.offsetBack
                        drawPart(posXstart, posYstart, cabParameterList(cabParameterActive).cabAreaList(iSearch).posZprop + cabParameterList(cabParameterActive).cabAreaList(iSearch).heightprop, posXltop, heightstart + posZstop10, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabParameterList(cabParameterActive).cabAreaList(iSearch).idParentCAprop, nameBodenOben, "XY", cabParameterList(cabParameterActive).cabAreaList(iSearch).idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If
                    changeInDiff = False
                    hasToBeDrawn = False
                    If iSearch < lastId Then
                        ' The next run starts at the next section's left edge.
                        posXstart = cabParameterList(cabParameterActive).cabAreaList(iSearch + 1).posXprop
                    End If
                    ' Mirrors the right-edge rule: the next panel reaches over the partType(8)
                    ' thickness when cabDetailMS is 2 and this section lacks msThroughTop, or when
                    ' the next section's zDiffTop is greater.
                    If cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                        If Not cabParameterList(cabParameterActive).cabAreaList(iSearch).cabAreaParameters.msThroughTop Then
                            posXstart = posXstart - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        End If
                    ElseIf heightdiffBack < heightdiffFront Then
                        posXstart = posXstart - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                    End If

                End If
            Next
            ' The panels for each run take the place of the single panel below.
            Exit Sub
        End If
        ' This reads yDiffTopFront of the section the panel is drawn over.
        posYdiff = cabAreaIn.cabAreaParameters.yDiffTopFront
        ' Single panel over cabAreaIn. Widening on the left moves the start and grows the width by
        ' the same amount, so the right edge stays put until the right-side widening is added.
        posXstop = cabAreaIn.posXprop
        posXltop = cabAreaIn.widthprop
        posYstop = cabAreaIn.posYprop
        ystopd = cabAreaIn.depthprop
        If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 Then
            posXstop = posXstop - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).cabOverlapTopLeft
            posXltop = posXltop + cabParameterList(cabParameterActive).partType(5).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopLeft
        End If
        If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 Then
            posXltop = posXltop + cabParameterList(cabParameterActive).partType(6).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapTopRight
        End If

        ' Worked example: depth 560, posZstop10 0, front overlap 2, back overlap 0 and
        ' yDiffTopFront 0 give a front edge 2 behind posYprop and a depth of 558; here
        ' yDiffTopFront is not clamped at zero as it is in the loop.
        drawPart(posXstop, posYstop + yltopDef1 + posYdiff, cabAreaIn.posZprop + cabAreaIn.heightprop, posXltop, ystopd + posZstop10 - yltopDef1 + yltopDef2 - posYdiff, cabParameterList(cabParameterActive).partType(1).partTypeThickness, cabAreaIn.idCAprop, nameBodenOben, "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0) 'Oberboden
    End Sub

End Module
