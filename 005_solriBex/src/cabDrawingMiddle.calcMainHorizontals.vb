''' <summary>
''' Splits one cabinet area vertically into msC+1 stacked child areas separated by msC horizontal
''' dividers, adding each child through cabAreaListAdd under the global counter idCAc. A first pass
''' over the rows reads each divider's thickness from cabPartsBackupList and each row's height
''' setting from cabAreaParameterBackupList. It sums these into relative factors (zFactSum) and
''' absolute heights (linearSum). A second pass turns those sums into row heights, applies depth
''' offsets, equal-front-height corrections, row-of-holes snapping and a sloped front, and stacks
''' rows upward from startZ.
''' </summary>
Module cabDrawingMiddle


    ''' <summary>
    ''' idCAParentc indexes the active cabinet's cabAreaList, and msC is the number of dividers.
    ''' Rows get the suffixes "_1" through "_(msC+1)" on the parent's areaIDString, and those IDs
    ''' are the keys into both backup lists.
    ''' </summary>
    Sub CalccabAreasMainHorizontalsMiddle(ByVal idCAParentc As Integer, ByVal msC As Integer)

        Dim idCAParent As Integer = idCAParentc
        Dim areaID As String = cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.areaIDString
        Dim ii As Integer
        Dim idLev As Integer, idColumn As Integer, deepIDColumn As Integer, idCAColumn As Integer
        Dim startX As Double, endX As Double, startY As Double, endY As Double, startZ As Double, endZ As Double, width As Double, depth As Double, height As Double
        Dim sumGithickness As Double
        Dim back As Double
        Dim zCorrectionTop As Double, zCorrectionBottom As Double, zwTotalFactor As Double
        Dim addValue As Double
        Dim firstVertical As Boolean, noZcorrection As Boolean
        Dim zs As Double, xpx As Double
        Dim allAreas As Double, zFactSum As Double
        Dim linearAddDivis As Boolean
        Dim tmp3 As Double, nurbsHeight As Double
        Dim constRowOfHolesVal As Double
        Dim cordYbottomStart As Double, factorChangedFrontPanel As Double, yDiagLast As Double
        Dim linearSum As Double
        Dim sumThickness As New List(Of Double)
        Dim lengthMinimum As Integer = CInt(Val(INI.Lesen("Design", "FontAtBackMinDist", iniTelteDex)))
        Dim DivideEvenHeight As List(Of cabAreaParameter)
        Dim connection As List(Of cncConnections)
        Dim parts As List(Of cabPartsParameter)

        ' With no dividers there are no rows to create, so the parent area stays as it is.
        If msC = 0 Then Exit Sub
        If lengthMinimum <= 0 Then lengthMinimum = 50
        '************************************************************
        '* Sub Rows
        '************************************************************
        With cabParameterList(cabParameterActive)
            idColumn = .cabAreaList(idCAParent).idColumnprop

            startX = .cabAreaList(idCAParent).posXprop
            endX = .cabAreaList(idCAParent).posXprop + .cabAreaList(idCAParent).widthprop
            width = endX - startX
            startY = .cabAreaList(idCAParent).posYprop
            endY = .cabAreaList(idCAParent).posYprop + .cabAreaList(idCAParent).depthprop
            startZ = .cabAreaList(idCAParent).posZprop
            endZ = .cabAreaList(idCAParent).posZprop + .cabAreaList(idCAParent).heightprop
            depth = endY - startY
            height = endZ - startZ
            idLev = .cabAreaList(idCAParent).idLevelprop + 1
            ' A level-1 area with an open bottom (type 0) that is first in its row or has dividers
            ' reaches down through the bottom panel, so both ends shift by the bottom part's total
            ' thickness.
            If .cabAreaList(idCAParent).cabAreaParameters.typeOfBottom = 0 And
                .cabAreaList(idCAParent).idLevelprop = 1 And
                (.cabAreaList(idCAParent).firstInRowprop = True Or .cabAreaList(idCAParent).cabAreaParameters.noHDivider > 0) Then
                startZ = .cabAreaList(idCAParent).posZprop - .partType(2).partTypeThicknessGes
                endZ = startZ + .cabAreaList(idCAParent).heightprop + .partType(2).partTypeThicknessGes
            End If
            ' A top-level area whose top is open or deleted, has dividers and ends below the
            ' cabinet top is extended up by the top part's total thickness.
            If (.cabAreaList(idCAParent).cabAreaParameters.typeOfTop = 0 Or .topDeleted = True) And
                .cabAreaList(idCAParent).idLevelprop = 0 And
                .cabAreaList(idCAParent).cabAreaParameters.noHDivider > 0 And
                endZ < cabHeight + .cabPosZprop Then
                endZ = startZ + .cabAreaList(idCAParent).heightprop + .partType(1).partTypeThicknessGes
            End If
            constRowOfHolesVal = endZ

            ' For an unrotated cabinet, the lower of the left and right slope heights over
            ' startX..endX may cap endZ, if the version check passes and the INI switch is "1".
            If .cabAngleZprop = 0 Then
                Dim left As Double
                left = maxHeightatXLeft(startX, endX, 1, 0, slSZ, slA)
                tmp3 = maxHeightatXLeft(startX, endX, 1, 0, srSZ, srA)
                nurbsHeight = minWert(left, tmp3)
                If checkVersionOK(202316) Then
                    If INI.Lesen("Design", "DivideHorizontalsInSlope", iniTelteDex) = "1" Then
                        endZ = minWert(endZ, nurbsHeight)
                    End If
                End If
            End If

            ' --------------------------

            linearAddDivis = False
            ' Total gap space is the bottom gap, the top gap and one inside gap per divider.
            allAreas = .cabGapBottomprop + .cabGapTopprop + msC * .cabGapInsideprop
            zCorrectionTop = 0
            zCorrectionBottom = 0
            sumGithickness = 0
            zs = startZ

            For ii = 0 To msC
                areaID = .cabAreaList(idCAParent).cabAreaParameters.areaIDString & "_" & CStr(ii + 1)
                Dim partNameZB As String = areaID & "_part_" & cabConstants.nameZwischenBoden

                ' The divider thickness is the panel plus both veneers and both surfaces of a
                ' saved part with the same name. Without such a part or panel material, the
                ' default thickness of partType(3) is used.
                parts = cabPartsBackupList.Where(Function(pp) pp.partIDStr = partNameZB).ToList
                If parts.Count > 0 Then
                    If parts(0).partMaterialPanel IsNot Nothing Then
                        sumThickness.Add(parts(0).partMaterialPanel.panelThickness + parts(0).partMaterialVeneerInside.veneerThickness + parts(0).partMaterialVeneerOutside.veneerThickness + parts(0).partMaterialSurfaceInside.surfaceThickness + parts(0).partMaterialSurfaceOutside.surfaceThickness)
                    Else
                        sumThickness.Add(cabParameterList(cabParameterActive).partType(3).partTypeThickness)
                    End If
                Else
                    sumThickness.Add(cabParameterList(cabParameterActive).partType(3).partTypeThickness)
                End If

                ' Only msC dividers lie between the rows. The last row's entry is used only when
                ' zs advances after that row.
                If ii < msC Then
                    sumGithickness = sumGithickness + sumThickness.Last
                End If

                DivideEvenHeight = cabAreaParameterBackupList.Where(Function(hl) hl.areaIDString = areaID).ToList

                ' Sub-areas numbered 10 or more read the parent's own height setting for every
                ' row, not a per-row one.
                If .cabAreaList(idCAParent).idSubAreaprop >= 10 Then
                    DivideEvenHeight = cabAreaParameterBackupList.Where(Function(hl) hl.areaIDString = cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.areaIDString).ToList
                End If

                ' areaHeight meanings: no entry or 0 adds factor 1, and -1 adds nothing (a
                ' zero-height row). A value above 10 is an absolute height added to linearSum, and
                ' any other value is a relative factor.
                If DivideEvenHeight.Count = 0 Then
                    zFactSum = zFactSum + 1

                ElseIf DivideEvenHeight(0).areaHeight = -1 Then
                    zFactSum = zFactSum + 0
                    linearAddDivis = True

                ElseIf DivideEvenHeight(0).areaHeight = 0 Then
                    zFactSum = zFactSum + 1

                ElseIf DivideEvenHeight(0).areaHeight > 10 And ii = msC And zFactSum = 0 Then
                    'dynamic height factor
                    DivideEvenHeight(0).areaHeight = 1
                    zFactSum = zFactSum + DivideEvenHeight(0).areaHeight
                    linearAddDivis = True

                ElseIf DivideEvenHeight(0).areaHeight > 10 Then
                    linearSum = linearSum + DivideEvenHeight(0).areaHeight
                    linearAddDivis = True

                Else
                    zFactSum = zFactSum + DivideEvenHeight(0).areaHeight
                    linearAddDivis = True
                End If

            Next ii

            noZcorrection = False
            firstVertical = True
            ' Rows start behind the parent's front offset. Sub-areas numbered 10 or more undo the
            ' start shift but keep the shorter depth.
            startY = startY + .cabAreaList(idCAParent).cabAreaParameters.offsetParts
            depth = depth - .cabAreaList(idCAParent).cabAreaParameters.offsetParts

            If .cabAreaList(idCAParent).idSubAreaprop >= 10 Then
                startY = startY - .cabAreaList(idCAParent).cabAreaParameters.offsetParts
            End If

            ' back is still zero on entry here, so edge automatics alone decide. The rows are
            ' pulled forward to the edge thickness, or to the configured distance, whenever the
            ' front offset is smaller than that.
            If back = 0 And .cabDetailEdgeAutomatics = True Then
                xpx = .partType(8).partTypeEdgeFront.edgeThickness
                If .cabDistanceEdgeAutomatics > 0 Then
                    xpx = .cabDistanceEdgeAutomatics
                End If
                If .cabAreaList(idCAParent).cabAreaParameters.offsetParts < xpx Then
                    If .cabDivideTop = True And .cabDivideBottom = True And idLev > 2 Then xpx = 0
                    startY = startY - .cabAreaList(idCAParent).cabAreaParameters.offsetParts + xpx
                    depth = depth + .cabAreaList(idCAParent).cabAreaParameters.offsetParts - xpx
                End If
            End If

            zwTotalFactor = 0

            ' With equal front heights and only relative rows, zwTotalFactor is one front's share
            ' of the height including top and bottom panels minus all gaps. The corrections then
            ' remove the panel and half-divider parts that fall inside each row.
            If .cabAreaList(idCAParent).cabAreaParameters.areaEqualFrontHeight = True And linearAddDivis = False Then
                zwTotalFactor = (.cabAreaList(idCAParent).heightprop + .partType(1).partTypeThickness + .partType(2).partTypeThickness - allAreas) / zFactSum
                zCorrectionTop = .partType(1).partTypeThickness - .cabGapTopprop - (.partType(3).partTypeThickness / 2 - .cabGapInsideprop)
                zCorrectionBottom = .partType(2).partTypeThickness - .cabGapBottomprop - (.partType(3).partTypeThickness / 2 - .cabGapInsideprop)
            End If
            ' These keep the base Y and depth so each row can recompute its own depth and slant
            ' from them.
            cordYbottomStart = startY
            yDiagLast = depth
            For ii = 0 To msC
                areaID = .cabAreaList(idCAParent).cabAreaParameters.areaIDString & "_" & CStr(ii + 1)
                idCAc = idCAc + 1
                addValue = (endZ - startZ - sumGithickness) / (msC + 1)
                ' Example: 700 of height, two 19-mm dividers and rows set to 0, 300 and 0.5 give
                ' zFactSum 1.5 and linearSum 300. The base is (700-38-300)/1.5 = 241.33, so the
                ' rows are 241.33, 300 and 120.67, which sum back to 700 with the dividers.
                addValue = (endZ - startZ - sumGithickness - linearSum) / zFactSum
                DivideEvenHeight = cabAreaParameterBackupList.Where(Function(hl) hl.areaIDString = areaID).ToList
                If .cabAreaList(idCAParent).idSubAreaprop >= 10 Then
                    DivideEvenHeight = cabAreaParameterBackupList.Where(Function(hl) hl.areaIDString = cabParameterList(cabParameterActive).cabAreaList(idCAParent).cabAreaParameters.areaIDString).ToList
                End If

                If DivideEvenHeight.Count <> 0 Then
                    If DivideEvenHeight(0).areaHeight = -1 Then
                        addValue = 0
                    ElseIf DivideEvenHeight(0).areaHeight = 0 Then
                        addValue = 1 * addValue
                    ElseIf DivideEvenHeight(0).areaHeight > 10 Then
                        addValue = DivideEvenHeight(0).areaHeight
                    ElseIf DivideEvenHeight(0).areaHeight <= 10 Then
                        addValue = DivideEvenHeight(0).areaHeight * addValue
                    End If
                End If

                ' A negative offsetBack shortens the full depth (plus the back distance) by that
                ' amount, a positive one is an absolute depth, and zero keeps the full depth.
                If DivideEvenHeight.Count > 0 Then
                    back = DivideEvenHeight(0).offsetBack
                    If back < 0 Then
                        depth = yDiagLast + .cabDistanceBack + back
                    ElseIf back > 0 Then
                        depth = back
                    Else
                        depth = yDiagLast
                    End If
                Else
                    depth = yDiagLast
                End If
                If ii = msC Then
                    noZcorrection = True
                End If
                ' The first row subtracts the bottom panel and half a divider, the last row the
                ' top panel and half a divider, and middle rows two divider halves. Each term is
                ' net of its gap.
                If zCorrectionTop <> 0 Or zCorrectionBottom <> 0 Then
                    If firstVertical = True Then
                        addValue = zwTotalFactor - (.partType(2).partTypeThickness - .cabGapBottomprop) - (.partType(3).partTypeThickness - .cabGapInsideprop) / 2
                    ElseIf noZcorrection = True Then
                        addValue = zwTotalFactor - (.partType(1).partTypeThickness - .cabGapTopprop) - (.partType(3).partTypeThickness - .cabGapInsideprop) / 2
                        If .cabAreaList(idCAParent).cabAreaParameters.areaEqualFrontHeight = True And linearAddDivis = False Then
                            ' The last row takes whatever remains up to the parent's top, so
                            ' rounding in the earlier rows cannot leave a gap.
                            addValue = .cabAreaList(idCAParent).posZprop + .cabAreaList(idCAParent).heightprop - zs
                        End If
                    ElseIf DivideEvenHeight.Count > 0 Then
                        addValue = zwTotalFactor - (.partType(3).partTypeThickness - .cabGapInsideprop) / 2 - (.partType(3).partTypeThickness - .cabGapInsideprop) / 2
                    End If
                End If

                ' Each divider except the last is snapped onto the hole line. The connection's
                ' last Y insert is subtracted when it has more inserts than patterns.
                If .cabPlaceHorizontalInRowOfHoles = True And ii <> msC Then
                    Dim addDrillingToLine As Double
                    addDrillingToLine = 0
                    connection = cabCNCConnectionList.Where(Function(conn) conn.connectionName = cabParameterList(cabParameterActive).cabConnectionHorizontals And conn.connectionValidFrom <= 10).ToList
                    If connection.Count <> 0 Then
                        If connection.Count > 0 And connection(0).connectionInsertPY.Count > connection(0).connectionPatterns.Count Then
                            addDrillingToLine = connection(0).connectionInsertPY.Last
                        End If
                    End If
                    ' The grid starts at the bottom distance above area 0. With equal distances it
                    ' is centred: a span of 1800 at pitch 32 fits 57 holes, reaches 1792 and
                    ' leaves 8, so the grid moves up by 4.
                    Dim Abload As Double = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabRowOfHolesDistBottom
                    If cabParameterList(cabParameterActive).cabRowOfHolesEqualDist = True Then
                        Dim Zdist As Double = cabParameterList(cabParameterActive).cabRowOfHolesDist
                        Dim ZdistBottom As Double = cabParameterList(cabParameterActive).cabRowOfHolesDistBottom
                        Dim ZdistTop As Double = cabParameterList(cabParameterActive).cabRowOfHolesDistTop
                        Dim ZuntenNeu As Double = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + ZdistBottom
                        Dim ZObenNeu As Double = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop - ZdistTop
                        Dim ancount As Integer = CInt(Int((ZObenNeu - ZuntenNeu + 0.1) / Zdist) + 1)
                        Dim Zuneu As Double = (ZObenNeu - (ZuntenNeu + (ancount - 1) * Zdist)) / 2
                        Abload = Abload + Zuneu
                    End If

                    ' The remainder is taken modulo the hole pitch from Abload. Below Abload it is negative,
                    ' so the shelf then moves up instead of down.
                    Dim restAbload As Double = (zs + addValue - Abload) Mod cabParameterList(cabParameterActive).cabRowOfHolesDist

                    ' The row top drops by the remainder to sit on a hole and rises by half the
                    ' hole diameter.
                    addValue = addValue - addDrillingToLine - restAbload + cabParameterList(cabParameterActive).cabRowOfHolesDiameter / 2
                    ' Applying the same change to linearSum makes the remaining rows absorb the
                    ' shift, so the total height is kept.
                    linearSum = linearSum - addDrillingToLine - restAbload + cabParameterList(cabParameterActive).cabRowOfHolesDiameter / 2
                ' Without slope clipping, the last row is stretched so it at least reaches the
                ' original top.
                ElseIf .cabPlaceHorizontalInRowOfHoles = True And ii = msC And constRowOfHolesVal = endZ Then

                    If zs + addValue < constRowOfHolesVal Then
                        addValue = constRowOfHolesVal - zs
                    End If

                End If

                ' A front that slants between bottom and top shifts each row's front linearly by
                ' the row top's height. A difference of 50 with a row top at 400 of 800 moves
                ' startY by 25 and shortens depth by 25.
                If .cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront <> 0 And
                    .cabAreaList(idCAParent).cabAreaParameters.yDiffFront <> .cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront And
                    -1 * .cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront < .cabAreaList(idCAParent).depthprop Then
                    factorChangedFrontPanel = ((.cabAreaList(idCAParent).cabAreaParameters.yDiffTopFront - .cabAreaList(idCAParent).cabAreaParameters.yDiffFront) * (addValue + zs - .cabAreaList(idCAParent).posZprop)) / .cabAreaList(idCAParent).heightprop

                    startY = cordYbottomStart + factorChangedFrontPanel
                    depth = yDiagLast - factorChangedFrontPanel
                End If
                ' When the slope lowered endZ, the last row still runs to the unclipped top.
                If ii = msC And constRowOfHolesVal <> endZ Then
                    addValue = constRowOfHolesVal - zs
                End If

                ' Rows of a sub-area numbered 10 or more inherit its sub-area number. Other rows
                ' get 0.
                If .cabAreaList(idCAParent).idSubAreaprop >= 10 Then
                    cabAreaListAdd(idCAc, idCAParent, idLev, 0, 2, firstVertical,
                       noZcorrection, startX, startY, zs, width, depth, addValue, idColumn,
                       ii + 1, .cabAreaList(idCAParent).idSubAreaprop, deepIDColumn, idCAColumn, areaID)
                Else
                    cabAreaListAdd(idCAc, idCAParent, idLev, 0, 2, firstVertical,
                       noZcorrection, startX, startY, zs, width, depth, addValue, idColumn,
                       ii + 1, 0, deepIDColumn, idCAColumn, areaID)
                    If .cabAreaList(idCAParent).depthprop - .cabAreaList(idCAParent).cabAreaParameters.offsetParts <> depth Then
                        ' A row shorter than its parent gets an extra sub-area 10 behind it,
                        ' spanning from its depth plus the thickness of partType(9) to the cabinet
                        ' back, under the minimum-length and front-alignment checks.
                        If .cabAreaList(idCAParent).depthprop > depth And
                            cabDepth - depth > -cabDepth - (startY - .cabPosYprop) + lengthMinimum And
                            Math.Abs(.cabAreaList(idCAParent).cabAreaParameters.offsetParts + .cabAreaList(idCAParent).cabAreaParameters.yDiffFront - (cabDepth + (startY - .cabPosYprop))) < 0.01 Then
                            idCAc = idCAc + 1
                            cabAreaListAdd(idCAc, idCAParent, idLev, 0, 2, firstVertical,
                                               noZcorrection, startX, -1 * (cabDepth - (depth + .partType(9).partTypeThickness)) + .cabPosYprop, zs, width, cabDepth - (depth + .partType(9).partTypeThickness), addValue, idColumn,
                                               ii + 1, 10, deepIDColumn, idCAColumn, areaID)
                        End If
                    End If
                End If

                ' The next row starts above this row's height plus its divider thickness.
                zs = zs + sumThickness(ii) + addValue
                firstVertical = False
            Next ii

        End With

    End Sub

End Module
