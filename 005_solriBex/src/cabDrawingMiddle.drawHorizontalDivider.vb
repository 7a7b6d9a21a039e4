' Builds the horizontal panel at the top of one cabinet area of the active cabinet in globalVars,
' either a nameZwischenBoden or a nameFachBoden, and wires it into the area graph. It first
' derives left and right insets and front and back offsets from the area, its parent, its level-1
' area, the cabinet settings and any backed-up part material. It then draws a flat part, rails, or
' a tilted shelf whose model entities are rotated. Every link takes cabPartList.Count - 1 right
' after drawing, so drawing must come before the part is registered as top, bottom or neighbour.
' Grooves, rows of holes, connection areas and an optional nameBlendeOben strip follow.
Imports devDept.Geometry

Partial Module cabDrawingMiddle


    ''' <summary>
    ''' Takes one area and returns nothing. Every result is appended to or written into
    ''' globalVars.cabParameterList(globalVars.cabParameterActive), so the parent area
    ''' (idParentCAprop), the root area at index 0 and any side panels it reads must already exist
    ''' there. Some paths also write back into the area's own fields, such as typeOfTop and noHoles.
    ''' </summary>
    Public Sub drawcabHorizontalDividerMiddle(ByVal cabAreaIn As cabArea)
        ' The With block and the calls to drawRailsMiddle and drawRowOfHoles all use this local as
        ' the area.
        Dim cabAreaHHorizontalDividerMLocal As cabArea = cabAreaIn
        With cabAreaHHorizontalDividerMLocal
            ' Left and right insets along X. Every drawPart and drawRailsMiddle call uses posX + M
            ' as the start and width - M - P as the length, so a positive value pulls that end
            ' inward and a negative one lets the panel reach past the area. Example: width 600, M
            ' 1 and P 1 give a panel 598 long starting 1 in from posX.
            Dim HDCabOffsetHHorizontalDividerM As Double = 0
            Dim HDCabOffsetHHorizontalDividerP As Double = 0
            ' Front and back adjustments along Y. The front edge sits at posY + M and the length
            ' is depth + back extension - M + P. Example: depth 500, M -2, P 0 and no back
            ' extension give a panel starting 2 in front of posY and 502 deep. Raising M to 21
            ' instead starts it 21 behind posY and shortens it to 479.
            Dim cabOffsetHHorizontalDividerM As Double
            Dim cabOffsetHHorizontalDividerP As Double
            ' Extra depth added at the back. Several branches build it from partType(9) thickness
            ' plus cabDistanceBack, edge deductions reduce it, and sub-areas reset it to 0. Later
            ' tests also compare it with 0 to decide whether to deepen the panel.
            Dim HDCabOffsetBackHorizontal As Double = 0
            Dim nameLocalHDivider As String
            ' Only the tilted shelf path (typeOfTop 6 or -6) sets this. It holds how far the flat
            ' panel is pulled forward so that, after rotation, it still ends near the back.
            Dim cabOffsetBackHorizontalDivider As Double = 0

            Dim area_part_HorizontalDividerM As String
            Dim partTypeThicklocal As Double
            ' Becomes True for a shelf on level 0 or 1 that sits at a cabinet end whose end type
            ' is 5. It keeps the name nameFachBoden even when typeOfTop is 1. In the tilted path
            ' it also stops the panel height from snapping to the hole grid.
            Dim partHDividerFirstLastCounter As Boolean = False

            ' Default tilt of 30 degrees; in radians that is 30 / 180 * π ≈ 0.5236. The tilted
            ' path replaces both values with the area's angleHorizontal before any trigonometry
            ' reads them.
            Dim cabHorizontalDividerMThicknessOffsetFront As Double = 30
            Dim cabHorizontalDividerMThicknessOffsetFrontLocal As Double = cabHorizontalDividerMThicknessOffsetFront / 180 * Math.PI

            ' Height of the front stopper strip in the tilted path. A value above 0 draws the
            ' strip and also shortens the pull-forward amount by stopper * tan(angle).
            Dim cabHorizontalDividerMWidthStopper As Double = .cabAreaParameters.widthStopper
            ' Areas whose areaIDString contains an 'a' or a 'b' skip the whole body, so no panel,
            ' link, hole or strip is produced for them. Or evaluates both Contains calls. An ID
            ' string that contains neither letter is processed normally.
            If Not (.cabAreaParameters.areaIDString.Contains("a") Or .cabAreaParameters.areaIDString.Contains("b")) Then
                If .idSubAreaprop >= 10 Then
                    .idSubAreaprop = .idSubAreaprop
                End If
                ' idCI 0 selects nameZwischenBoden and the back-level rules below. Any other value
                ' selects nameFachBoden, whose back extension applies only when the area is
                ' exactly as deep as the root area.
                If .idCI = 0 Then
                    nameLocalHDivider = nameZwischenBoden
                    ' Correction added to this area's level before it is compared with
                    ' cabDivideBackLevel. It stays 0 on level 0, so a top-level divider is
                    ' compared with its own level.
                    Dim idAddBacklevel As Integer = 0
                    If .idLevelprop > 0 Then
                        ' On deeper levels the correction starts as the negated idAddBackLevel of
                        ' this area. When the parent's idAddBackLevel is 1 it becomes -level
                        ' instead, which makes level + correction 0 unless the next rule replaces
                        ' it.
                        idAddBacklevel = -.cabAreaParameters.idAddBackLevel
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.idAddBackLevel = 1 Then
                            idAddBacklevel = -.idLevelprop
                        End If
                        ' Once the area lies deeper than cabDivideBackLevel, the correction is
                        ' reset to -1 when the parent's idAddBackLevel is 1 and to 0 otherwise.
                        ' This replaces both earlier values.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel < .idLevelprop Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.idAddBackLevel = 1 Then
                                idAddBacklevel = -1
                            Else
                                idAddBacklevel = 0
                            End If
                        End If
                        ' On levels above 0, a sub-area (idSubAreaprop 10 or more) whose parent is
                        ' not a sub-area ends the method here. No offset is used and nothing is
                        ' drawn or linked for it.
                        If .idSubAreaprop >= 10 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idSubAreaprop < 10 Then
                            Exit Sub
                        End If
                    End If
                    ' The back extension is added when cabDivideBackLevel is at least level +
                    ' correction, or when cabDetailBack is 0. Example: cabDivideBackLevel 2, level
                    ' 3 and correction -1 give 2 >= 2, so the extension applies. With correction 0
                    ' it would not, unless cabDetailBack is 0.
                    If (globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel >= .idLevelprop + idAddBacklevel Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0) Then

                        ' Starts the extension as back panel thickness plus back distance.
                        ' Example: partType(9) thickness 8 and cabDistanceBack 10 give 18.
                        HDCabOffsetBackHorizontal += globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
                        ' With cabDetailBack 3 the thickness is taken off again, leaving only
                        ' cabDistanceBack (10 in the example).
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                            HDCabOffsetBackHorizontal -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 Or (globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMinThicknessDivider = 0) Then
                            HDCabOffsetBackHorizontal = 0
                        Else
                            ' addLevel counts one extra level when the cabinet divides neither
                            ' top, bottom nor plinth. In that case the edge deduction below is
                            ' multiplied by level + 1.
                            Dim addLevel As Integer = 0
                            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabDividePlinth Then
                                addLevel = 1
                            End If
                            ' With edge automatics on and a positive cabDistanceEdgeAutomatics,
                            ' that distance is taken off once per counted level. Example:
                            ' extension 18, distance 1, level 2 and addLevel 1 give 18 - 1 * 3 =
                            ' 15.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailEdgeAutomatics And globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                                HDCabOffsetBackHorizontal = HDCabOffsetBackHorizontal - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics * (.idLevelprop + addLevel)

                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailEdgeAutomatics And globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeEdgeBack IsNot Nothing Then
                                HDCabOffsetBackHorizontal = HDCabOffsetBackHorizontal - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeEdgeBack.edgeThickness * (.idLevelprop + addLevel)
                            End If

                        End If
                    End If
                Else
                    nameLocalHDivider = nameFachBoden
                    ' Areas on level 0 or 1 at a cabinet end of type 5 count as end shelves. The
                    ' left test needs the area to be first in its row or cabParaNoVDprop to be 0.
                    ' The right test runs only when the left one fails, and needs the area to be
                    ' last in its row or cabParaNoVDprop to be 0.
                    If .idLevelprop <= 1 And (.firstInRowprop Or globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0) And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
                        partHDividerFirstLastCounter = True
                    ElseIf .idLevelprop <= 1 And (.lastInRowprop Or globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0) And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 5 Then
                        partHDividerFirstLastCounter = True
                    End If
                    ' typeOfTop 1 turns an ordinary shelf into a nameZwischenBoden, but not an end
                    ' shelf, and only when checkVersionOK(202103) is true. Every later name test,
                    ' including the inset, thickness and hole rules, then takes the
                    ' nameZwischenBoden path.
                    If .cabAreaParameters.typeOfTop = 1 And partHDividerFirstLastCounter = False And checkVersionOK(202103) Then
                        nameLocalHDivider = nameZwischenBoden
                    End If
                    ' The nameFachBoden back extension applies only with cabDetailBack 0 and when
                    ' the area has exactly the root area's depth. A shallower area keeps 0 here,
                    ' though the drawing path further down can still deepen it.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 And .depthprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop Then
                        HDCabOffsetBackHorizontal += globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
                    End If
                End If
                ' Default insets are the area's own horizontal overlaps on each side.
                HDCabOffsetHHorizontalDividerM = .cabAreaParameters.overlapHorizontalLeft
                HDCabOffsetHHorizontalDividerP = .cabAreaParameters.overlapHorizontalRight
                ' Shelves replace both overlaps with the shelf gap cabShelfDist. A parent
                ' areaShelfDist other than -1 overrides that on both sides. Example: cabShelfDist
                ' 1 and parent areaShelfDist 2 give insets of 2 and 2; a parent value of -1 keeps
                ' 1 and 1.
                If nameLocalHDivider = nameFachBoden Then
                    HDCabOffsetHHorizontalDividerM = globalVars.cabParameterList(globalVars.cabParameterActive).cabShelfDist
                    HDCabOffsetHHorizontalDividerP = globalVars.cabParameterList(globalVars.cabParameterActive).cabShelfDist
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.areaShelfDist <> -1 Then
                        HDCabOffsetHHorizontalDividerM = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.areaShelfDist
                        HDCabOffsetHHorizontalDividerP = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.areaShelfDist
                    End If
                End If


                ' The front offset is the negated front overlap, so an overlap of 2 moves the
                ' front edge 2 forward. With offsetBack 0 or less, the back grows by the back
                ' overlap minus offsetBack. Example: overlapHorizontalBack 0 and offsetBack -5
                ' give P = 5, a panel 5 deeper.
                If .cabAreaParameters.offsetBack <= 0 Then
                    cabOffsetHHorizontalDividerM = -.cabAreaParameters.overlapHorizontalFront
                    cabOffsetHHorizontalDividerP = .cabAreaParameters.overlapHorizontalBack - .cabAreaParameters.offsetBack
                Else
                    ' A positive offsetBack is measured from the parent: P = back overlap + parent
                    ' depth - offsetBack. P is then reduced by how far this area starts behind the
                    ' parent's posY. Example: parent depth 560, offsetBack 300, back overlap 0 and
                    ' an area 20 behind the parent's posY give P = 260 - 20 = 240.
                    cabOffsetHHorizontalDividerM = -.cabAreaParameters.overlapHorizontalFront
                    cabOffsetHHorizontalDividerP = .cabAreaParameters.overlapHorizontalBack + (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).depthprop - .cabAreaParameters.offsetBack)
                    Dim lokaleCabOffsetH As Double = .posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).posYprop
                    cabOffsetHHorizontalDividerP -= lokaleCabOffsetH

                End If
                ' Records that bottomBehindBack already shortened the back. The topBehindBack rule
                ' below then does not take the same extension off a second time.
                Dim boolBottomShortend As Boolean = False


                ' With bottomBehindBack, an area whose back is deleted has the back extension
                ' taken off P. An area first in its row is shortened only when another area
                ' follows it in cabAreaList.
                If globalVars.cabParameterList(globalVars.cabParameterActive).bottomBehindBack Then
                    If Not .firstInRowprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop).cabAreaParameters.backDelete Then
                        cabOffsetHHorizontalDividerP -= HDCabOffsetBackHorizontal
                        boolBottomShortend = True
                    ElseIf .firstInRowprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop).cabAreaParameters.backDelete And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > .idCAprop + 1 Then
                        cabOffsetHHorizontalDividerP -= HDCabOffsetBackHorizontal
                        boolBottomShortend = True
                    End If
                End If
                ' With topBehindBack and no earlier shortening, the extension is taken off when
                ' the next area in the list has its back deleted. AndAlso skips reading index
                ' idCAprop + 1 for an area last in its row. The final test subtracts only while P
                ' is above -extension; with extension 18, P 0 becomes -18.
                If globalVars.cabParameterList(globalVars.cabParameterActive).topBehindBack And boolBottomShortend = False Then
                    If Not .lastInRowprop AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.backDelete And cabOffsetHHorizontalDividerP > -HDCabOffsetBackHorizontal Then
                        cabOffsetHHorizontalDividerP -= HDCabOffsetBackHorizontal
                    End If
                End If

                ' The front and interior rules below move shelves only, never nameZwischenBoden
                ' panels.
                If nameLocalHDivider = nameFachBoden Then
                    ' This needs checkVersionOK(202130) and a parent of Fronttype 2 that has
                    ' fronts. The shelf front then moves back by the first front's
                    ' useFrontThickness plus the inlay distance. That distance is
                    ' cabDistInlayFront, unless the parent's offsetInlayFront is non-zero.
                    ' Example: thickness 19 and distance 2 add 21 to M.
                    If checkVersionOK(202130) And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.Fronttype = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.fronts.Count > 0 Then
                        cabOffsetHHorizontalDividerM += globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.fronts(0).useFrontThickness
                        Dim cabDistInlayFromFront As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.offsetInlayFront <> 0 Then
                            cabDistInlayFromFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.offsetInlayFront
                        End If
                        cabOffsetHHorizontalDividerM += cabDistInlayFromFront
                    End If
                    ' A parent offsetInterior of 0 means the cabinet-wide cabOffsetInterior is
                    ' used. It always moves the front back and may also add to the side insets.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.offsetInterior = 0 Then
                        cabOffsetHHorizontalDividerM += globalVars.cabParameterList(globalVars.cabParameterActive).cabOffsetInterior
                        ' The left inset grows by cabOffsetInterior only when all of these hold:
                        ' the root area has no left panels, at least one of the first two
                        ' cabIDAttachedToSnapLeft entries is -1, and the parent starts at the
                        ' root's X. And evaluates every part, so both entries are always read.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idLeftprop.Count = 0 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(0) = -1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabIDAttachedToSnapLeft(1) = -1) Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).posXprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop Then
                                HDCabOffsetHHorizontalDividerM += globalVars.cabParameterList(globalVars.cabParameterActive).cabOffsetInterior
                            End If

                        End If
                        ' The right inset grows the same way when the root has no right panels and
                        ' the parent's right edge exactly equals the root's right edge. AndAlso
                        ' skips the position sums when the root already has right panels.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idRightprop.Count = 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).widthprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop Then
                            HDCabOffsetHHorizontalDividerP += globalVars.cabParameterList(globalVars.cabParameterActive).cabOffsetInterior
                        End If
                    Else
                        ' A non-zero parent offsetInterior moves the front back by that amount
                        ' instead of the cabinet value.
                        cabOffsetHHorizontalDividerM += globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.offsetInterior
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idLeftprop.Count = 0 And .firstInRowprop And nameLocalHDivider <> nameFachBoden Then
                            HDCabOffsetHHorizontalDividerM += globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.offsetInterior
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idRightprop.Count = 0 And .lastInRowprop And nameLocalHDivider <> nameFachBoden Then
                            HDCabOffsetHHorizontalDividerP += globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.offsetInterior
                        End If
                    End If
                End If

                ' Walks from this area up through its parents to the root (idCAprop 0). It adds
                ' the thickness of the first front found on a shallower level. The area itself
                ' cannot match, because its level is not lower than its own. Exit Do stops after
                ' the first match, so only one ancestor is counted.
                Dim tmpCa As cabArea = Nothing
                tmpCa = cabAreaHHorizontalDividerMLocal
                Do While Not tmpCa Is Nothing
                    If tmpCa.cabAreaParameters.Fronttype = 2 And tmpCa.cabAreaParameters.fronts.Count > 0 And tmpCa.idLevelprop < .idLevelprop Then
                        ' If the ancestor has a recorded front part id, that part's partThickness
                        ' is used. Otherwise the type value partType(12).partTypeThicknessGes is
                        ' used instead.
                        If tmpCa.idFrontprop.Count > 0 Then
                            cabOffsetHHorizontalDividerM += globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(tmpCa.idFrontprop(0)).partThickness
                        Else
                            cabOffsetHHorizontalDividerM += globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThicknessGes
                        End If
                        Exit Do
                    End If
                    ' The root is detected by idCAprop 0. Any other area steps to
                    ' cabAreaList(idParentCAprop), so the parent chain must end at index 0 for the
                    ' loop to finish.
                    If tmpCa.idCAprop > 0 Then
                        tmpCa = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(tmpCa.idParentCAprop)
                    Else
                        tmpCa = Nothing
                    End If
                Loop
                ' If the parent's top minus its offsetBackTop lies below this area's top, the
                ' extension is reset to the full back thickness plus distance. This discards
                ' earlier edge deductions and cancellations. Example: parent posZ 0, height 720
                ' and offsetBackTop 100 give 620, so an area top of 700 triggers the reset.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.offsetBackTop < .posZprop + .heightprop Then
                    HDCabOffsetBackHorizontal = globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
                End If

                ' The panel thickness defaults by name: partType(3) total thickness for
                ' nameZwischenBoden, partType(4) thickness for nameFachBoden.
                partTypeThicklocal = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThicknessGes
                If nameLocalHDivider = nameFachBoden Then
                    partTypeThicklocal = globalVars.cabParameterList(globalVars.cabParameterActive).partType(4).partTypeThickness
                End If

                ' Backed-up parts are matched by areaIDString & "_part_" & name. A stored material
                ' for this exact area and panel name therefore overrides the type thickness.
                area_part_HorizontalDividerM = .cabAreaParameters.areaIDString & "_part_" & nameLocalHDivider
                Dim listCabPartsBackup As List(Of cabPartsParameter) = globalVars.cabPartsBackupList.Where(Function(a) a.partIDStr = area_part_HorizontalDividerM).ToList

                ' Only the first match is used, and only when it has a panel material. The
                ' thickness is the panel plus the inside and outside veneer plus the inside and
                ' outside surface, with any missing layer counted as 0. Example: panel 16, veneers
                ' 0.5 each and no surfaces give 17.
                If listCabPartsBackup.Count > 0 Then
                    If listCabPartsBackup(0).partMaterialPanel IsNot Nothing Then
                        Dim cabMaterialThicknessInside As Double = 0
                        Dim cabMaterialThicknessOutside As Double = 0
                        Dim cabSurfaceThicknessInside As Double = 0
                        Dim cabSurfaceThicknessOutside As Double = 0
                        If listCabPartsBackup(0).partMaterialVeneerInside IsNot Nothing Then cabMaterialThicknessInside = listCabPartsBackup(0).partMaterialVeneerInside.veneerThickness
                        If listCabPartsBackup(0).partMaterialVeneerOutside IsNot Nothing Then cabMaterialThicknessOutside = listCabPartsBackup(0).partMaterialVeneerOutside.veneerThickness
                        If listCabPartsBackup(0).partMaterialSurfaceInside IsNot Nothing Then cabSurfaceThicknessInside = listCabPartsBackup(0).partMaterialSurfaceInside.surfaceThickness
                        If listCabPartsBackup(0).partMaterialSurfaceOutside IsNot Nothing Then cabSurfaceThicknessOutside = listCabPartsBackup(0).partMaterialSurfaceOutside.surfaceThickness
                        partTypeThicklocal = listCabPartsBackup(0).partMaterialPanel.panelThickness + cabMaterialThicknessInside + cabMaterialThicknessOutside + cabSurfaceThicknessInside + cabSurfaceThicknessOutside
                    End If
                End If

                ' Flags for open neighbour areas, each set by one of the four searches below. Each
                ' flag later adds one connection area between the last part and a side panel. The
                ' left flags search cabIDsSideLeftPanel and the right flags search
                ' cabIDsSideRightPanel.
                Dim boolRailsMleft As Boolean = False
                Dim boolRailsPleft As Boolean = False
                Dim boolRailsMright As Boolean = False
                Dim boolRailsPright As Boolean = False
                'Wenn der aktuelle Bereich ganz links und hinten ein Offen-Bereich ist, 
                If .posXprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop And checkVersionOK(202210) Then
                    ' Runs only for areas starting at the root's X, with checkVersionOK(202210),
                    ' and with both the left top and left bottom detail values equal to 2.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 2 Then
                        ' The first search looks for open areas directly in front of this one
                        ' (their back face at this front) that start at the same X and are not the root
                        ' area (idCAprop 0).
                        Dim lstOpenAreas As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(a) a.posYprop + a.depthprop = .posYprop And a.posXprop = .posXprop AndAlso a.idCAprop <> 0).ToList
                        ' The first open area in the list shrinks the left inset by partType(5)
                        ' total thickness, so the panel reaches that far past posX. Example: inset
                        ' 0 and thickness 19 give -19. GoTo cont1 leaves the loop after one hit,
                        ' and areas that are not open are ignored.
                        If lstOpenAreas.Count > 0 Then
                            For Each tmpArea As cabArea In lstOpenAreas
                                If tmpArea.cabAreaParameters.openArea Then
                                    HDCabOffsetHHorizontalDividerM -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes
                                    boolRailsPleft = True
                                    GoTo cont1
                                End If
                            Next
                        End If
