' Builds the back of one cabinet area of the active cabinet in globalVars.cabParameterList. The
' back is either a visible back (nameSichtRückwand) alone, or a nameRW part with corner contours
' and rebate grooves, optionally followed by visible backs. drawcabBackMiddle first filters out
' areas that get no back. It then works out how far the back reaches past the area on each side,
' from the back detail, the bordering parts, deleted sides, per-area offsets and corner-angle
' distances. From these extensions and a saw diameter read through INI.Lesen it fills four shared
' corner strings, appends parts through drawPart, and then writes the strings and rebate grooves
' onto the nameRW part it appended. On the detailed-back path the corner strings are cleared
' before they are built and again at the end, and cabAreaIn.idTopprop can be changed in place
' during a call.
Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Takes one area of the active cabinet and appends its back parts to that cabinet's
    ''' cabPartList; nothing is returned. Every index the method follows must be valid in the active
    ''' cabinet's lists, because VB And evaluates both operands before combining them. These are
    ''' idParentCAprop, idCAprop ± 1, the part ids in idTopprop, idBottomprop, idLeftprop and
    ''' idRightprop, and the snap ids. The kind of output depends first on cabDetailBack: 0 can only
    ''' give visible backs, and any other value gives a nameRW back and possibly visible backs.
    ''' </summary>
    Public Sub drawcabBackMiddle(ByVal cabAreaIn As cabArea)
        ' Areas whose idCI is positive get no back from this routine; zero or negative idCI
        ' continues to the next checks.
        If cabAreaIn.idCI > 0 Then
            Exit Sub
        End If

        ' An area flagged backDelete draws nothing here. Other areas still read this flag on their
        ' neighbours (idCAprop + 1 and idCAprop − 1) to decide how their own top and bottom edges
        ' are extended.
        If cabAreaIn.cabAreaParameters.backDelete Then
            Exit Sub
        End If

        ' An area with idAddBackLevel above 0 is skipped while its parent's idAddBackLevel is 0.
        ' VB And does not short-circuit, so the parent lookup runs for every area that gets this
        ' far. idParentCAprop must therefore be a valid index even for areas whose own
        ' idAddBackLevel is 0.
        If cabAreaIn.cabAreaParameters.idAddBackLevel > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.idAddBackLevel = 0 Then
            Exit Sub
        End If

        ' Also skipped: an area with idAddBackLevel above 0 whose parent has idAddBackLevel 1,
        ' when the area itself has horizontal or vertical dividers (noHDivider or noVDivider above
        ' 0). Any other parent value lets such an area through both tests.
        If cabAreaIn.cabAreaParameters.idAddBackLevel > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.idAddBackLevel = 1 And (cabAreaIn.cabAreaParameters.noHDivider > 0 Or cabAreaIn.cabAreaParameters.noVDivider > 0) Then
            Exit Sub
        End If


        ' Final edge extensions of the nameRW back after every adjustment, including the
        ' inner-polygon side corrections. The rebate grooves at the end use them as the widths of
        ' the bands along each edge.
        Dim cabRWleft As Double = 0
        Dim cabRWright As Double = 0
        Dim cabRWtop As Double = 0
        Dim cabRWbottom As Double = 0

        ' Per-side extension of the back beyond the area. The drawn part starts at posXprop −
        ' deltaLeft and posZprop − deltaBottom, is widthprop + deltaLeft + deltaRight wide and
        ' heightprop + deltaBottom + deltaTop high. For example, posXprop 100, widthprop 500 and
        ' deltaLeft = deltaRight = 8 give X 92 and width 516. A negative value pulls that edge
        ' inside the area.
        Dim deltaLeft As Double = 0
        Dim deltaRight As Double = 0
        Dim deltaTop As Double = 0
        Dim deltaBottom As Double = 0

        ' Base extension chosen by cabDetailBack. All four sides start from it before neighbours,
        ' deleted sides, offsets and trims adjust them one by one.
        Dim fullBackDelta As Double = 0
        ' Copies of the four extensions taken before per-area offsets, edge reductions,
        ' corner-angle trims and backDetail 4 are applied. The chord lengths for the corner
        ' contours are computed from these copies, so those later steps do not change the chords.
        Dim deltaLeftGes As Double
        Dim deltaRightGes As Double
        Dim deltaTopGes As Double
        Dim deltaBottomGes As Double



        ' Visible-back-only path, taken when cabDetailBack is 0 and cabMath.checkVersionOK(202234)
        ' passes. It draws nameSichtRückwand parts only when visibleBackPanel is set and then
        ' leaves the method. With visibleBackPanel off nothing is drawn, since the ElseIf below is
        ' not evaluated once this branch is entered. With cabDetailBack 0 and a failed version
        ' check the method also draws nothing.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 And cabMath.checkVersionOK(202234) Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackPanel Then

                ' Default left extension for an inner edge: half the partTypeIDLeft thickness
                ' minus half the inside gap. For example, thickness 19 and cabGapInsideprop 2 give
                ' 9.5 − 1 = 8.5.
                deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDLeft).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                ' An area whose left edge lies within 0.01 of area 0's left edge counts as sitting
                ' on the cabinet's outer left side. The tolerance lets small floating-point
                ' differences in positions still match.
                If Math.Abs(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop) < 0.01 Then

                    ' Outer left edge: the partTypeIDSideInsideLeft thickness less cabGapLeftprop,
                    ' then plus visibleBackOverlapLeft. For example, 19 − 2 + 5 = 22.
                    deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSideInsideLeft).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                    deltaLeft = deltaLeft + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapLeft
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS = -1 Then
                        deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    Else
                        deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS / 2
                    End If
                End If

                ' The right side mirrors the left. Inner edges use partType(8). An area whose
                ' right end is within 0.01 of area 0's right end uses partType(6) with
                ' cabGapRightprop and visibleBackOverlapRight. Inner edges under cabDetailMS = 2
                ' use partType(30), with the same −1 fallback for the gap.
                deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                If Math.Abs(cabAreaIn.posXprop + cabAreaIn.widthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 Then

                    deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
                    deltaRight = deltaRight + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapRight
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS = -1 Then
                        deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    Else
                        deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS / 2
                    End If
                End If

                ' The bottom default follows the inner-side pattern: half the partType(3)
                ' thickness minus half the inside gap.
                deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                ' Only the first bottom part is inspected. When its partListArray name entry is
                ' nameBodenUnten or nameRail, the back reaches down by the
                ' partTypeIDSideInsideBotom thickness less cabGapBottomprop, plus
                ' visibleBackOverlapBottom. Any other first bottom part leaves the half-thickness
                ' default.
                If cabAreaIn.idBottomprop.Count > 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenUnten Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameRail Then
                        deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSideInsideBotom).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

                        deltaBottom = deltaBottom + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom
                    End If
                ElseIf cabAreaIn.idCAprop = 0 Then
                    deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness

                    If globalVars.export3DwithoutTextures Then
                        deltaBottom = deltaBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop
                    End If
                    deltaBottom = deltaBottom + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom
                End If

                ' The top follows the bottom pattern with two differences. The outer case uses the
                ' partTypeThicknessGes of partTypeIDSideInsideTop rather than partTypeThickness.
                ' Area 0 without top parts only adds visibleBackOverlapTop to the half-thickness
                ' default.
                deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                If cabAreaIn.idTopprop.Count > 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenOben Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameRail Then
                        deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSideInsideTop).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop

                        deltaTop = deltaTop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop
                    End If
                ElseIf cabAreaIn.idCAprop = 0 Then
                    deltaTop = deltaTop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop
                End If

                ' Strip mode applies when visibleBackOverlapTop is above 50 and below 151 and
                ' visibleBackOverlapBottom is a whole number from 1 to 4. The two overlaps are
                ' then read as a strip height and a pattern. Patterns 2 and 4 draw a bottom and a
                ' top strip, 1 a middle strip, and 3 all three. For example, heightprop 720, strip
                ' 100 and pattern 3 give strips starting at posZprop, posZprop + 620 and posZprop
                ' + 310.
                If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop > 50 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop < 151 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom < 5 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom = Int(globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom) Then

                    Dim backY As Double
                    ' Strips sit in Y at the cabinet's cabPosYprop less cabBackGrooveDist,
                    ' whatever the area depth. They span exactly the area width, without the side
                    ' deltas.
                    backY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist

                    If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom >= 2 Then
                        ' The bottom strip starts at posZprop and the top one at posZprop +
                        ' heightprop − strip height, so both lie inside the area.
                        drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop + cabAreaIn.heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If

                    If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom = 3 Or globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom = 1 Then
                        ' The middle strip is centred on the area: posZprop + heightprop/2 −
                        ' strip/2, which is 310 for height 720 and strip 100.
                        drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop / 2, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If

                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom * -1 >= globalVars.cabHeight Then
                    ' When the negated visibleBackOverlapBottom is at least globalVars.cabHeight,
                    ' one panel of height visibleBackOverlapTop is drawn starting at cabPosZprop +
                    ' (−visibleBackOverlapBottom). For example, −800 with cabHeight 720 starts it
                    ' 800 above cabPosZprop. Its Y is cabPosYprop less the partType(51) thickness
                    ' plus cabTrimPanelTopOverlapBack. It spans the area width plus both side
                    ' deltas.
                    drawPart(cabAreaIn.posXprop - deltaLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom * -1, cabAreaIn.widthprop + deltaLeft + deltaRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                Else
                    ' Normal case: one visible back over the whole area plus the four deltas,
                    ' placed at cabPosYprop with the partType(51) thickness.
                    drawPart(cabAreaIn.posXprop - deltaLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop, cabAreaIn.posZprop - deltaBottom, cabAreaIn.widthprop + deltaLeft + deltaRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, cabAreaIn.heightprop + deltaBottom + deltaTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If
                ' Leaving here keeps the visible-back path away from the nameRW code, so no corner
                ' strings or grooves are written for these parts.
                Exit Sub
            End If
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 0 Then

            ' Base extension per back detail: 1 and 5 use cabBackGrooveDepth, 2 uses
            ' cabBackRebateDepth, 3 the negated cabBackFlatDist, and 4 zero. Any other non-zero
            ' detail keeps 0. For example, detail 3 with cabBackFlatDist 3 pulls every edge 3
            ' inside the area before the later rules run.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Then
                fullBackDelta = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDepth
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                fullBackDelta = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDepth
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                fullBackDelta = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabBackFlatDist
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 4 Then
                fullBackDelta = 0
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 Then
                fullBackDelta = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDepth
            End If
            ' All four sides take the same start value. The blocks below then overwrite single
            ' sides, so their order decides which rule wins when several apply.
            deltaLeft = fullBackDelta
            deltaRight = fullBackDelta
            deltaTop = fullBackDelta
            deltaBottom = fullBackDelta
            ' MinThickness is the amount a middle part keeps between two backs that each enter it
            ' by (thickness − MinThickness)/2. Detail 5 sets it to 0. That makes every "Or
            ' MinThickness = 0" test below true, so those inner-edge rules apply regardless of the
            ' part thickness.
            Dim MinThickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMinThicknessDivider
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 Then MinThickness = 0
            ' topType classifies what closes the area at the top: −1 nothing found, 0
            ' nameBodenOben, 1 nameZwischenBoden, 2 nameRail. Sources are tried in order: the
            ' area's own first top part, then the parent's first top part. Next comes area 0's
            ' typeOfTop (1 gives 0, 2 gives 2), for area 0 itself with the top not deleted. Last,
            ' an area reaching area 0's top edge uses area 0's top parts.
            Dim topType As Integer = -1
            If cabAreaIn.idTopprop.Count > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenOben Then
                    topType = 0
                    ' A nameBodenOben first top part followed by a nameZwischenBoden second part
                    ' is classed as 1, as if the area were closed by the nameZwischenBoden.
                    If cabAreaIn.idTopprop.Count > 1 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(1)).partListArray(cabConstants.partArrayListID) = cabConstants.nameZwischenBoden Then
                            topType = 1
                        End If
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameZwischenBoden Then
                    topType = 1
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameRail Then
                    topType = 2
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Count > 0 Then
                ' Parent fallback, consulted only when the area has no top parts of its own. It
                ' reads the parent's first top part and leaves cabAreaIn unchanged.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenOben Then
                    topType = 0
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameZwischenBoden Then
                    topType = 1
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameRail Then
                    topType = 2
                End If
            ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).topDeleted And cabAreaIn.idCAprop = 0 Then
                ' This branch runs only for area 0 (idCAprop = 0), so
                ' cabAreaList(cabAreaIn.idCAprop) is area 0 itself here.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).cabAreaParameters.typeOfTop = 1 Then
                    topType = 0
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).cabAreaParameters.typeOfTop = 2 Then
                    topType = 2
                End If
            ElseIf cabAreaIn.posZprop + cabAreaIn.heightprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idTopprop.Count > 0 Then
                    ' Assigns area 0's idTopprop to the caller's area. The change outlasts this
                    ' call, and the top-left and top-right contour rules below see these ids.
                    cabAreaIn.idTopprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idTopprop
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenOben Then
                        topType = 0
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameZwischenBoden Then
                        topType = 1
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameRail Then
                        topType = 2
                    End If
                End If
            End If

            ' The bottom uses the same codes, but only two sources: the area's own first bottom
            ' part, or typeOfBottom for area 0 with the bottom not deleted. There is no parent
            ' fallback, so an inner area without bottom parts stays −1.
            Dim bottomType As Integer = -1
            If cabAreaIn.idBottomprop.Count > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenUnten Then
                    bottomType = 0
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameZwischenBoden Then
                    bottomType = 1
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameRail Then
                    bottomType = 2
                End If
            ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted And cabAreaIn.idCAprop = 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).cabAreaParameters.typeOfBottom = 1 Then
                    bottomType = 0
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop).cabAreaParameters.typeOfBottom = 2 Then
                    bottomType = 2
                End If
            End If

            ' Set when the area's dividers run in direction 2, it is closed at the top by a
            ' nameZwischenBoden, and the next area in the row (idCAprop + 1) has its back deleted.
            ' It stops the top edge from being cut back to the divider split below, and lets
            ' topBehindBack extend it instead. lastInRowprop guards the idCAprop + 1 lookup.
            Dim zwischenBodenAufboden As Boolean = False
            If cabAreaIn.directionDividersprop = 2 And topType = 1 Then
                If Not cabAreaIn.lastInRowprop Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.backDelete Then
                        zwischenBodenAufboden = True
                    End If
                End If
            End If

            ' Inner left edge, for an area not starting at area 0's left. The rule applies on
            ' level 2 and above, or whenever cabDetailMS is below 2, and needs a first left part
            ' named nameMittelSeite. If the partType(8) thickness minus two base extensions leaves
            ' less than MinThickness, the back enters (thickness − MinThickness)/2. For example,
            ' 19 thick, fullBackDelta 8 and MinThickness 6: 19 − 16 = 3 < 6, so deltaLeft = 6.5.
            If cabAreaIn.posXprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop Then
                If (cabAreaIn.idLevelprop > 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS < 2) Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - 2 * fullBackDelta < MinThickness Or MinThickness = 0 Then
                        If cabAreaIn.idLeftprop.Count > 0 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partName = cabConstants.nameMittelSeite Then
                                deltaLeft = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - MinThickness) / 2
                            End If
                        End If
                    End If
                End If
            End If
            ' The inner right edge uses the same rule with the first right part and the area's
            ' right end compared with area 0's right end.
            If cabAreaIn.posXprop + cabAreaIn.widthprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop Then
                If (cabAreaIn.idLevelprop > 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS < 2) Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - 2 * fullBackDelta < MinThickness Or MinThickness = 0 Then
                        If cabAreaIn.idRightprop.Count > 0 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partName = cabConstants.nameMittelSeite Then
                                deltaRight = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - MinThickness) / 2
                            End If
                        End If
                    End If
                End If
            End If

            ' Inner bottom edge, for an area above area 0's bottom: the same split rule with the
            ' partType(3) thickness, with no check of which part lies below.
            If cabAreaIn.posZprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness - 2 * fullBackDelta < MinThickness Or MinThickness = 0 Then
                    deltaBottom = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness - MinThickness) / 2
                End If
            End If
            ' Inner top edge, skipped when zwischenBodenAufboden is set. An area whose top, less
            ' zDiffTop, lies below area 0's top gets the same split with partType(3).
            If zwischenBodenAufboden = False Then
                If cabAreaIn.posZprop + cabAreaIn.heightprop - cabAreaIn.cabAreaParameters.zDiffTop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness - 2 * fullBackDelta < MinThickness Or MinThickness = 0 Then
                        deltaTop = (globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness - MinThickness) / 2
                    End If
                End If
            End If

            ' Top overrides, first match wins. A deleted top (unless topType is 1) or no top found
            ' gives the partType(1) thickness. topBehindBack with a nameBodenOben or nameRail top,
            ' or with zwischenBodenAufboden, gives the partType(1) partTypeThicknessGes. If the
            ' area's typeOfTop is 2 it gives the partTypeIDTopTypeMetal thickness instead.
            ' Otherwise deltaTop keeps the value from the split rules.
            If globalVars.cabParameterList(globalVars.cabParameterActive).topDeleted And topType <> 1 Then
                deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
            ElseIf topType = -1 Then
                deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And (topType = 0 Or topType = 2 Or topType = -1 Or zwischenBodenAufboden) Then
                deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes
                If cabAreaIn.cabAreaParameters.typeOfTop = 2 Then
                    deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDTopTypeMetal).partTypeThickness
                End If
            End If

            ' Bottom overrides. For an area above area 0's bottom, deltaBottom changes only when
            ' the area is not first in its row, the previous area (idCAprop − 1) has its back
            ' deleted, and bottomBehindBack is set. It then extends by the partType(3) thickness.
            If cabAreaIn.posZprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop Then
                If cabAreaIn.idCAprop > 0 And Not cabAreaIn.firstInRowprop Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop - 1).cabAreaParameters.backDelete Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack And cabAreaIn.posZprop <= globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop Then

                            deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDBottomTypeMetal).partTypeThickness
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack Then
                            deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness
                        End If
                    End If
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted Then
                deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDBottomTypeMetal).partTypeThickness
                If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabDividePlinth And bottomType <> -1 Then
                    deltaBottom = 0
                End If
            ElseIf bottomType = -1 Then
                deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDBottomTypeMetal).partTypeThickness
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack Then
                deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness
            End If


            ' Deleted left side: an area at the cabinet's left edge gets deltaLeft 0 in two cases.
            ' Either no cabinet is snapped on the left (cabIDAttachedToSnapLeft(0) is −1), or the
            ' snapped cabinet, looked up by that id in cabParameterList, has its right side
            ' deleted too. A snapped neighbour with its right side present leaves deltaLeft
            ' unchanged.
            If globalVars.cabParameterList(globalVars.cabParameterActive).leftDeleted Then
                If Math.Abs(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop) < 0.01 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) = -1 Then
                        deltaLeft = 0
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0)).rightDeleted Then
                        deltaLeft = 0
                    End If
                End If
            End If
            ' Deleted right side: an area at the cabinet's right edge gets deltaRight 0 unless
            ' cabIDAttachedToSnapRight(1) equals 5. Unlike the left side, no neighbour cabinet is
            ' looked up.
            If globalVars.cabParameterList(globalVars.cabParameterActive).rightDeleted Then
                If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 5 Then
                    If Math.Abs(cabAreaIn.posXprop + cabAreaIn.widthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 Then
                        deltaRight = 0
                    End If
                End If
            End If
            ' Detail 3 replaces the vertical extensions by the thickness of the bordering part and
            ' adds a neighbour thickness to both side extensions. Bottom with the bottom present:
            ' nameBodenUnten gives partType(2), nameRail gives partTypeIDRail, and
            ' nameZwischenBoden half of partType(3). A deleted bottom keeps the earlier value.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                If Not globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted And bottomType = 0 Then
                    deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness
                ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted And bottomType = 2 Then
                    deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDRail).partTypeThickness
                ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted And bottomType = 1 Then
                    deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2
                End If

                ' Top under detail 3 with the top present: nameBodenOben gives the partType(1)
                ' total thickness. nameRail gives the metal total plus the difference to
                ' partType(1)'s total, which sums to partType(1)'s total; for example 5 + (19 − 5)
                ' = 19. nameZwischenBoden gives half of partType(3).
                If Not globalVars.cabParameterList(globalVars.cabParameterActive).topDeleted And topType = 0 Then
                    deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes
                ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).topDeleted And topType = 2 Then
                    deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDTopTypeMetal).partTypeThicknessGes + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDTopTypeMetal).partTypeThicknessGes)
                ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).topDeleted And topType = 2 Then
                    deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDTopTypeMetal).partTypeThickness
                ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).topDeleted And topType = 1 Then
                    deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2
                ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted And topType = 1 Then
                    deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDTopTypeMetal).partTypeThickness
                ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted And topType = 2 Then
                    deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2
                End If

                ' The left side under detail 3 adds the neighbour thickness to the start value. At
                ' the cabinet's left edge that is partTypeIDSideInsideLeft. Under cabDetailMS = 2
                ' it is the partType(29) total when the first left part is nameSeiteInnenLinks,
                ' else half of partType(8). Otherwise it is half the partTypeIDSide total. For
                ' example, −3 + 19 = 16. The cabDetailMS branch needs at least one id in
                ' idLeftprop.
                If Math.Abs(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop) < 0.01 Then
                    deltaLeft = deltaLeft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSideInsideLeft).partTypeThickness
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partName = cabConstants.nameSeiteInnenLinks Then
                        deltaLeft = deltaLeft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThicknessGes
                    Else
                        deltaLeft = deltaLeft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness / 2
                    End If
                Else
                    deltaLeft = deltaLeft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSide).partTypeThicknessGes / 2
                End If

                ' The right side mirrors this with partType(6), nameSeiteInnenRechts and
                ' partType(30). Its cabDetailMS branch needs at least one id in idRightprop.
                If Math.Abs(cabAreaIn.posXprop + cabAreaIn.widthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 Then
                    deltaRight = deltaRight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partName = cabConstants.nameSeiteInnenRechts Then
                        deltaRight = deltaRight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThicknessGes
                    Else
                        deltaRight = deltaRight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness / 2
                    End If
                Else
                    deltaRight = deltaRight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSide).partTypeThicknessGes / 2
                End If
            End If

            deltaBottomGes = deltaBottom
            deltaTopGes = deltaTop
            deltaRightGes = deltaRight
            deltaLeftGes = deltaLeft

            ' Per-area offsets move each edge inward when positive and outward when negative. For
            ' example, deltaBottom 8 with offsetBackBottom 3 leaves 5, and offsetBackBottom −4
            ' gives 12.
            deltaBottom = deltaBottom - cabAreaIn.cabAreaParameters.offsetBackBottom
            deltaTop = deltaTop - cabAreaIn.cabAreaParameters.offsetBackTop
            deltaLeft = deltaLeft - cabAreaIn.cabAreaParameters.offsetBackLeft
            deltaRight = deltaRight - cabAreaIn.cabAreaParameters.offsetBackRight

            ' With topBehindBack, detail 1 and iniReduceLengthByEdge set to "1", the top is
            ' shortened by the edgeThickness of partType(5)'s partTypeEdgeRight.
            Dim back_Top_reduceLengthByEdge As Double = 0
            If globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 And globalVars.iniReduceLengthByEdge = "1" Then
                back_Top_reduceLengthByEdge = globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeEdgeRight.edgeThickness
                deltaTop = deltaTop - back_Top_reduceLengthByEdge
            End If
            ' Detail 1 with a rail bottom (typeOfBottom 2) of railBackType 2 moves the bottom edge
            ' by the partType(2) thickness minus railBackWidth. For example, 8 − 30 + 19 = −3, so
            ' the back starts 3 above the area bottom.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Then
                If cabAreaIn.cabAreaParameters.typeOfBottom = 2 And cabAreaIn.cabAreaParameters.railBackType = 2 Then
                    deltaBottom = deltaBottom - cabAreaIn.cabAreaParameters.railBackWidth + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness
                End If
            End If

            ' Corner-angle trim on the right: a positive cabEndRightAngleDistWidthBackprop
            ' shortens deltaRight for the last area of the middle. With lastAreaIDMiddle at or
            ' below 0, that is the area flush (within 0.01) with area 0's right end. Otherwise it
            ' is the area whose right end matches area lastAreaIDMiddle − 1. The outer test keeps
            ' lastAreaIDMiddle − 1 below the list count.
            If globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDMiddle - 1 < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDMiddle <= 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthBackprop > 0 Then
                        If Math.Abs(cabAreaIn.posXprop + cabAreaIn.widthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 Then

                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthBackprop > 0 Then
                                deltaRight = deltaRight - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthBackprop
                            End If
                        End If
                    End If
                Else
                    If Math.Abs(cabAreaIn.posXprop + cabAreaIn.widthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDMiddle - 1).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDMiddle - 1).widthprop)) < 0.01 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthBackprop > 0 Then
                            deltaRight = deltaRight - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthBackprop
                        End If
                    End If
                End If
            End If

            ' The left trim mirrors the right with firstAreaIDMiddle and
            ' cabEndLeftAngleDistWidthBackprop. When firstAreaIDMiddle is positive, the area must
            ' match the left edge of area firstAreaIDMiddle − 1. For example, deltaLeft 8 with a
            ' trim of 20 becomes −12.
            If globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDMiddle <= 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthBackprop > 0 Then
                    If Math.Abs(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop) < 0.01 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthBackprop > 0 Then
                            deltaLeft = deltaLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthBackprop
                        End If
                    End If
                End If
            Else
                If Math.Abs(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDMiddle - 1).posXprop) < 0.01 Then

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthBackprop > 0 Then
                        deltaLeft = deltaLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthBackprop
                    End If
                End If
            End If
            ' Area backDetail 4 zeroes the top and side extensions, and the bottom only when the
            ' area has bottom parts. This runs after the snapshot copies, so the corner chords
            ' still come from the earlier values.
            If cabAreaIn.cabAreaParameters.backDetail = 4 Then
                If Not cabAreaIn.idBottomprop Is Nothing Then
                    If cabAreaIn.idBottomprop.Count > 0 Then deltaBottom = 0
                End If
                deltaTop = 0
                deltaLeft = 0
                deltaRight = 0
            End If
            ''''========================================================================================
            Dim toolDiameter As Double = Val(INI.Lesen("CNC", "DiameterSaw", iniTelteDex))
            ' Chord lengths used in the corner strings. They stay 0 whenever contours are off.
            Dim corner_back_x_TopRight As Double
            Dim corner_back_x_BottomRight As Double
            Dim corner_back_x_TopLeft As Double
            Dim corner_back_x_BottomLeft As Double
            ' Contours need a non-zero diameter and iniCornerContourBack equal to the string True.
            ' Otherwise toolDiameter is forced to 0, and every draw_backcontour test below
            ' requires toolDiameter > 0.
            If toolDiameter = 0 Or iniCornerContourBack <> "True" Then
                toolDiameter = 0
            Else
                ' The chord of a circle with radius r = toolDiameter / 2 that cuts depth d into the
                ' edge is sqrt(r² − (r − d)²). For example, r = 50 and d = 10 give sqrt(2500 −
                ' 1600) = 30. Math.Abs keeps the root real when d > 2r. corner_back_x_TopLeft
                ' comes from deltaRightGes, corner_back_x_BottomRight from deltaLeftGes,
                ' corner_back_x_TopRight from deltaTopGes and corner_back_x_BottomLeft from
                ' deltaBottomGes. The strings below use these variables by these derivations, not
                ' by their names.
                corner_back_x_TopLeft = Math.Sqrt(Math.Abs((toolDiameter / 2) * (toolDiameter / 2) - (toolDiameter / 2 - deltaRightGes) * (toolDiameter / 2 - deltaRightGes)))
                corner_back_x_BottomRight = Math.Sqrt(Math.Abs((toolDiameter / 2) * (toolDiameter / 2) - (toolDiameter / 2 - deltaLeftGes) * (toolDiameter / 2 - deltaLeftGes)))
                corner_back_x_TopRight = Math.Sqrt(Math.Abs((toolDiameter / 2) * (toolDiameter / 2) - (toolDiameter / 2 - deltaTopGes) * (toolDiameter / 2 - deltaTopGes)))
                corner_back_x_BottomLeft = Math.Sqrt(Math.Abs((toolDiameter / 2) * (toolDiameter / 2) - (toolDiameter / 2 - deltaBottomGes) * (toolDiameter / 2 - deltaBottomGes)))
                ' When a snapshot is negative, the chord derived from it is replaced by sqrt(|D² −
                ' D²|) = 0, so a shrunken edge contributes no chord.
                If deltaRightGes < 0 Then corner_back_x_TopLeft = Math.Sqrt(Math.Abs(toolDiameter * toolDiameter - (toolDiameter * toolDiameter)))
                If deltaLeftGes < 0 Then corner_back_x_BottomRight = Math.Sqrt(Math.Abs(toolDiameter * toolDiameter - (toolDiameter * toolDiameter)))
                If deltaBottomGes < 0 Then corner_back_x_BottomLeft = Math.Sqrt(Math.Abs(toolDiameter * toolDiameter - (toolDiameter * toolDiameter)))
                If deltaTopGes < 0 Then corner_back_x_TopRight = Math.Sqrt(Math.Abs(toolDiameter * toolDiameter - (toolDiameter * toolDiameter)))
            End If

            ' Clears the shared corner strings, so a corner left unset for this area cannot keep a
            ' value from an earlier area.
            rwBottomLeft = ""
            rwTopLeft = ""
            rwBottomRight = ""
            rwTopRight = ""

            ' CornerContourBackAlwaysOn = "1" sets back_alwaysbeforeleft. That disables the
            ' bottomBehindBack and topBehindBack exceptions in the corner rules, so contours are
            ' still computed there.
            Dim back_alwaysbeforeleft As Boolean = False
            If INI.Lesen("CNC", "CornerContourBackAlwaysOn", iniTelteDex) = "1" Then
                back_alwaysbeforeleft = True
            End If

            ' The corner rules run only when the cabinet already holds parts, since they read the
            ' neighbouring parts from cabPartList by id. With an empty list all four strings stay
            ' empty.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count > 0 Then
                ' Local copies of the cabinet's back overlaps. Only the left and right ones feed
                ' the draw flags, and the next block can zero them.
                Dim ovLeftSideBack, ovRightSideBack, ovTopBack, ovBottomBack As Double


                ovLeftSideBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideBack
                ovRightSideBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapRightSideBack
                ovTopBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopBack
                ovBottomBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomBack
                ' Under startPelraTo with a rebated back (detail 2) and a positive side overlap, the
                ' side shrinks by rebate depth − groove depth. For example, 12 − 8 = 4. The right
                ' side is left alone when it already holds the divider half-split value. Outside
                ' startPelraTo both overlaps are set to 0.
                If globalVars.startPelraTo Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 And ovLeftSideBack > 0 Then
                        deltaLeft = deltaLeft - (globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDepth)
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 And ovRightSideBack > 0 Then
                        If deltaRight <> (globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness - MinThickness) / 2 Then
                            deltaRight = deltaRight - (globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDepth)
                        End If
                    End If
                Else
                    ovLeftSideBack = 0 : ovRightSideBack = 0
                End If
                ' Per-side permission for corner contours: each corner needs the flag of its own
                ' side before its geometric rules are tried.
                Dim draw_backleft As Boolean = False
                Dim draw_backright As Boolean = False

                ' And binds tighter than Or in VB, so globalVars.startPelraTo only qualifies the
                ' cabDetailBack = 5 term. Detail 1, detail 2, or any positive left overlap turns
                ' the flag on without startPelraTo. Outside startPelraTo the overlaps were set to 0
                ' above, so in that case only details 1 and 2 turn it on.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Or ovLeftSideBack > 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 And globalVars.startPelraTo Then ' draw nur wo grooved
                    draw_backleft = True
                    ' Under detail 5, a side whose first neighbour part is a nameMittelSeite gets
                    ' no contours on that side.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 Then
                        If cabAreaIn.idLeftprop.Count > 0 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partName = cabConstants.nameMittelSeite Then
                                draw_backleft = False
                            End If
                        End If
                    End If
                End If
                ' The right flag uses the same expression with ovRightSideBack, and the same
                ' nameMittelSeite exception for detail 5.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Or ovRightSideBack > 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 And globalVars.startPelraTo Then ' draw nur wo grooved
                    draw_backright = True
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 Then
                        If cabAreaIn.idRightprop.Count > 0 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partName = cabConstants.nameMittelSeite Then
                                draw_backright = False
                            End If
                        End If
                    End If
                End If


                ' Chooses which bottom part the bottom corners test: the first one, or the last
                ' when the first ends before the area's left X. The end is measured along X at
                ' cabAngleZprop 0 and along Y otherwise. For example, a first part from X 0 to 400
                ' with the area at posXprop 450 selects the last part. The index stays −1 without
                ' bottom parts; the lookups below only run in branches that have bottom parts.
                Dim index_partBottom As Integer
                index_partBottom = -1
                If cabAreaIn.idBottomprop.Count > 0 Then

                    index_partBottom = 0
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).lengthXprop < cabAreaIn.posXprop Then
                            index_partBottom = cabAreaIn.idBottomprop.Count - 1
                        End If
                    Else
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).lengthYprop < cabAreaIn.posXprop Then
                            index_partBottom = cabAreaIn.idBottomprop.Count - 1
                        End If
                    End If
                End If


                ' Minimum clearance for a corner contour, read as CNC OffsetGroove and rounded to
                ' an integer by CInt. A contour whose measured clearance falls below it is cleared
                ' again.
                Dim backrebateHmin As Integer = CInt(Val(INI.Lesen("CNC", "OffsetGroove", iniTelteDex)))
                ' The bottom-left contour is ruled out when detail 2 meets Design NoContourRebate
                ' = "1". Otherwise it needs a saw diameter and draw_backleft, plus one of three
                ' layouts. These are bottom and left parts; a bottom part with no left part and
                ' both snap-left ids at least 0; or a left part with no bottom part, snap-right id
                ' 0 at least 0 and snap-right id 1 equal to 31.
                Dim draw_backcontour_bottomleft As Boolean = False
                If Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 And INI.Lesen("Design", "NoContourRebate", iniTelteDex) = "1") Then
                    If cabAreaIn.idBottomprop.Count > 0 And cabAreaIn.idLeftprop.Count > 0 And toolDiameter > 0 And draw_backleft Then
                        draw_backcontour_bottomleft = True
                    ElseIf cabAreaIn.idBottomprop.Count > 0 And cabAreaIn.idLeftprop.Count = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) >= 0 And toolDiameter > 0 And draw_backleft Then
                        draw_backcontour_bottomleft = True
                    ElseIf cabAreaIn.idLeftprop.Count > 0 And cabAreaIn.idBottomprop.Count = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 31 And toolDiameter > 0 And draw_backleft Then
                        draw_backcontour_bottomleft = True
                    End If
                End If
                ' Corner strings hold two or four numbers joined with "/". The & operator turns
                ' each Double into text with VB's default conversion.
                If draw_backcontour_bottomleft Then
                    ' Without a left part the string pairs deltaLeft with
                    ' corner_back_x_BottomLeft. Without a bottom part it pairs
                    ' corner_back_x_TopLeft with deltaBottom.
                    If cabAreaIn.idLeftprop.Count = 0 Then
                        rwBottomLeft = deltaLeft & "/" & corner_back_x_BottomLeft
                    ElseIf cabAreaIn.idBottomprop.Count = 0 Then
                        rwBottomLeft = corner_back_x_TopLeft & "/" & deltaBottom
                    ElseIf cabAreaIn.idBottomprop(index_partBottom) >= 0 And cabAreaIn.idLeftprop(0) >= 0 And (cabAreaIn.idRightprop.Count > 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) >= 0) Then
                        ' Empty Then: with a negative bottom offset and the left part starting
                        ' above the lowered back bottom (posZprop + offset), no bottom-left
                        ' contour is made.
                        If cabAreaIn.cabAreaParameters.offsetBackBottom < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop > cabAreaIn.posZprop + cabAreaIn.cabAreaParameters.offsetBackBottom Then
                        Else
                            ' Empty Then: with bottomBehindBack, back_alwaysbeforeleft off,
                            ' cabOverlapBottomLeft at most 0 and a nameBodenUnten or nameRail
                            ' bottom part, the corner stays plain.
                            If Not back_alwaysbeforeleft And globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft <= 0 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).partName = cabConstants.nameBodenUnten Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).partName = cabConstants.nameRail) Then
                            Else
                                ' The left part reaches below the back's bottom edge and its right
                                ' end lies right of the back's left edge. The string is then
                                ' deltaLeft with corner_back_x_BottomLeft, cleared when the back
                                ' bottom minus the left part's bottom is below backrebateHmin. For
                                ' example, posZprop 100, deltaBottom 8 and the left part at 0 give
                                ' 92, kept for a minimum of 10.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop < cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthXprop > cabAreaIn.posXprop - deltaLeft Then
                                    rwBottomLeft = deltaLeft & "/" & corner_back_x_BottomLeft

                                    If cabAreaIn.posZprop - deltaBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop < backrebateHmin Then
                                        rwBottomLeft = ""
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop > cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posXprop < cabAreaIn.posXprop - deltaLeft Then
                                    rwBottomLeft = corner_back_x_TopLeft & "/" & deltaBottom

                                    ' That clearance depends on cabAngleZprop. At 270 it is back
                                    ' left X minus (roomDepth1 + the part's posYprop). At 90 it is
                                    ' back left X plus the part's posYprop + lengthYprop.
                                    ' Otherwise it is back left X minus the part's posXprop.
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                        If cabAreaIn.posXprop - deltaLeft - (cabDimensions.roomDepth1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posYprop) < backrebateHmin Then
                                            rwBottomLeft = ""
                                        End If
                                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                        If cabAreaIn.posXprop - deltaLeft - (-1 * (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).lengthYprop)) < backrebateHmin Then
                                            rwBottomLeft = ""
                                        End If
                                    Else
                                        If cabAreaIn.posXprop - deltaLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posXprop < backrebateHmin Then
                                            rwBottomLeft = ""
                                        End If
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And cabAreaIn.idLeftprop.Count = 0 Then
                                    rwBottomLeft = corner_back_x_TopLeft & "/" & deltaBottom & "/" & deltaLeft & "/" & corner_back_x_BottomLeft
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) >= 0 Then
                                        rwBottomLeft = deltaLeft & "/" & corner_back_x_BottomLeft
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop < cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posYprop > -cabDimensions.roomDepth1 + (cabAreaIn.posXprop - deltaLeft) Then
                                    rwBottomLeft = deltaLeft & "/" & corner_back_x_BottomLeft
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop > cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posYprop < -cabDimensions.roomDepth1 + (cabAreaIn.posXprop - deltaLeft) Then
                                    rwBottomLeft = corner_back_x_TopLeft & "/" & deltaBottom
                                Else

                                    ' Fallback: a four-value string combining both directions,
                                    ' cleared when bottomBehindBack is set.
                                    rwBottomLeft = corner_back_x_TopLeft & "/" & deltaBottom & "/" & deltaLeft & "/" & corner_back_x_BottomLeft

                                    If globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack Then
                                        rwBottomLeft = ""
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The bottom-right permission mirrors bottom-left, with the right part,
                ' draw_backright and the snap-right ids in place of the snap-left ones.
                Dim draw_backcontour_bottomright As Boolean = False
                If Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 And INI.Lesen("Design", "NoContourRebate", iniTelteDex) = "1") Then
                    If cabAreaIn.idBottomprop.Count > 0 And cabAreaIn.idRightprop.Count > 0 And toolDiameter > 0 And draw_backright Then
                        draw_backcontour_bottomright = True
                    ElseIf cabAreaIn.idBottomprop.Count > 0 And cabAreaIn.idRightprop.Count = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) >= 0 And toolDiameter > 0 And draw_backright Then
                        draw_backcontour_bottomright = True
                    ElseIf cabAreaIn.idRightprop.Count > 0 And cabAreaIn.idBottomprop.Count = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) = 31 And toolDiameter > 0 And draw_backright Then
                        draw_backcontour_bottomright = True
                    End If
                End If

                If draw_backcontour_bottomright Then
                    ' Without a right part the string pairs deltaRight with
                    ' corner_back_x_BottomLeft. Without a bottom part it pairs
                    ' corner_back_x_BottomRight with deltaBottom.
                    If cabAreaIn.idRightprop.Count = 0 Then
                        rwBottomRight = deltaRight & "/" & corner_back_x_BottomLeft
                    ElseIf cabAreaIn.idBottomprop.Count = 0 Then
                        rwBottomRight = corner_back_x_BottomRight & "/" & deltaBottom
                    ElseIf cabAreaIn.idBottomprop(index_partBottom) >= 0 And cabAreaIn.idRightprop(0) >= 0 Then
                        ' Empty Then: a negative bottom offset with the right part starting above
                        ' the lowered back bottom leaves no contour.
                        If cabAreaIn.cabAreaParameters.offsetBackBottom < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop > cabAreaIn.posZprop + cabAreaIn.cabAreaParameters.offsetBackBottom Then
                        Else
                            ' Empty Then: the behind-back bottom exception as for bottom-left,
                            ' here tested with cabOverlapBottomRight.
                            If Not back_alwaysbeforeleft And globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight <= 0 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).partName = cabConstants.nameBodenUnten Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).partName = cabConstants.nameRail) Then
                            Else
                                ' The right part reaches below the back bottom, starts left of the
                                ' back's right end (posXprop + widthprop + deltaRight), and has
                                ' angleLeftprop 0. The string then starts with deltaRight, and is
                                ' cleared when the vertical clearance is below backrebateHmin.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop < cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop < cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).angleLeftprop = 0 Then
                                    rwBottomRight = deltaRight & "/" & corner_back_x_BottomLeft

                                    If cabAreaIn.posZprop - deltaBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop < backrebateHmin Then
                                        rwBottomRight = ""
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop > cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).lengthXprop > cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight Then
                                    ' The right part starts above the back bottom and the chosen
                                    ' bottom part ends right of the back's right end. The string
                                    ' is then corner_back_x_BottomRight with deltaBottom. The
                                    ' clearance is the first bottom part's far end minus the
                                    ' back's right end. At 270 the far end is roomDepth1 +
                                    ' posYprop + lengthYprop, at 90 it is −posYprop, otherwise
                                    ' posXprop + lengthXprop.
                                    rwBottomRight = corner_back_x_BottomRight & "/" & deltaBottom

                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                        If cabDimensions.roomDepth1 + (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).lengthYprop) - (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) < backrebateHmin Then
                                            rwBottomRight = ""
                                        End If
                                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                        If -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posYprop - (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) < backrebateHmin Then
                                            rwBottomRight = ""
                                        End If
                                    Else
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).lengthXprop - (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) < backrebateHmin Then
                                            rwBottomRight = ""
                                        End If
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop < cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posXprop > -1 * (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) Then
                                    ' At cabAngleZprop 90 the bottom part's posXprop is compared
                                    ' with the negated back right end. At 270 its far X end is
                                    ' compared with the back right end. Either picks a two-value
                                    ' string with no clearance check.
                                    rwBottomRight = deltaRight & "/" & corner_back_x_BottomLeft
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop > cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posXprop < -1 * (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) Then
                                    rwBottomRight = corner_back_x_BottomRight & "/" & deltaBottom
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop < cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).lengthXprop > cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight Then
                                    rwBottomRight = deltaRight & "/" & corner_back_x_BottomLeft
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop > cabAreaIn.posZprop - deltaBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(index_partBottom)).lengthXprop < cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight Then
                                    rwBottomRight = corner_back_x_BottomRight & "/" & deltaBottom
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partName = cabConstants.nameMittelSeite Then
                                    ' A nameMittelSeite as first right part gives only the pair
                                    ' corner_back_x_BottomRight and deltaBottom.
                                    rwBottomRight = corner_back_x_BottomRight & "/" & deltaBottom
                                Else
                                    ' Fallback four-value string, cleared when bottomBehindBack is
                                    ' set.
                                    rwBottomRight = corner_back_x_BottomRight & "/" & deltaBottom & "/" & deltaRight & "/" & corner_back_x_BottomLeft
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack Then
                                        rwBottomRight = ""
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The top-left permission uses the same gates as bottom-left, but the no-left-part
                ' case only checks snap-left id 0. When the area has no top parts and its parent
                ' has some, the parent's ids are appended to cabAreaIn.idTopprop, changing the
                ' caller's area. The corner is then allowed whenever there is a saw diameter and
                ' draw_backleft.
                Dim draw_backcontour_topleft As Boolean = False
                If Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 And INI.Lesen("Design", "NoContourRebate", iniTelteDex) = "1") Then
                    If cabAreaIn.idTopprop.Count > 0 And cabAreaIn.idLeftprop.Count > 0 And toolDiameter > 0 And draw_backleft Then
                        draw_backcontour_topleft = True
                    ElseIf cabAreaIn.idTopprop.Count > 0 And cabAreaIn.idLeftprop.Count = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 And toolDiameter > 0 And draw_backleft Then
                        draw_backcontour_topleft = True
                    ElseIf cabAreaIn.idTopprop.Count = 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Count > 0 Then
                        For Each idTopAr As Integer In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop
                            cabAreaIn.idTopprop.Add(idTopAr)
                        Next
                        draw_backcontour_topleft = toolDiameter > 0 And draw_backleft
                    End If
                End If

                ' Without a left part the string pairs deltaLeft with corner_back_x_TopRight.
                If draw_backcontour_topleft Then
                    If cabAreaIn.idLeftprop.Count = 0 Then
                        rwTopLeft = deltaLeft & "/" & corner_back_x_TopRight
                    ElseIf cabAreaIn.idTopprop(0) >= 0 And cabAreaIn.idLeftprop(0) >= 0 Then
                        ' topPartType marks a first top part named nameBodenOben or nameRail; the
                        ' topBehindBack exceptions below depend on it.
                        Dim topPartType As Boolean = False
                        If cabAreaIn.idTopprop.Count <> 0 Then If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partName = cabConstants.nameBodenOben Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partName = cabConstants.nameRail Then topPartType = True
                        ' A negative offsetBackTop leaves the top-left corner plain.
                        If Not (cabAreaIn.cabAreaParameters.offsetBackTop < 0) Then

                            ' Behind-back top with back_alwaysbeforeleft off: a string is made
                            ' only when the left part rises above the back's top and the top part
                            ' starts right of the back's left edge. There is no clearance check in
                            ' this case.
                            If Not back_alwaysbeforeleft And globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And topPartType Then

                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop > cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posXprop > cabAreaIn.posXprop - deltaLeft Then
                                    rwTopLeft = deltaLeft & "/" & corner_back_x_TopRight
                                End If
                            Else
                                ' The left part rises above the back's top and its right end lies
                                ' right of the back's left edge. The string is then deltaLeft with
                                ' corner_back_x_TopRight, cleared when the part's top minus the
                                ' back's top is below backrebateHmin.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop > cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthXprop > cabAreaIn.posXprop - deltaLeft Then
                                    rwTopLeft = deltaLeft & "/" & corner_back_x_TopRight

                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop - (cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop) < backrebateHmin Then
                                        rwTopLeft = ""
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop < cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posXprop < cabAreaIn.posXprop - deltaLeft Then
                                    ' The left part ends below the back's top and the top part
                                    ' starts left of the back's left edge. The string is then
                                    ' corner_back_x_TopLeft with deltaTop. It has the same
                                    ' per-angle horizontal clearance as bottom-left, measured to
                                    ' the first top part.
                                    rwTopLeft = corner_back_x_TopLeft & "/" & deltaTop

                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                        If cabAreaIn.posXprop - deltaLeft - (cabDimensions.roomDepth1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop) < backrebateHmin Then
                                            rwTopLeft = ""
                                        End If
                                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                        If cabAreaIn.posXprop - deltaLeft - (-1 * (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).lengthYprop)) < backrebateHmin Then
                                            rwTopLeft = ""
                                        End If
                                    Else
                                        If cabAreaIn.posXprop - deltaLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posXprop < backrebateHmin Then
                                            rwTopLeft = ""
                                        End If
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop > cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop > -cabDimensions.roomDepth1 + (cabAreaIn.posXprop - deltaLeft) Then
                                    ' At 270 and 90 the top part's posYprop is compared with the
                                    ' back's left X, offset by −roomDepth1 at 270 and negated at
                                    ' 90. The result picks a two-value string with no clearance
                                    ' check.
                                    rwTopLeft = deltaLeft & "/" & corner_back_x_TopRight
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop < cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop < -cabDimensions.roomDepth1 + (cabAreaIn.posXprop - deltaLeft) Then
                                    rwTopLeft = corner_back_x_TopLeft & "/" & deltaTop
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop > cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop > -1 * (cabAreaIn.posXprop - deltaLeft) Then
                                    rwTopLeft = deltaLeft & "/" & corner_back_x_TopRight
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).lengthZprop < cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop < -1 * (cabAreaIn.posXprop - deltaLeft) Then
                                    rwTopLeft = corner_back_x_TopLeft & "/" & deltaTop
                                Else
                                    ' Fallback four-value string, cleared when topBehindBack is
                                    ' set and topPartType marks a nameBodenOben or nameRail top.
                                    rwTopLeft = corner_back_x_TopLeft & "/" & deltaTop & "/" & deltaLeft & "/" & corner_back_x_TopRight
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And topPartType Then
                                        rwTopLeft = ""
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The top-right permission has only the two neighbour layouts and no parent
                ' fallback. Ids appended by the top-left rule, when it ran, are already in
                ' idTopprop here.
                Dim draw_backcontour_topright As Boolean = False

                If Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 And INI.Lesen("Design", "NoContourRebate", iniTelteDex) = "1") Then
                    If cabAreaIn.idTopprop.Count > 0 And cabAreaIn.idRightprop.Count > 0 And toolDiameter > 0 And draw_backright Then
                        draw_backcontour_topright = True
                    ElseIf cabAreaIn.idTopprop.Count > 0 And cabAreaIn.idRightprop.Count = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapRight(1) >= 0 And toolDiameter > 0 And draw_backright Then
                        draw_backcontour_topright = True
                    End If
                End If


                ' The top-right rules mirror top-left with the right part. Without a right part
                ' the string pairs deltaRight with corner_back_x_TopRight.
                If draw_backcontour_topright Then
                    If cabAreaIn.idRightprop.Count = 0 Then
                        rwTopRight = deltaRight & "/" & corner_back_x_TopRight
                    ElseIf cabAreaIn.idTopprop(0) >= 0 And cabAreaIn.idRightprop(0) >= 0 Then
                        Dim TopParttype As Boolean = False
                        If cabAreaIn.idTopprop.Count <> 0 Then If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partName = cabConstants.nameBodenOben Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partName = cabConstants.nameRail Then TopParttype = True
                        If Not (cabAreaIn.cabAreaParameters.offsetBackTop < 0) Then
                            If Not back_alwaysbeforeleft And globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And TopParttype Then
                                ' Behind-back top: a string is made only when the right part rises
                                ' above the back's top and the top part's far end lies left of the
                                ' back's right end.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthZprop > cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).lengthXprop < cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight Then
                                    rwTopRight = deltaRight & "/" & corner_back_x_TopRight
                                End If
                            Else
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthZprop > cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posXprop < cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight Then
                                    ' Cleared when the right part's top lies less than
                                    ' backrebateHmin above the back's top.
                                    rwTopRight = deltaRight & "/" & corner_back_x_TopRight

                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthZprop - (cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop) < backrebateHmin Then
                                        rwTopRight = ""
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthZprop < cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).lengthXprop > cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight Then
                                    ' The right part ends below the back's top and the top part's
                                    ' far end lies right of the back's right end. The string is
                                    ' then corner_back_x_BottomRight with deltaTop, with the
                                    ' per-angle horizontal clearance from the back's right end to
                                    ' the top part's far end.
                                    rwTopRight = corner_back_x_BottomRight & "/" & deltaTop
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                        If cabDimensions.roomDepth1 + (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).lengthYprop) - (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) < backrebateHmin Then
                                            rwTopRight = ""
                                        End If
                                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                        If -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop - (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) < backrebateHmin Then
                                            rwTopRight = ""
                                        End If
                                    Else
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).lengthXprop - (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) < backrebateHmin Then
                                            rwTopRight = ""
                                        End If
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthZprop > cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop > -1 * (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) Then
                                    rwTopRight = deltaRight & "/" & corner_back_x_TopRight
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).lengthZprop < cabAreaIn.posZprop + cabAreaIn.heightprop + deltaTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).posYprop < -1 * (cabAreaIn.posXprop + cabAreaIn.widthprop + deltaRight) Then
                                    rwTopRight = deltaRight & "/" & corner_back_x_TopRight
                                Else
                                    ' Fallback four-value string, cleared when topBehindBack is
                                    ' set and TopParttype marks a nameBodenOben or nameRail top.
                                    rwTopRight = corner_back_x_BottomRight & "/" & deltaTop & "/" & deltaRight & "/" & corner_back_x_TopRight
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And TopParttype Then
                                        rwTopRight = ""
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' The default back thickness comes from partType(9). A backup part with the matching
            ' id string can replace it.
            Dim backThickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness

            ' rwName joins areaIDString, "_part_" and nameRW. It is matched against partIDStr in
            ' globalVars.cabPartsBackupList, and only the first match is used.
            Dim rwName As String = cabAreaIn.cabAreaParameters.areaIDString & "_part_" & cabConstants.nameRW
            Dim backPartBackupList As List(Of cabPartsParameter) = (From cabPart In globalVars.cabPartsBackupList Where cabPart.partIDStr = rwName).ToList
            If backPartBackupList.Count > 0 Then
                ' When the match has a panel material, missing veneer and surface entries on both
                ' faces are filled with new objects first, so the sum can read every layer. The
                ' thickness is the panel plus both veneers plus both surfaces.
                If backPartBackupList.Item(0).partMaterialPanel IsNot Nothing Then
                    If backPartBackupList.Item(0).partMaterialVeneerOutside Is Nothing Then
                        backPartBackupList.Item(0).partMaterialVeneerOutside = New Veneers
                    End If
                    If backPartBackupList.Item(0).partMaterialVeneerInside Is Nothing Then
                        backPartBackupList.Item(0).partMaterialVeneerInside = New Veneers
                    End If
                    If backPartBackupList.Item(0).partMaterialSurfaceOutside Is Nothing Then
                        backPartBackupList.Item(0).partMaterialSurfaceOutside = New Surfaces
                    End If
                    If backPartBackupList.Item(0).partMaterialSurfaceInside Is Nothing Then
                        backPartBackupList.Item(0).partMaterialSurfaceInside = New Surfaces
                    End If
                    backThickness = backPartBackupList.Item(0).partMaterialPanel.panelThickness + backPartBackupList.Item(0).partMaterialVeneerInside.veneerThickness + backPartBackupList.Item(0).partMaterialVeneerOutside.veneerThickness + backPartBackupList.Item(0).partMaterialSurfaceInside.surfaceThickness + backPartBackupList.Item(0).partMaterialSurfaceOutside.surfaceThickness
                End If
            End If

            ' A corner string containing a minus sign, from any negative number in it, is dropped,
            ' so that corner stays plain.
            If rwTopRight.Contains("-") Then rwTopRight = ""
            If rwBottomRight.Contains("-") Then rwBottomRight = ""
            If rwTopLeft.Contains("-") Then rwTopLeft = ""
            If rwBottomLeft.Contains("-") Then rwBottomLeft = ""

            Dim tempRWTopRight, tempRWTopLeft, tempRWBottomRight, tempRWBottomLeft As String
            tempRWTopRight = rwTopRight
            tempRWTopLeft = rwTopLeft
            tempRWBottomRight = rwBottomRight
            tempRWBottomLeft = rwBottomLeft

            ' Sides given as an inner polygon shift the back. deltaLeft loses the X distance from
            ' area 0's left edge to the last left polygon point, and deltaRight loses the distance
            ' from the last right polygon point to area 0's right end. For example, a last left x
            ' of 120 with area 0 at 100 takes 20 off. This runs after the corner strings are
            ' built, so they do not include it.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygonInside.Count > 0 Then
                deltaLeft = deltaLeft - (globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygonInside.Last.x - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop)
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygonInside.Count > 0 Then
                deltaRight = deltaRight - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygonInside.Last.x)
            End If
            cabRWleft = deltaLeft
            cabRWright = deltaRight
            cabRWtop = deltaTop
            cabRWbottom = deltaBottom

            ' Part count before drawing. It is compared with the count afterwards to learn whether
            ' drawPart appended anything.
            Dim startOfMiddle As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count

            ' First placement: sub-areas below 10, when back levels are not divided or the cabinet
            ' has neither horizontal nor vertical dividers. And binds tighter than Or inside the
            ' brackets. The back sits at the area's rear, posYprop + depthprop, with
            ' backThickness.
            If cabAreaIn.idSubAreaprop < 10 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel = 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0) Then

                drawPart(cabAreaIn.posXprop - deltaLeft, cabAreaIn.posYprop + cabAreaIn.depthprop, cabAreaIn.posZprop - deltaBottom, cabAreaIn.widthprop + deltaLeft + deltaRight, backThickness, cabAreaIn.heightprop + deltaBottom + deltaTop, cabAreaIn.idCAprop, cabConstants.nameRW, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                ' A visible back is drawn after the nameRW part, with freshly computed deltas.
                ' Compared with the visible-only path: cabGapInside2MS has no −1 fallback, and a
                ' nameBodenUnten or nameRail bottom uses the partType(2) thickness. Area 0 without
                ' bottom parts only adds visibleBackOverlapBottom to the half-thickness default.
                If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackPanel Then
                    deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDLeft).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    If Math.Abs(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop) < 0.01 Then
                        deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSideInsideLeft).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                        deltaLeft = deltaLeft + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapLeft
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                        deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS / 2
                    End If

                    deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    If Math.Abs(cabAreaIn.posXprop + cabAreaIn.widthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 Then
                        deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
                        deltaRight = deltaRight + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapRight
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                        deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS / 2
                    End If
                    deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    If cabAreaIn.idBottomprop.Count > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenUnten Then
                            deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

                            deltaBottom = deltaBottom + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameRail Then
                            deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

                            deltaBottom = deltaBottom + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom
                        End If
                    ElseIf cabAreaIn.idCAprop = 0 Then
                        deltaBottom = deltaBottom + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom
                    End If

                    deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    If cabAreaIn.idTopprop.Count > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenOben Then
                            deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSideInsideTop).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop

                            deltaTop = deltaTop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameRail Then
                            deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSideInsideTop).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop

                            deltaTop = deltaTop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop
                        End If
                    ElseIf cabAreaIn.idCAprop = 0 Then
                        deltaTop = deltaTop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop
                    End If


                    ' Strip mode, full-width mode and the normal visible back work as in the
                    ' visible-only path, with the deltas just computed.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop > 50 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop < 151 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom < 5 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom = Int(globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom) Then
                        Dim backY As Double
                        backY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist

                        If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom >= 2 Then
                            drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                            drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop + cabAreaIn.heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom = 3 Or globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom = 1 Then
                            drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop / 2, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom * -1 >= globalVars.cabHeight Then
                        drawPart(cabAreaIn.posXprop - deltaLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom * -1, cabAreaIn.widthprop + deltaLeft + deltaRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    Else
                        drawPart(cabAreaIn.posXprop - deltaLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop, cabAreaIn.posZprop - deltaBottom, cabAreaIn.widthprop + deltaLeft + deltaRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, cabAreaIn.heightprop + deltaBottom + deltaTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If
                End If

            ElseIf cabAreaIn.idSubAreaprop < 10 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel <> 0 And ((cabAreaIn.posYprop - cabAreaIn.cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop >= -globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop) Or cabAreaIn.idLevelprop > 1) And cabAreaIn.idCAprop > 0 Then
                'depth
                Dim topbackdeltaY As Double = 0
                ' topbackdeltaY moves the back in Y by the negated yDiffFront of this area, or of
                ' the parent when this area's is 0. For a negative parent yDiffFront the
                ' partType(9) thickness is also subtracted. For example, parent yDiffFront −50
                ' with thickness 8 gives 50 − 8 = 42.
                If cabAreaIn.cabAreaParameters.yDiffFront <> 0 Then
                    topbackdeltaY = -1 * cabAreaIn.cabAreaParameters.yDiffFront
                    If cabAreaIn.cabAreaParameters.yDiffFront > 0 Then
                        topbackdeltaY = -1 * cabAreaIn.cabAreaParameters.yDiffFront
                    Else
                        topbackdeltaY = -1 * cabAreaIn.cabAreaParameters.yDiffFront
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.yDiffFront <> 0 Then
                    topbackdeltaY = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.yDiffFront
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.yDiffFront > 0 Then
                        topbackdeltaY = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.yDiffFront
                    Else
                        topbackdeltaY = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.yDiffFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
                    End If
                End If


                ' Second placement covers sub-areas below 10 with divided back levels, in areas
                ' other than 0. The area's front, less yDiffFront, must lie within
                ' cabParaDepthprop of cabPosYprop, or the area must be on level 2 or higher. The
                ' nameRW back is shifted by topbackdeltaY. Areas matching neither placement get no
                ' nameRW part, and the tagging below is skipped.
                drawPart(cabAreaIn.posXprop - deltaLeft, cabAreaIn.posYprop + cabAreaIn.depthprop + topbackdeltaY, cabAreaIn.posZprop - deltaBottom, cabAreaIn.widthprop + deltaLeft + deltaRight, backThickness, cabAreaIn.heightprop + deltaBottom + deltaTop, cabAreaIn.idCAprop, cabConstants.nameRW, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                ' Visible back for this placement. For cabDetailMS = 2, cabGapInside2MS = −1 gives
                ' the full partType(29) thickness on the left, and the right side has no −1
                ' fallback. Only nameBodenUnten extends the bottom; nameBodenOben or nameRail
                ' extend the top. Area 0 gets no overlap fallback here.
                If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackPanel Then
                    deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDLeft).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    If Math.Abs(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop) < 0.01 Then
                        deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSideInsideLeft).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                        deltaLeft = deltaLeft + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapLeft
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS = -1 Then
                        deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                        deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS / 2
                    End If

                    deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    If Math.Abs(cabAreaIn.posXprop + cabAreaIn.widthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 Then
                        deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
                        deltaRight = deltaRight + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapRight
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                        deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS / 2
                    End If

                    deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    If cabAreaIn.idBottomprop.Count > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenUnten Then
                            deltaBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

                            deltaBottom = deltaBottom + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom
                        End If
                    End If
                    deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    If cabAreaIn.idTopprop.Count > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameBodenOben Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partListArray(cabConstants.partArrayListID) = cabConstants.nameRail Then
                            deltaTop = globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.partTypeIDSideInsideTop).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop

                            deltaTop = deltaTop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop
                        End If
                    End If


                    ' An area with fronts widens the visible back by the front overlaps. When a
                    ' vertical overlap and its delta are both 0, that edge comes from the front
                    ' span: FrontAreaZMinOn plus half the inside gap for the bottom,
                    ' FrontAreaZMaxOn minus half the gap for the top. For example, posZprop 300,
                    ' FrontAreaZMinOn 280 and gap 2 give deltaBottom 300 − 281 = 19.
                    If cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
                        deltaLeft = deltaLeft + cabAreaIn.cabAreaParameters.overlapFrontLeft
                        deltaRight = deltaRight + cabAreaIn.cabAreaParameters.overlapFrontRight

                        deltaBottom = deltaBottom + cabAreaIn.cabAreaParameters.overlapFrontBottom
                        deltaTop = deltaTop + cabAreaIn.cabAreaParameters.overlapFrontTop

                        If cabAreaIn.cabAreaParameters.overlapFrontBottom = 0 And deltaBottom = 0 Then
                            deltaBottom = cabAreaIn.posZprop - (cabAreaIn.cabAreaParameters.FrontAreaZMinOn + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2)
                        End If
                        If cabAreaIn.cabAreaParameters.overlapFrontTop = 0 And deltaTop = 0 Then
                            deltaTop = cabAreaIn.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2 - (cabAreaIn.posZprop + cabAreaIn.heightprop)
                        End If
                    End If

                    ' Strip mode here has no whole-number test on visibleBackOverlapBottom. An
                    ' offsetBackBottom larger than the strip height clears noSichtR_top, which
                    ' removes the strip at posZprop. An offsetBackTop larger than it clears
                    ' noSichtR_bottom, which removes the strip at the area's top.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop > 50 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop < 151 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom < 5 And globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom > 0 Then
                        Dim noSichtR_top As Boolean = True
                        If cabAreaIn.cabAreaParameters.offsetBackBottom > globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop Then noSichtR_top = False
                        Dim noSichtR_bottom As Boolean = True
                        If cabAreaIn.cabAreaParameters.offsetBackTop > globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop Then noSichtR_bottom = False
                        Dim backY As Double
                        backY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist

                        ' Pattern 3 always draws the middle strip and draws the outer two subject
                        ' to those flags. The other patterns draw as in the visible-only path,
                        ' without the flags.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom = 3 Then
                            If noSichtR_top Then
                                drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                            End If
                            If noSichtR_bottom Then
                                drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop + cabAreaIn.heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                            End If
                            drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop / 2, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        Else
                            If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom >= 2 Then
                                drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop + cabAreaIn.heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                            End If
                            If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom = 3 Or globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom = 1 Then
                                drawPart(cabAreaIn.posXprop, backY, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop / 2, cabAreaIn.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                            End If
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom * -1 >= globalVars.cabHeight Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapRight = -1 Or Not False Then
                            ' Full-width mode uses visibleBackOverlapRight and
                            ' visibleBackOverlapLeft directly as side deltas. The panel spans
                            ' globalVars.cabWidth from cabPosXprop, so it covers the cabinet width
                            ' rather than the area.
                            deltaRight = globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapRight
                            deltaLeft = globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapLeft
                            Dim exBack As Boolean = False
                            ' Scans the cabinet for a nameSichtRückwand part; the full-width panel
                            ' is drawn by area 1, or by any area while no such part exists yet.
                            For i As Integer = 0 To globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(i).partName = cabConstants.nameSichtRückwand Then exBack = True
                            Next
                            If cabAreaIn.idCAprop = 1 Or Not exBack Then
                                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - deltaLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom * -1, globalVars.cabWidth + deltaLeft + deltaRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                            End If
                        Else
                            drawPart(cabAreaIn.posXprop - deltaLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom * -1, cabAreaIn.widthprop + deltaLeft + deltaRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        End If

                    Else
                        ' Normal case: a visible back over the area plus its deltas, at
                        ' cabPosYprop with the partType(51) thickness.
                        drawPart(cabAreaIn.posXprop - deltaLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop, cabAreaIn.posZprop - deltaBottom, cabAreaIn.widthprop + deltaLeft + deltaRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(51).partTypeThickness, cabAreaIn.heightprop + deltaBottom + deltaTop, cabAreaIn.idCAprop, cabConstants.nameSichtRückwand, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If
                End If
            End If

            ' When neither placement appended a part, the two counts match and nothing below runs,
            ' so the corner strings of this area are simply cleared at the end.
            Dim endOfMiddle As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count

            If endOfMiddle > startOfMiddle Then
                tempRWBottomLeft = rwBottomLeft
                tempRWBottomRight = rwBottomRight
                tempRWTopLeft = rwTopLeft
                tempRWTopRight = rwTopRight


                ' drawPart appends to cabPartList, so the back just drawn is the last part. It is
                ' the first part from startOfMiddle on when visible backs were appended after it.
                ' Corner strings and grooves are written to the part at index_rw.
                Dim index_rw As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partName = cabConstants.nameSichtRückwand Then index_rw = startOfMiddle
                ' When the two parts ending at index_rw are both nameRW, the corners are split
                ' between them: bottom-left and top-left go to index_rw, and bottom-right and
                ' top-right go to index_rw − 1. Under startPelraTo all four always go to index_rw.
                Dim exDouble As Boolean = False
                ' The pair test only runs when the cabinet holds more than two parts.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count > 2 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partName = cabConstants.nameRW And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw - 1).partName = cabConstants.nameRW Then exDouble = True
                End If
                If Not exDouble Or globalVars.startPelraTo Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partListArray(cabConstants.partArrayListIDrwList1) = tempRWBottomLeft
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partListArray(cabConstants.partArrayListIDrwList1A) = tempRWBottomRight
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partListArray(cabConstants.partArrayListIDrwList1B) = tempRWTopLeft
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partListArray(cabConstants.partArrayListIDrwList1C) = tempRWTopRight
                    ' Val reads only the leading number of each string, the text before the first
                    ' "/". Any string whose first number is positive marks the part
                    ' non-rectangular. For example, Val of "8/30" is 8, while an empty string
                    ' gives 0.
                    If Val(tempRWBottomRight) > 0 Or Val(tempRWBottomLeft) > 0 Or Val(tempRWTopLeft) > 0 Or Val(tempRWTopRight) > 0 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partNonRectangular = 1
                    End If
                Else
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partListArray(cabConstants.partArrayListIDrwList1) = tempRWBottomLeft
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw - 1).partListArray(cabConstants.partArrayListIDrwList1A) = tempRWBottomRight
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partListArray(cabConstants.partArrayListIDrwList1B) = tempRWTopLeft
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw - 1).partListArray(cabConstants.partArrayListIDrwList1C) = tempRWTopRight
                    ' In the split case both nameRW parts are marked when any corner string starts
                    ' with a positive number.
                    If Val(tempRWBottomRight) > 0 Or Val(tempRWBottomLeft) > 0 Or Val(tempRWTopLeft) > 0 Or Val(tempRWTopRight) > 0 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partNonRectangular = 1
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw - 1).partNonRectangular = 1
                    End If
                End If

                ' Rebates are added only for details 1 and 5, to a nameRW part.
                ' cabBackMaxGrooveWidth must be positive and below maxHeight, the part's length
                ' entry in partListArray converted by CDbl. For example, 5 against 720 passes.
                Dim maxGroove As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMaxGrooveWidth
                Dim maxHeight As Double = CDbl(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partListArray(cabConstants.partArrayListIDLength))

                If maxGroove > 0 And maxGroove < maxHeight And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5) Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).partName = cabConstants.nameRW Then

                        ' At cabAngleZprop 0 the part's own X and Z limits are used. Each groove
                        ' gets its band's X and Z limits at the far Y, rebatePosYEnd, and the Y
                        ' difference from posYprop + maxGroove to that far Y. It also gets the
                        ' matching cabRW value, a length and direction (0, −1, 0). The left band's
                        ' far Y is posYprop + lengthYprop; the other bands use posYprop +
                        ' maxHeight.
                        Dim rebatePosXStart As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop
                        Dim rebatePosXEnd As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + cabRWleft
                        Dim rebatePosYStart As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + maxGroove
                        Dim rebatePosYEnd As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop
                        Dim rebatePosZStart As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop
                        Dim rebatePosZEnd As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                            Dim arXstart As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).idParentAreaprop).posXprop
                            Dim arXend As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).idParentAreaprop).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).idParentAreaprop).widthprop

                            ' The left band is cabRWleft wide at the part's start. It is added
                            ' only when cabRWleft is positive and smaller than lengthYprop, and
                            ' the part starts left of its parent area. For example, a part at X 92
                            ' with the area at 100 and cabRWleft 8 qualifies.
                            If cabRWleft > 0 And cabRWleft < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop And rebatePosXStart < arXstart Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXStart, rebatePosYEnd, rebatePosZStart, rebatePosXEnd, rebatePosYEnd, rebatePosZEnd, rebatePosYEnd - rebatePosYStart, cabRWleft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop, "rebate", New vec3DTC(0, -1, 0)))
                            End If

                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthXprop
                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + maxGroove
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop - cabRWtop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop
                            ' The top band is cabRWtop high at the part's top and runs the full X
                            ' length, with no area-edge test.
                            If cabRWtop > 0 And cabRWtop < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXStart, rebatePosYEnd, rebatePosZStart, rebatePosXEnd, rebatePosYEnd, rebatePosZEnd, rebatePosYEnd - rebatePosYStart, cabRWtop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop, "rebate", New vec3DTC(0, -1, 0)))
                            End If

                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthXprop - cabRWright
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthXprop
                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + maxGroove
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop
                            ' The right band covers the last cabRWright of the X length. It is
                            ' added only when the part ends right of its parent area.
                            If cabRWright > 0 And cabRWright < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop And rebatePosXEnd > arXend Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXStart, rebatePosYEnd, rebatePosZStart, rebatePosXEnd, rebatePosYEnd, rebatePosZEnd, rebatePosYEnd - rebatePosYStart, cabRWright, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop, "rebate", New vec3DTC(0, -1, 0)))
                            End If

                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthXprop
                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + maxGroove
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + cabRWbottom
                            ' The bottom band is cabRWbottom high at the part's bottom and runs
                            ' the full X length.
                            If cabRWbottom > 0 And cabRWbottom < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXStart, rebatePosYEnd, rebatePosZStart, rebatePosXEnd, rebatePosYEnd, rebatePosZEnd, rebatePosYEnd - rebatePosYStart, cabRWbottom, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop, "rebate", New vec3DTC(0, -1, 0)))
                            End If
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            ' At cabAngleZprop 90, area X positions map to negated values, the
                            ' side bands run along the part's Y, and every band sits in X between
                            ' posXprop + maxGroove and posXprop + maxHeight, with direction (−1,
                            ' 0, 0). Each cabRW value must be positive and below maxHeight.
                            Dim arXstart As Double = -globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).idParentAreaprop).posXprop
                            Dim arXend As Double = -globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).idParentAreaprop).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).idParentAreaprop).widthprop

                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop - cabRWleft
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop
                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxGroove
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop
                            ' The left band lies at the far Y end of the part and needs that end
                            ' beyond the mapped area start.
                            If cabRWleft > 0 And cabRWleft < maxHeight And rebatePosYEnd > arXstart Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXEnd, rebatePosYStart, rebatePosZStart, rebatePosXEnd, rebatePosYEnd, rebatePosZEnd, rebatePosXEnd - rebatePosXStart, cabRWleft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop, "rebate", New vec3DTC(-1, 0, 0)))
                            End If

                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop
                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxGroove
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop - cabRWtop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop
                            If cabRWtop > 0 And cabRWtop < maxHeight Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXEnd, rebatePosYStart, rebatePosZStart, rebatePosXEnd, rebatePosYEnd, rebatePosZEnd, rebatePosXEnd - rebatePosXStart, cabRWtop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop, "rebate", New vec3DTC(-1, 0, 0)))
                            End If

                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + cabRWright
                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxGroove
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop
                            ' The right band lies at the Y start of the part and needs that start
                            ' before the mapped area end.
                            If cabRWright > 0 And cabRWright < maxHeight And rebatePosYStart < arXend Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXEnd, rebatePosYStart, rebatePosZStart, rebatePosXEnd, rebatePosYEnd, rebatePosZEnd, rebatePosXEnd - rebatePosXStart, cabRWright, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop, "rebate", New vec3DTC(-1, 0, 0)))
                            End If

                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop
                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxGroove
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + cabRWbottom
                            If cabRWbottom > 0 And cabRWbottom < maxHeight Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXEnd, rebatePosYStart, rebatePosZStart, rebatePosXEnd, rebatePosYEnd, rebatePosZEnd, rebatePosXEnd - rebatePosXStart, cabRWbottom, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop, "rebate", New vec3DTC(-1, 0, 0)))
                            End If
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                            ' At cabAngleZprop 270, area X maps to −roomDepth1 + posXprop. Bands
                            ' sit in X from posXprop + maxHeight − maxGroove to posXprop +
                            ' maxHeight, with direction (1, 0, 0). The left band uses the Y start
                            ' of the part and the right band the Y end.
                            Dim arXstart As Double = -cabDimensions.roomDepth1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).idParentAreaprop).posXprop
                            Dim arXend As Double = -cabDimensions.roomDepth1 + (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).idParentAreaprop).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).idParentAreaprop).widthprop)

                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + cabRWleft
                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight - maxGroove
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop
                            ' The left band needs the part's Y start before the mapped area start.
                            If cabRWleft > 0 And cabRWleft < maxHeight And rebatePosYStart < arXstart Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXStart, rebatePosYStart, rebatePosZStart, rebatePosXStart, rebatePosYEnd, rebatePosZEnd, maxHeight - (rebatePosXEnd - rebatePosXStart), cabRWleft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop, "rebate", New vec3DTC(1, 0, 0)))
                            End If

                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop
                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight - maxGroove
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop - cabRWtop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop
                            If cabRWtop > 0 And cabRWtop < maxHeight Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXStart, rebatePosYStart, rebatePosZStart, rebatePosXStart, rebatePosYEnd, rebatePosZEnd, maxHeight - (rebatePosXEnd - rebatePosXStart), cabRWtop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop, "rebate", New vec3DTC(1, 0, 0)))
                            End If

                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop - cabRWright
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop
                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight - maxGroove
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop
                            ' The right band needs the part's Y end beyond the mapped area end.
                            If cabRWright > 0 And cabRWright < maxHeight And rebatePosYEnd > arXend Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXStart, rebatePosYStart, rebatePosZStart, rebatePosXStart, rebatePosYEnd, rebatePosZEnd, maxHeight - (rebatePosXEnd - rebatePosXStart), cabRWright, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthZprop, "rebate", New vec3DTC(1, 0, 0)))
                            End If

                            rebatePosYStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop
                            rebatePosYEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop
                            rebatePosXStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight - maxGroove
                            rebatePosXEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posXprop + maxHeight
                            rebatePosZStart = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop
                            rebatePosZEnd = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).posZprop + cabRWbottom
                            If cabRWbottom > 0 And cabRWbottom < maxHeight Then
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, index_rw, New cabParts.Groove(rebatePosXStart, rebatePosYStart, rebatePosZStart, rebatePosXStart, rebatePosYEnd, rebatePosZEnd, maxHeight - (rebatePosXEnd - rebatePosXStart), cabRWbottom, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(index_rw).lengthYprop, "rebate", New vec3DTC(1, 0, 0)))
                            End If
                        End If

                    End If
                End If
            End If


            ' Clears the shared corner strings after they have been copied onto the part, so their
            ' values do not outlast this call.
            rwBottomLeft = ""
            rwTopLeft = ""
            rwBottomRight = ""
            rwTopRight = ""

        End If

    End Sub

End Module
