' Builds the plinth under a cabinet as separate boards and blocks, each emitted through
' cabDrawing.drawPart with the active area's id, the name nameSockel and the "XY" and "f0"
' arguments. Every routine reads the active entry of globalVars.cabParameterList, takes its board
' counts from the cabPlinthOffset fields, and stacks its layers upward from movePaletteZ.
' drawboxPalette0US03 handles plinth type codes by their last decimal digit and hands codes ending
' in 2 or 3 to drawboxPalette0US03Q, which builds the same layers with width and depth exchanged.
' The remaining routines lay boards under and over rows of blocks, and drawboxPalette00 also adds
' holes to the last part in the cabinet's part list.
Partial Module boxDrawing
    'Drawing via boxTypList
    Public Sub drawboxPalette0US03(cabAreaIn As cabArea)
        ' Codes whose decimal form ends in 2 or 3 go to drawboxPalette0US03Q, which subtracts 2 to
        ' reach the same override table, so 1013 draws there with the values of 1011 and 1202 with
        ' those of 1200; codes ending in any other digit are drawn here.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType.ToString.EndsWith("2") Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType.ToString.EndsWith("3") Then
            drawboxPalette0US03Q(cabAreaIn)
            Exit Sub
        End If
        ' Defaults for a code with no override below: bottom and back boards 3.5 inch wide, side
        ' boards 1.5 inch deep, a middle layer plXarea tall, and bottom and back layers palettez0
        ' and palettez1 thick, all scaled by defInch.
        Dim paletteWidth As Double = 3.5 * cabConstants.defInch
        Dim paletteDepth As Double = 1.5 * cabConstants.defInch
        Dim paletteDepthForHeight As Double = cabConstants.defInch ' need for GN
        Dim modulDepth As Double = 100
        Dim modulWidth As Double = 500
        Dim plXarea As Double = 3.5 * cabConstants.defInch
        ' palettez0 is the height of each bottom board and palettez1 the height of each back
        ' board; the chain below raises one or both of them.
        Dim palettez0 As Double = (0.75 * cabConstants.defInch)
        Dim palettez1 As Double = (0.75 * cabConstants.defInch)
        Dim rahmenTmp As Double = 0
        'check typ
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1001 Then                  'K1
            ' Each branch overrides only the values it names and leaves the rest at their
            ' defaults; a nonzero code missing from the chain draws with every default, and code 0
            ' is stopped by the guard below.
            palettez0 = (1.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1010 Then              'K3
            paletteDepth = (3.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1100 Then              'K5
            palettez1 = (1.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1101 Then              'K7
            palettez0 = (1.5 * cabConstants.defInch)
            palettez1 = (1.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1200 Then              'K9
            palettez1 = (3.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1201 Then              'K11
            palettez0 = (1.5 * cabConstants.defInch)
            palettez1 = (3.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1011 Then              'K13
            palettez0 = (1.5 * cabConstants.defInch)
            paletteDepth = (3.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1111 Then              'K15
            palettez0 = (1.5 * cabConstants.defInch)
            palettez1 = (1.5 * cabConstants.defInch)
            paletteDepth = (3.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1110 Then              'K17
            palettez0 = (0.75 * cabConstants.defInch)
            palettez1 = (1.5 * cabConstants.defInch)
            paletteDepth = (3.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1211 Then              'K19
            palettez0 = (1.5 * cabConstants.defInch)
            palettez1 = (3.5 * cabConstants.defInch)
            paletteDepth = (3.5 * cabConstants.defInch)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1210 Then              'K21
            palettez0 = (0.75 * cabConstants.defInch)
            palettez1 = (3.5 * cabConstants.defInch)
            paletteDepth = (3.5 * cabConstants.defInch)
        End If

        ' rahmenTmp is the thickness of partType(60) when globalVars.boxRahmen is set and 0
        ' otherwise; in this routine it enters only palX.
        If globalVars.boxRahmen Then
            rahmenTmp = globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness
        Else
            rahmenTmp = 0
        End If

        ' plXarea is fixed from defInch in this routine, so the second test depends only on that
        ' constant, while the first stops all drawing for plinth type 0.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 0 AndAlso Not plXarea < 20 Then


            Dim anzY As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - paletteWidth) / (modulDepth + paletteWidth)) + 2
            Dim anzX As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - plXarea) / (modulWidth + plXarea)) + 2
            Dim anzYtmp As Integer = 0

            'Abstand
            Dim Ybox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - anzY * paletteWidth) / (anzY - 1)
            Dim Xbox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - anzX * paletteWidth) / (anzX - 1)

            Dim nameBox As String = nameSockel
            Dim boxX As Double = cabAreaIn.posXprop
            Dim boxY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxZ As Double = cabAreaIn.widthprop
            Dim boxXtmp As Double = boxX - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxYtmp As Double = boxY + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxZtmp As Double = boxZ + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxHeight As Double = useCabDepth
            'box Position Z
            Dim boxPositionZ As Integer = 0 + movePaletteZ
            ' Heights stack upward: palettez is the top of the bottom layer and the base of the
            ' side boards, palettezB the top of the side boards and the base of the back boards,
            ' palettezM the top of those. With movePaletteZ 0, palettez0 20 and plXarea 90,
            ' palettez is 20 and palettezB 110.
            Dim palettez As Double = boxPositionZ + palettez0
            Dim palettezB As Double = palettez + plXarea
            Dim palettezM As Double = palettezB + palettez1
            ' A doubled bottom puts a second layer of palettez0 on top of the first, so all three
            ' heights rise by that amount; the bottom loop below draws both layers to match.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then
                palettez += palettez0
                palettezB += palettez0
                palettezM += palettez0
            End If
            '**************NEW
            Dim plxStep, pldStep As Integer
            ' The three offset fields are used as counts: plxStep boards in the bottom layer,
            ' pldStep side boards and plBackStep back boards.
            plxStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
            pldStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
            Dim plBackStep As Integer
            plBackStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack
            Dim plPosX, plPosY, palX As Double
            ' The pitch puts the first side board at the front and the last flush with the back.
            ' With cabDepth 600, a board 40 deep and 3 boards, the pitch is 280, so the boards
            ' start at 0, 280 and 560 and the last ends at 600. With fewer than 2 boards the
            ' divisor is held at 1.
            plPosY = (globalVars.cabDepth - paletteDepth) / Math.Max(pldStep - 1, 1)
            ' Same pitch rule across the width for the bottom boards: with cabWidth 1000, boards
            ' 90 wide and 3 boards the pitch is 455, so they start at 0, 455 and 910 and the last
            ' ends at 1000.
            plPosX = (globalVars.cabWidth - paletteWidth) / Math.Max(plxStep - 1, 1)
            palX = (globalVars.cabWidth - rahmenTmp - rahmenTmp - paletteWidth) / (pldStep - 1)
            Dim palbackX As Double
            ' Pitch for a given back count; when plBackStep is 0 it is recomputed below, so this
            ' value only stands for counts of 1 or more.
            palbackX = (globalVars.cabWidth - paletteWidth) / Math.Max(plBackStep - 1, 1)


            For x1 As Double = 0 To plxStep - 1
                Dim subtractUsMoveX As Double = 0
                Dim subtractUsMoveXOffset As Double = 0
                ' The first bottom board is widened by 2 inch to the right; the last is widened by
                ' the same amount and moved 2 inch left, so its right edge stays where the pitch
                ' put it. In the example above the last board starts 2 inch left of 910 and still
                ' ends at 1000. With a single board both cases apply to it.
                If x1 = 0 Then
                    subtractUsMoveXOffset = (2 * defInch)
                End If
                If x1 = plxStep - 1 Then
                    subtractUsMoveX = (2 * defInch)
                    subtractUsMoveXOffset = (2 * defInch)
                End If
                ' With a doubled bottom each position gets two boards of palettez0, the upper one
                ' resting on the lower, which is the extra layer the stacking heights were raised
                ' for.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then
                    'untere palette
                    Call cabDrawing.drawPart((0 + (x1 * plPosX)) - subtractUsMoveX, -useCabDepth, boxPositionZ, paletteWidth + subtractUsMoveXOffset, globalVars.cabDepth, palettez0, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    'upper palette
                    Call cabDrawing.drawPart((0 + (x1 * plPosX)) - subtractUsMoveX, -useCabDepth, boxPositionZ + palettez0, paletteWidth + subtractUsMoveXOffset, globalVars.cabDepth, palettez0, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                Else
                    ' A single bottom board per position, palettez0 tall, running the full
                    ' cabDepth from -useCabDepth.
                    Call cabDrawing.drawPart((0 + (x1 * plPosX)) - subtractUsMoveX, -useCabDepth, boxPositionZ, paletteWidth + subtractUsMoveXOffset, globalVars.cabDepth, palettez0, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                End If
            Next

            'Seiten
            For y1 As Integer = 0 To pldStep - 1
                ' Side boards run the full cabWidth on top of the bottom layer, plXarea tall and
                ' paletteDepth deep, stepped from -useCabDepth by plPosY.
                Call cabDrawing.drawPart(0, (-useCabDepth) + (y1 * plPosY), palettez, globalVars.cabWidth, paletteDepth, plXarea, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
            Next

            'back
            If plBackStep = 0 Then
                'just fit X
                plBackStep = Int(globalVars.cabWidth / paletteWidth)
                ' With no back count set, the count becomes as many boards as fit across cabWidth
                ' and the leftover width is shared among the gaps. With cabWidth 600 and boards 90
                ' wide: 6 boards, remainder 60, pitch 90 + 60 / 5 = 102, so the last starts at 510
                ' and ends at 600.
                palbackX = globalVars.cabWidth Mod paletteWidth
                If palbackX = 0 Then palbackX = 100 'no czz ->afi
                palbackX = paletteWidth + (palbackX / (plBackStep - 1))
            End If
            ' For code 1200 with neither bottom nor side boards counted, the back boards start at
            ' height 0 on the floor instead of on the side boards.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1200 And plxStep = 0 And pldStep = 0 Then
                'modul from bottom to floor
                palettezB = 0
            End If
            For x1 As Double = 0 To plBackStep - 1
                ' Back boards run the full cabDepth, palettez1 tall, from palettezB, stepped
                ' across the width by palbackX.
                Call cabDrawing.drawPart((0 + (x1 * palbackX)), -useCabDepth, palettezB, paletteWidth, globalVars.cabDepth, palettez1, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
            Next

        End If

    End Sub
    ''' <summary>
    ''' Builds the same layers as drawboxPalette0US03 turned a quarter turn: bottom and back boards
    ''' run across the full cabWidth and are stepped along the depth, while side boards run along
    ''' the full cabDepth and are stepped across the width.
    ''' </summary>
    Public Sub drawboxPalette0US03Q(cabAreaIn As cabArea)

        Dim paletteWidth As Double = 3.5 * cabConstants.defInch
        Dim paletteDepth As Double = 1.5 * cabConstants.defInch
        Dim paletteDepthForHeight As Double = cabConstants.defInch ' need for GN
        Dim modulDepth As Double = 100
        Dim modulWidth As Double = 500
        Dim plXarea As Double = 3.5 * cabConstants.defInch
        Dim palettez0 As Double = (0.75 * cabConstants.defInch)
        Dim palettez1 As Double = (0.75 * cabConstants.defInch)
        Dim rahmenTmp As Double = 0
        'check typ
        'uses 2 to Q
        Select Case globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType - 2
            ' Subtracting 2 maps each code onto its counterpart in drawboxPalette0US03, so 1003
            ' gets the overrides of 1001; a code whose difference is not listed, such as 1002,
            ' keeps every default.
            Case 1001           '1003                'K1
                palettez0 = (1.5 * cabConstants.defInch)
            Case 1010           '1012                'K3
                paletteDepth = (3.5 * cabConstants.defInch)
            Case 1100           '1102                'K5
                palettez1 = (1.5 * cabConstants.defInch)
            Case 1101           '1103                'K7
                palettez0 = (1.5 * cabConstants.defInch)
                palettez1 = (1.5 * cabConstants.defInch)
            Case 1200           '1202                'K9
                palettez1 = (3.5 * cabConstants.defInch)
            Case 1201           '1203                'K11
                palettez0 = (1.5 * cabConstants.defInch)
                palettez1 = (3.5 * cabConstants.defInch)
            Case 1011           '1013                'K13
                palettez0 = (1.5 * cabConstants.defInch)
                paletteDepth = (3.5 * cabConstants.defInch)
            Case 1111           '1113                'K15
                palettez0 = (1.5 * cabConstants.defInch)
                palettez1 = (1.5 * cabConstants.defInch)
                paletteDepth = (3.5 * cabConstants.defInch)
            Case 1110           '1112                'K17
                palettez0 = (0.75 * cabConstants.defInch)
                palettez1 = (1.5 * cabConstants.defInch)
                paletteDepth = (3.5 * cabConstants.defInch)
            Case 1211           '1213                'K19
                palettez0 = (1.5 * cabConstants.defInch)
                palettez1 = (3.5 * cabConstants.defInch)
                paletteDepth = (3.5 * cabConstants.defInch)
            Case 1210           '1212                'K21
                palettez0 = (0.75 * cabConstants.defInch)
                palettez1 = (3.5 * cabConstants.defInch)
                paletteDepth = (3.5 * cabConstants.defInch)
        End Select

        If globalVars.boxRahmen Then
            rahmenTmp = globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness
        Else
            rahmenTmp = 0
        End If

        ' The test is made on the code less 2, so a code of 2 draws nothing.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType - 2 <> 0 AndAlso Not plXarea < 20 Then


            Dim anzY As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - paletteWidth) / (modulDepth + paletteWidth)) + 2
            Dim anzX As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - plXarea) / (modulWidth + plXarea)) + 2
            Dim anzYtmp As Integer = 0

            'Abstand
            Dim Ybox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - anzY * paletteWidth) / (anzY - 1)
            Dim Xbox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - anzX * paletteWidth) / (anzX - 1)

            Dim nameBox As String = nameSockel
            Dim boxX As Double = cabAreaIn.posXprop
            Dim boxY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxZ As Double = cabAreaIn.widthprop
            Dim boxXtmp As Double = boxX - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxYtmp As Double = boxY + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxZtmp As Double = boxZ + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxHeight As Double = useCabDepth
            'box Position Z
            Dim boxPositionZ As Integer = 0 + movePaletteZ
            Dim palettez As Double = boxPositionZ + palettez0
            Dim palettezB As Double = palettez + plXarea
            Dim palettezM As Double = palettezB + palettez1
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then
                palettez += palettez0
                palettezB += palettez0
                palettezM += palettez0
            End If
            '**************NEW
            Dim plxStep, pldStep As Integer
            plxStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
            pldStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
            Dim plBackStep As Integer
            plBackStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack
            Dim plPosX, plPosY, palX As Double
            ' Width and depth are exchanged here: plPosY steps the side boards across cabWidth and
            ' plPosX steps the bottom boards along cabDepth, each with its last board flush at the
            ' far edge.
            plPosY = (globalVars.cabWidth - paletteDepth) / Math.Max(pldStep - 1, 1)
            plPosX = (globalVars.cabDepth - paletteWidth) / Math.Max(plxStep - 1, 1)
            palX = (globalVars.cabDepth - rahmenTmp - rahmenTmp - paletteWidth) / (pldStep - 1)
            Dim palbackX As Double
            palbackX = (globalVars.cabDepth - paletteWidth) / Math.Max(plBackStep - 1, 1)


            For x1 As Double = 0 To plxStep - 1
                Dim subtractUsMoveX As Double = 0
                Dim subtractUsMoveXOffset As Double = 0
                ' The 2 inch widening works along Y here: the first bottom board grows toward
                ' larger Y, and the last is moved 2 inch toward smaller Y and grown by the same
                ' amount, so its far edge stays where the pitch put it.
                If x1 = 0 Then
                    subtractUsMoveXOffset = (2 * defInch)
                End If
                If x1 = plxStep - 1 Then
                    subtractUsMoveX = (2 * defInch)
                    subtractUsMoveXOffset = (2 * defInch)
                End If
                ' Same two-layer bottom as in drawboxPalette0US03, each board spanning the full
                ' cabWidth.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabHUSAPaletteVerdoppeltBottom Then
                    'untere palette
                    Call cabDrawing.drawPart(0, (-useCabDepth) + (x1 * plPosX) - subtractUsMoveX, boxPositionZ, globalVars.cabWidth, paletteWidth + subtractUsMoveXOffset, palettez0, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    'upper palette
                    Call cabDrawing.drawPart(0, (-useCabDepth) + (x1 * plPosX) - subtractUsMoveX, boxPositionZ + palettez0, globalVars.cabWidth, paletteWidth + subtractUsMoveXOffset, palettez0, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                Else
                    Call cabDrawing.drawPart(0, (-useCabDepth) + (x1 * plPosX) - subtractUsMoveX, boxPositionZ, globalVars.cabWidth, paletteWidth + subtractUsMoveXOffset, palettez0, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                End If
            Next

            'Seiten
            For y1 As Integer = 0 To pldStep - 1
                ' Side boards stand on the bottom layer at palettez, run the full cabDepth and are
                ' paletteDepth wide along X.
                Call cabDrawing.drawPart(0 + (y1 * plPosY), (-useCabDepth), palettez, paletteDepth, globalVars.cabDepth, plXarea, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
            Next

            'back
            If plBackStep = 0 Then
                'just fit X
                plBackStep = Int(globalVars.cabDepth / paletteWidth)
                ' Auto-fit as in drawboxPalette0US03 but along cabDepth: with cabDepth 560 and
                ' boards 90 wide, 6 boards fit, remainder 20, pitch 94, and the last starts at 470
                ' and ends at 560.
                palbackX = globalVars.cabDepth Mod paletteWidth
                If palbackX = 0 Then palbackX = 100 'no czz ->afi
                palbackX = paletteWidth + (palbackX / (plBackStep - 1))
            End If
            ' Compares the raw code, so 1202 here stands for the 1200 case of drawboxPalette0US03.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1202 And plxStep = 0 And pldStep = 0 Then
                'modul from bottom to floor
                palettezB = 0
            End If
            For x1 As Double = 0 To plBackStep - 1
                ' Back boards span the full cabWidth, palettez1 tall, stepped along the depth by
                ' palbackX from -useCabDepth.
                Call cabDrawing.drawPart(0, (-useCabDepth) + (x1 * palbackX), palettezB, globalVars.cabWidth, paletteWidth, palettez1, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
            Next

        End If

    End Sub
    'Drawing via boxTypList
    Public Sub drawboxPalette0US02(cabAreaIn As cabArea)
        ' Builds a block plinth: rows of blocks plXarea tall with boards modulDepth deep across
        ' each row, plus runners under and over the outer columns. Rows are stepped along the
        ' depth by the cabPlinthOffsetLeft count and columns across the width by the
        ' cabPlinthOffsetFront count.
        Dim modulDepth As Double = 100
        Dim modulGap As Double = 100
        Dim modulWidth As Double = 500
        Dim plXarea As Double = 80 'Yarea!
        Dim paletteHeight As Double = 24
        Dim rahmenTmp As Double = 0
        If globalVars.boxRahmen Then
            rahmenTmp = globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness
        End If

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 0 AndAlso Not plXarea < 20 Then

            ' In inch mode only modulDepth changes, to the value cabMath returns for 3.5 inch; the
            ' other two assignments repeat the defaults.
            If globalVars.iniIsInch.ToUpper = "INCH" Then
                modulDepth = cabMath.valFromString(cabMath.convertInchToMM("3.5"))
                plXarea = 80
                paletteHeight = 24
            End If

            Dim anzY As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - modulDepth) / (modulGap + modulDepth)) + 2
            Dim anzX As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - plXarea) / (modulWidth + plXarea)) + 2

            'Abstand
            Dim Ybox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - anzY * modulDepth) / (anzY - 1)
            Dim Xbox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - anzX * modulDepth) / (anzX - 1)

            Dim nameBox As String = nameSockel
            Dim boxX As Double = cabAreaIn.posXprop
            Dim boxY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxZ As Double = cabAreaIn.widthprop
            Dim boxXtmp As Double = boxX - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxYtmp As Double = boxY + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxZtmp As Double = boxZ + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxHeight As Double = useCabDepth
            'box Position Z
            Dim boxPositionZ As Integer = 0 + movePaletteZ
            ' palettezU is the top of the bottom boards and the base of the blocks, moduleZ the
            ' top of the blocks: with movePaletteZ 0 they are 24 and 104.
            Dim palettezU As Double = boxPositionZ + paletteHeight
            Dim moduleZ As Double = palettezU + plXarea

            '**************NEW
            Dim plxStep, pldStep As Integer
            plxStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
            pldStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
            Dim plPosY, plPosX, palX As Double
            ' plPosY steps plxStep rows so the last ends flush at cabDepth, and plPosX steps
            ' pldStep columns so the last ends flush at cabWidth: with cabWidth 900, modulDepth
            ' 100 and 5 columns the pitch is 200 and columns start at 0, 200, 400, 600 and 800.
            plPosY = (globalVars.cabDepth - modulDepth) / Math.Max(plxStep - 1, 1)
            plPosX = (globalVars.cabWidth - modulDepth) / Math.Max(pldStep - 1, 1)
            palX = (globalVars.cabWidth - rahmenTmp - rahmenTmp - modulDepth) / (pldStep - 1)

            For y1 As Double = 0 To plxStep - 1
                Const pllf As Integer = 1
                ' pllf is the nonzero constant 1, so this condition is always true and every row
                ' gets its cross boards. With a frame only one board at moduleZ is drawn; without,
                ' a bottom board and one at moduleZ, widened by partType(7) thickness instead of
                ' rahmenTmp. Each is inset by modulDepth at both ends: with posXprop 0, widthprop
                ' 800, thickness 19 and modulDepth 100 it starts at 81 and is 638 long.
                If y1 = 0 Or y1 = plxStep - 1 Or pllf Then
                    'RAHMEN
                    If globalVars.boxRahmen Then
                        'RAHMEN
                        Call cabDrawing.drawPart((cabAreaIn.posXprop - rahmenTmp) + modulDepth, (0 + (y1 * plPosY)) - useCabDepth, moduleZ, cabAreaIn.widthprop + 2 * rahmenTmp - 2 * modulDepth, modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    Else
                        'no rahmen
                        'TOP FRONT
                        Call cabDrawing.drawPart((cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness) + modulDepth, (0 + (y1 * plPosY)) - useCabDepth, boxPositionZ, cabAreaIn.widthprop + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - 2 * modulDepth, modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                        'BACK
                        Call cabDrawing.drawPart((cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness) + modulDepth, (0 + (y1 * plPosY)) - useCabDepth, moduleZ, cabAreaIn.widthprop + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness - 2 * modulDepth, modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    End If
                End If
                ' x1 counts columns from 1, so (x1 - 1) * plPosX is the left edge of the column.
                For x1 As Integer = 1 To pldStep
                    If x1 = 1 Then
                        Call cabDrawing.drawPart((x1 - 1) * plPosX, (0 + (y1 * plPosY)) - useCabDepth, palettezU, modulDepth * 2, modulDepth, plXarea, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    ElseIf x1 = pldStep Then
                        ' The last block is also twice modulDepth wide but starts modulDepth left
                        ' of its column, so its right edge stays at cabWidth: with the figures
                        ' above it runs from 700 to 900. With a single column only the first case
                        ' is taken.
                        Call cabDrawing.drawPart((x1 - 1) * plPosX - modulDepth, (0 + (y1 * plPosY)) - useCabDepth, palettezU, modulDepth * 2, modulDepth, plXarea, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    Else
                        ' Blocks in the inner columns are modulDepth square in plan.
                        Call cabDrawing.drawPart((x1 - 1) * plPosX, (0 + (y1 * plPosY)) - useCabDepth, palettezU, modulDepth, modulDepth, plXarea, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    End If
                    'Seitenteile
                    If y1 = 0 Then
                        'unten
                        If x1 = 1 Or x1 = pldStep Then
                            ' Only in the first row and only under the outer columns, runners
                            ' modulDepth wide span the full useCabDepth, one on the floor offset
                            ' and one at moduleZ; keeping them inside the y1 = 0 test stops them
                            ' being drawn again for each row.
                            Call cabDrawing.drawPart((x1 - 1) * plPosX, -useCabDepth, boxPositionZ, modulDepth, useCabDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                            Call cabDrawing.drawPart((x1 - 1) * plPosX, -useCabDepth, moduleZ, modulDepth, useCabDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")

                        End If
                    End If
                Next
            Next

        End If

    End Sub
    'Drawing via boxTypList
    Public Sub drawboxPalette0US01(cabAreaIn As cabArea)
        ' Builds a block plinth like drawboxPalette0US02 but with cross boards only at the first
        ' and last rows, spanning the full width without inset, and with runners along every
        ' column between them.
        Dim modulDepth As Double = 100
        Dim modulGap As Double = 100
        Dim modulWidth As Double = 500
        Dim plXarea As Double = 80 'Yarea!
        Dim paletteHeight As Double = 24
        Dim rahmenTmp As Double = 0
        If globalVars.boxRahmen Then
            rahmenTmp = globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness
        End If

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 0 AndAlso Not plXarea < 20 Then

            If globalVars.iniIsInch.ToUpper = "INCH" Then
                modulDepth = cabMath.valFromString(cabMath.convertInchToMM("3.5"))
                plXarea = 80
                paletteHeight = 24
            End If

            Dim anzY As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - modulDepth) / (modulGap + modulDepth)) + 2
            Dim anzX As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - plXarea) / (modulWidth + plXarea)) + 2

            'Abstand
            Dim Ybox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - anzY * modulDepth) / (anzY - 1)
            Dim Xbox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - anzX * modulDepth) / (anzX - 1)

            Dim nameBox As String = nameSockel
            Dim boxX As Double = cabAreaIn.posXprop
            Dim boxY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxZ As Double = cabAreaIn.widthprop
            Dim boxXtmp As Double = boxX - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxYtmp As Double = boxY + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxZtmp As Double = boxZ + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxHeight As Double = useCabDepth
            'box Position Z
            Dim boxPositionZ As Integer = 0 + movePaletteZ
            Dim palettezU As Double = boxPositionZ + paletteHeight
            Dim moduleZ As Double = palettezU + plXarea

            '**************NEW
            Dim plxStep, pldStep As Integer
            plxStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
            pldStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
            Dim plPosY, plPosX, palX As Double
            ' Same pitch rules as in drawboxPalette0US02: rows flush at cabDepth, columns flush at
            ' cabWidth.
            plPosY = (globalVars.cabDepth - modulDepth) / Math.Max(plxStep - 1, 1)
            plPosX = (globalVars.cabWidth - modulDepth) / Math.Max(pldStep - 1, 1)
            palX = (globalVars.cabWidth - rahmenTmp - rahmenTmp - modulDepth) / (pldStep - 1)

            For y1 As Double = 0 To plxStep - 1
                ' Only the first and last rows get cross boards; with a frame they span the area
                ' plus rahmenTmp on each side and only the one at moduleZ is drawn.
                If y1 = 0 Or y1 = plxStep - 1 Then
                    'RAHMEN
                    If globalVars.boxRahmen Then
                        'RAHMEN
                        Call cabDrawing.drawPart(cabAreaIn.posXprop - rahmenTmp, (0 + (y1 * plPosY)) - useCabDepth, moduleZ, cabAreaIn.widthprop + 2 * rahmenTmp, modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    Else
                        ' Without a frame the boards widen by partTypeThicknessGes of partType(7)
                        ' on each side, drawn once on the floor offset and once at moduleZ.
                        Call cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, (0 + (y1 * plPosY)) - useCabDepth, boxPositionZ, cabAreaIn.widthprop + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                        'BACK
                        Call cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, (0 + (y1 * plPosY)) - useCabDepth, moduleZ, cabAreaIn.widthprop + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    End If
                End If
                ' In the first row each column also gets two runners, on the floor offset and at
                ' moduleZ, starting modulDepth past -useCabDepth and running useCabDepth less 2 *
                ' modulDepth, so they stop modulDepth short of each end of that span.
                For x1 As Integer = 1 To pldStep
                    If y1 = 0 Then
                        ' Blocks in the first row are doubled along Y, 2 * modulDepth deep from
                        ' the start of the row.
                        Call cabDrawing.drawPart((x1 - 1) * plPosX, (0 + (y1 * plPosY)) - useCabDepth, palettezU, modulDepth, modulDepth * 2, plXarea, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    ElseIf y1 = plxStep - 1 Then
                        ' Last-row blocks are doubled too but moved modulDepth toward smaller Y,
                        ' so they end where a single block would: with cabDepth 600, modulDepth
                        ' 100 and 3 rows the pitch is 250 and these blocks span 400 to 600
                        ' measured from -useCabDepth.
                        Call cabDrawing.drawPart((x1 - 1) * plPosX, (0 + (y1 * plPosY)) - useCabDepth - modulDepth, palettezU, modulDepth, modulDepth * 2, plXarea, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    Else
                        ' Blocks in the middle rows are modulDepth square in plan.
                        Call cabDrawing.drawPart((x1 - 1) * plPosX, (0 + (y1 * plPosY)) - useCabDepth, palettezU, modulDepth, modulDepth, plXarea, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    End If
                    'Seitenteile
                    If y1 = 0 Then
                        'front 03/2023
                        'u
                        Call cabDrawing.drawPart((x1 - 1) * plPosX, -useCabDepth + modulDepth, boxPositionZ, modulDepth, useCabDepth - modulDepth - modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                        'm
                        Call cabDrawing.drawPart((x1 - 1) * plPosX, -useCabDepth + modulDepth, moduleZ, modulDepth, useCabDepth - modulDepth - modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    End If
                Next
            Next

        End If

    End Sub
    ''' <summary>
    ''' Builds a block plinth whose height comes from cabPlinthHeight: each row gets a bottom board,
    ''' a line of blocks and a top board, the first row adds runners over the blocks, and each block
    ''' adds four holes to the last part in the cabinet's part list.
    ''' </summary>
    Public Sub drawboxPalette00(cabAreaIn As cabArea)
        Dim modulDepth As Double = 100
        Dim modulGap As Double = 100
        Dim modulWidth As Double = 500
        Dim plXarea As Double = 80 'Yarea!
        Dim paletteHeight As Double = 24
        Dim rahmenTmp As Double = 0

        ' The plXarea test runs on the initial 80, before the plinth height is applied below, so
        ' only the plinth type can stop drawing here.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 0 AndAlso Not plXarea < 20 Then


            If globalVars.boxRahmen Then
                rahmenTmp = globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness
            End If

            ' Three layers of 24 are taken off the plinth height for the blocks: with
            ' cabPlinthHeight 150 plXarea is 78, so above movePaletteZ the blocks start at 24, the
            ' runners at 102 and the top boards at 126, ending at 150.
            plXarea = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight - 24 - 24 - 24
            Dim anzY As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - modulDepth) / (modulGap + modulDepth)) + 2
            Dim anzX As Integer = Int((globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - plXarea) / (modulWidth + plXarea)) + 2
            'Abstand
            Dim Ybox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - anzY * modulDepth) / (anzY - 1)
            Dim Xbox As Double = (globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - anzX * modulDepth) / (anzX - 1)

            Dim nameBox As String = nameSockel
            Dim boxX As Double = cabAreaIn.posXprop
            Dim boxY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
            Dim boxHeight As Double = useCabDepth
            'box Position Z
            Dim boxPositionZ As Integer = 0 + movePaletteZ
            Dim palettezU As Double = boxPositionZ + paletteHeight
            Dim moduleZ As Double = palettezU + plXarea
            ' plUp is the base of the top boards, one paletteHeight above moduleZ where the
            ' runners sit.
            Dim plUp As Double = moduleZ + paletteHeight

            '**************NEW
            Dim plxStep, pldStep As Integer
            plxStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
            pldStep = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
            Dim plPosY, plPosX As Double
            plPosY = (globalVars.cabDepth - modulDepth) / Math.Max(plxStep - 1, 1)
            plPosX = (globalVars.cabWidth - modulDepth) / Math.Max(pldStep - 1, 1)
            'palettennteil
            Dim rahmenbox As Double = 0
            ' Only for nameBoxTyp "PLFix" do the bottom and top boards grow on each side by the
            ' frame thickness less partTypeThicknessGes of partType(7): a frame of 19 and a
            ' thickness of 16 add 3 at each end. With boxRahmen off rahmenTmp is 0 and the
            ' difference is negative.
            If nameBoxTyp = "PLFix" Then
                rahmenbox = rahmenTmp - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes
            End If
            ' Each row draws its bottom board spanning the area plus partTypeThicknessGes and
            ' rahmenbox on both sides, then its blocks and holes, then a matching top board at
            ' plUp.
            For y1 As Double = 0 To plxStep - 1
                'rand mit rahmen
                Call cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes - rahmenbox, (0 + (y1 * plPosY)) - useCabDepth, boxPositionZ, cabAreaIn.widthprop + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes + 2 * rahmenbox, modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                'plinthdrilling testing
                Dim lastCabPartIndex = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                ' The target part is whatever is last in cabPartList once the row's bottom board
                ' has been drawn; since the index is taken before the block loop, all holes of the
                ' row go to that one part even if later drawPart calls add entries. An empty list
                ' gives index -1 and the access fails.
                Dim posXparent As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastCabPartIndex).posXprop
                Dim lengthXparent As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastCabPartIndex).lengthXprop
                ' Holes are 4 across and as deep as that part's lengthZprop, held as an Integer.
                Dim diaBohrung As Integer = 4
                Dim depthBohrung As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastCabPartIndex).lengthZprop
                ' The two arrays pair up as X and Y offsets from a block's corner, giving holes at
                ' (25,25), (25,70), (70,25) and (70,70); the two pairs with X offset 0 are dropped
                ' by the test below.
                Dim bohrungXAbstand() As Integer = {25, 25, 70, 70, 0, 0}
                Dim bohrungZAbstand() As Integer = {25, 70, 25, 70, 0, 0}
                Dim bohrungXPos As Double = 0
                For x1 As Integer = 1 To pldStep
                    'mitte
                    Call cabDrawing.drawPart((x1 - 1) * plPosX, (0 + (y1 * plPosY)) - useCabDepth, palettezU, modulDepth, modulDepth, plXarea, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    For i = 0 To bohrungXAbstand.Length - 1
                        ' For column x1 = 2 with plPosX 200 the holes sit at X 225 and 270, at Y
                        ' 25 and 70 past the row start.
                        bohrungXPos = ((x1 - 1) * plPosX) + bohrungXAbstand(i)
                        If bohrungXAbstand(i) > 0 Then
                            ' Each hole runs straight up from boxPositionZ by depthBohrung, with
                            ' the same X and Y at both ends.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastCabPartIndex).partDrillings.Add(New cabParts.Drilling(bohrungXPos, (0 + (y1 * plPosY)) - useCabDepth + bohrungZAbstand(i),
                                                                                     boxPositionZ, bohrungXPos, (0 + (y1 * plPosY)) - useCabDepth + bohrungZAbstand(i), boxPositionZ + depthBohrung, diaBohrung, depthBohrung, "namebohrung", 1001))
                        End If
                    Next
                    'Seitenteile
                    If y1 = 0 Then
                        ' Runners span the full useCabDepth on top of each column's blocks at
                        ' moduleZ, drawn only in the first row so they are not repeated per row.
                        Call cabDrawing.drawPart((x1 - 1) * plPosX, -useCabDepth, moduleZ, modulDepth, useCabDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
                    End If

                Next
                'top
                Call cabDrawing.drawPart(cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes - rahmenbox, (0 + (y1 * plPosY)) - useCabDepth, plUp, cabAreaIn.widthprop + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes + 2 * rahmenbox, modulDepth, paletteHeight, cabAreaIn.idCAprop, nameBox, "XY", cabAreaIn.idCAprop, "f0")
            Next

        End If

    End Sub

End Module