' Reached both after a hit and after an unsuccessful first search. The second search therefore
' always runs and can take a second thickness off the same inset.
cont1:
                        ' The second search looks for open areas in front whose right side meets
                        ' this area's left side, that are the root area (idCAprop 0).
                        Dim lstOpenAreas2 As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(a) a.posYprop + a.depthprop = .posYprop And a.posXprop < .posXprop And .posYprop = a.posYprop And a.posXprop + a.widthprop = .posXprop AndAlso a.idCAprop = 0).ToList
                        ' A hit here reduces the left inset again and sets boolRailsMleft. GoTo
                        ' cont2 skips any remaining candidates.
                        If lstOpenAreas2.Count > 0 Then
                            For Each tmpArea As cabArea In lstOpenAreas2
                                If tmpArea.cabAreaParameters.openArea Then
                                    HDCabOffsetHHorizontalDividerM -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes
                                    boolRailsMleft = True
                                    GoTo cont2
                                End If
                            Next
                        End If
                    End If
                End If

' Target for leaving the left search early. The right-side checks run for every area that reaches
' this point.
cont2:
                'Wenn der aktuelle Bereich ganz rechts und hinten ein Offen-Bereich ist, 
                If Math.Abs(.posXprop + .widthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop)) < 0.01 And checkVersionOK(202210) Then
                    ' The right edge must match the root's right edge within 0.01,
                    ' checkVersionOK(202210) must be true, and both right detail values must be 2.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 2 Then
                        ' Open areas directly in front that start at this area's right side, that
                        ' are not the root area.
                        Dim lstOpenAreasP As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(a) a.posYprop + a.depthprop = .posYprop And a.posXprop = .posXprop + .widthprop AndAlso a.idCAprop <> 0).ToList
                        ' Candidates start exactly at this area's right edge and are not the root.
                        ' The first open one reduces the right inset by partType(5) total
                        ' thickness and sets boolRailsPright.
                        If lstOpenAreasP.Count > 0 Then
                            For Each tmpArea As cabArea In lstOpenAreasP
                                If tmpArea.cabAreaParameters.openArea Then
                                    HDCabOffsetHHorizontalDividerP -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes
                                    boolRailsPright = True
                                    GoTo cont3
                                End If
                            Next
                        End If
