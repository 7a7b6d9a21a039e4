' Draws the vertical divider panels on the right-hand side of one cabinet area: one, two or three
' panels, chosen by the active parameter set's cabDetailMS, each shifted in Y by the thicknesses
' already placed. It first derives bottom, top and front offsets from the bottom, top, plinth and
' back settings, and from how the next entry in cabAreaList (idCAprop + 1) differs in height and
' depth; the loop then reworks those offsets for each panel. Where areas sit directly to the right
' (last panel) or to the left (first panel, level below 2), the panel is cut into vertical
' segments around them, and each such area is linked to the segment that spans its top. After
' every drawPart call the code treats the last entry of cabPartList as the part just drawn, and
' the first panel is then written into back, top, bottom and front links through the
' cabParameterList_cabAreaList_*_Add helpers.
Partial Module cabDrawingRight
    Public Sub drawcabVerticalDividerRight(ByVal cabAreaIn As cabArea)

        With cabAreaIn
            ' These offsets enlarge the panel beyond the area's box: zDiffBottomSide downward,
            ' zDiffTopSide upward, and yDiffSide toward lower X, because the part starts at posX -
            ' yDiffSide and its X extent grows by the same amount.
            Dim zDiffBottomSide As Double = 0.0
            Dim zDiffTopSide As Double = 0.0
            Dim yDiffSide As Double = 0.0
            Dim numberVertikalSeitenteile As Integer
            Dim partTypeU As Double
            Dim partTypeV As Integer
            ' The *Compare values keep the results of the pre-loop pass, so the loop can fall back
            ' on them after it overwrites yDiffSide and zDiffTopSide for single panels;
            ' xDiffSideBottomCompare is the extra X extent added at the high-X end.
            Dim xDiffSideBottomCompare As Double
            Dim yDiffSideBottomCompare As Double
            Dim zDiffSideTopCompare As Double
            Dim xDiffNow As Double
            Dim idFirstPartSide As Integer
            ' Held as Double and converted with CInt wherever it serves as a list index.
            Dim idLastPartSide As Double
            Dim partPosZ As Double
            Dim partPosHoehe As Double
            Dim midSidePos As Double

            ' cabDetailMS sets the panel count and the base thickness: partType(8) for one panel,
            ' partType(7) for two or three. Any other value leaves the count at 0, so the loop
            ' below draws nothing.
            If cabParameterList(cabParameterActive).cabDetailMS = 1 Then
                partTypeU = cabParameterList(cabParameterActive).partType(8).partTypeThickness
                numberVertikalSeitenteile = 1
            ElseIf cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                partTypeU = cabParameterList(cabParameterActive).partType(7).partTypeThickness
                numberVertikalSeitenteile = 2
            ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 Then
                partTypeU = cabParameterList(cabParameterActive).partType(7).partTypeThickness
                numberVertikalSeitenteile = 3
            End If
            ' The high-X extension applies when the back is divided down to this level, or when
            ' this area is the one just before lastAreaIDRight. It is the partType(9) thickness
            ' plus cabDistanceBack, e.g. 8 + 10 = 18.
            If cabParameterList(cabParameterActive).cabDivideBackLevel >= .idLevelprop Or _
               .idCAprop = cabParameterList(cabParameterActive).lastAreaIDRight - 1 Then
                xDiffSideBottomCompare = xDiffSideBottomCompare + cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack
                ' Back detail 3 takes the thickness off again, leaving only cabDistanceBack (10 in
                ' the example).
                If cabParameterList(cabParameterActive).cabDetailBack = 3 Then
                    xDiffSideBottomCompare = xDiffSideBottomCompare - _
                                                cabParameterList(cabParameterActive).partType(9).partTypeThickness
                End If
                ' Back detail 5 removes the extension entirely.
                If cabParameterList(cabParameterActive).cabDetailBack = 5 Then
                    xDiffSideBottomCompare = 0
                End If
            End If
            ' The panel reaches down through the bottom board (partType(2)). When the plinth is
            ' divided or passed through and a plinth type is set, it also reaches through the
            ' plinth height, e.g. 19 + 100 = 119.
            If cabParameterList(cabParameterActive).cabDivideBottom Or .cabAreaParameters.msThroughBottom Then
                zDiffBottomSide = cabParameterList(cabParameterActive).partType(2).partTypeThickness
                If (cabParameterList(cabParameterActive).cabDividePlinth Or .cabAreaParameters.msThroughPlinth) And cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                    zDiffBottomSide = zDiffBottomSide + cabParameterList(cabParameterActive).cabPlinthHeight
                End If
                ' Only first-level areas reach through the bottom; deeper levels reset the offset
                ' to 0.
                If .idLevelprop > 1 Then
                    zDiffBottomSide = 0
                End If
            End If
            ' The same applies to the top board, partType(1). zDiffSideTopCompare keeps this
            ' value, and it becomes the top extension used for every drawn height.
            If cabParameterList(cabParameterActive).cabDivideTop Or .cabAreaParameters.msThroughTop Then
                zDiffTopSide = cabParameterList(cabParameterActive).partType(1).partTypeThickness
                If .idLevelprop > 1 Then
                    zDiffTopSide = 0
                End If
                zDiffSideTopCompare = zDiffTopSide
            End If
            ' If the next area in the row starts lower from the top (larger zDiffTop), the panel
            ' grows upward by the difference: 50 against 20 adds 30.
            If Not cabParameterList(cabParameterActive).cabAreaList(.idCAprop).lastInRowprop Then
                If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop > .cabAreaParameters.zDiffTop Then
                    zDiffTopSide = zDiffTopSide + (cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop - .cabAreaParameters.zDiffTop)
                    zDiffSideTopCompare = zDiffTopSide
                End If
            End If
            ' A next area with a smaller zDiffBottom reaches further down, so the panel grows
            ' downward by the difference.
            If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom < .cabAreaParameters.zDiffBottom Then
                zDiffBottomSide = zDiffBottomSide + (.cabAreaParameters.zDiffBottom - cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom)
            End If

            ' When this area's front is set back further than the next one's, yDiffSide becomes
            ' the positive difference: fronts 20 and 5 give 0 - (5 - 20) = 15. Otherwise it stays
            ' 0.
            If .cabAreaParameters.yDiffFront > cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffFront Then
                yDiffSide = yDiffSide - (cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffFront - .cabAreaParameters.yDiffFront)
                yDiffSideBottomCompare = yDiffSide
            End If

            ' When the two areas differ in front or back depth and the top is neither divided nor
            ' passed through, the top and bottom offsets are recomputed here, replacing the values
            ' above.
            If (.cabAreaParameters.yDiffFront <> cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffFront Or _
                .cabAreaParameters.yDiffBack <> cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffBack) And _
               Not cabParameterList(cabParameterActive).cabDivideTop And Not .cabAreaParameters.msThroughTop Then
                ' With equal top heights the panel also runs through the top board thickness.
                If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop = .cabAreaParameters.zDiffTop Then
                    zDiffTopSide = zDiffTopSide + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                End If
                zDiffSideTopCompare = zDiffTopSide
                ' The bottom restarts from the bottom board thickness when the bottom is divided
                ' or passed through, or when both areas share the same zDiffBottom; otherwise it
                ' restarts from 0. The lower next-area difference is then added as before.
                If cabParameterList(cabParameterActive).cabDivideBottom Or .cabAreaParameters.msThroughBottom Or _
                    cabParameterList(cabParameterActive).cabDivideTop Or _
                    cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom = cabParameterList(cabParameterActive).cabAreaList(.idCAprop).cabAreaParameters.zDiffBottom Then
                    zDiffBottomSide = cabParameterList(cabParameterActive).partType(2).partTypeThickness
                Else
                    zDiffBottomSide = 0
                End If
                If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom < .cabAreaParameters.zDiffBottom Then
                    zDiffBottomSide = zDiffBottomSide + (.cabAreaParameters.zDiffBottom - cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffBottom)
                End If
            End If

            ' xDiffNow accumulates the thicknesses of the panels already placed, so each panel
            ' starts in Y where the previous one ends.
            xDiffNow = 0
            For partTypeV = 1 To numberVertikalSeitenteile
                ' Front offset for each panel. With two or three panels the first has none. With
                ' three, the middle has none when the next area's front is less set back;
                ' otherwise a middle panel takes a non-zero pre-loop value. The last panel, if
                ' that value was 0, takes next minus this front, e.g. 25 - 10 = 15. Unmatched
                ' cases keep the value left by the previous panel.
                If cabParameterList(cabParameterActive).cabDetailMS >= 2 And partTypeV = 1 Then
                    yDiffSide = 0
                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 And partTypeV = 2 And cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffFront < .cabAreaParameters.yDiffFront Then
                    yDiffSide = 0
                ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And partTypeV = 2 And yDiffSideBottomCompare <> 0 Then
                    yDiffSide = yDiffSideBottomCompare
                ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And partTypeV = cabParameterList(cabParameterActive).cabDetailMS And yDiffSideBottomCompare = 0 Then
                    yDiffSide = cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.yDiffFront - .cabAreaParameters.yDiffFront
                End If

                ' Top offset for each panel. It feeds only the cube marker's Z; the drawn height
                ' uses zDiffSideTopCompare. The first of several panels gets only the top board
                ' thickness, and only when the top is divided or passed through.
                If cabParameterList(cabParameterActive).cabDetailMS >= 2 And partTypeV = 1 Then
                    zDiffTopSide = 0
                    If cabParameterList(cabParameterActive).cabDivideTop Or .cabAreaParameters.msThroughTop Then
                        zDiffTopSide = zDiffTopSide + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                    End If
                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 And partTypeV = 2 And cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop < .cabAreaParameters.zDiffTop Then
                    zDiffTopSide = cabParameterList(cabParameterActive).partType(1).partTypeThickness
                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 And partTypeV = 3 And cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop < .cabAreaParameters.zDiffTop Then
                    ' For the last of three panels under a next area with a smaller zDiffTop, the
                    ' offset is the signed difference plus the top board: 10 - 30 + 19 = -1.
                    zDiffTopSide = cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop - .cabAreaParameters.zDiffTop + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And partTypeV = 2 And zDiffSideTopCompare <> 0 And zDiffSideTopCompare <> cabParameterList(cabParameterActive).partType(1).partTypeThickness Then
                    zDiffTopSide = zDiffSideTopCompare
                ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And partTypeV = cabParameterList(cabParameterActive).cabDetailMS And (zDiffSideTopCompare = 0 Or zDiffSideTopCompare = cabParameterList(cabParameterActive).partType(1).partTypeThickness) Then
                    ' For the last panel, when the pre-loop top extension was 0 or exactly the
                    ' board thickness, the offset is the signed top difference, plus the board
                    ' when the top is divided or passed through.
                    zDiffTopSide = cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).cabAreaParameters.zDiffTop - .cabAreaParameters.zDiffTop
                    If cabParameterList(cabParameterActive).cabDivideTop Or .cabAreaParameters.msThroughTop Then
                        zDiffTopSide = zDiffTopSide + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                    End If
                End If

                ' Thickness for each panel: partType(15) for the middle of three, partType(29) for
                ' the first of several, partType(30) for the last of several; a single panel keeps
                ' partType(8).
                If numberVertikalSeitenteile = 3 And partTypeV = 2 Then
                    partTypeU = cabParameterList(cabParameterActive).partType(15).partTypeThickness
                End If
                If partTypeV = 1 And numberVertikalSeitenteile > 1 Then
                    partTypeU = cabParameterList(cabParameterActive).partType(29).partTypeThickness
                End If
                If partTypeV = numberVertikalSeitenteile And numberVertikalSeitenteile > 1 Then
                    partTypeU = cabParameterList(cabParameterActive).partType(30).partTypeThickness
                End If

                ' Edge automatics for first-level areas with both top and bottom divided: a panel
                ' without a front offset is pulled by the front edge thickness of partType(5), or
                ' by cabDistanceEdgeAutomatics when that is positive.
                If .idLevelprop = 1 And yDiffSide = 0 And cabParameterList(cabParameterActive).cabDetailEdgeAutomatics And cabParameterList(cabParameterActive).cabDivideTop = cabParameterList(cabParameterActive).cabDivideBottom And cabParameterList(cabParameterActive).cabDivideTop Then
                    yDiffSide = cabParameterList(cabParameterActive).partType(5).partTypeEdgeFront.edgeThickness
                    If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                        yDiffSide = cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                    End If
                End If

                ' The last of several panels is split around areas whose X starts exactly at this
                ' area's right edge (posX + width), taken in ascending Z.
                If cabParameterList(cabParameterActive).cabAreaList.Count > 1 And numberVertikalSeitenteile > 1 And partTypeV = numberVertikalSeitenteile Then
                    Dim cabAreaListTemp As List(Of cabArea) = (From a In cabParameterList(cabParameterActive).cabAreaList Where a.posXprop = .posXprop + .widthprop).ToList
                    Dim cabAreaListRight As List(Of cabArea) = (From b In cabAreaListTemp Order By b.posZprop).ToList
                    If cabAreaListRight.Count > 0 Then
                        ' partPosZ is the running start of a segment and partPosHoehe the absolute
                        ' top: posZ 0, bottom 19, height 700 and top 19 give -19 and 719.
                        partPosZ = .posZprop - zDiffBottomSide
                        partPosHoehe = partPosZ + .heightprop + zDiffBottomSide + zDiffSideTopCompare
                        midSidePos = .heightprop
                        idFirstPartSide = -1
                        idLastPartSide = -1
                        For Each cab As cabArea In cabAreaListRight
                            ' Each segment runs from the running start up to the next adjacent
                            ' area's bottom. Gaps of 50 or less are not drawn, but the start still
                            ' jumps to that area's top. With an area at Z 300 and height 100, the
                            ' first segment is 319 high from -19, and the start moves to 400.
                            midSidePos = cab.posZprop - partPosZ
                            If cab.posZprop - partPosZ > 50 Then
                                drawPart(.posXprop - yDiffSide, .posYprop + .depthprop + xDiffNow, partPosZ, .widthprop + xDiffSideBottomCompare + yDiffSide, partTypeU, midSidePos, .idCAprop, nameMittelSeite, "XZ", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                If idFirstPartSide = -1 Then
                                    idFirstPartSide = cabParameterList(cabParameterActive).cabPartList.Count - 1
                                End If
                            End If
                            partPosZ = cab.posZprop + cab.heightprop
                        Next
                        ' The closing segment runs from the last adjacent area's top to the
                        ' absolute top, 719 - 400 = 319 in the example, and is drawn without the
                        ' 50 check.
                        midSidePos = partPosHoehe - partPosZ
                        drawPart(.posXprop - yDiffSide, .posYprop + .depthprop + xDiffNow, partPosZ, .widthprop + xDiffSideBottomCompare + yDiffSide, partTypeU, midSidePos, .idCAprop, nameMittelSeite, "XZ", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        idLastPartSide = cabParameterList(cabParameterActive).cabPartList.Count - 1
                        ' If every earlier gap was skipped, the closing segment is the only one in
                        ' the range.
                        If idFirstPartSide = -1 Then
                            idFirstPartSide = CInt(idLastPartSide)
                        End If
                        ' Each right-hand area is linked, as idLeft, to the segment whose Z span
                        ' holds that area's top (start <= top < start + lengthZ). The segments are
                        ' taken as the consecutive cabPartList entries from idFirstPartSide to
                        ' idLastPartSide.
                        Dim cabAreaListTempSide As List(Of cabArea) = (From a In cabParameterList(cabParameterActive).cabAreaList Where a.posXprop = .posXprop + .widthprop).ToList
                        Dim cabAreaListRightSide As List(Of cabArea) = (From b In cabAreaListTempSide Order By b.posZprop).ToList
                        For Each cab As cabArea In cabAreaListRightSide
                            For rowpart As Integer = idFirstPartSide To CInt(idLastPartSide)
                                If cabParameterList(cabParameterActive).cabPartList(rowpart).posZprop <= cab.posZprop + cab.heightprop And
                                           cabParameterList(cabParameterActive).cabPartList(rowpart).posZprop + cabParameterList(cabParameterActive).cabPartList(rowpart).lengthZprop > cab.posZprop + cab.heightprop Then
                                    cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, cab.idCAprop, rowpart)
                                End If
                            Next
                        Next
                    Else
                        ' When no area adjoins on the right, one full-height panel is drawn.
                        drawPart(.posXprop - yDiffSide, .posYprop + .depthprop + xDiffNow, .posZprop - zDiffBottomSide, .widthprop + xDiffSideBottomCompare + yDiffSide, partTypeU, .heightprop + zDiffBottomSide + zDiffSideTopCompare, .idCAprop, nameMittelSeite, "XZ", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If
                ElseIf cabParameterList(cabParameterActive).cabAreaList.Count > 1 And partTypeV = 1 And .idLevelprop < 2 Then
                    ' Left-hand areas are those whose X plus width and side panel thickness
                    ' land exactly on this area's X. This branch also takes a
                    ' single layer, since the branch above needs more than one.
                    Dim cabAreaListTemp As List(Of cabArea) = (From a In cabParameterList(cabParameterActive).cabAreaList Where a.posXprop = .posXprop - a.widthprop - cabParameterList(cabParameterActive).partType(cabConstants.partTypeIDSide).partTypeThickness).ToList
                    Dim cabAreaListLeft As List(Of cabArea) = (From b In cabAreaListTemp Order By b.posZprop).ToList
                    If cabAreaListLeft.Count > 0 Then
                        partPosZ = .posZprop - zDiffBottomSide
                        partPosHoehe = partPosZ + .heightprop + zDiffBottomSide + zDiffSideTopCompare
                        midSidePos = .heightprop
                        idFirstPartSide = -1
                        idLastPartSide = -1
                        For Each cab As cabArea In cabAreaListLeft
                            midSidePos = cab.posZprop - partPosZ
                            ' The same segmentation as on the right side, here around the
                            ' left-hand areas.
                            If cab.posZprop - partPosZ > 50 Then
                                drawPart(.posXprop - yDiffSide, .posYprop + .depthprop + xDiffNow, partPosZ, .widthprop + xDiffSideBottomCompare + yDiffSide, partTypeU, midSidePos, .idCAprop, nameMittelSeite, "XZ", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                                If idFirstPartSide = -1 Then
                                    idFirstPartSide = cabParameterList(cabParameterActive).cabPartList.Count - 1
                                End If
                            End If
                            partPosZ = cab.posZprop + cab.heightprop

                        Next
                        midSidePos = partPosHoehe - partPosZ
                        drawPart(.posXprop - yDiffSide, .posYprop + .depthprop + xDiffNow, partPosZ, .widthprop + xDiffSideBottomCompare + yDiffSide, partTypeU, midSidePos, .idCAprop, nameMittelSeite, "XZ", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        idLastPartSide = cabParameterList(cabParameterActive).cabPartList.Count - 1
                        If idFirstPartSide = -1 Then
                            idFirstPartSide = CInt(idLastPartSide)
                        End If
                        ' Left-hand areas receive the segment that spans their top as their
                        ' idRight.
                        Dim cabAreaListTempSide As List(Of cabArea) = (From a In cabParameterList(cabParameterActive).cabAreaList Where a.posXprop = .posXprop - a.widthprop - cabParameterList(cabParameterActive).partType(cabConstants.partTypeIDSide).partTypeThickness).ToList
                        Dim cabAreaListLeftSide As List(Of cabArea) = (From b In cabAreaListTempSide Order By b.posZprop).ToList
                        For Each cab As cabArea In cabAreaListLeftSide
                            For rowpart As Integer = idFirstPartSide To CInt(idLastPartSide)
                                If cabParameterList(cabParameterActive).cabPartList(rowpart).posZprop <= cab.posZprop + cab.heightprop And
                                           cabParameterList(cabParameterActive).cabPartList(rowpart).posZprop + cabParameterList(cabParameterActive).cabPartList(rowpart).lengthZprop > cab.posZprop + cab.heightprop Then
                                    cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, cab.idCAprop, rowpart)
                                End If
                            Next
                        Next
                    Else
                        drawPart(.posXprop - yDiffSide, .posYprop + .depthprop + xDiffNow, .posZprop - zDiffBottomSide, .widthprop + xDiffSideBottomCompare + yDiffSide, partTypeU, .heightprop + zDiffBottomSide + zDiffSideTopCompare, .idCAprop, nameMittelSeite, "XZ", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If
                Else
                    ' A full-height panel: X from posX - yDiffSide, extent width plus both X
                    ' extensions; Y at posY + depth shifted by xDiffNow; Z from posZ -
                    ' zDiffBottomSide over height plus bottom and top extension; XZ plane with
                    ' thickness partTypeU.
                    drawPart(.posXprop - yDiffSide, .posYprop + .depthprop + xDiffNow, .posZprop - zDiffBottomSide, .widthprop + xDiffSideBottomCompare + yDiffSide, partTypeU, .heightprop + zDiffBottomSide + zDiffSideTopCompare, .idCAprop, nameMittelSeite, "XZ", .idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If
                ' Links are set only after the first panel, so they refer either to that panel or
                ' to the parent's first parts.
                If partTypeV = 1 Then
                    ' The first panel becomes this area's back link. The parent's first top and
                    ' bottom parts are inherited, and its first front part only when this area is
                    ' first in its row.
                    cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, .idCAprop, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                    If cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idTopprop.Count > 0 Then cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, .idCAprop, cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idTopprop(0))
                    If cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idBottomprop.Count > 0 Then cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, .idCAprop, cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idBottomprop(0))
                    If .firstInRowprop And cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idFrontprop.Count > 0 Then cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, .idCAprop, cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idFrontprop(0))

                    ' If the next area's idSubAreaprop is 10 or more and the area after it ends
                    ' the row, that area inherits the parent's first back, top and bottom parts,
                    ' and no front link is written.
                    If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).idSubAreaprop >= 10 Then
                        If cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 2).lastInRowprop Then
                            If cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idBackprop.Count > 0 Then cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, .idCAprop + 2, cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idBackprop(0))
                            If cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idTopprop.Count > 0 Then cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, .idCAprop + 2, cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idTopprop(0))
                            If cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idBottomprop.Count > 0 Then cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, .idCAprop + 2, cabParameterList(cabParameterActive).cabAreaList(.idParentCAprop).idBottomprop(0))
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(.idCAprop + 1).lastInRowprop And .idLevelprop = 1 Then
                        ' When the next area ends the row on level 1, the panel becomes the front
                        ' link of area 0.
                        cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                    Else
                        ' Otherwise the panel becomes the front link of the next area.
                        cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, .idCAprop + 1, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                    End If
                End If
                ' One cube marker is drawn for each panel of an area below level 2, at the middle
                ' of the panel span as set by that panel's zDiffTopSide. All panels of the area
                ' use the same name, cubeMLV plus the area id.
                If .cabAreaParameters.cabIDLevel < 2 Then
                    TelteDex2017.drawCubeTCmidways(.posXprop + yDiffSide - 1, .posYprop + xDiffNow - partTypeU - 1, .posZprop - zDiffBottomSide + (.heightprop + zDiffBottomSide + zDiffTopSide) / 2, cubeTCSize, 0, 0, Math.PI / 2, "cubeMLV" & .idCAprop)
                End If
                ' Y advances by this panel's thickness: thicknesses 8, 16 and 8 place the panels
                ' at 0, 8 and 24.
                xDiffNow = xDiffNow + partTypeU
                ' partType(7) is restored after the middle of three panels; the last panel then
                ' switches to partType(30) before it is drawn.
                If numberVertikalSeitenteile = 3 And partTypeV = 2 Then
                    partTypeU = cabParameterList(cabParameterActive).partType(7).partTypeThickness
                End If

            Next

        End With

    End Sub


End Module
