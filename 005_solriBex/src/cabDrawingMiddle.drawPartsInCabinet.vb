' Builds the panels, machining and hardware for one area of the active cabinet's middle section.
' Every setting is read from globalVars.cabParameterList(globalVars.cabParameterActive), and
' results go out through cabDrawing.drawPart, the helper draw routines, cabArea.idBackprop and the
' global part list. The single Sub first either boxes a leaf area in its own four panels (detail
' mode 4) or places dividers, backs and rows of holes. It then always hands fronts, interiors and
' free patterns to their routines. Next it adds back-wall mounting holes, plinth panels and the
' bottom trim where the area sits at the qualifying level. Finally it cuts LED grooves into
' existing parts whose ids the area holds in idTopprop, idBottomprop, idLeftprop and idRightprop,
' so those id lists and cabPartList must be filled before it runs.
Imports System.Math
Imports solriBex.cabConstants

Partial Module cabDrawingMiddle


    ''' <summary>
    ''' Called once per area and returns nothing; it works only by side effects. These are parts
    ''' drawn through cabDrawing.drawPart and the draw helpers, ids appended to cabArea.idBackprop,
    ''' and grooves, hardware entries and warning marks added to parts already in cabPartList. Every
    ''' global lookup goes through the active parameter set, so globalVars.cabParameterActive must
    ''' point at the cabinet being built before the call. Fronts, interiors, free patterns,
    ''' back-wall holes, plinth, bottom trim and LEDs are handled after the first big branch,
    ''' whichever side of it ran.
    ''' </summary>
    Public Sub drawPartsInCabinetMiddle(cabArea As cabArea)

        ' Detail mode 4 on any area below the root replaces the whole divider, back and hole logic
        ' with a self-contained box per area. VB's And evaluates both operands, so the cabDetailMS
        ' lookup happens even for level 0 areas. Level 0 areas, and areas in any other detail
        ' mode, take the Else path instead.
        If cabArea.idLevelprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 4 Then
            ' Only leaf areas get the box. An area with any horizontal or vertical divider, a
            ' sub-area with idSubAreaprop 10, or one with a nonzero idCI draws nothing in this
            ' branch.
            If cabArea.cabAreaParameters.noHDivider = 0 And cabArea.cabAreaParameters.noVDivider = 0 And cabArea.idSubAreaprop <> 10 And cabArea.idCI = 0 Then
                ' Bottom panel in the XY plane at the area's own posZ, spanning the full area
                ' width and depth with partType(2)'s thickness. It therefore sits inside the
                ' area's height rather than below it.
                cabDrawing.drawPart(cabArea.posXprop, cabArea.posYprop, cabArea.posZprop, cabArea.widthprop, cabArea.depthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness, 0, nameBodenUnten, "XY", cabArea.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                ' Top panel, raised by the area height minus partType(1)'s thickness so that its
                ' upper face meets the area's top. Example: posZ 100, height 700 and thickness 19
                ' put it at z 781, ending at 800.
                cabDrawing.drawPart(cabArea.posXprop, cabArea.posYprop, cabArea.posZprop + cabArea.heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness, cabArea.widthprop, cabArea.depthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness, 0, nameBodenOben, "XY", cabArea.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                ' Left side in the YZ plane at the area's left edge, partType(5) thick and full
                ' area depth and height. It overlaps the ends of the bottom and top panels drawn
                ' just above, which themselves span the full width.
                cabDrawing.drawPart(cabArea.posXprop, cabArea.posYprop, cabArea.posZprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, cabArea.depthprop, cabArea.heightprop, 0, nameSeiteLinks, "YZ", cabArea.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                ' Right side mirrors the left: x is the area's right edge minus partType(6)'s
                ' thickness. Example: posX 0, width 600 and thickness 19 give x 581, so the panel
                ' ends exactly at 600.
                cabDrawing.drawPart(cabArea.posXprop + cabArea.widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness, cabArea.posYprop, cabArea.posZprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness, cabArea.depthprop, cabArea.heightprop, 0, nameSeiteRechts, "YZ", cabArea.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
            End If

        Else

            'draw horizontal dividers ************************************************************************************
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop > 0 Then
                ' Top divider panels come only from level 1 areas that are not sub-area 10 and
                ' have idCI 0. The cabinet must also be set to divide at the top and have at least
                ' one vertical divider; without vertical dividers no area draws them here.
                If cabArea.idLevelprop = 1 And cabArea.idSubAreaprop <> 10 And cabArea.idCI = 0 Then
                    drawcabToppanelMiddle(cabArea)

                End If
            End If

            ' Same gate for the bottom panel, driven by cabDivideBottom instead of cabDivideTop
            ' and again requiring at least one vertical divider.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop > 0 Then
                If cabArea.idLevelprop = 1 And cabArea.idSubAreaprop <> 10 And cabArea.idCI = 0 Then
                    ' With directionDividersprop 2, only the area with idCAprop 1 draws the bottom
                    ' panel. For any other divider direction, every level 1 area that passed the
                    ' checks above draws its own.
                    If cabArea.directionDividersprop <> 2 Or cabArea.idCAprop = 1 Then 'check only in row direction 
                        drawcabBottompanelMiddle(cabArea)
                    End If
                End If
            End If


            ' draw vertical dividers *******************************************************************************
            If Not cabArea.lastInRowprop And cabArea.directionDividersprop = 1 And cabArea.idSubAreaprop <> 10 Then
                ' An area that is last in its row never gets a divider from this block. Direction
                ' 1 produces a vertical divider for every area that is not sub-area 10, at any
                ' level including the root.
                drawcabVerticalDividerMiddle(cabArea)
            ElseIf Not cabArea.lastInRowprop And cabArea.directionDividersprop = 1 And cabArea.idLevelprop > 1 And cabArea.idSubAreaprop = 10 Then
                ' Sub-areas numbered 10 get a vertical divider only below level 1. At level 1 they
                ' match neither this case nor the first one and get no vertical divider.
                drawcabVerticalDividerMiddle(cabArea)
            ElseIf Not cabArea.lastInRowprop And cabArea.directionDividersprop = 2 Then
                ' Direction 2 switches to a horizontal divider. Unlike direction 1 it has no level
                ' or sub-area condition, so sub-area 10 areas get one too.
                drawcabHorizontalDividerMiddle(cabArea)
            End If

            ' draw back ********************************************************************************************
            Dim idA = 0
            ' idA shifts the area's effective level for the back comparisons below. A level 1 area
            ' with idAddBackLevel 1 counts as level 2, so with cabDivideBackLevel 2 it draws its
            ' own back. The root at level 0 keeps idA at 0.
            If cabArea.idLevelprop > 0 Then idA = cabArea.cabAreaParameters.idAddBackLevel
            'idLevelback can be different !!!
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel = 0 Or (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0) Then
                ' With back division switched off, or no dividers at all, a level 1 area draws no
                ' back of its own. It records the parent's first back id instead, so the back-wall
                ' checks further down that test idBackprop.Count see a back. Nothing is recorded
                ' if the parent's idBackprop is still empty, so the parent must have been handled
                ' before its children for the id to be copied.
                If cabArea.idLevelprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBackprop.Count > 0 Then
                    cabArea.idBackprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBackprop(0))
                End If
            ElseIf cabArea.idLevelprop + idA = globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel Or
                        (cabArea.idLevelprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0) Or
                        (cabArea.idLevelprop = 1 And cabArea.cabAreaParameters.noHDivider = 0 And cabArea.cabAreaParameters.noVDivider = 0) Or
                        (cabArea.idLevelprop >= 2 And cabArea.idLevelprop + idA < globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel And cabArea.cabAreaParameters.noHDivider = 0 And cabArea.cabAreaParameters.noVDivider = 0) Then
                ' This branch draws a back when one of four cases holds. Either the effective
                ' level equals cabDivideBackLevel, or the root has no vertical dividers, or a
                ' level 1 area is a leaf, or a deeper leaf lies above the back level. Example:
                ' cabDivideBackLevel 3 and a level 2 leaf with idA 0 satisfies 2 < 3 and draws.
                ' Areas with zero or negative height are skipped.
                If cabArea.heightprop > 0 Then
                    drawcabBackMiddle(cabArea)
                End If
            ElseIf cabArea.cabAreaParameters.idAddBackLevel <> 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).cabAreaParameters.idAddBackLevel <> 0 Then
                ' Fallback when no level rule matched: any area whose own or parent's
                ' idAddBackLevel is nonzero still draws a back. No height check is applied on this
                ' path.
                drawcabBackMiddle(cabArea)
            End If


            ' When the 3D room view is off and the form's drawCabParameterActive names a different
            ' parameter set than the active one, the rows of holes below are skipped. Fronts,
            ' interiors, plinth, trims and LEDs further down still run.
            If globalVars.drawRoom3D = 0 And My.Forms.TelteDex2017.drawCabParameterActive <> globalVars.cabParameterActive Then
                'only update back 
            Else

                ' tmpDoubleArea flags that a sub-area (idSubAreaprop 10 or higher) directly
                ' follows this area in the list. It only affects the root's rows of holes for
                ' types 2 and 3, where it suppresses them.
                Dim tmpDoubleArea As Boolean = False


                ' The lookahead runs only when the list holds more than idCAprop + 2 entries,
                ' which keeps both idCAprop + 1 and idCAprop + 2 in range. Example: idCAprop 0
                ' needs at least three areas; with fewer, tmpDoubleArea stays False.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > cabArea.idCAprop + 2 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idCAprop + 1).idSubAreaprop >= 10 Then
                        tmpDoubleArea = True
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idCAprop + 2).idSubAreaprop >= 10 And cabArea.idCAprop = 0 Then
                        ' Only the root looks two entries ahead, catching a sub-area that follows
                        ' one ordinary area.
                        tmpDoubleArea = True
                    End If
                End If

                ' Type 1 rows: the root gets them only when the cabinet has no vertical dividers,
                ' while every non-root area gets them. cabIDCI must be 0 in both cases. Because
                ' this is one ElseIf chain, each area draws at most one set of rows here.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 And cabArea.cabAreaParameters.cabIDCI = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And cabArea.idCAprop = 0 Then
                    cabDrawing.drawRowOfHoles(cabArea, 0, -1, -1)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 And cabArea.cabAreaParameters.cabIDCI = 0 And cabArea.idCAprop > 0 Then
                    cabDrawing.drawRowOfHoles(cabArea, 0, -1, -1)
                ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) And cabArea.cabAreaParameters.cabIDCI = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And cabArea.idCAprop = 0 Then
                    ' Types 2 and 3 give the root its rows only when there are no dividers in
                    ' either direction and no sub-area follows it in the list.
                    If Not tmpDoubleArea Then
                        cabDrawing.drawRowOfHoles(cabArea, 0, -1, -1)
                    End If
                ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) And Not cabArea.cabAreaParameters.noHoles And cabArea.cabAreaParameters.cabIDCI = 0 And cabArea.cabAreaParameters.noHDivider = 0 And cabArea.cabAreaParameters.noVDivider = 0 And cabArea.idCAprop > 0 Then
                    ' Non-root areas with types 2 or 3 must be leaves without the noHoles flag and
                    ' with cabIDCI 0. Areas still holding dividers get no rows from this call.
                    cabDrawing.drawRowOfHoles(cabArea, 0, -1, -1)
                End If

            End If
        End If


        ' FRONTS *******************************************************************************************************
        If cabArea.cabAreaParameters.Fronts.count > 0 Then
            ' Fronts, interiors and free patterns are handled for every area, whichever branch ran
            ' above and even when the hole rows were skipped. Each is triggered only by a
            ' non-empty list on the area's parameters.
            calcFrontPartsMiddle(cabArea)

        End If

        ' INTERIORS ***************************************************************************************************
        If cabArea.cabAreaParameters.Interiors.count > 0 Then
            calcInteriorPartsMiddle(cabArea)

        End If

        If cabArea.cabAreaParameters.freePatterns.Count > 0 Then
            ' Free patterns attached directly to this area are drawn here. These are separate from
            ' the back-wall mount below, which picks its pattern from the global list by name.
            drawcabAreaPattern(cabArea)
        End If

        'BACK WALL *************************************************************************************************
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabBackWallMount <> "" Then
            'find cncFreePattern
            If cabArea.idLevelprop = 0 And cabArea.idCI = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 Then
                ' The root area with no dividers at all carries the back-wall mount itself.
                ' Patterns are matched by exact freePatternName against cabBackWallMount. Only the
                ' first branch of this ElseIf chain whose condition holds runs, and each branch
                ' draws at most one pattern.
                With globalVars.cabCNCFreePatternList
                    Dim freePatterns As List(Of cncFreePattern) = .Where(Function(a) a.freePatternName = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackWallMount).ToList
                    ' When several patterns share the name, one whose freePatternType is
                    ' "Haengeschrankbeschlag" is preferred. Otherwise the first match in list
                    ' order is drawn.
                    If freePatterns.Count > 1 Then
                        'find specific free pattern
                        Dim freePatternsVariante As List(Of cncFreePattern) = freePatterns.Where(Function(a) a.freePatternType = "Haengeschrankbeschlag").ToList
                        If freePatternsVariante.Count > 0 Then
                            'use this variant

                            drawFreePatternHoles(cabArea, freePatternsVariante(0), False, -1, -1)

                        Else
                            'use first
                            drawFreePatternHoles(cabArea, freePatterns(0), False, -1, -1)

                        End If
                    ElseIf freePatterns.Count > 0 Then

                        ' A single match is used as is; no match draws nothing and raises no
                        ' error.
                        drawFreePatternHoles(cabArea, freePatterns(0), False, -1, -1)

                    End If
                End With

            ElseIf startPelraTo And cabArea.idLevelprop = 0 And cabArea.idCI = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel = 0 Then
                ' With startPelraTo and back division off, the root draws the first pattern of
                ' that name even when it has dividers. The divider-free case was already taken by
                ' the branch above.
                With globalVars.cabCNCFreePatternList
                    Dim freePatterns As List(Of cncFreePattern) = .Where(Function(a) a.freePatternName = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackWallMount).ToList
                    If freePatterns.Count > 0 Then

                        drawFreePatternHoles(cabArea, freePatterns(0), False, -1, -1)

                    End If
                End With

            ElseIf startPelraTo And cabArea.idLevelprop > 0 And cabArea.idCI = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel = 0 Then
                ' no back with horizontal dividers
            ElseIf cabArea.idLevelprop = 1 And cabArea.lastInRowprop And cabArea.idCI = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop <> 0 Then
                ' The empty startPelraTo branch before this one stops any area below the root from
                ' reaching a later case when back division is off. Here, only the last level 1
                ' area of a row carries the mount, and only when the cabinet is split by
                ' horizontal dividers alone.
                With globalVars.cabCNCFreePatternList
                    Dim freePatterns As List(Of cncFreePattern) = .Where(Function(a) a.freePatternName = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackWallMount).ToList
                    If freePatterns.Count > 0 Then
                        drawFreePatternHoles(cabArea, freePatterns(0), False, -1, -1)
                    End If
                End With

            ElseIf cabArea.idLevelprop = 1 And cabArea.idCI = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS > 1 Or (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 And (cabArea.firstInRowprop Or cabArea.lastInRowprop))) And cabArea.idSubAreaprop = 0 Then
                ' Ordinary level 1 areas (idSubAreaprop 0) in cabinets without horizontal dividers
                ' qualify when detail mode is above 1. In mode 1 they qualify only at either end
                ' of their row.
                With globalVars.cabCNCFreePatternList
                    Dim freePatterns As List(Of cncFreePattern) = .Where(Function(a) a.freePatternName = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackWallMount).ToList
                    If freePatterns.Count > 0 Then
                        Dim tmpOK As Boolean = False
                        ' Scans only the first matching pattern for a hole with holeReferenceID 11
                        ' whose direction has a Y component of plus or minus 1. The loop stops at
                        ' the first such hole.
                        For Each itHoles In freePatterns(0).freePatternHoles
                            If itHoles.holeReferenceID = 11 And Abs(itHoles.holeDirection.y) = 1 Then
                                tmpOK = True
                                Exit For
                            End If
                        Next

                        ' The pattern is drawn when the area holds a back id, or when the pattern
                        ' has no such hole at all. An area without a back, whose pattern contains
                        ' such a hole, gets nothing. idBackprop may have been filled by the back
                        ' step above.
                        If cabArea.idBackprop.Count > 0 Or Not tmpOK Then
                            drawFreePatternHoles(cabArea, freePatterns(0), False, -1, -1)
                        End If

                    End If
                End With
            ElseIf cabArea.idLevelprop > 1 And cabArea.idCI = 0 And cabArea.cabAreaParameters.noHDivider = 0 And cabArea.lastInRowprop And cabArea.idSubAreaprop = 0 Then
                    ' Deeper areas at the end of their row, without horizontal dividers of their
                    ' own and with idSubAreaprop 0, are checked here.
                    With globalVars.cabCNCFreePatternList
                        Dim freePatterns As List(Of cncFreePattern) = .Where(Function(a) a.freePatternName = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackWallMount).ToList

                        If freePatterns.Count > 0 Then
                            ' These areas draw the mount only when they hold a back while their
                            ' parent holds none, so the holes go with the level that owns the
                            ' back.
                            If cabArea.idBackprop.Count > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBackprop.Count = 0 Then

                                drawFreePatternHoles(cabArea, freePatterns(0), False, -1, -1)

                            End If
                        End If
                    End With
                End If
        End If


        '  base
        Dim bottomPosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop ' cabRoomLevel 0
        ' bottomPosZ is the root area's posZ. Plinth legs are handled by level 1 areas, or by the
        ' root when the cabinet has no dividers at all; idCI must also be 0.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegs And (cabArea.idLevelprop = 1 Or (cabArea.idLevelprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoHDprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0)) Then
            If cabArea.idCI = 0 Then
                ' The Double comparison is exact, so only areas whose posZ equals the root's
                ' bottom reach the plinth code. Areas stacked higher are skipped.
                If cabArea.posZprop = bottomPosZ Then

                    ' levelDistBottom starts at the cabinet's posZ and ends up as the z at which
                    ' the plinth plate is drawn.
                    Dim levelDistBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop
                    ' Plinth type 4 draws an extra plate and, optionally, trim panels around the
                    ' legs, but only when cabMath.checkVersionOK(202316) returns true. In every
                    ' other case the code goes straight to drawcabPlinthLegsMiddle.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 4 And cabMath.checkVersionOK(202316) Then
                        levelDistBottom += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight ' has to be added
                        ' Only the first level 1 area in its row, or the root, draws the plate.
                        If (cabArea.idLevelprop = 1 And cabArea.firstInRowprop) Or cabArea.idLevelprop = 0 Then

                            ' Example: cabPosX 0, cabWidth 1000 and offsets of 20 left and 30
                            ' right give areaLeft 20 and areaWidth 950. A type 2 left trim of
                            ' height 25 then moves the plate to x 45 and narrows it to 925.
                            Dim areaLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
                            Dim areaWidth As Double = globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetRight

                            ' The plate's front edge is the cabinet's posY minus cabDepth plus the
                            ' front offset, and its depth excludes both the front and back
                            ' offsets. Example: cabDepth 600 with offsets 50 front and 10 back
                            ' gives depth 540.
                            Dim areaFront As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - (globalVars.cabDepth) + (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront)
                            Dim areaDepth As Double = globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 Then
                                areaLeft += globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
                                areaWidth -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
                            End If

                            ' A type 2 right trim only narrows the plate, since the plate's left
                            ' edge is unaffected.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then
                                areaWidth -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight
                            End If
                            ' A front plinth panel takes partType(11)'s total thickness off the
                            ' plate's front. This moves the front edge back and shortens the depth
                            ' by the same amount.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelFront Then
                                areaFront += globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes
                                areaDepth -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes
                            End If

                            ' The plate lies flat in the XY plane at levelDistBottom with
                            ' partType(48)'s total thickness. It is passed area id 0 rather than
                            ' this area's id.
                            cabDrawing.drawPart(areaLeft, areaFront, levelDistBottom, areaWidth, areaDepth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes, 0, nameSockelplatte, "XY", 0, "", 0, 0, 0, 0, 0, 0)
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegsTrim Then
                            ' overlapBottomWidth, partType(47)'s total thickness, is the thickness
                            ' of every trim panel drawn in this block.
                            Dim overlapBottomWidth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(47).partTypeThicknessGes
                            Dim overlapBottomLeftX As Double = 0
                            Dim overlapBottomRightX As Double = 0

                            ' The left and right offsets start at 0 and move outward by
                            ' partType(5)'s thickness when the bottom detail is 1 and the overlap
                            ' setting is below 2. Without a side plinth panel, partType(11)'s
                            ' thickness is given back. Example: 19 and 16 give -19 + 16 = -3, so
                            ' the trim reaches 3 past the plinth offset on that side.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft < 2 Then overlapBottomLeftX -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight < 2 Then overlapBottomRightX -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelLeft = False And overlapBottomLeftX <> 0 Then overlapBottomLeftX += globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelRight = False And overlapBottomRightX <> 0 Then overlapBottomRightX += globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness

                            ' Trim start x and total width. Example: cabPosX 0, cabWidth 1000,
                            ' offsets 20/30 and both side values -3 give a start at 17 and a width
                            ' of 1000 - 50 + 6 = 956.
                            Dim overlapBottomLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft + overlapBottomLeftX
                            Dim overlapBottomWidthX As Double = globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetRight - overlapBottomLeftX - overlapBottomRightX


                            ' The front trim stands in the XZ plane just in front of the plate's
                            ' front edge. It runs from z 0 up to the plinth height plus the plate
                            ' thickness, and is drawn only by the area that drew the plate.
                            If (cabArea.idLevelprop = 1 And cabArea.firstInRowprop) Or cabArea.idLevelprop = 0 Then

                                cabDrawing.drawPart(overlapBottomLeft, (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth) + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront - overlapBottomWidth, 0,
                                    overlapBottomWidthX, overlapBottomWidth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes, 0, nameSockel, "XZ", 0, "0", 0, 0, 0, 0, 0, 0)
                            End If

                            'left 
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelLeft Then
                                ' Side panels start at the plate's front edge and end at cabPosY,
                                ' in the YZ plane with the same height as the front trim. Unlike
                                ' the front trim, they are not limited to the first area of the
                                ' row.
                                cabDrawing.drawPart(overlapBottomLeft, (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth) + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, 0,
                                  overlapBottomWidth, globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                  globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes, 0, nameSockel, "YZ", 0, CStr(0), 0, 0, 0, 0, 0, 0)
                            End If
                            'right 
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelRight Then
                                ' The right panel's x puts its outer face flush with the right end
                                ' of the front trim computed above.
                                cabDrawing.drawPart(overlapBottomLeft + overlapBottomWidthX - overlapBottomWidth, (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth) + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, 0,
                                  overlapBottomWidth, globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes, 0, nameSockel, "YZ", 0, CStr(0), 0, 0, 0, 0, 0, 0)
                            End If

                        End If

                    End If

                    ' Legs are drawn for every area that reached this point at the cabinet bottom,
                    ' whatever the plinth type.
                    drawcabPlinthLegsMiddle(cabArea)
                End If

            End If
        End If

        ' The bottom trim is built only from an area at level 0 with idCI 0. The cabinet must use
        ' plinth type 2 together with bottom trim type 2.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimBottomType = 2 Then
            If cabArea.idLevelprop = 0 And cabArea.idCI = 0 Then

                ' Flush trims take x and width from the area, plus half the side thicknesses and
                ' half the inner gap. When the area has idCAprop 0, the block below replaces those
                ' values with cabinet-wide ones.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Then
                    Dim trimBottomBackX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
                    Dim trimBottomWidth As Double = globalVars.cabWidth
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth = False Then
                        ' Example: area posX 19, partType(5) thickness 19 and inner gap 2 give 19
                        ' - (9.5 + 1) = 8.5.
                        trimBottomBackX = cabArea.posXprop - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2)
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth = False And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth = False Then
                        ' Neither side trim is on the plinth: the area width grows by half of each
                        ' side thickness plus half the gap per side. Example: 962 + 10.5 + 10.5 =
                        ' 983.
                        trimBottomWidth = cabArea.widthprop + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2) + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2)
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth = False Then
                        ' Only the left trim is on the plinth, so x stays at the cabinet's left
                        ' edge. The width adds the distance from that edge to the area, plus the
                        ' right half-thickness and half-gap.
                        trimBottomWidth = cabArea.widthprop + (cabArea.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2)
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth = False Then
                        ' Only the right trim is on the plinth. The width runs from the area to
                        ' the cabinet's right end, plus the left half-thickness and half-gap.
                        trimBottomWidth = globalVars.cabWidth - (cabArea.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop) + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2)
                    End If

                    ' For the area with idCAprop 0, x and width are rebuilt from the cabinet. They
                    ' sit inside the outer gaps when the left trim is not on the plinth, and span
                    ' the full cabinet width otherwise.
                    If cabArea.idCAprop = 0 Then 'cabRoomLevel 0
                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth Then
                            trimBottomBackX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                            trimBottomWidth = globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
                        Else
                            trimBottomBackX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
                            trimBottomWidth = globalVars.cabWidth
                        End If

                        ' Side trims shorten the width. Type 2 shortens it by its trim height
                        ' unless it sits on the plinth. Type 3 shortens it by partType(46)'s
                        ' thickness on the right, or partType(45)'s on the left, where x also
                        ' moves.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth Then
                            trimBottomWidth -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 Then
                            trimBottomWidth -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(46).partTypeThickness
                        End If

                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth Then
                            trimBottomBackX += globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
                            trimBottomWidth -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 Then
                            trimBottomBackX += globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness
                            trimBottomWidth -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness
                        End If

                        ' Flush mode with the left trim off the plinth pulls the trim in by half
                        ' the side thicknesses less the gap. Example: both sides 19 thick and gap
                        ' 2 move x by 8.5 and shrink the width by 17. A type 3 left trim then
                        ' gives back 9.5 on x and width.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth = False Then
                            trimBottomBackX += globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                            trimBottomWidth += -1 * (globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop)
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 Then
                                trimBottomBackX -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2
                                trimBottomWidth += globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2
                            End If
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 Then
                                trimBottomWidth += globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness / 2
                            End If
                            ' A type 2 right trim on the plinth adds back half of partType(5)'s
                            ' thickness minus the right outer gap.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth Then
                                    trimBottomWidth += globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
                                End If
                            End If
                        End If
                        ' The plinth offsets narrow the trim like the plate above, and the
                        ' trim-bottom overlaps widen it again. Each adjustment applies only when
                        ' its setting is nonzero.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft <> 0 Then
                            trimBottomBackX += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
                            trimBottomWidth += -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetRight <> 0 Then
                            trimBottomWidth += -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetRight
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft <> 0 Then
                            trimBottomBackX -= globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft
                            trimBottomWidth += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapRight <> 0 Then
                            trimBottomWidth += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapRight
                        End If
                    End If

                    ' The height reaches from the plinth to the middle of partType(2)'s thickness,
                    ' less half the inner gap. Example: plinth 100, thickness 19 and gap 2 give
                    ' 108.5. Flush mode then subtracts the area's overlapFrontBottom.
                    Dim trimBottomHeight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Then
                        trimBottomHeight += -1 * cabArea.cabAreaParameters.overlapFrontBottom
                    End If

                    ' With startPelraTo, a flush trim also spans both outer gaps.
                    If globalVars.startPelraTo Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Then
                            trimBottomBackX += -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                            trimBottomWidth += globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                        End If
                    End If
                    ' The trim stands in the XZ plane in front of cabParaDepthprop, partType(47)
                    ' thick, starting at the cabinet's posZ. It is tagged with this area's id.
                    cabDrawing.drawPart(trimBottomBackX, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(47).partTypeThickness), globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop,
                            trimBottomWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(47).partTypeThickness, trimBottomHeight, 0, nameBlendeUnten, "XZ", cabArea.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop <> 6 Then
                    ' The non-flush trim is skipped when cabEndLeftprop is 6, or when any level 0
                    ' or 1 area is cut to a polygon. A polygon area has a shapeID above 0 and more
                    ' than two front polygon points.
                    Dim tmbHasPolygons As Boolean = False
                    ' The scan stops at the first area deeper than level 1. It therefore relies on
                    ' cabAreaList holding the level 0 and 1 areas before any deeper ones.
                    For Each itCAL In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                        'only for areaLevel 0 or 1
                        If itCAL.idLevelprop > 1 Then Exit For
                        If itCAL.cabAreaParameters.shapeID > 0 And itCAL.cabAreaParameters.shapePolygonDXFFront.Count > 2 Then 'area section with polygon
                            tmbHasPolygons = True
                            Exit For
                        End If
                    Next

                    ' extraByCorrect shifts the trim's left end and extraBxCorrect its right end.
                    ' They start from the plinth offsets and are replaced by the side trim heights
                    ' when those trims sit on the plinth.
                    Dim extraByCorrect As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
                    Dim extraBxCorrect As Double = -globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetRight

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth Then extraByCorrect = -globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth Then extraBxCorrect = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight
                    ' When cabMath.checkVersionOK(202511) returns true, the trim-bottom overlaps
                    ' are added to those shifts, with -1 acting as a marker. On the left, -1
                    ' zeroes the shift. On the right, -1 falls back to the trim height if the
                    ' right trim sits on the plinth, and to 0 otherwise.
                    If cabMath.checkVersionOK(202511) Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft <> -1 Then
                            extraByCorrect -= globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft
                        Else
                            extraByCorrect = 0
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapRight <> -1 Then
                            extraBxCorrect += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapRight
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth Then
                            extraBxCorrect = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight
                        Else
                            extraBxCorrect = 0
                        End If
                    End If
                    If Not tmbHasPolygons Then
                        Dim tmpTrim As Double = 0
                        ' A left trim sitting on the plinth lowers the trim's top by
                        ' cabTrimLeftOverlapBottom.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth Then
                            tmpTrim = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapBottom
                        End If
                        ' The width spans the area plus both side thicknesses, adjusted by the two
                        ' shifts. Example: posX 19, width 962, sides 19 each and both shifts 0
                        ' give x 0 and width 1000. A left trim of height 25 on the plinth gives x
                        ' -25 and width 1025.
                        cabDrawing.drawPart(cabArea.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness + extraByCorrect, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(47).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop,
                                            cabArea.widthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - extraByCorrect + extraBxCorrect, globalVars.cabParameterList(globalVars.cabParameterActive).partType(47).partTypeThickness,
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + tmpTrim, 0, nameBlendeUnten, "XZ", cabArea.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If
                End If
            End If
        End If

        ' ****************************************************************************************************************
        ' logic for transparent split horizontal
        Dim idBottomTop As Integer = 0
        ' Picks which of several top parts receives the top LED groove. A part whose posZ is
        ' within 0.1 of the area's top qualifies. So does a part rotated about Y whose second
        ' bottom polygon point lies within 0.1 of the area's right edge. Later matches overwrite
        ' earlier ones, and with no match index 0 is used.
        If cabArea.idTopprop.Count > 0 Then
            For iJ = 0 To cabArea.idTopprop.Count - 1
                If Abs((cabArea.posZprop + cabArea.heightprop) - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(iJ)).posZprop) < 0.1 Then
                    idBottomTop = iJ
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(iJ)).rotateYprop <> 0 Then
                    If Abs((cabArea.posXprop + cabArea.widthprop) - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(iJ)).partPolygonBottom(1).x) < 0.1 Then
                        idBottomTop = iJ
                    End If
                End If
            Next
        End If


        ' ****************************************************************************************************************
        ' draw LED (created for middle area 20.05.2020)
        ' logic for transparent and  multiple
        Dim LEDdist = cabArea.cabAreaParameters.LEDdist
        ' LED distances strictly between 0 and 1 are fractions of the area depth. They are turned
        ' into the offset of the groove's near edge so the groove is centred on that fraction.
        ' Example: 0.5 of depth 500 with LEDwidth 10 gives 245, a groove from 245 to 255. Values
        ' of 1 or more are taken as absolute.
        If LEDdist > 0 And LEDdist < 1 Then
            LEDdist = LEDdist * cabArea.depthprop - cabArea.cabAreaParameters.LEDwidth / 2
        End If
        Dim LEDdist1 = cabArea.cabAreaParameters.LEDdist1
        ' LEDdist1 and LEDdist2 follow the same rule. They only add a second and third groove when
        ' their result is above 0.
        If LEDdist1 > 0 And LEDdist1 < 1 Then
            LEDdist1 = LEDdist1 * cabArea.depthprop - cabArea.cabAreaParameters.LEDwidth / 2
        End If
        Dim LEDdist2 = cabArea.cabAreaParameters.LEDdist2
        If LEDdist2 > 0 And LEDdist2 < 1 Then
            LEDdist2 = LEDdist2 * cabArea.depthprop - cabArea.cabAreaParameters.LEDwidth / 2
        End If

        ' LED TOP
        If cabArea.cabAreaParameters.LEDtop = 1 And cabArea.idTopprop.Count > 0 Then

            ' The main top groove is always cut at LEDdist, even when that is 0. At angle 0 it
            ' runs along X at the area's top height. At 270, x becomes -posY minus the distance
            ' and y becomes posX - roomDepth1. At 90, x becomes roomWidth + posY + distance and y
            ' becomes -posX. Other angles add no groove. The normal (0,0,1) points up.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop, cabArea.posYprop + LEDdist, cabArea.posZprop + cabArea.heightprop, cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist + cabArea.cabAreaParameters.LEDwidth, cabArea.posZprop + cabArea.heightprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, 1)))
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop, cabArea.posZprop + cabArea.heightprop, -cabArea.posYprop - LEDdist, -roomDepth1 + (cabArea.posXprop + cabArea.widthprop), cabArea.posZprop + cabArea.heightprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, 1)))
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist), -(cabArea.posXprop + cabArea.widthprop), cabArea.posZprop + cabArea.heightprop, (roomWidth + cabArea.posYprop + LEDdist) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop), cabArea.posZprop + cabArea.heightprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, 1)))
            End If
            ' Naming and hardware read partGrooves.Last, so they must follow the Add directly. The
            ' hardware entry takes the groove's length, which was passed in as the area width.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Last.groovePatternName = "grooveLED"
            addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Last.grooveLength, "", True)

            ' The second and third grooves repeat the main one at LEDdist1 and LEDdist2, each with
            ' its own pattern name and hardware entry. Three active distances therefore give three
            ' LED hardware entries on the same part.
            If LEDdist1 > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop, cabArea.posYprop + LEDdist1, cabArea.posZprop + cabArea.heightprop, cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist1 + cabArea.cabAreaParameters.LEDwidth, cabArea.posZprop + cabArea.heightprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, 1)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist1 - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop, cabArea.posZprop + cabArea.heightprop, -cabArea.posYprop - LEDdist1, -roomDepth1 + (cabArea.posXprop + cabArea.widthprop), cabArea.posZprop + cabArea.heightprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, 1)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist1), -(cabArea.posXprop + cabArea.widthprop), cabArea.posZprop + cabArea.heightprop, (roomWidth + cabArea.posYprop + LEDdist1) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop), cabArea.posZprop + cabArea.heightprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, 1)))
                End If

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Last.groovePatternName = "grooveLED"
                addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Last.grooveLength, "", True)
            End If
            If LEDdist2 > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop, cabArea.posYprop + LEDdist2, cabArea.posZprop + cabArea.heightprop, cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist2 + cabArea.cabAreaParameters.LEDwidth, cabArea.posZprop + cabArea.heightprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, 1)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist2 - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop, cabArea.posZprop + cabArea.heightprop, -cabArea.posYprop - LEDdist2, -roomDepth1 + (cabArea.posXprop + cabArea.widthprop), cabArea.posZprop + cabArea.heightprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, 1)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist2), -(cabArea.posXprop + cabArea.widthprop), cabArea.posZprop + cabArea.heightprop, (roomWidth + cabArea.posYprop + LEDdist2) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop), cabArea.posZprop + cabArea.heightprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, 1)))
                End If

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Last.groovePatternName = "grooveLED"
                addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partGrooves.Last.grooveLength, "", True)
            End If

            ' Only with startPelraTo: a MinGrooveWidth entry in the CNC section that is missing,
            ' empty or not above 0 disables the check. Otherwise an LED width below it marks the
            ' receiving part partIsTooBig and replaces its full name with the warning text.
            If startPelraTo Then
                If INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex) <> "" Then
                    Dim checkGrooveValue As Double = cabMath.valFromString(INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex))
                    ' All grooves of this area share one LEDwidth, so a single comparison covers
                    ' the main and extra grooves alike.
                    If checkGrooveValue > 0 And cabArea.cabAreaParameters.LEDwidth < checkGrooveValue Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partIsTooBig = True
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partNameFull = " " & "Nut zu schmal!"
                    End If
                End If
            End If

        End If

        ' LED BOTTOM
        If cabArea.cabAreaParameters.LEDbottom = 1 And cabArea.idBottomprop.Count > 0 Then
            ' Bottom grooves use the first id in idBottomprop, not a chosen index. They sit at the
            ' area's posZ and point down with normal (0,0,-1), with the same rotation handling as
            ' the top grooves.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop, cabArea.posYprop + LEDdist, cabArea.posZprop, cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist + cabArea.cabAreaParameters.LEDwidth, cabArea.posZprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, -1)))
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop, cabArea.posZprop, -cabArea.posYprop - LEDdist, -roomDepth1 + (cabArea.posXprop + cabArea.widthprop), cabArea.posZprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, -1)))
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist), -(cabArea.posXprop + cabArea.widthprop), cabArea.posZprop, (roomWidth + cabArea.posYprop + LEDdist) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop), cabArea.posZprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, -1)))
            End If
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Last.groovePatternName = "grooveLED"
            addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Last.grooveLength, "", True)
            ' Extra bottom grooves at LEDdist1 and LEDdist2, each registered as its own LED
            ' hardware entry.
            If LEDdist1 > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop, cabArea.posYprop + LEDdist1, cabArea.posZprop, cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist1 + cabArea.cabAreaParameters.LEDwidth, cabArea.posZprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, -1)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist1 - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop, cabArea.posZprop, -cabArea.posYprop - LEDdist1, -roomDepth1 + (cabArea.posXprop + cabArea.widthprop), cabArea.posZprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, -1)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist1), -(cabArea.posXprop + cabArea.widthprop), cabArea.posZprop, (roomWidth + cabArea.posYprop + LEDdist1) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop), cabArea.posZprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, -1)))
                End If
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Last.groovePatternName = "grooveLED"
                addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Last.grooveLength, "", True)
            End If
            If LEDdist2 > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop, cabArea.posYprop + LEDdist2, cabArea.posZprop, cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist2 + cabArea.cabAreaParameters.LEDwidth, cabArea.posZprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, -1)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist2 - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop, cabArea.posZprop, -cabArea.posYprop - LEDdist2, -roomDepth1 + (cabArea.posXprop + cabArea.widthprop), cabArea.posZprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, -1)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist2), -(cabArea.posXprop + cabArea.widthprop), cabArea.posZprop, (roomWidth + cabArea.posYprop + LEDdist2) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop), cabArea.posZprop, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.widthprop, "LED", New vec3DTC(0, 0, -1)))
                End If

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Last.groovePatternName = "grooveLED"
                addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partGrooves.Last.grooveLength, "", True)
            End If
            ' Same minimum-width check as for the top groove, marking the bottom part instead.
            If startPelraTo Then
                If INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex) <> "" Then
                    Dim checkGrooveValue As Double = cabMath.valFromString(INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex))
                    If checkGrooveValue > 0 And cabArea.cabAreaParameters.LEDwidth < checkGrooveValue Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partIsTooBig = True
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partNameFull = " " & "Nut zu schmal!"
                    End If
                End If
            End If
        End If

        ' LED LEFT
        If cabArea.cabAreaParameters.LEDleft = 1 And cabArea.idLeftprop.Count > 0 Then
            'check for pass vs over LED
            Dim LEDPh1 As Double = cabArea.posZprop + cabArea.heightprop
            Dim LEDPh2 As Double = cabArea.posZprop
            ' LEDPh2 and LEDPh1 bound the vertical groove on the side part. With LEDPassing 1 on
            ' the area with idCAprop 0, the groove runs through both panels. Example: posZ 100,
            ' height 700 and total thicknesses 19 give 81 to 819.
            If cabArea.cabAreaParameters.LEDPassing = 1 And cabArea.idCAprop = 0 Then
                LEDPh1 += globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes
                LEDPh2 -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes
            Else


                ' For other areas, each end extends only if the adjoining part is named
                ' nameBodenOben or nameBodenUnten. AndAlso keeps the index from being read when
                ' the id list is empty. The top check uses the idBottomTop part chosen above.
                If cabArea.idTopprop.Count > 0 AndAlso (cabArea.cabAreaParameters.LEDPassing = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partName = nameBodenOben) Then
                    LEDPh1 += globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes
                End If


                If cabArea.idBottomprop.Count > 0 AndAlso (cabArea.cabAreaParameters.LEDPassing = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partName = nameBodenUnten) Then
                    LEDPh2 -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes
                End If

            End If
            ' Left grooves lie on the area's left face at posX and run vertically from LEDPh2 to
            ' LEDPh1. The normal turns with the cabinet: (-1,0,0) at 0, (0,-1,0) at 270 and
            ' (0,1,0) at 90. The length passed is the area height.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop, cabArea.posYprop + LEDdist, LEDPh2, cabArea.posXprop, cabArea.posYprop + LEDdist + cabArea.cabAreaParameters.LEDwidth, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(-1, 0, 0)))
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop, LEDPh2, -cabArea.posYprop - LEDdist, -roomDepth1 + cabArea.posXprop, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, -1, 0)))
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist), -(cabArea.posXprop), LEDPh2, (roomWidth + cabArea.posYprop + LEDdist) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop), LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, 1, 0)))
            End If

            ' As with the top and bottom, naming and hardware must follow the Add that created the
            ' groove.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Last.groovePatternName = "grooveLED"
            addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Last.grooveLength, "", True)
            ' Extra left grooves at LEDdist1 and LEDdist2 reuse the same vertical span and
            ' normals.
            If LEDdist1 > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop, cabArea.posYprop + LEDdist1, LEDPh2, cabArea.posXprop, cabArea.posYprop + LEDdist1 + cabArea.cabAreaParameters.LEDwidth, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(-1, 0, 0)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist1 - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop, LEDPh2, -cabArea.posYprop - LEDdist1, -roomDepth1 + cabArea.posXprop, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, -1, 0)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist1), -(cabArea.posXprop), LEDPh2, (roomWidth + cabArea.posYprop + LEDdist1) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop), LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, 1, 0)))
                End If

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Last.groovePatternName = "grooveLED"
                addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Last.grooveLength, "", True)
            End If
            If LEDdist2 > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop, cabArea.posYprop + LEDdist2, LEDPh2, cabArea.posXprop, cabArea.posYprop + LEDdist2 + cabArea.cabAreaParameters.LEDwidth, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(-1, 0, 0)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist2 - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop, LEDPh2, -cabArea.posYprop - LEDdist2, -roomDepth1 + cabArea.posXprop, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, -1, 0)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist2), -(cabArea.posXprop), LEDPh2, (roomWidth + cabArea.posYprop + LEDdist2) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop), LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, 1, 0)))
                End If

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Last.groovePatternName = "grooveLED"
                addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partGrooves.Last.grooveLength, "", True)
            End If

            ' Same minimum-width check, applied to the first part in idLeftprop.
            If startPelraTo Then
                If INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex) <> "" Then
                    Dim checkGrooveValue As Double = cabMath.valFromString(INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex))
                    If checkGrooveValue > 0 And cabArea.cabAreaParameters.LEDwidth < checkGrooveValue Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partIsTooBig = True
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idLeftprop(0)).partNameFull = " " & "Nut zu schmal!"
                    End If
                End If
            End If


        End If

        ' ****************************************************************************************************************
        ' draw LED (taken from list above)
        ' LED RIGHT
        If cabArea.cabAreaParameters.LEDright = 1 And cabArea.idRightprop.Count > 0 Then
            'check for pass vs over LED
            Dim LEDPh1 As Double = cabArea.posZprop + cabArea.heightprop
            Dim LEDPh2 As Double = cabArea.posZprop
            ' The right side uses the same span rules as the left, including the LEDPassing
            ' special case for the area with idCAprop 0.
            If cabArea.cabAreaParameters.LEDPassing = 1 And cabArea.idCAprop = 0 Then
                LEDPh1 += globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes
                LEDPh2 -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes
            Else
                If cabArea.idTopprop.Count > 0 AndAlso (cabArea.cabAreaParameters.LEDPassing = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idTopprop(idBottomTop)).partName = nameBodenOben) Then
                    LEDPh1 += globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes
                End If
                If cabArea.idBottomprop.Count > 0 AndAlso (cabArea.cabAreaParameters.LEDPassing = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partName = nameBodenUnten) Then
                    LEDPh2 -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes
                End If
            End If

            ' Right grooves lie on the area's right face at posX + width. Their normals are
            ' (1,0,0), (0,1,0) and (0,-1,0) for angles 0, 270 and 90, the opposite of the left
            ' side.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist, LEDPh2, cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist + cabArea.cabAreaParameters.LEDwidth, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(1, 0, 0)))
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop + cabArea.widthprop, LEDPh2, -cabArea.posYprop - LEDdist, -roomDepth1 + cabArea.posXprop + cabArea.widthprop, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, 1, 0)))
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist), -(cabArea.posXprop + cabArea.widthprop), LEDPh2, (roomWidth + cabArea.posYprop + LEDdist) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop + cabArea.widthprop), LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, -1, 0)))
            End If

            ' Pattern name and hardware entry for the main right groove, read back from
            ' partGrooves.Last.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Last.groovePatternName = "grooveLED"
            addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Last.grooveLength, "", True)
            ' Extra right grooves at LEDdist1 and LEDdist2, each with its own hardware entry.
            If LEDdist1 > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist1, LEDPh2, cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist1 + cabArea.cabAreaParameters.LEDwidth, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(1, 0, 0)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist1 - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop + cabArea.widthprop, LEDPh2, -cabArea.posYprop - LEDdist1, -roomDepth1 + cabArea.posXprop + cabArea.widthprop, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, 1, 0)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist1), -(cabArea.posXprop + cabArea.widthprop), LEDPh2, (roomWidth + cabArea.posYprop + LEDdist1) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop + cabArea.widthprop), LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, -1, 0)))
                End If

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Last.groovePatternName = "grooveLED"
                addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Last.grooveLength, "", True)
            End If
            If LEDdist2 > 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Add(New cabParts.Groove(cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist2, LEDPh2, cabArea.posXprop + cabArea.widthprop, cabArea.posYprop + LEDdist2 + cabArea.cabAreaParameters.LEDwidth, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(1, 0, 0)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Add(New cabParts.Groove(-cabArea.posYprop - LEDdist2 - cabArea.cabAreaParameters.LEDwidth, -roomDepth1 + cabArea.posXprop + cabArea.widthprop, LEDPh2, -cabArea.posYprop - LEDdist2, -roomDepth1 + cabArea.posXprop + cabArea.widthprop, LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, 1, 0)))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Add(New cabParts.Groove((roomWidth + cabArea.posYprop + LEDdist2), -(cabArea.posXprop + cabArea.widthprop), LEDPh2, (roomWidth + cabArea.posYprop + LEDdist2) + cabArea.cabAreaParameters.LEDwidth, -(cabArea.posXprop + cabArea.widthprop), LEDPh1, cabArea.cabAreaParameters.LEDdepth, cabArea.cabAreaParameters.LEDwidth, cabArea.heightprop, "LED", New vec3DTC(0, -1, 0)))
                End If
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Last.groovePatternName = "grooveLED"
                addHWtoPartList("LED", "0", "LED", globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partGrooves.Last.grooveLength, "", True)
            End If
            ' Minimum-width check for the first part in idRightprop, marking it the same way as
            ' the other sides.
            If startPelraTo Then
                If INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex) <> "" Then
                    Dim checkGrooveValue As Double = cabMath.valFromString(INI.Lesen("CNC", "MinGrooveWidth", iniTelteDex))
                    If checkGrooveValue > 0 And cabArea.cabAreaParameters.LEDwidth < checkGrooveValue Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partIsTooBig = True
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabArea.idRightprop(0)).partNameFull = " " & "Nut zu schmal!"
                    End If
                End If
            End If


        End If

    End Sub

End Module
