' Draws the right-hand trim of the active cabinet in cabParameterList. Depending on the cabinet's
' settings, it also adds the connection panels, grooves, rebates and connection areas that join
' that trim to neighbouring parts. drawRightTrim first settles the trim's bottom offset and extra
' length from the plinth, top trim and flush-to-front options, then draws the front trim through
' cabDrawing.drawPart. It counts cabPartList before and after that call, so the indices of the
' parts just appended can be passed to changeVarsUI to record grooves and connectionAreas. After a
' branch adds connection areas, the last one added is passed to
' cabDrawing.rotateConnectionAreaToWall, and an optional rear trim with its own notch panel is
' drawn at the end.
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities

Partial Module cabDrawingMiddle

    ''' <summary>
    ''' A widthTrim of exactly 1 means "use the cabinet's cabTrimRightHeight". The parameters are
    ''' passed ByVal, so the adjustments below stay local. The trim's height is always
    ''' cabParaHeightprop - useOffsetBottom + addLength. diffYPos is only used to place the rear
    ''' trim.
    ''' </summary>
    Private Sub drawRightTrim(diffYPos As Double, useOffsetBottom As Double, addLength As Double, posYTrim As Double, widthTrim As Double)
        If widthTrim = 1 Then
            widthTrim = cabParameterList(cabParameterActive).cabTrimRightHeight
        End If
        ' For a trim end, a single trim is drawn with its thickness along X and widthTrim along Y.
        ' It starts cabEndRightLengthprop in front of cabPosYprop, at Z 0, and is full cabinet
        ' height. The sub then returns, so no offsets, joints or rear trim apply to this case.
        If cabParameterList(cabParameterActive).cabEndRightprop = EndType.trimEnd Then
            cabDrawing.drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).cabEndRightDepthprop + cabParameterList(cabParameterActive).cabTrimRightOffsetFront, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop, 0, cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness, widthTrim, cabParameterList(cabParameterActive).cabParaHeightprop, 0, nameBlendeRechts, "XZ", 0, "f0")
            Exit Sub
        End If
        Dim widthDepth As Double = 0
        ' A trim flush to the front ignores the posYTrim passed in and sits one trim thickness in
        ' front of the cabinet depth. For example, cabPosYprop 0, cabDepth 560 and thickness 19
        ' give a posYTrim of -579.
        If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
            posYTrim = -cabDepth - cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness + cabParameterList(cabParameterActive).cabPosYprop
            ' The bottom is raised only when the trim stands on the plinth and its offset lies
            ' within the plinth height. A toe kick raises it by the bottom gap; otherwise it rises
            ' by half the bottom trim thickness plus half the inside gap, so 19 and 3 give 11.
            If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And useOffsetBottom <= cabParameterList(cabParameterActive).cabPlinthHeight Then
                If cabParameterList(cabParameterActive).cabTrimBottomType = enumTrimBottom.Toe_kick Then
                    useOffsetBottom = useOffsetBottom + cabParameterList(cabParameterActive).cabGapBottomprop
                Else
                    useOffsetBottom = useOffsetBottom + cabParameterList(cabParameterActive).partType(PartTypeIndex.bottomTrim).partTypeThickness / 2 + cabParameterList(cabParameterActive).cabGapInsideprop / 2
                End If
            End If
        Else
            If cabParameterList(cabParameterActive).cabTrimRightOnPlinth And useOffsetBottom <= cabParameterList(cabParameterActive).cabPlinthHeight Then
                useOffsetBottom = useOffsetBottom
            End If
            ' Without a side plinth, a non-flush trim starts from offset 0; the toe-kick check
            ' further down may raise it again.
            If cabParameterList(cabParameterActive).cabPlinthType = enumPlinth.noPlinthSide Then
                'kein Drop Down bei Front und rechtem Sockel
                useOffsetBottom = 0
            End If
        End If
        ' The trim is shortened at the top to meet the top trim. This applies when a top trim
        ' other than TCLip exists and either the trim stands on the plinth or the top type is not
        ' Bar. A flush trim also loses half the top trim thickness and half the inside gap. For
        ' example, addLength 0, top height 50, thickness 19 and gap 3 give -61.
        If cabParameterList(cabParameterActive).cabTrimTopType <> enumTrimTop.noTrim And cabParameterList(cabParameterActive).cabTrimTopType <> enumTrimTop.TCLip And (cabParameterList(cabParameterActive).cabTrimRightOnPlinth Or cabParameterList(cabParameterActive).cabTrimTopType <> enumTrimTop.Bar) Then
            addLength = addLength - cabParameterList(cabParameterActive).cabTrimTopHeight
            If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                addLength = addLength - cabParameterList(cabParameterActive).partType(PartTypeIndex.topTrim).partTypeThickness / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2
            End If
        ElseIf cabParameterList(cabParameterActive).cabTrimRightOnPlinth And cabParameterList(cabParameterActive).cabTrimTopType = enumTrimTop.TCLip Then
            addLength = addLength - cabParameterList(cabParameterActive).partType(PartTypeIndex.newTrimPlinthTopPanel).partTypeThickness
        ElseIf cabParameterList(cabParameterActive).cabTrimTopType = enumTrimTop.TCLip And cabParameterList(cabParameterActive).cabTrimPanelTopOverlapRight >= 0 Then
            addLength = addLength - cabParameterList(cabParameterActive).partType(PartTypeIndex.newTrimPlinthTopPanel).partTypeThickness
        ElseIf cabParameterList(cabParameterActive).cabTrimFlushToFront And cabParameterList(cabParameterActive).cabTrimTopType = enumTrimTop.noTrim Then
            addLength = addLength - cabParameterList(cabParameterActive).cabGapTopprop
        End If
        ' When there is no side plinth and the plinth's right offset is smaller than the trim
        ' width, the trim starts above the right toe-kick panel, raised by that panel's thickness.
        If cabParameterList(cabParameterActive).cabPlinthType = enumPlinth.noPlinthSide And cabParameterList(cabParameterActive).cabPlinthOffsetRight < widthTrim Then
            useOffsetBottom = useOffsetBottom + cabParameterList(cabParameterActive).partType(PartTypeIndex.newToekickPlinthRight).partTypeThickness
        End If
        ' Part count before drawing. The difference afterwards tells how many parts drawPart
        ' appended, and indices from countParts upward address those parts.
        Dim countParts As Integer = cabParameterList(cabParameterActive).cabPartList.Count
        ' For example, height 720, useOffsetBottom 100 and addLength -61 give a trim 559 long,
        ' drawn from cabPosZprop + 100.
        Dim lengthNew As Double = cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
        cabDrawing.drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabWidth - widthTrim - widthDepth, posYTrim, cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom, widthTrim + widthDepth, cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness, lengthNew, 0, nameBlendeRechts, "XZ", 0, "f00")
        ' The overlaps are added only after the front trim is drawn, so they do not change it.
        ' They do carry into the default notch length taken from lengthNew.
        lengthNew = lengthNew + cabParameterList(cabParameterActive).cabTrimRightOverlapBottom + cabParameterList(cabParameterActive).cabTrimRightOverlapTop
        Dim diffParts = cabParameterList(cabParameterActive).cabPartList.Count - countParts
        Dim connectTrim As Boolean = False
        ' idTrimFront is the first part appended by the front trim draw. idPanelBack is the index
        ' just past those parts, which is where the next drawPart call appends.
        Dim idTrimFront = countParts
        Dim idPanelBack = countParts + diffParts
        ' Default joint geometry: the X where a trim of cabTrimRightHeight starts at the cabinet's
        ' right edge, and the panel face offset from it by one Panel18Right thickness in X and in
        ' Y.
        Dim posXTrim As Double = cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabTrimRightHeight
        Dim posXPanel As Double = posXTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.Panel18Right).partTypeThickness
        Dim posYPanel As Double = posYTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.Panel18Right).partTypeThickness
        Dim posZPanel As Double = cabParameterList(cabParameterActive).cabPartList.Last.posZprop
        ' lengthPanel holds the top Z of the joint, not a height. The connection records get
        ' lengthPanel - posZPanel as their vertical extent.
        Dim lengthPanel As Double = posZPanel + cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
        Dim lengthPanelAfterTrim As Double = lengthPanel

        Dim angleArea As Integer = 0
        Dim isAngle90 As Boolean = True
        Dim angleVertical As Integer = 0
        ' This is the bottom of the notch panel by default: the last part's Z, which already holds
        ' the bottom offset. The right connection branch may replace it with the trim's own Z.
        Dim posZNotchRight As Double = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).posZprop
        Dim panelNotchRightlength As Double = lengthNew
        ' Cabinets turned 270 or 90 degrees clear isAngle90, and 270 also sets angleArea to 270.
        ' Any other angle keeps 0 and True.
        If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                angleArea = 270
                isAngle90 = False
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                angleArea = 0
                isAngle90 = False
            End If
        End If
        ' All joints below require the front trim draw to have appended at least one part.
        If diffParts > 0 Then
            posZPanel = cabParameterList(cabParameterActive).cabPartList(idTrimFront).posZprop
            lengthPanel = posZPanel + cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
            'connection panel right
            If checkVersionOK(202147) And cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth > 0 And cabParameterList(cabParameterActive).cabTrimConnectionPanel Then
                ' On a plinth, the notch takes its Z and height from the last appended part. If
                ' either length is zero, it falls back to the trim's own bottom and the computed
                ' height.
                If cabParameterList(cabParameterActive).cabTrimRightOnPlinth Then
                    posZNotchRight = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).posZprop
                    panelNotchRightlength = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).lengthZprop
                End If
                If panelNotchRightlength = 0 Or cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).lengthZprop = 0 Then
                    panelNotchRightlength = cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
                    posZNotchRight = cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom
                End If
                cabDrawing.drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabTrimRightHeight, posYTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness, posZNotchRight, cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness, cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth, panelNotchRightlength, 0, nameBlendeRechts, "YZ", 0, "f0")
                connectTrim = True
                ' lengthPanelAfterTrim keeps the notch's top Z for the rear trim's connection
                ' area.
                lengthPanelAfterTrim = posZPanel + panelNotchRightlength

                ' Index of the last connection area before this branch, used to tell whether the
                ' branch added any.
                Dim lengthCA0 As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1
                ' When the first appended part's partType is below 900, the joint's Z range is
                ' read from the part at idPanelBack before idPanelBack is moved to countParts + 1.
                If cabParameterList(cabParameterActive).cabPartList(idTrimFront).partType < 900 Then
                    posZPanel = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posZprop
                    lengthPanel = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posZprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partLength
                    idPanelBack = countParts + 1
                    ' With startPelraTo, the groove-and-rebate joint uses fixed sizes: a groove 6
                    ' deep widened by 0.2 (0.1 to each side) and 9 long, plus a rebate 8 thick.
                    ' The groove goes on the part at countParts and the rebate on idTrimFront.
                    ' idTrimFront is moved to countParts + 1 so the two do not land on the same
                    ' part.
                    If startPelraTo And cabParameterList(cabParameterActive).cabConnectionTrim = "Nut/Feder" Then
                        Dim grooveDepth = 6
                        Dim grooveExtendLength = 0.2
                        Dim grooveLength = 9
                        Dim rebaustepThickness = 8
                        If idTrimFront = countParts Then
                            idTrimFront = countParts + 1
                        End If
                        ' At 270 degrees the joint runs along Y at the right end of idPanelBack's
                        ' X range, and yPosMin is that part's far Y face. For example, yPosMin 500
                        ' gives a groove from Y 493.9 to 500.1, 6.2 wide, and a rebate ending at Y
                        ' 494.
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            posXTrim = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posXprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).lengthXprop
                            posYPanel = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posYprop
                            Dim yPosMin = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posYprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).lengthYprop
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, countParts, New cabParts.Groove(posXTrim, yPosMin - grooveDepth - grooveExtendLength / 2, posZPanel, posXTrim, yPosMin + grooveExtendLength / 2, lengthPanel, grooveLength, grooveDepth + grooveExtendLength, lengthPanel - posZPanel, "groove", New vec3DTC(1, 0, 0)))
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, idTrimFront, New cabParts.Groove(posXTrim - grooveLength, posYPanel, posZPanel, posXTrim, yPosMin - grooveDepth, lengthPanel, yPosMin - posYPanel - grooveDepth, rebaustepThickness, lengthPanel - posZPanel, "rebate", New vec3DTC(0, 0, 1)))
                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            posXTrim = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posXprop
                            posYPanel = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posYprop
                            Dim yPosMin = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posYprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).lengthYprop
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, countParts, New cabParts.Groove(posXTrim, posYPanel - grooveExtendLength / 2, posZPanel, posXTrim, posYPanel + grooveDepth + grooveExtendLength / 2, lengthPanel, grooveLength, grooveDepth + grooveExtendLength, lengthPanel - posZPanel, "groove", New vec3DTC(0, -1, 0)))
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, idTrimFront, New cabParts.Groove(posXTrim, posYPanel + grooveDepth, posZPanel, posXTrim, yPosMin, lengthPanel, yPosMin - posYPanel - grooveDepth, rebaustepThickness, lengthPanel - posZPanel, "rebate", New vec3DTC(0, 0, 1)))
                        Else
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, countParts, New cabParts.Groove(posXPanel - grooveDepth - grooveExtendLength / 2, posYPanel, posZPanel, posXPanel + grooveExtendLength / 2, posYPanel, lengthPanel, grooveLength, grooveDepth + grooveExtendLength, lengthPanel - posZPanel, "groove", New vec3DTC(0, -1, 0)))
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, idTrimFront, New cabParts.Groove(posXTrim, posYPanel, posZPanel, posXPanel - grooveDepth, posYPanel, lengthPanel, posXPanel - posXTrim - grooveDepth, rebaustepThickness, lengthPanel - posZPanel, "rebate", New vec3DTC(1, 0, 0)))
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabConnectionTrim = "Nut/Feder" Then
                        ' Without startPelraTo, the same joint reads its sizes from the Design
                        ' section of the INI file. Val turns a non-numeric value into 0.
                        Dim grooveWidthInside = Val(INI.Lesen("Design", "NutFederGRWidth", iniTelteDex))
                        Dim grooveWidthAdd = Val(INI.Lesen("Design", "NutFederGRWidthAdd", iniTelteDex))
                        Dim grooveDepth = Val(INI.Lesen("Design", "NutFederGRDepth", iniTelteDex))
                        Dim rebauDepth = Val(INI.Lesen("Design", "NutFederGRDepth1", iniTelteDex))
                        If idTrimFront = countParts Then
                            idTrimFront = countParts + 1
                        End If
                        ' The groove is widened by grooveWidthAdd, half on each side of its inner
                        ' width. The rebate covers posXPanel - posXTrim minus that inner width.
                        changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, countParts, New cabParts.Groove(posXPanel - grooveWidthInside - grooveWidthAdd / 2, posYPanel, posZPanel, posXPanel + grooveWidthAdd / 2, posYPanel, lengthPanel, grooveDepth, grooveWidthInside + grooveWidthAdd, lengthPanel - posZPanel, "groove", New vec3DTC(0, -1, 0)))
                        changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, idTrimFront, New cabParts.Groove(posXTrim, posYPanel, posZPanel, posXPanel - grooveWidthInside, posYPanel, lengthPanel, posXPanel - posXTrim - grooveWidthInside, rebauDepth, lengthPanel - posZPanel, "rebate", New vec3DTC(1, 0, 0)))
                    Else
                        ' Other connection types record one connection area between the part at
                        ' idPanelBack and idTrimFront, sized by the joint's Z extent and its X
                        ' width.
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(posXTrim, posYPanel, posZPanel, posXPanel, posYPanel, lengthPanel, idPanelBack, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPanelBack).partType).partTypeThickness, _
                                                cabParameterList(cabParameterActive).cabPartList(idPanelBack).rotateYprop, idTrimFront, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idTrimFront).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idTrimFront).rotateYprop, angleArea, 0, isAngle90, "XZ", lengthPanel - posZPanel, posXPanel - posXTrim, 0, angleVertical))
                    End If
                    ' When the trim appended two or more parts, a second area links the first
                    ' appended part to the part diffParts + 1 past countParts, clamped to the last
                    ' existing index. At 270 degrees the X range starts at roomDepth1 plus that
                    ' part's Y.
                    If diffParts >= 2 Then
                        idTrimFront = countParts
                        idPanelBack = countParts + diffParts + 1
                        If cabParameterList(cabParameterActive).cabPartList.Count <= idPanelBack Then
                            idPanelBack = cabParameterList(cabParameterActive).cabPartList.Count - 1
                        End If
                        posZPanel = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posZprop
                        lengthPanel = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posZprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partLength
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            posXTrim = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(idPanelBack).posYprop
                            posXPanel = posXTrim + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partLength
                        End If
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(posXTrim, posYPanel, posZPanel, posXPanel, posYPanel, lengthPanel, idPanelBack, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPanelBack).partType).partTypeThickness, _
                                                cabParameterList(cabParameterActive).cabPartList(idPanelBack).rotateYprop, idTrimFront, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idTrimFront).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idTrimFront).rotateYprop, angleArea, 0, isAngle90, "XZ", lengthPanel - posZPanel, posXPanel - posXTrim, 0, angleVertical))
                    End If
                    ' Only the newest area is turned to the wall, and only if this branch added at
                    ' least one.
                    If cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1 > lengthCA0 Then
                        cabDrawing.rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                End If
                'connection panel left
            ElseIf checkVersionOK(202147) And cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth < 0 And cabParameterList(cabParameterActive).cabTrimConnectionPanel Then
                ' A negative width draws the panel with -cabTrimConnectionPanelWidth as its first
                ' size and the trim thickness as its second. It runs from the trim's bottom over
                ' the full computed height.
                cabDrawing.drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabTrimRightHeight, posYTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom, -1 * cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth, cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness, cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength, 0, nameBlendeRechts, "YZ", 0, "f0")
                connectTrim = True
                posXTrim = cabParameterList(cabParameterActive).cabPosXprop + cabWidth - cabParameterList(cabParameterActive).cabTrimRightHeight
                posYPanel = posYTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.Panel18Right).partTypeThickness
                posZPanel = cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom
                posXPanel = posXTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.Panel18Right).partTypeThickness
                lengthPanel = posZPanel + cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
                ' The area links the two most recently appended parts: the next-to-last as trim
                ' front and the last as back panel.
                idTrimFront = cabParameterList(cabParameterActive).cabPartList.Count - 2
                idPanelBack = cabParameterList(cabParameterActive).cabPartList.Count - 1
                angleArea = 0
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    angleArea = 270
                End If
                isAngle90 = True
                angleVertical = 0
                isAngle90 = True
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(posXTrim, posYPanel, posZPanel, posXPanel, posYPanel, lengthPanel, idPanelBack, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPanelBack).partType).partTypeThickness,
                                                    cabParameterList(cabParameterActive).cabPartList(idPanelBack).rotateYprop, idTrimFront, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idTrimFront).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idTrimFront).rotateYprop, angleArea, 0, isAngle90, "XZ", lengthPanel - posZPanel, posXPanel - posXTrim, 0, angleVertical))
                cabDrawing.rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
            ElseIf Not cabParameterList(cabParameterActive).cabTrimConnection Is Nothing AndAlso (checkVersionOK(202511) And Not cabParameterList(cabParameterActive).cabTrimConnectionPanel And cabParameterList(cabParameterActive).cabTrimConnection.ToUpper.Contains("KEKU")) Then
                posXTrim = cabParameterList(cabParameterActive).cabPosXprop
                posYPanel = posYTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness
                posZPanel = cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom
                posXPanel = posXTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.leftTrim).partTypeThickness
                lengthPanel = posZPanel + cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength
                idTrimFront = 0
                idPanelBack = cabParameterList(cabParameterActive).cabPartList.Count - 1
                ' If the first area lists any right-hand part, its first id and that part's X
                ' replace the defaults of index 0 and the cabinet's X.
                If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 0 Then
                    idTrimFront = cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Item(0)
                    posXTrim = cabParameterList(cabParameterActive).cabPartList(idTrimFront).posXprop
                    posXPanel = posXTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.leftTrim).partTypeThickness
                End If
                angleArea = 0
                isAngle90 = True
                angleVertical = 0
                ' Rotated cabinets map the part's Y into X: at 270 by adding roomDepth1, and at 90
                ' by negating its Y range, which also clears isAngle90.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    angleArea = 0
                    posXTrim = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(idTrimFront).posYprop
                    posXPanel = posXTrim + cabParameterList(cabParameterActive).partType(PartTypeIndex.leftTrim).partTypeThickness
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    angleArea = 0
                    isAngle90 = False
                    posXTrim = -1 * (cabParameterList(cabParameterActive).cabPartList(idTrimFront).posYprop + cabParameterList(cabParameterActive).cabPartList(idTrimFront).lengthYprop)
                    posXPanel = -cabParameterList(cabParameterActive).cabPartList(idTrimFront).posYprop
                End If
                ' Unlike the other branches, this area lists idTrimFront first and idPanelBack
                ' second.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(posXTrim, posYPanel, posZPanel, posXPanel, posYPanel, lengthPanel, idTrimFront, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idTrimFront).partType).partTypeThickness, _
                                                                    cabParameterList(cabParameterActive).cabPartList(idTrimFront).rotateYprop, idPanelBack, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPanelBack).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idPanelBack).rotateYprop, angleArea, 0, isAngle90, "XZ", lengthPanel - posZPanel, posXPanel - posXTrim, 0, angleVertical))
                cabDrawing.rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
            End If
        End If
        ' The rear right trim is always cabTrimRightHeight wide. It sits at cabPosYprop less
        ' diffYPos, the front offset and one trim thickness, with the same bottom and height as
        ' the front trim.
        If cabParameterList(cabParameterActive).cabTrimRightPanelBack Then
            widthTrim = cabParameterList(cabParameterActive).cabTrimRightHeight
            cabDrawing.drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabWidth - widthTrim, cabParameterList(cabParameterActive).cabPosYprop - diffYPos - cabParameterList(cabParameterActive).cabTrimRightOffsetFront - cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness, cabParameterList(cabParameterActive).cabPosZprop + useOffsetBottom, widthTrim, cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness, cabParameterList(cabParameterActive).cabParaHeightprop - useOffsetBottom + addLength, 0, nameBlendeRechts, "XZ", 0, "f00")
            ' Only when a connection panel was drawn does the rear trim get its own notch panel.
            ' That panel ends at the rear trim's Y, starts cabTrimConnectionPanelWidth lower, and
            ' reuses the notch bottom and length found earlier.
            If connectTrim Then
                posYTrim = cabParameterList(cabParameterActive).cabPosYprop - diffYPos - cabParameterList(cabParameterActive).cabTrimRightOffsetFront - cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness - cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth
                posYPanel = posYTrim + cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth
                cabDrawing.drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabWidth - widthTrim, posYTrim, posZNotchRight, cabParameterList(cabParameterActive).partType(PartTypeIndex.rightTrim).partTypeThickness, cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth, panelNotchRightlength, 0, nameBlendeRechts, "YZ", 0, "f0")
                ' The last two parts are linked at angle 270, from posZPanel up to
                ' lengthPanelAfterTrim, with panelNotchRightlength as the area's height.
                idTrimFront = cabParameterList(cabParameterActive).cabPartList.Count - 2
                idPanelBack = cabParameterList(cabParameterActive).cabPartList.Count - 1
                angleArea = 270
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(posXTrim, posYPanel, posZPanel, posXPanel, posYPanel, lengthPanelAfterTrim, idPanelBack, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPanelBack).partType).partTypeThickness, _
                                                                    cabParameterList(cabParameterActive).cabPartList(idPanelBack).rotateYprop, idTrimFront, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idTrimFront).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idTrimFront).rotateYprop, angleArea, 0, isAngle90, "XZ", panelNotchRightlength, posXPanel - posXTrim, 0, angleVertical))
                cabDrawing.rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
            End If
        End If
    End Sub

End Module