' Like cont1, this is reached after a hit or after the loop ends, so the second right search
' always runs.
cont3:
                        Dim lstOpenAreas2P As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(a) a.posYprop + a.depthprop = .posYprop And a.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness = .posXprop And a.posXprop < .posXprop AndAlso a.idCAprop = 0).ToList
                        ' An open root candidate reduces the right inset by a further thickness
                        ' and sets boolRailsMright.
                        If lstOpenAreas2P.Count > 0 Then
                            For Each tmpArea As cabArea In lstOpenAreas2P
                                If tmpArea.cabAreaParameters.openArea Then
                                    HDCabOffsetHHorizontalDividerP -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes
                                    boolRailsMright = True
                                    GoTo cont4
                                End If
                            Next
                        End If

                    End If
                End If
cont4:


                ' Sub-areas carry no back extension, so their panel depth is only depth - M + P.
                If .idSubAreaprop >= 10 Then
                    HDCabOffsetBackHorizontal = 0

                    If .cabAreaParameters.typeOfTop = 2 Or (.cabAreaParameters.typeOfTop = 2 And .cabAreaParameters.typeOfTop <> 0) Then
                        ' typeOfTop 2 draws rails instead of a panel. Here the front Y passed is
                        ' posY itself, and the front offset is passed separately. Exit Sub then
                        ' ends the method, so no top link, hole, groove, connection or strip is
                        ' created for this sub-area.
                        drawRailsMiddle(cabAreaHHorizontalDividerMLocal, .posXprop + HDCabOffsetHHorizontalDividerM, .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP, .posYprop, .depthprop + HDCabOffsetBackHorizontal - cabOffsetHHorizontalDividerM + cabOffsetHHorizontalDividerP, cabOffsetHHorizontalDividerM, 0, .idCAprop, .idCAprop, False)
                        Exit Sub
                    Else
                        ' Draws a flat panel on top of the area (Z = posZ + height) in the XY
                        ' plane, using this area's idCAprop as both owner ids.
                        drawPart(.posXprop + HDCabOffsetHHorizontalDividerM, .posYprop + cabOffsetHHorizontalDividerM, .posZprop + .heightprop, .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP, .depthprop + HDCabOffsetBackHorizontal - cabOffsetHHorizontalDividerM + cabOffsetHHorizontalDividerP, partTypeThicklocal, .idCAprop, nameLocalHDivider, "XY", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                        ' Count - 1 right after drawPart is taken as the new panel and registered
                        ' as this area's top. Any drawing inserted before this call would link the
                        ' wrong part.
                        Call cabParameterList_cabAreaList_idTopprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)

                        ' Copies the parent's side panel links. The parent's last left panel is
                        ' compared with this area. If that panel ends in Y (posY + lengthY) at or
                        ' before this area's front, the area's own first left id is dropped first.
                        ' The parent's first left id is then added. Example: panel posY 0, lengthY
                        ' 300 and area posY 320 give 300 <= 320, so the old id is dropped.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop.Count > 0 Then
                            Dim lLastPanel As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop.Last
                            Dim posYlocal As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop).posYprop
                            Dim posXlocal As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop).posYprop
                            Dim depthLocal As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop).depthprop
                            Dim posYlocalSidePanel As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lLastPanel).posYprop
                            Dim lengthYLocPanel As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lLastPanel).lengthYprop

                            If posYlocalSidePanel + lengthYLocPanel <= posYlocal And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop).idLeftprop.Count > 0 Then
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop).idLeftprop.RemoveAt(0)
                            End If

                            Call cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop(0))
                        End If
                        ' The parent's first right panel is always copied. A second one is copied
                        ' as well when the parent lists more than one.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop.Count > 0 Then
                            Call cabParameterList_cabAreaList_idRightprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop(0))
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop.Count > 1 Then
                                Call cabParameterList_cabAreaList_idRightprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop(1))
                            End If
                        End If
                        ' A following sub-area gets this part as its bottom; an area last in the
                        ' list has none. If it is last in its row, it also takes over the
                        ' parent's left, right and top panels, with the same left-panel check as
                        ' above; otherwise it only takes over left and right.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > .idCAprop + 1 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).idSubAreaprop >= 10 Then
                            ' Nothing else has been drawn in this path, so Count - 1 still points
                            ' at the panel drawn above.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).lastInRowprop Then
                                Call cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop.Count > 0 Then
                                    Dim lLastPanel As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop.Last
                                    Dim posYlocal As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).posYprop
                                    Dim posXlocal As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).posYprop
                                    Dim depthLocal As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).depthprop
                                    Dim posYlocalSidePanel As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lLastPanel).posYprop
                                    Dim lengthYLocPanel As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lLastPanel).lengthYprop
                                    If posYlocalSidePanel + lengthYLocPanel <= posYlocal And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).idLeftprop.Count > 0 Then
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).idLeftprop.RemoveAt(0)
                                    End If
                                    Call cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop(0))
                                End If
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idRightprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop(0))
                                End If
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idTopprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idTopprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idTopprop(0))
                                End If
                            Else
                                Call cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop(0))
                                End If
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idRightprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop(0))
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Tilted shelf path, taken for typeOfTop 6 or -6 (Math.Abs), a nameFachBoden,
                    ' and checkVersionOK(202316). The panel is drawn flat and its model entities
                    ' are rotated afterwards.
                    If Math.Abs(.cabAreaParameters.typeOfTop) = 6 And nameLocalHDivider = nameFachBoden And checkVersionOK(202316) Then
                        ' Looks up the CNC connection named by cabConnectionAdjShelves. The first
                        ' hole of its first pattern supplies the drilling position, depth and
                        ' diameter.
                        Dim lstCnCConnection As List(Of cncConnections) = globalVars.cabCNCConnectionList.Where(Function(a) a.connectionName = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAdjShelves).ToList
                        Dim posXhole As Double = 0
                        Dim posYhole As Double = 0
                        Dim posZhole As Double = 0
                        Dim depthHole As Double = 0
                        Dim diaHole As Double = 0
                        ' Without a match, or with an empty or missing setting, all hole values
                        ' stay 0 and the drillings below are still added with those values. When
                        ' the connection has more than one insert value, the second one (index 1)
                        ' replaces the hole's Z.
                        If lstCnCConnection.Count <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAdjShelves IsNot Nothing AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAdjShelves <> "" Then
                            If lstCnCConnection.Count > 0 Then
                                posXhole = lstCnCConnection(0).connectionPatterns(0).patternHoles(0).holePosX
                                posYhole = lstCnCConnection(0).connectionPatterns(0).patternHoles(0).holePosY
                                posZhole = lstCnCConnection(0).connectionPatterns(0).patternHoles(0).holePosZ
                                depthHole = lstCnCConnection(0).connectionPatterns(0).patternHoles(0).holeDepth
                                diaHole = lstCnCConnection(0).connectionPatterns(0).patternHoles(0).holeDiameter
                                If lstCnCConnection(0).connectionInsertPY.Count > 1 Then posZhole = lstCnCConnection(0).connectionInsertPY(1)
                            End If
                        End If
                        ' The area's angleHorizontal, in degrees, replaces the 30-degree default.
                        ' The radian copy feeds every trigonometric call below.
                        cabHorizontalDividerMThicknessOffsetFront = .cabAreaParameters.angleHorizontal
                        cabHorizontalDividerMThicknessOffsetFrontLocal = .cabAreaParameters.angleHorizontal / 180 * Math.PI
                        Dim HDis3 As Double = .depthprop * Math.Cos(cabHorizontalDividerMThicknessOffsetFrontLocal) * Math.Tan(cabHorizontalDividerMThicknessOffsetFrontLocal)
                        Dim HDis2 As Double = Math.Tan(cabHorizontalDividerMThicknessOffsetFrontLocal)
                        ' Projects the hole's Z height along the tilt: length = posZhole *
                        ' tan(angle), split into a Y shift (cos) and a Z shift (sin). Example:
                        ' posZhole 10 at 30 degrees gives 5.77, which is about 5.0 in Y and 2.89
                        ' in Z. Only the first drilling of each pair gets these shifts.
                        Dim drillingLengthH As Double = posZhole * Math.Tan(cabHorizontalDividerMThicknessOffsetFrontLocal)
                        Dim xAdd As Double = drillingLengthH * Math.Cos(cabHorizontalDividerMThicknessOffsetFrontLocal)
                        Dim yAdd As Double = drillingLengthH * Math.Sin(cabHorizontalDividerMThicknessOffsetFrontLocal)

                        ' Y of the tilt axis and of the drillings: the hole-row distance in front
                        ' of the area's back. Example: posY 0, depth 500 and cabRowOfHolesDistBack
                        ' 37 give 463.
                        Dim posYPanel As Double = .posYprop + .depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBack
                        ' Remainder of the area top above the parent's first hole, in steps of
                        ' cabRowOfHolesDist; Mod on Double keeps fractions. Example: top 700,
                        ' firstHolePosZ 37 and distance 32 give 663 Mod 32 = 23, so the panel goes
                        ' to 677, which is 37 + 20 * 32. A top below firstHolePosZ gives a
                        ' negative remainder, which raises the panel instead.
                        Dim posZLocal As Double = (.posZprop + .heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).firstHolePosZ) Mod globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist

                        ' No snapping happens when the cabinet's hole-row type is 0 or for end
                        ' shelves. The panel then stays at the area top.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 0 Or partHDividerFirstLastCounter Then
                            posZLocal = 0
                        End If

                        Dim posZPanel As Double = .posZprop + .heightprop - posZLocal
                        ' Extra length the back hole distance gains when measured along the tilt:
                        ' d / cos(a) - d. Example: 37 at 30 degrees gives about 42.72 - 37 = 5.72.
                        Dim ggOffset3 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBack / Math.Cos(cabHorizontalDividerMThicknessOffsetFrontLocal) - globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBack

                        ' Extra length the whole depth gains along the tilt: depth / cos(a) -
                        ' depth. For depth 500 at 30 degrees that is about 577.35 - 500 = 77.35.
                        cabOffsetBackHorizontalDivider = .depthprop / Math.Cos(cabHorizontalDividerMThicknessOffsetFrontLocal) - .depthprop

                        ' The pull-forward amount is reduced by the hole-distance gain and by
                        ' stopper * tan(a). Example: with a stopper of 20, 77.35 - 5.72 - 20 *
                        ' 0.577 ≈ 60.08.
                        cabOffsetBackHorizontalDivider -= ggOffset3
                        cabOffsetBackHorizontalDivider -= cabHorizontalDividerMWidthStopper * Math.Tan(cabHorizontalDividerMThicknessOffsetFrontLocal)

                        ' The front edge moves forward by that amount and back again by the panel
                        ' thickness. Since depth subtracts M, the panel grows by the same net
                        ' amount. Example: M 0, pull 60.08 and thickness 19 give M ≈ -41.08 and a
                        ' depth of 541.08 for a 500-deep area.
                        cabOffsetHHorizontalDividerM = cabOffsetHHorizontalDividerM - cabOffsetBackHorizontalDivider + partTypeThicklocal
                        cabOffsetHHorizontalDividerP = cabOffsetHHorizontalDividerP - 0


                        ' List length before drawing. The drillings below are attached to
                        ' cabPartList(partCount), the first entry after the parts that existed
                        ' before this drawing.
                        Dim partCount As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count

                        ' Model entity count before drawing. Entities from this index up to the
                        ' count taken after the stopper are the ones rotated below.
                        Dim entityCount As Integer = TelteDex2017.Model1.Entities.Count

                        ' Drawn flat at the snapped height posZPanel. The tilt comes only from the
                        ' entity rotation and the rotateXprop value set below.
                        drawPart(.posXprop + HDCabOffsetHHorizontalDividerM, .posYprop + cabOffsetHHorizontalDividerM, posZPanel, .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP, .depthprop + HDCabOffsetBackHorizontal - cabOffsetHHorizontalDividerM + cabOffsetHHorizontalDividerP, partTypeThicklocal, .idCAprop, nameLocalHDivider, "XY", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)


                        ' For typeOfTop 6 on a child area (idCI above 0), a connection area is
                        ' recorded on the back face (Y + lengthY) of the part before the new
                        ' panel. It spans that part's X length and Z height in the XZ plane and
                        ' links the last two parts in the list.
                        If .cabAreaParameters.typeOfTop = 6 And .idCI > 0 Then ' Auflager lang einseitig
                            Dim connectionX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).posXprop
                            Dim connectionY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).posYprop
                            Dim connectionZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).posZprop
                            Dim connectionLengthX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).lengthXprop
                            Dim connectionLengthY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).lengthYprop
                            Dim connectLengthZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).lengthZprop
                            Call cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionX, connectionY + connectionLengthY, connectionZ, connectionX + connectionLengthX, connectionY + connectionLengthY, connectionZ + connectLengthZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, connectLengthZ, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2, connectLengthZ, 0, 0, 0, False, "XZ", connectionLengthX, connectLengthZ, 0, 0))
                        ElseIf .cabAreaParameters.typeOfTop = 7 And .idCI > 0 Then 'Schräge
                            Dim connectionX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posXprop
                            Dim connectionX0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(1).x
                            Dim connectionX1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(2).x
                            Dim connectionX2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(3).x
                            Dim connectionX3 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(4).x
                            Dim connectionY0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(1).y
                            Dim connectionY1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(2).y
                            Dim connectionY2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(3).y
                            Dim connectionY3 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(4).y
                            Dim connectionY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posYprop
                            Dim connectionZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posZprop
                            Dim length1 As Double = Math.Sqrt((connectionX1 - connectionX0) * (connectionX1 - connectionX0) + (connectionY1 - connectionY0) * (connectionY1 - connectionY0))
                            Dim length2 As Double = Math.Sqrt((connectionX3 - connectionX2) * (connectionX3 - connectionX2) + (connectionY3 - connectionY2) * (connectionY3 - connectionY2))
                            Dim connectionLengthX As Double = length1
                            Dim connectionLengthY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).lengthYprop
                            Dim connectLengthZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).lengthZprop
                            Dim angleBlsch As Double = Math.Atan((connectionY1 - connectionY0) / (connectionX1 - connectionX0))
                            Dim winAngleConn As Double = calcRadToDeg(angleBlsch)
                            If length2 > length1 Then
                                angleBlsch = Math.Atan((connectionY3 - connectionY2) / (connectionX3 - connectionX2)) + Math.PI
                                connectionLengthX = length2
                                winAngleConn = calcRadToDeg(angleBlsch)
                                connectionX0 = connectionX3
                            End If
                            If INI.Lesen("CNC", "AngularConnectionHorizontal", globalVars.iniTelteDex) <> "" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).partName = nameZwischenBoden Then
                                Call cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionX0, connectionY, connectionZ, connectionX0 + connectionLengthX, connectionY, connectionZ + connectLengthZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, connectLengthZ, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2, connectLengthZ, 0, 0, 0, False, "XZ", connectionLengthX, connectLengthZ, 0, 0))
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1).connectionAreaRotateZ = -angleBlsch
                            End If

                        End If
                        ' The tilt is stored in degrees on the last entry of the part list, which
                        ' is the panel just drawn. The model entities are rotated in radians.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.rotateXprop = cabHorizontalDividerMThicknessOffsetFront


                        ' The stopper is drawn in the XZ plane at the panel's front edge minus the
                        ' panel thickness. It is as long as the panel and as tall as widthStopper.
                        ' It is drawn before the entity range is closed, so it is rotated together
                        ' with the panel.
                        If cabHorizontalDividerMWidthStopper > 0 Then
                            drawPart(.posXprop + HDCabOffsetHHorizontalDividerM, .posYprop + cabOffsetHHorizontalDividerM - partTypeThicklocal, posZPanel, .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP, partTypeThicklocal, cabHorizontalDividerMWidthStopper, .idCAprop, nameLocalHDivider, "XZ", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        End If


                        Dim entityLastCount As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        ' Last model entity index after both parts are drawn. With no stopper it
                        ' is the panel's last entity.
                        Dim entityLastCountAfter As Integer = TelteDex2017.Model1.Entities.Count - 1

                        ' Assigning a Double to an Integer rounds to the nearest whole number,
                        ' with ties to even, so a diameter of 4.5 becomes 4 and 5.5 becomes 6.
                        Dim drillDiaGD As Integer = diaHole
                        Dim drillPosXGD As Integer = posXhole
                        Dim drillDepthGD As Integer = depthHole
                        ' Bohrung vor Rückwand
                        Dim drillXLength As Double = drillDepthGD * Math.Cos(Math.PI / 2 - cabHorizontalDividerMThicknessOffsetFrontLocal)
                        Dim drillDepthXT As Double = drillDepthGD * Math.Sin(Math.PI / 2 - cabHorizontalDividerMThicknessOffsetFrontLocal)

                        ' Two drillings go into the panel: one at posX + M + hole X, and one at
                        ' posX + width - M - P - hole X. They are added for cabinet angles 0, 90
                        ' and 270 only; other angles get none. At 90 the points map to (roomWidth
                        ' + y, -x), and at 270 to (-y, -roomDepth1 + x).
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partCount).partDrillings.Add(New cabParts.Drilling(.posXprop + HDCabOffsetHHorizontalDividerM + drillPosXGD, posYPanel + xAdd, posZPanel + yAdd, .posXprop + HDCabOffsetHHorizontalDividerM + drillPosXGD, posYPanel - drillXLength + xAdd, posZPanel + drillDepthXT + yAdd, drillDiaGD, drillDepthGD, "VBFB", 1001))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partCount).partDrillings.Add(New cabParts.Drilling(.posXprop + .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP - drillPosXGD, posYPanel, posZPanel, .posXprop + .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP - drillPosXGD, posYPanel - drillXLength, posZPanel + drillDepthXT, drillDiaGD, drillDepthGD, "VBFB", 1001))
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partCount).partDrillings.Add(New cabParts.Drilling(roomWidth + posYPanel + xAdd, -(.posXprop + HDCabOffsetHHorizontalDividerM + drillPosXGD), posZPanel + yAdd, roomWidth + posYPanel - drillXLength + xAdd, -(.posXprop + HDCabOffsetHHorizontalDividerM + drillPosXGD), posZPanel + drillDepthXT + yAdd, drillDiaGD, drillDepthGD, "VBFB", 1001))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partCount).partDrillings.Add(New cabParts.Drilling(roomWidth + posYPanel, -(.posXprop + .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP - drillPosXGD), posZPanel, roomWidth + posYPanel - drillXLength, -(.posXprop + .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP - drillPosXGD), posZPanel + drillDepthXT, drillDiaGD, drillDepthGD, "VBFB", 1001))
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partCount).partDrillings.Add(New cabParts.Drilling(-(posYPanel + xAdd), -roomDepth1 + (.posXprop + HDCabOffsetHHorizontalDividerM + drillPosXGD), posZPanel + yAdd, -(posYPanel - drillXLength + xAdd), -roomDepth1 + (.posXprop + HDCabOffsetHHorizontalDividerM + drillPosXGD), posZPanel + drillDepthXT + yAdd, drillDiaGD, drillDepthGD, "VBFB", 1001))
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partCount).partDrillings.Add(New cabParts.Drilling(-posYPanel, -roomDepth1 + (.posXprop + .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP - drillPosXGD), posZPanel, -(posYPanel - drillXLength), -roomDepth1 + (.posXprop + .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP - drillPosXGD), posZPanel + drillDepthXT, drillDiaGD, drillDepthGD, "VBFB", 1001))
                        End If

                        ' BoxMin.Y of the first new entity serves as a point on the rotation axis
                        ' in the 90 and 270 cases.
                        Dim maxY As Double = TelteDex2017.Model1.Entities(entityCount).BoxMin.Y
                        ' Every new entity not on the Smartklick layer is rotated by the tilt
                        ' about an axis through two points one unit apart. At angle 0 the axis
                        ' runs parallel to X through (posX, posYPanel, posZPanel); at 90 and 270
                        ' it runs parallel to Y. At 90 the angle is negated, and other cabinet
                        ' angles leave the entities flat.
                        For i As Integer = entityCount To entityLastCountAfter
                            Dim layer As String = TelteDex2017.Model1.Entities(i).LayerName
                            If TelteDex2017.Model1.Entities(i).LayerName <> "Smartklick" Then

                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                    TelteDex2017.Model1.Entities(i).Rotate(cabHorizontalDividerMThicknessOffsetFrontLocal, New Point3D(.posXprop, posYPanel, posZPanel), New Point3D(.posXprop + 1, posYPanel, posZPanel))
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                    TelteDex2017.Model1.Entities(i).Rotate(cabHorizontalDividerMThicknessOffsetFrontLocal, New Point3D(-posYPanel, maxY, posZPanel), New Point3D(-posYPanel, maxY + 1, posZPanel))

                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                    TelteDex2017.Model1.Entities(i).Rotate(-cabHorizontalDividerMThicknessOffsetFrontLocal, New Point3D(roomWidth + posYPanel, maxY, posZPanel), New Point3D(roomWidth + posYPanel, maxY + 1, posZPanel))
                                End If
                            End If


                        Next
                    Else
                        ' typeOfTop 2 draws rails here too, with the front offset already added to
                        ' posY. Unlike the sub-area path there is no Exit Sub. The linking below
                        ' still runs and registers the last part in the list as this area's top.
                        If .cabAreaParameters.typeOfTop = 2 Or (.cabAreaParameters.typeOfTop = 2 And .cabAreaParameters.typeOfTop <> 0) Then
                            drawRailsMiddle(cabAreaHHorizontalDividerMLocal, .posXprop + HDCabOffsetHHorizontalDividerM, .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP, .posYprop + cabOffsetHHorizontalDividerM, .depthprop + HDCabOffsetBackHorizontal - cabOffsetHHorizontalDividerM + cabOffsetHHorizontalDividerP, cabOffsetHHorizontalDividerM, 0, .idCAprop, .idCAprop, False)
                        Else
                            ' typeOfTop 0 with idCI 0 draws nothing. The linking below then uses
                            ' whatever part was last in the list.
                            If Not (.cabAreaParameters.typeOfTop = 0 And .idCI = 0) Then
                                ' Owner id of the panel. When the left inset is negative, the loop
                                ' runs from this area down to index 0. It keeps the last area
                                ' whose posX matches posX + inset within 0.1, which is the lowest
                                ' matching index. Example: posX 519 and inset -19 select an area
                                ' starting at 500.
                                Dim partIDGl As Integer = .idCAprop
                                Dim cabDepth As Double = .depthprop
                                If HDCabOffsetHHorizontalDividerM < 50 And HDCabOffsetHHorizontalDividerM < 0 Then
                                    For iAreasHD As Integer = partIDGl To 0 Step -1

                                        If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(iAreasHD).posXprop - (.posXprop + HDCabOffsetHHorizontalDividerM)) < 0.1 Then
                                            partIDGl = iAreasHD
                                        End If
                                    Next
                                End If
                                ' Shelves in a cabinet with cabDetailBack 0 that are shallower
                                ' than the root area are deepened by back thickness plus back
                                ' distance.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 And nameLocalHDivider = nameFachBoden And cabDepth < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop Then
                                    cabDepth += globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
                                End If
                                ' With cabDetailBack 0, cabBackMinThicknessDivider 0 and no back
                                ' extension, the same amount is added again, independent of the
                                ' previous test. Example: thickness 8 and distance 10 add 18, or
                                ' 36 when both tests pass.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabBackMinThicknessDivider = 0 And HDCabOffsetBackHorizontal = 0 Then
                                    cabDepth += globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
                                End If
                                ' This applies only with startPelraTo set, no back recorded on this
                                ' area, its parent or its level-1 area, a level-1 index above 1,
                                ' and no back offset.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack > 0 And .idBackprop.Count = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idBackprop.Count = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.cabAreaParameters.cabIDLevel1).idBackprop.Count = 0 And .cabAreaParameters.cabIDLevel1 > 1 And globalVars.startPelraTo = True And HDCabOffsetBackHorizontal = 0 Then
                                    ' Adds the same back thickness plus distance as the two tests
                                    ' before it; all three can stack.
                                    cabDepth += globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
                                End If

                                ' A positive yDiffFront on the level-1 area shortens the back.
                                ' With no extension, P loses yDiffFront. Otherwise P also loses
                                ' the full back thickness plus distance and regains the current
                                ' extension. Example: yDiffFront 30, thickness 8, distance 10 and
                                ' extension 16 take off 30 + 18 - 16 = 32.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront > 0 Then
                                    If HDCabOffsetBackHorizontal = 0 Then
                                        cabOffsetHHorizontalDividerP -= globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront
                                    Else
                                        cabOffsetHHorizontalDividerP -= globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront
                                        cabOffsetHHorizontalDividerP -= (globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack)
                                        cabOffsetHHorizontalDividerP += HDCabOffsetBackHorizontal

                                    End If
                                End If
                                ' With iniFBInvido "1", a level-1 area of typeOfTop 7 passes that
                                ' value to this area by writing it into the area's parameters. The
                                ' typeOfTop 7 connection branch after drawing then applies.
                                If globalVars.iniFBInvido = "1" And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.cabAreaParameters.cabIDLevel1).cabAreaParameters.typeOfTop = 7 Then
                                    .cabAreaParameters.typeOfTop = 7
                                End If

                                ' A last front with typeID 90 moves the panel front back by
                                ' partType(31) total thickness.
                                If .cabAreaParameters.fronts.Count <> 0 Then
                                    If .cabAreaParameters.fronts.Last.typeID = 90 Then
                                        cabOffsetHHorizontalDividerM = cabOffsetHHorizontalDividerM + globalVars.cabParameterList(globalVars.cabParameterActive).partType(31).partTypeThicknessGes
                                    End If
                                End If
                                ' cabDepth replaces the raw area depth here, and partIDGl is used
                                ' as both owner ids.
                                drawPart(.posXprop + HDCabOffsetHHorizontalDividerM, .posYprop + cabOffsetHHorizontalDividerM, .posZprop + .heightprop, .widthprop - HDCabOffsetHHorizontalDividerM - HDCabOffsetHHorizontalDividerP, cabDepth + HDCabOffsetBackHorizontal - cabOffsetHHorizontalDividerM + cabOffsetHHorizontalDividerP, partTypeThicklocal, partIDGl, nameLocalHDivider, "XY", partIDGl, "f0", 0, 0, 0, 0, 0, 0)
                                ' Area whose side panels are checked for hole collisions: this
                                ' area, or its parent for a child area (idCI above 0).
                                Dim partIDGLEdge As Integer = .idCAprop
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idCI > 0 Then
                                    partIDGLEdge = .idParentCAprop
                                End If
                                ' With startPelraTo set and a front offset above 0, the first two
                                ' drillings of each side panel are checked when they are named
                                ' "RowOfHoles". A collision is marked if the first row's front
                                ' edge (centre minus half the diameter) lies in front of the
                                ' shelf's front edge, or the second row's front edge lies behind
                                ' the shelf's back. The drilling is then flagged and the shelf is
                                ' marked too big with a message. Example: a row at 37 with
                                ' diameter 5 has its edge at 34.5, which lies in front of a shelf
                                ' front 40 in from posY. A later match overwrites the message of
                                ' an earlier one.
                                If globalVars.startPelraTo = True Then
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop.Count > 0 And cabOffsetHHorizontalDividerM > 0 Then
                                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings.Count = 0 Then
                                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings(0).drillPatternName = "RowOfHoles" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings(0).drillPosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings(0).drillDiameter / 2 < .posYprop + cabOffsetHHorizontalDividerM Then
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings(0).drillCollision = True
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partNameFull = " Fachboden hinter Lochreihe!"
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partIsTooBig = True
                                            End If
                                            ' AndAlso makes sure a second drilling exists before
                                            ' index 1 is read. Its edge is compared with the
                                            ' panel's back, posY + depth + P.
                                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings.Count > 1 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings(1).drillPatternName = "RowOfHoles" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings(1).drillPosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings(1).drillDiameter / 2 > .posYprop + .depthprop + cabOffsetHHorizontalDividerP Then
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idLeftprop(0)).partDrillings(1).drillCollision = True
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partNameFull = " Fachboden vor hinterer Lochreihe!"
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partIsTooBig = True

                                            End If
                                        End If
                                    End If
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop.Count > 0 And cabOffsetHHorizontalDividerM > 0 Then
                                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings.Count = 0 Then
                                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings(0).drillPatternName = "RowOfHoles" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings(0).drillPosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings(0).drillDiameter / 2 < .posYprop + cabOffsetHHorizontalDividerM Then
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings(0).drillCollision = True
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partNameFull = " Fachboden hinter Lochreihe!"
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partIsTooBig = True

                                            End If
                                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings.Count > 1 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings(1).drillPatternName = "RowOfHoles" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings(1).drillPosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings(1).drillDiameter / 2 > .posYprop + .depthprop + cabOffsetHHorizontalDividerP Then
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partIDGLEdge).idRightprop(0)).partDrillings(1).drillCollision = True
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partNameFull = " Fachboden vor hinterer Lochreihe!"
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partIsTooBig = True

                                            End If
                                        End If
                                    End If
                                End If


                                ' typeOfTop 6 on a top-level area (idCI 0) records the same
                                ' connection area as the tilted path. It lies on the back face of
                                ' the part before the new panel and covers that part's X length
                                ' and Z height.
                                If .cabAreaParameters.typeOfTop = 6 And .idCI = 0 Then ' Auflager lang einseitig
                                    Dim connectionX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).posXprop
                                    Dim connectionY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).posYprop
                                    Dim connectionZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).posZprop
                                    Dim connectionLengthX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).lengthXprop
                                    Dim connectionLengthY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).lengthYprop
                                    Dim connectLengthZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).lengthZprop
                                    Call cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionX, connectionY + connectionLengthY, connectionZ, connectionX + connectionLengthX, connectionY + connectionLengthY, connectionZ + connectLengthZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, connectLengthZ, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2, connectLengthZ, 0, 0, 0, False, "XZ", connectionLengthX, connectLengthZ, 0, 0))
                                ' typeOfTop 7 reads bottom polygon points 1 to 4 of the new panel,
                                ' measures the edges 1-2 and 3-4, and uses the longer one.
                                ' Example: points 1 (0,0) and 2 (400,300) give length 500 and
                                ' angle atan(0.75) ≈ 0.6435 radians, about 36.87 degrees.
                                ElseIf .cabAreaParameters.typeOfTop = 7 Then 'Schräge
                                    Dim connectionX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posXprop
                                    Dim connectionX0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(1).x
                                    Dim connectionX1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(2).x
                                    Dim connectionX2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(3).x
                                    Dim connectionX3 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(4).x
                                    Dim connectionY0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(1).y
                                    Dim connectionY1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(2).y
                                    Dim connectionY2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(3).y
                                    Dim connectionY3 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(4).y
                                    Dim connectionY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posYprop
                                    Dim connectionZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).posZprop
                                    Dim length1 As Double = Math.Sqrt((connectionX1 - connectionX0) * (connectionX1 - connectionX0) + (connectionY1 - connectionY0) * (connectionY1 - connectionY0))
                                    Dim length2 As Double = Math.Sqrt((connectionX3 - connectionX2) * (connectionX3 - connectionX2) + (connectionY3 - connectionY2) * (connectionY3 - connectionY2))
                                    Dim connectionLengthX As Double = length1
                                    Dim connectionLengthY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).lengthYprop
                                    Dim connectLengthZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).lengthZprop
                                    ' Atan of dy/dx. A vertical edge (dx 0) gives ±Infinity, and
                                    ' Atan returns ±π/2. dx and dy both 0 give NaN.
                                    Dim angleBlsch As Double = Math.Atan((connectionY1 - connectionY0) / (connectionX1 - connectionX0))
                                    Dim winAngleConn As Double = calcRadToDeg(angleBlsch)
                                    ' When edge 3-4 is longer, π is added to its angle and the
                                    ' connection starts at point 4's X, so the stored direction
                                    ' runs from the other end.
                                    If length2 > length1 Then
                                        angleBlsch = Math.Atan((connectionY3 - connectionY2) / (connectionX3 - connectionX2)) + Math.PI
                                        connectionLengthX = length2
                                        winAngleConn = calcRadToDeg(angleBlsch)
                                        connectionX0 = connectionX3
                                    End If
                                    ' The connection is only created when the INI setting CNC /
                                    ' AngularConnectionHorizontal read from globalVars.iniTelteDex
                                    ' is not empty and the part before the last is a
                                    ' nameZwischenBoden. The stored Z rotation is the negated
                                    ' angle in radians.
                                    If INI.Lesen("CNC", "AngularConnectionHorizontal", globalVars.iniTelteDex) <> "" And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2).partName = nameZwischenBoden Then
                                        Call cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(connectionX0, connectionY, connectionZ, connectionX0 + connectionLengthX, connectionY, connectionZ + connectLengthZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, connectLengthZ, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 2, connectLengthZ, 0, 0, 0, False, "XZ", connectionLengthX, connectLengthZ, 0, 0))
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1).connectionAreaRotateZ = -angleBlsch
                                    End If
                                End If
                            End If


                        End If

                    End If

                    ' Registers the last part in the list as this area's top after every
                    ' non-sub-area path, including the tilted path, the rails path and the path
                    ' that draws nothing.
                    Call cabParameterList_cabAreaList_idTopprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                    ' Parent links are copied by index: the first left, the first and second
                    ' right, and the first back panel, each only if the parent has one.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop.Count > 0 Then
                        Call cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop(0))
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop.Count > 0 Then
                        Call cabParameterList_cabAreaList_idRightprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop(0))
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop.Count > 1 Then
                            Call cabParameterList_cabAreaList_idRightprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop(1))
                        End If
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idBackprop.Count > 0 Then
                        Call cabParameterList_cabAreaList_idBackprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idBackprop(0))
                    End If
                    ' Only an area that is first in its row inherits the parent's bottom panel.
                    If .firstInRowprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idBottomprop.Count > 0 Then
                        Call cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, .idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idBottomprop(0))
                    End If
                    ' Links the following areas. The Count test keeps index idCAprop + 1 in range.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > .idCAprop + 1 Then
                        ' When the next area is a sub-area, the links skip over it to idCAprop +
                        ' 2, which is again range-checked before it is read.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).idSubAreaprop >= 10 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > .idCAprop + 2 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 2).lastInRowprop Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idFrontprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, .idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop(0))
                                End If
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idRightprop_Add(globalVars.cabParameterActive, .idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop(0))
                                End If
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, .idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop(0))
                                End If
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idTopprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idTopprop_Add(globalVars.cabParameterActive, .idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idTopprop(0))
                                End If
                                ' The area after the sub-area gets this panel as its bottom
                                ' whether or not it is last in its row.
                                Call cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, .idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > .idCAprop + 2 Then
                                Call cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, .idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                            End If
                        Else
                            ' A next area that is not a sub-area gets this panel as its bottom. If
                            ' it is last in its row, it also inherits the parent's first left,
                            ' right and top panels.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idCAprop + 1).lastInRowprop Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idLeftprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idLeftprop(0))
                                End If
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idRightprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idRightprop(0))
                                End If
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idTopprop.Count > 0 Then
                                    Call cabParameterList_cabAreaList_idTopprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).idTopprop(0))
                                End If
                                Call cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                            Else
                                Call cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, .idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                            End If
                        End If
                    End If
                End If

                ' With iniFBInvido "1", an area more than 40 deeper than the last part's partWidth
                ' counts as an angled case. Example: depth 500 and partWidth 450 give 50 > 40.
                Dim isInvidoAngle As Boolean = False
                If globalVars.iniFBInvido = "1" Then
                    If .depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partWidth > 40 Then
                        isInvidoAngle = True
                    End If
                End If

                ' Holes or grooves are added for shelves only. A shelf qualifies in an angled
                ' case, when cabRowOfHolesType is 0, or when the parent has noHoles set.
                If nameLocalHDivider = nameFachBoden And (isInvidoAngle = True Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(.idParentCAprop).cabAreaParameters.noHoles) Then
                    Dim diffHolesHeightFB As Double = 0

                    ' The shelf connection's last insert value shifts the hole rows vertically,
                    ' but only when the connection has more insert values than patterns. Example:
                    ' three insert values and two patterns use the third.
                    Dim lstCnCConnection As List(Of cncConnections) = globalVars.cabCNCConnectionList.Where(Function(a) a.connectionName = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAdjShelves).ToList
                    If lstCnCConnection.Count <> 0 AndAlso (lstCnCConnection.Count > 0 And lstCnCConnection(0).connectionInsertPY.Count > lstCnCConnection(0).connectionPatterns.Count) Then
                        diffHolesHeightFB = lstCnCConnection(0).connectionInsertPY.Last
                    End If
                    ' A child area (idCI above 0) with noHoles has that flag cleared on its own
                    ' parameters. The test above used the parent's flag, so this affects only
                    ' later readers of this area.
                    If .cabAreaParameters.noHoles And .idCI > 0 Then .cabAreaParameters.noHoles = False
                    Dim grooveType As String = "groove"
                    ' A negative cabShelfDist with zero holes per group and checkVersionOK(202330)
                    ' cuts grooves into the side panels instead of drilling rows of holes.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabShelfDist < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesNoInGroup = 0 And checkVersionOK(202330) Then

                        ' Groove coordinates start in cabinet space and are mapped to the rotated
                        ' room. At 270, X becomes -roomDepth1 + x and Y is negated. At 90, X is
                        ' negated and Y becomes roomWidth + y. The 90 and 270 calls then pass Y
                        ' values as X and X values as Y.
                        Dim fbLeftDivider As Double = .posXprop
                        Dim fbRightDivider As Double = .posXprop + .widthprop
                        Dim fbFrontDivider As Double = .posYprop
                        Dim fbBackDivider As Double = .posYprop + .depthprop

                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                            fbLeftDivider = -roomDepth1 + fbLeftDivider
                            fbRightDivider = -roomDepth1 + fbRightDivider
                            fbFrontDivider = -fbFrontDivider
                            fbBackDivider = -fbBackDivider
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            fbLeftDivider = -fbLeftDivider
                            fbRightDivider = -fbRightDivider
                            fbFrontDivider = roomWidth + fbFrontDivider
                            fbBackDivider = roomWidth + fbBackDivider
                        End If
                        ' The groove runs on the first left panel from front to back at the area
                        ' top. It is as tall as the panel thickness, as long as the area depth,
                        ' and has offset -cabShelfDist, which is positive here. Example:
                        ' cabShelfDist -8 gives an offset of 8. Its plane vector points -X at
                        ' angle 0, -Y at 270 and +Y at 90.
                        If .idLeftprop.Count > 0 Then
                            Dim idPanelLeft As Integer = .idLeftprop(0)
                            Dim groovePlaneVector As vec3DTC = New vec3DTC(-1, 0, 0, "")
                            Dim OffsetGroove As Double = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabShelfDist
                            Dim lengthGroove As Double = partTypeThicklocal
                            Dim depthGroove As Double = .depthprop
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                Call cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idPanelLeft, New cabParts.Groove(fbLeftDivider, fbFrontDivider, .posZprop + .heightprop, fbLeftDivider, fbBackDivider, .posZprop + .heightprop + partTypeThicklocal, OffsetGroove, lengthGroove, depthGroove, grooveType, groovePlaneVector))
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                groovePlaneVector = New vec3DTC(0, -1, 0, "")
                                Call cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idPanelLeft, New cabParts.Groove(fbFrontDivider, fbLeftDivider, .posZprop + .heightprop, fbBackDivider, fbLeftDivider, .posZprop + .heightprop + partTypeThicklocal, OffsetGroove, lengthGroove, depthGroove, grooveType, groovePlaneVector))
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                groovePlaneVector = New vec3DTC(0, 1, 0, "")
                                Call cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idPanelLeft, New cabParts.Groove(fbFrontDivider, fbLeftDivider, .posZprop + .heightprop, fbBackDivider, fbLeftDivider, .posZprop + .heightprop + partTypeThicklocal, OffsetGroove, lengthGroove, depthGroove, grooveType, groovePlaneVector))

                            End If
                        End If
                        ' The right panel gets the mirrored groove, with plane vectors +X at 0, +Y
                        ' at 270 and -Y at 90. Other cabinet angles add no groove on either side.
                        If .idRightprop.Count > 0 Then
                            Dim idPanelRight As Integer = .idRightprop(0)

                            Dim groovePlaneVector As vec3DTC = New vec3DTC(1, 0, 0, "")
                            Dim OffsetGroove As Double = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabShelfDist
                            Dim lengthGroove As Double = partTypeThicklocal
                            Dim depthGroove As Double = .depthprop

                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                Call cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idPanelRight, New cabParts.Groove(fbRightDivider, fbFrontDivider, .posZprop + .heightprop, fbRightDivider, fbBackDivider, .posZprop + .heightprop + partTypeThicklocal, OffsetGroove, lengthGroove, depthGroove, grooveType, groovePlaneVector))
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                groovePlaneVector = New vec3DTC(0, 1, 0, "")
                                Call cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idPanelRight, New cabParts.Groove(fbFrontDivider, fbRightDivider, .posZprop + .heightprop, fbBackDivider, fbRightDivider, .posZprop + .heightprop + partTypeThicklocal, OffsetGroove, lengthGroove, depthGroove, grooveType, groovePlaneVector))
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                groovePlaneVector = New vec3DTC(0, -1, 0, "")
                                Call cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idPanelRight, New cabParts.Groove(fbFrontDivider, fbRightDivider, .posZprop + .heightprop, fbBackDivider, fbRightDivider, .posZprop + .heightprop + partTypeThicklocal, OffsetGroove, lengthGroove, depthGroove, grooveType, groovePlaneVector))

                            End If
                        End If

                    Else
                        ' A group with second argument 0 is always drawn, centred on the panel
                        ' top. It runs from top - (n - 1) * dist / 2 to top + (n - 1) * dist / 2,
                        ' shifted by diffHolesHeightFB. Example: n 3 and dist 32 give top - 32 to
                        ' top + 32.
                        drawRowOfHoles(cabAreaHHorizontalDividerMLocal, 0, .posZprop + .heightprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesNoInGroup - 1) * globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2 + diffHolesHeightFB, .posZprop + .heightprop + (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesNoInGroup - 1) * globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2 + diffHolesHeightFB)
                        ' A further group with argument 1 is drawn when the left end is type 5 or
                        ' 6 and the parent index is 0 or 1. Otherwise, a group with argument 2 is
                        ' drawn when the right end is type 5 or 6. ElseIf means at most one extra
                        ' group is drawn.
                        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 6) And .idParentCAprop <= 1 Then
                            drawRowOfHoles(cabAreaHHorizontalDividerMLocal, 1, .posZprop + .heightprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesNoInGroup - 1) * globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2 + diffHolesHeightFB, .posZprop + .heightprop + (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesNoInGroup - 1) * globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2 + diffHolesHeightFB)
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 5 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 6 Then
                            drawRowOfHoles(cabAreaHHorizontalDividerMLocal, 2, .posZprop + .heightprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesNoInGroup - 1) * globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2 + diffHolesHeightFB, .posZprop + .heightprop + (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesNoInGroup - 1) * globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2 + diffHolesHeightFB)
                        End If
                    End If
                End If

                ' For boolRailsMleft, this searches cabIDsSideLeftPanel for the first panel whose
                ' top (posZ + lengthZ) meets the bottom of the last part in the list within 0.01.
                ' A connection is recorded on that panel's top face.
                If boolRailsMleft Then
                    Dim boolLastPanel As Boolean = True
                    Dim idLastPanel As Integer = -1
                    Dim idCurPanel As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    For Each idL As Integer In globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsSideLeftPanel
                        If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idL).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idL).lengthZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).posZprop) < 0.01 Then
                            idLastPanel = idL
                            Exit For
                        End If
                    Next
                    If idLastPanel > -1 Then

                        Dim cnX0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posXprop
                        Dim cnY0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posYprop
                        Dim cnZ0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posZprop
                        Dim cnX1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthXprop
                        Dim cnY1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthYprop
                        Dim cnZ1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthZprop

                        ' The face spans the side panel's X and Y extent at its top Z. Each part's
                        ' type thickness and Y rotation are passed, along with 180 and lastPanel
                        ' True, in the XY plane, with the Y and X extents as the two lengths.
                        Call cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(cnX0, cnY0, cnZ1, cnX1, cnY1, cnZ1, idLastPanel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).rotateYprop, idCurPanel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).rotateYprop, 180, 0, boolLastPanel, "XY", cnY1 - cnY0, cnX1 - cnX0, 0, 0))

                    End If

                End If
                ' For boolRailsPleft, the matching left panel is the one whose bottom meets the
                ' top of the last part. The connection is recorded on that panel's bottom face,
                ' with 0 in place of 180.
                If boolRailsPleft Then
                    Dim boolLastPanel As Boolean = True
                    Dim idLastPanel As Integer = -1
                    Dim idCurPanel As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    For Each idL As Integer In globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsSideLeftPanel
                        If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idL).posZprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).lengthZprop)) < 0.01 Then
                            idLastPanel = idL
                            Exit For
                        End If
                    Next
                    If idLastPanel > -1 Then
                        Dim cnX0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posXprop
                        Dim cnY0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posYprop
                        Dim cnZ0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posZprop
                        Dim cnX1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthXprop
                        Dim cnY1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthYprop
                        Dim cnZ1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthZprop
                        Call cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(cnX0, cnY0, cnZ0, cnX1, cnY1, cnZ0, idLastPanel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).rotateYprop, idCurPanel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).rotateYprop, 0, 0, boolLastPanel, "XY", cnY1 - cnY0, cnX1 - cnX0, 0, 0))
                    End If
                End If

                ' boolRailsMright mirrors boolRailsMleft, using cabIDsSideRightPanel and lastPanel
                ' False.
                If boolRailsMright Then
                    Dim boolLastPanel As Boolean = False
                    Dim idLastPanel As Integer = -1
                    Dim idCurPanel As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    For Each idL As Integer In globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsSideRightPanel
                        If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idL).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idL).lengthZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).posZprop) < 0.01 Then
                            idLastPanel = idL
                            Exit For
                        End If
                    Next
                    If idLastPanel > -1 Then

                        Dim cnX0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posXprop
                        Dim cnY0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posYprop
                        Dim cnZ0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posZprop
                        Dim cnX1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthXprop
                        Dim cnY1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthYprop
                        Dim cnZ1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthZprop

                        Call cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(cnX0, cnY0, cnZ1, cnX1, cnY1, cnZ1, idLastPanel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).rotateYprop, idCurPanel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).rotateYprop, 180, 0, boolLastPanel, "XY", cnY1 - cnY0, cnX1 - cnX0, 0, 0))
                    End If
                End If
                ' boolRailsPright mirrors boolRailsPleft on the right side panels, again with
                ' lastPanel False.
                If boolRailsPright Then
                    Dim boolLastPanel As Boolean = False
                    Dim idLastPanel As Integer = -1
                    Dim idCurPanel As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                    For Each idL As Integer In globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsSideRightPanel
                        If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idL).posZprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).lengthZprop)) < 0.01 Then
                            idLastPanel = idL
                            Exit For
                        End If
                    Next
                    If idLastPanel > -1 Then
                        Dim cnX0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posXprop
                        Dim cnY0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posYprop
                        Dim cnZ0 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posZprop
                        Dim cnX1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthXprop
                        Dim cnY1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthYprop
                        Dim cnZ1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).lengthZprop
                        Call cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(cnX0, cnY0, cnZ0, cnX1, cnY1, cnZ0, idLastPanel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLastPanel).rotateYprop, idCurPanel, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idCurPanel).rotateYprop, 0, 0, boolLastPanel, "XY", cnY1 - cnY0, cnX1 - cnX0, 0, 0))
                    End If
                End If

                ' A non-zero typeRevegoCab adds a nameBlendeOben strip above the area. Values 2,
                ' -1 and 1 extend it past both ends, the left end or the right end by partType(8)
                ' total thickness. Other non-zero values keep the area width.
                If globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab <> 0 Then
                    Dim posXBlend As Double = .posXprop
                    Dim posXBlend1 As Double = .posXprop + .widthprop
                    If globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 2 Then
                        posXBlend -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes
                        posXBlend1 += globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = -1 Then

                        posXBlend -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 1 Then

                        posXBlend1 += globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThicknessGes
                    End If

                    ' The strip stands in the XZ plane at a fixed Y offset from posY, less
                    ' partType(10) total thickness. It starts at the area top plus partType(3)
                    ' total thickness, has the panel thickness as its Y length and a height of
                    ' 102, and is owned by idCAprop + 1.
                    drawPart(posXBlend, .posYprop + 105 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(10).partTypeThicknessGes, .posZprop + .heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThicknessGes, posXBlend1 - posXBlend, partTypeThicklocal, 102, .idCAprop + 1, nameBlendeOben, "XZ", .idCAprop + 1, "f0", 0, 0, 0, 0, 0, 0)

                    Dim posYdr1 As Double = .posYprop + 105 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(10).partTypeThicknessGes
                    Dim posZDR1 As Double = .posZprop + .heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThicknessGes + 83
                    ' Four drillings are added to the strip, the last part in the list: pairs 32
                    ' apart at 178 and 210, and at 584 and 616, from its left end. Each goes 13 in
                    ' +Y from the strip's Y start, 83 above its base, with diameter 5.
                    Call cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, New cabParts.Drilling(posXBlend + 210 - 32, posYdr1, posZDR1, posXBlend + 210 - 32, posYdr1 + 13, posZDR1, 5, 13, "RevegoBlende_" & 1, 1001))
                    Call cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, New cabParts.Drilling(posXBlend + 210, posYdr1, posZDR1, posXBlend + 210, posYdr1 + 13, posZDR1, 5, 13, "RevegoBlende_" & 1, 1001))
                    Call cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, New cabParts.Drilling(posXBlend + 616 - 32, posYdr1, posZDR1, posXBlend + 616 - 32, posYdr1 + 13, posZDR1, 5, 13, "RevegoBlende_" & 1, 1001))
                    Call cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, New cabParts.Drilling(posXBlend + 616, posYdr1, posZDR1, posXBlend + 616, posYdr1 + 13, posZDR1, 5, 13, "RevegoBlende_" & 1, 1001))

                    ' Two more drillings start from the opposite face (Y plus partType(10) total
                    ' thickness), 69 lower than the first four (minus 83, plus 14). They point in
                    ' -Y and pass 1000 instead of 1001 as their last argument.
                    posYdr1 += globalVars.cabParameterList(globalVars.cabParameterActive).partType(10).partTypeThicknessGes
                    posZDR1 -= 83
                    posZDR1 += 14

                    Call cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, New cabParts.Drilling(posXBlend + 337 - 32, posYdr1, posZDR1, posXBlend + 337 - 32, posYdr1 - 13, posZDR1, 5, 13, "RevegoBlende_" & 1, 1000))
                    Call cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1, New cabParts.Drilling(posXBlend + 337, posYdr1, posZDR1, posXBlend + 337, posYdr1 - 13, posZDR1, 5, 13, "RevegoBlende_" & 1, 1000))

                End If
            End If
        End With

    End Sub
End Module
