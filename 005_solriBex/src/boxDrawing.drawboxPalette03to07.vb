' Builds the base under a cabinet area out of boards, blocks and runners, with each routine
' drawing a different layout by calling drawPart once per piece. Positions come from the area,
' from the active entry of cabParameterList, and from module-level values such as boxRahmen,
' cabWidth, cabDepth, useCabDepth, movePaletteZ and nameBoxTyp. Every routine draws nothing unless
' the active cabPlinthType is non-zero; piece counts come from cabPlinthOffsetLeft and
' cabPlinthOffsetFront, while cabPlinthType also selects sizes in drawboxPalette05, 06 and 07.
' When boxRahmen is set, the thickness of part type 60 becomes a correction that moves board ends
' and spacings. Every routine except drawboxPalette05 ends by passing the top Z of its structure
' and the board extent to drawPanelsOnPalette. drawboxPalette06 and 07 attach drillings to the
' last entry of cabPartList right after each row board is drawn, and drawboxPalette06 also appends
' nail positions to listNailPosCSV.
Partial Module boxDrawing

#Region "Box Drawing"

    ''' <summary>
    ''' Draws a two-level base. Bottom boards and short connecting boards lie at movePaletteZ, 80
    ''' high blocks stand on them, depth-row boards lie across the blocks, and panels go on top.
    ''' niedrigBoxHeight is fixed at 80, so only a non-zero cabPlinthType decides whether anything
    ''' is drawn.
    ''' </summary>
    Public Sub drawboxPalette03(cabAreaIn As cabArea)

        ' Extra X length added to every block except the middle one, either to its right or to its
        ' left depending on its column.
        Dim niedrigBoxDist As Integer = 65
        Dim niedrigBoxWidth As Double = 100
        Dim niedrigBoxDepth As Double = 100
        ' The block height sets the gap between niedrigBoxPosZTop and niedrigBoxPosZFirstLine, and
        ' through that the Z handed to drawPanelsOnPalette.
        Dim niedrigBoxHeight As Double = 80  'eigentliche BoxHhen sind eignetlich 75 bzw 100 für hohe Version
        Dim plinthHeight As Double = 24
        Dim defPL_Korrektur As Double = 0

        ' With boxRahmen off the correction stays 0, so every "+/- defPL_Korrektur" below has no
        ' effect and only the branch choice differs.
        If boxRahmen = True Then
            defPL_Korrektur = cabParameterList.Item(cabParameterActive).partType.Item(60).partTypeThickness
        End If


        '''' defnitiv PLinthType
        If cabParameterList(cabParameterActive).cabPlinthType <> 0 AndAlso
            niedrigBoxHeight >= 20.0 Then
            '''' definiert nur Vorderansicht 
            Dim niedrigBoxCountDepth As Integer = CInt(Int((cabParameterList.Item(cabParameterActive).cabParaDepthprop - niedrigBoxWidth) / (niedrigBoxDepth + niedrigBoxWidth))) + 2
            Dim niedrigBoxCountWidth As Integer = 4
            Dim niedrigBoxDistDepth As Double = (cabParameterList.Item(cabParameterActive).cabParaDepthprop - niedrigBoxCountDepth * niedrigBoxWidth) / (niedrigBoxCountDepth - 1)
            Dim niedrigBoxDistWidth As Double = (cabParameterList.Item(cabParameterActive).cabParaWidthprop - niedrigBoxCountWidth * niedrigBoxWidth) / (niedrigBoxCountWidth - 1)
            ' Every piece in this routine is drawn with this type name and orientation "XY", and
            ' carries the area's idCAprop in both id arguments.
            Dim niedrigBoxNameTyp As String = cabConstants.nameSockel
            For jj As Integer = 1 To niedrigBoxCountDepth
            Next
            '''' Ausdehnung PANEL ----- 02.10.2020
            Dim niedrigBoxPosX As Double = cabAreaIn.posXprop - cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + defPL_Korrektur
            Dim niedrigBoxLengthX As Double = cabAreaIn.widthprop + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness - defPL_Korrektur - defPL_Korrektur
            ' The front edge of the cabinet is at Y = -useCabDepth, and depth positions grow from
            ' there toward 0.
            Dim niedrigBoxPosY As Double = -useCabDepth + defPL_Korrektur
            ' Z stack with movePaletteZ = 0: bottom boards at 0, blocks from 24 to 104, row boards
            ' from 104 to 128, and panels from 128.
            Dim niedrigBoxPosZ As Double = 0 + movePaletteZ
            Dim niedrigBoxPosZTop As Double = niedrigBoxPosZ + plinthHeight
            Dim niedrigBoxPosZFirstLine As Double = niedrigBoxPosZTop + niedrigBoxHeight
            Dim niedrigBoxPosZSecondLine As Double = niedrigBoxPosZFirstLine + plinthHeight
            ' The counts computed above are replaced here. From this point cabPlinthOffsetLeft is
            ' the number of rows in depth and cabPlinthOffsetFront the number of blocks across.
            ' With a count of 1 the divisors below are held at 1, so the single row or block
            ' sits at the start.
            niedrigBoxCountDepth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetLeft)
            niedrigBoxCountWidth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetFront)


            ' Pitch of the depth rows, spreading cabDepth minus one 100 deep board over count - 1
            ' gaps. Example: cabDepth 800 and 3 rows give (800 - 100) / 2 = 350, so rows start at
            ' 0, 350 and 700 behind the front and the last one ends exactly at 800.
            Dim schrauberBoxDistY As Double = (cabDepth - niedrigBoxWidth) / Math.Max(niedrigBoxCountDepth - 1, 1)
            ' Without a frame the rows start one correction behind the front (see the Else branch
            ' below), so two corrections are taken off the span to keep the last row inside the
            ' depth.
            Dim boxDistY As Double = (cabDepth - defPL_Korrektur - defPL_Korrektur - niedrigBoxWidth) / Math.Max(niedrigBoxCountDepth - 1, 1)
            ' With a frame the rows use the full depth, and the correction is added to the board
            ' length in X instead.
            If boxRahmen = True Then
                boxDistY = (cabDepth - niedrigBoxWidth) / Math.Max(niedrigBoxCountDepth - 1, 1)
            End If
            '''' Weitenverteilung: 4 Reihen
            Dim schrauberBoxDistX As Double = (cabWidth - niedrigBoxWidth) / Math.Max(niedrigBoxCountWidth - 1, 1)
            'From BOT to TOP
            Dim panelDeduct As Double = 0
            ' For "PLFix" each row board end moves by panelDeduct, but only in the frame branch. A
            ' negative value, when the part-type-7 total thickness exceeds the correction,
            ' shortens the board.
            If nameBoxTyp = "PLFix" Then
                panelDeduct = defPL_Korrektur - (cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThicknessGes)
            End If
            For gibtDepthLine As Integer = 0 To niedrigBoxCountDepth - 1
                '''' FRONT PLINTH /BOTTOM
                If boxRahmen = True Then
                    ' The start is niedrigBoxPosX - correction - panelDeduct = posX - thickness7 -
                    ' panelDeduct, and the length is width + 2 * thickness7 + 2 * panelDeduct, so
                    ' the correction cancels out of X with a frame.
                    drawPart(niedrigBoxPosX - defPL_Korrektur - panelDeduct, -useCabDepth + gibtDepthLine * boxDistY, niedrigBoxPosZFirstLine, niedrigBoxLengthX + defPL_Korrektur + defPL_Korrektur + 2 * panelDeduct, niedrigBoxWidth, plinthHeight, cabAreaIn.idCAprop, niedrigBoxNameTyp, "XY", cabAreaIn.idCAprop)
                Else
                    ' Without a frame the row is shifted back by the correction, which boxDistY
                    ' already allowed for.
                    drawPart(niedrigBoxPosX, -useCabDepth + defPL_Korrektur + gibtDepthLine * boxDistY, niedrigBoxPosZFirstLine, niedrigBoxLengthX, niedrigBoxWidth, plinthHeight, cabAreaIn.idCAprop, niedrigBoxNameTyp, "XY", cabAreaIn.idCAprop)
                End If

                ' Column roles: the first column and column count - (Int(count / 2) - 1) get a
                ' block stretched right plus a bottom board reaching the next block. The middle
                ' column Int(count / 2) + 1 gets a plain block only when count >= 5. All others
                ' get a block stretched left. With 5 columns that is 1 and 4 stretched right, 3
                ' plain, and 2 and 5 stretched left; with 4 columns it is 1 and 3 right, 2 and 4
                ' left.
                For gibtWidthLine As Integer = 1 To niedrigBoxCountWidth
                    '''' Zwischenwand >= 600
                    If gibtWidthLine = 1 Or gibtWidthLine = (niedrigBoxCountWidth - (Int(niedrigBoxCountWidth / 2) - 1)) Then
                        ' This block runs from the column start to 165 to the right, 100 plus
                        ' niedrigBoxDist.
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX, -useCabDepth + gibtDepthLine * schrauberBoxDistY, niedrigBoxPosZTop, niedrigBoxWidth + niedrigBoxDist, niedrigBoxWidth, niedrigBoxHeight, cabAreaIn.idCAprop, niedrigBoxNameTyp, "XY", cabAreaIn.idCAprop)
                        ' The bottom board begins at the block's 100 edge and is (Int(count / 2) -
                        ' 1) pitches minus 100 long. With 5 columns and pitch 325 it is 225 long
                        ' and ends where block 2 starts.
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX + niedrigBoxWidth, -useCabDepth + gibtDepthLine * schrauberBoxDistY, niedrigBoxPosZ, (Int(niedrigBoxCountWidth / 2) - 1) * schrauberBoxDistX - niedrigBoxWidth, niedrigBoxWidth, plinthHeight, cabAreaIn.idCAprop, niedrigBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    ElseIf gibtWidthLine = Int(niedrigBoxCountWidth / 2) + 1 And (niedrigBoxCountWidth >= 5) Then
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX, -useCabDepth + gibtDepthLine * schrauberBoxDistY, niedrigBoxPosZTop, niedrigBoxWidth, niedrigBoxWidth, niedrigBoxHeight, cabAreaIn.idCAprop, niedrigBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    Else
                        ' Shifted left by niedrigBoxDist, so the block still ends at its column's
                        ' 100 edge and grows toward the previous column.
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX - niedrigBoxDist, -useCabDepth + gibtDepthLine * schrauberBoxDistY, niedrigBoxPosZTop, niedrigBoxWidth + niedrigBoxDist, niedrigBoxWidth, niedrigBoxHeight, cabAreaIn.idCAprop, niedrigBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    End If
                    '''' Box Front
                    If gibtDepthLine = 0 Then
                        ' Drawn only for the first row, so each column gets exactly one board
                        ' running the whole useCabDepth at bottom level.
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX, -useCabDepth, niedrigBoxPosZ, niedrigBoxWidth, useCabDepth, plinthHeight, cabAreaIn.idCAprop, niedrigBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    End If
                Next
            Next
            '''' Panels --- quer
            drawPanelsOnPalette(niedrigBoxPosX, niedrigBoxPosY, niedrigBoxPosZSecondLine, defPL_Korrektur, niedrigBoxLengthX, cabAreaIn)
        End If
    End Sub

    ''' <summary>
    ''' Draws runners 100 high standing on Z 0 along the depth, depth-row boards across them, and
    ''' panels on the boards. The fixed hoheBoxHeight of 100 makes cabPlinthType the only gate.
    ''' </summary>
    Public Sub drawboxPalette04(cabAreaIn As cabArea)

        '''' definiert nur Vorderansicht 
        'hohe Box mit Paletten und Zwischenlage <600
        '''' entspricht derzeitigem DEFAULT 1400 x 800

        Dim hoheBoxDist As Integer = 30
        ' Runner width in X, also used as the depth of each row board.
        Dim hoheBoxWidth As Double = 60
        Dim hoheBoxDepth As Double = 100
        Dim hoheBoxHeight As Double = 100
        Dim plinthHeight As Double = 24

        ' Correction from part type 60 only with boxRahmen, otherwise 0, the same as in
        ' drawboxPalette03.
        Dim defPL_Korrektur As Double = 0
        If boxRahmen = True Then
            defPL_Korrektur = cabParameterList.Item(cabParameterActive).partType.Item(60).partTypeThickness
        End If

        If cabParameterList(cabParameterActive).cabPlinthType <> 0 AndAlso hoheBoxHeight >= 20.0 Then
            Dim hoheBoxCountDepth As Integer = CInt(Int((cabParameterList.Item(cabParameterActive).cabParaDepthprop - hoheBoxWidth) / (hoheBoxDepth + hoheBoxWidth))) + 2
            Dim hoheBoxCountWidth As Integer = 4
            Dim hoheBoxDistDepth As Double = (cabParameterList.Item(cabParameterActive).cabParaDepthprop - hoheBoxCountDepth * hoheBoxWidth) / (hoheBoxCountDepth - 1)
            Dim hoheBoxDistWidth As Double = (cabParameterList.Item(cabParameterActive).cabParaWidthprop - hoheBoxCountWidth * hoheBoxWidth) / (hoheBoxCountWidth - 1)
            Dim hoheBoxNameTyp As String = cabConstants.nameSockel
            '''' Ausdehnung PANEL ----- 02.10.2020
            Dim hoheBoxPosX As Double = cabAreaIn.posXprop - cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + defPL_Korrektur
            Dim hoheBoxLengthX As Double = cabAreaIn.widthprop + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness - defPL_Korrektur - defPL_Korrektur
            Dim hoheBoxPosY As Double = -useCabDepth + defPL_Korrektur
            ' The deck boards sit on 100 high runners drawn from Z 0. movePaletteZ lifts the
            ' boards and panels but not the runners. Panels start at movePaletteZ + 124, on top
            ' of the 24 thick boards.
            Dim hoheBoxPosZ As Double = 0 + movePaletteZ + hoheBoxHeight
            ' Top of the 24 thick row boards, the Z where drawPanelsOnPalette starts the panels.
            Dim hoheBoxPosZTop As Double = hoheBoxPosZ + plinthHeight
            ' Here cabPlinthOffsetFront is the number of runners drawn by the loop further down.
            hoheBoxCountDepth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetLeft)
            hoheBoxCountWidth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetFront)

            Dim schrauberBoxDistY As Double = (cabDepth - hoheBoxWidth) / (hoheBoxCountDepth - 1)
            ' Rows are spread over the depth less one board, and without a frame also less two
            ' corrections, because those rows start one correction behind the front.
            Dim boxDistY As Double = (cabDepth - defPL_Korrektur - defPL_Korrektur - hoheBoxWidth) / Math.Max(hoheBoxCountDepth - 1, 1)
            If boxRahmen = True Then
                boxDistY = (cabDepth - hoheBoxWidth) / Math.Max(hoheBoxCountDepth - 1, 1)
            End If
            '''' Weitenverteilung: 4 Reihen
            Dim schrauberBoxDistX As Double = (cabWidth - hoheBoxWidth - hoheBoxDist - hoheBoxDist) / Math.Max(hoheBoxCountWidth - 1, 1)
            'From BOT to TOP
            For gibtDepthLine As Integer = 0 To hoheBoxCountDepth - 1
                ' The frame variant extends the board by the correction at both ends and starts at
                ' the front; the other variant is shifted back by the correction.
                If boxRahmen = True Then
                    drawPart(hoheBoxPosX - defPL_Korrektur, -useCabDepth + gibtDepthLine * boxDistY, hoheBoxPosZ, hoheBoxLengthX + defPL_Korrektur + defPL_Korrektur, hoheBoxWidth, plinthHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                Else
                    drawPart(hoheBoxPosX, -useCabDepth + defPL_Korrektur + gibtDepthLine * boxDistY, hoheBoxPosZ, hoheBoxLengthX, hoheBoxWidth, plinthHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                End If

            Next
            '''' Panels --- UNTEN
            '''' Panels --- quer
            For gibtWidthLine As Integer = 1 To hoheBoxCountWidth - 0
                ' Each runner spans cabDepth in Y from the front edge and reaches from Z 0 to 100,
                ' the height at which the boards begin.
                drawPart((gibtWidthLine - 1) * schrauberBoxDistX + hoheBoxDist, -useCabDepth, 0, hoheBoxWidth, cabDepth, hoheBoxHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
            Next
            ' Panels are laid over the same X extent the boards use.
            drawPanelsOnPalette(hoheBoxPosX, hoheBoxPosY, hoheBoxPosZTop, defPL_Korrektur, hoheBoxLengthX, cabAreaIn)
        End If
    End Sub

    ''' <summary>
    ''' Draws runners and boards in one of two orientations chosen by cabKPaletteQuer, with optional
    ''' bottom boards under the first and last row when cabKPaletteRutschbrett is set. This routine
    ''' calls no panel drawing.
    ''' </summary>
    Public Sub drawboxPalette05(cabAreaIn As cabArea)

        'quer Variante mit rot

        '''' entspricht derzeitigem DEFAULT 1400 x 800

        Dim hoheBoxDist As Integer = 30
        ' Defaults that apply to any non-zero cabPlinthType other than those tested below: runners
        ' 50 wide, boards 78 deep, boards 17 thick, runners 100 high.
        Dim hoheBoxWidth As Double = 50
        Dim hoheBoxDepth As Double = 78
        Dim hoheBoxHeight As Double = 100
        Dim plinthHeight As Double = 100
        Dim Palettethick As Double = 17

        Dim defPL_Korrektur As Double = 0

        ' Type 601 gives 60 by 60 with 17 thick boards, 611 gives 50 by 50 with 17, 600 gives
        ' runners 60 wide with 100 deep and 24 thick boards, and 610 gives 50 wide with 100 deep
        ' and 24 thick boards.
        If cabParameterList(cabParameterActive).cabPlinthType = 601 Then
            hoheBoxWidth = 60
            hoheBoxDepth = 60
        End If
        If cabParameterList(cabParameterActive).cabPlinthType = 611 Then
            hoheBoxWidth = 50
            hoheBoxDepth = 50
        End If
        If cabParameterList(cabParameterActive).cabPlinthType = 600 Then
            hoheBoxWidth = 60
            Palettethick = 24
            hoheBoxDepth = 100
        End If
        If cabParameterList(cabParameterActive).cabPlinthType = 610 Then
            hoheBoxWidth = 50
            Palettethick = 24
            hoheBoxDepth = 100
        End If

        If boxRahmen = True Then
            defPL_Korrektur = cabParameterList.Item(cabParameterActive).partType.Item(60).partTypeThickness
        End If

        ' plinthHeight is fixed at 100, so only a non-zero cabPlinthType gates the drawing.
        If cabParameterList(cabParameterActive).cabPlinthType <> 0 AndAlso plinthHeight >= 20.0 Then
            Dim hoheBoxCountDepth As Integer = CInt(Int((cabParameterList.Item(cabParameterActive).cabParaDepthprop - hoheBoxWidth) / (hoheBoxHeight + hoheBoxWidth))) + 2
            Dim hoheBoxCountWidth As Integer = 4
            Dim hoheBoxDistDepth As Double = (cabParameterList.Item(cabParameterActive).cabParaDepthprop - hoheBoxCountDepth * hoheBoxDepth) / (hoheBoxCountDepth - 1)
            Dim hoheBoxDistWidth As Double = (cabParameterList.Item(cabParameterActive).cabParaWidthprop - hoheBoxCountWidth * hoheBoxWidth) / (hoheBoxCountWidth - 1)
            Dim hoheBoxNameTyp As String = cabConstants.nameSockel
            '''' Ausdehnung PANEL ----- 02.10.2020
            Dim hoheBoxPosX As Double = cabAreaIn.posXprop - cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + defPL_Korrektur
            Dim hoheBoxLengthX As Double = cabAreaIn.widthprop + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness - defPL_Korrektur - defPL_Korrektur
            Dim hoheBoxPosY As Double = -useCabDepth
            ' Boards lie on top of the 100 high runners. With cabKPaletteRutschbrett the runners
            ' are raised onto bottom boards, so the top boards rise by one board thickness as
            ' well. Example: type 600 with movePaletteZ 0 puts the top boards at 124.
            Dim hoheBoxPosZ As Double = 0 + movePaletteZ
            Dim hoheBoxPosZTop As Double = hoheBoxPosZ + plinthHeight
            ' Z where the runners start: 0, or one board thickness once the bottom boards are
            ' drawn.
            Dim posZ_PanelOffset As Integer = 0
            If cabParameterList.Item(cabParameterActive).cabKPaletteRutschbrett = True Then hoheBoxPosZTop = hoheBoxPosZ + plinthHeight + Palettethick

            ' Not cross-wise: boards run along X, one per depth row counted by
            ' cabPlinthOffsetLeft, and runners run along Y, counted by cabPlinthOffsetFront.
            If cabParameterList.Item(cabParameterActive).cabKPaletteQuer = False Then
                hoheBoxCountDepth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetLeft)
                hoheBoxCountWidth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetFront)

                Dim schrauberBoxDistY As Double = (cabDepth - hoheBoxDepth) / (hoheBoxCountDepth - 1)
                ' Spacing uses the board depth hoheBoxDepth, not the runner width, because the
                ' rows here are boards.
                Dim boxDistY As Double = (cabDepth - defPL_Korrektur - defPL_Korrektur - hoheBoxDepth) / Math.Max(hoheBoxCountDepth - 1, 1)
                If boxRahmen = True Then
                    boxDistY = (cabDepth - hoheBoxDepth) / Math.Max(hoheBoxCountDepth - 1, 1)
                End If
                '''' Weitenverteilung: 4 Reihen
                Dim schrauberBoxDistX As Double = (cabWidth - hoheBoxWidth - hoheBoxDist - hoheBoxDist) / Math.Max(hoheBoxCountWidth - 1, 1)
                'From BOT to TOP
                Dim panelDeduct As Double = 0
                ' For "PLFix" the frame branch moves each board end by correction minus the
                ' part-type-7 total thickness.
                If nameBoxTyp = "PLFix" Then
                    panelDeduct = defPL_Korrektur - (cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThicknessGes)
                End If
                For gibtDepthLine As Integer = 0 To hoheBoxCountDepth - 1
                    If boxRahmen = True Then
                        ' Boards are hoheBoxDepth deep and Palettethick thick at hoheBoxPosZTop,
                        ' so they sit on the runners' top face.
                        drawPart(hoheBoxPosX - defPL_Korrektur - panelDeduct, -useCabDepth + gibtDepthLine * boxDistY, hoheBoxPosZTop, hoheBoxLengthX + defPL_Korrektur + defPL_Korrektur + 2 * panelDeduct, hoheBoxDepth, Palettethick, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    Else
                        drawPart(hoheBoxPosX, -useCabDepth + defPL_Korrektur + gibtDepthLine * boxDistY, hoheBoxPosZTop, hoheBoxLengthX, hoheBoxDepth, Palettethick, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    End If

                Next
                '''' Rutschbrett 
                '''' Panels Early when KRut =1 is defned
                If cabParameterList.Item(cabParameterActive).cabKPaletteRutschbrett = True Then
                    ' The two bottom boards use the non-frame Y formula, first row and last row,
                    ' at Z 0, whatever boxRahmen is set to.
                    drawPart(hoheBoxPosX, -useCabDepth + defPL_Korrektur + (0) * boxDistY, 0, hoheBoxLengthX, hoheBoxDepth, Palettethick, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    drawPart(hoheBoxPosX, -useCabDepth + defPL_Korrektur + (hoheBoxCountDepth - 1) * boxDistY, 0, hoheBoxLengthX, hoheBoxDepth, Palettethick, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    '''' Panels --- quer um diese Höhe weiter unten wegen POSZ
                    posZ_PanelOffset = 0 + Palettethick
                End If
                '''' Panels --- UNTEN
                '''' Panels --- quer
                For gibtWidthLine As Integer = 1 To hoheBoxCountWidth - 0
                    ' Runners span cabDepth in Y and plinthHeight in Z, from posZ_PanelOffset, so
                    ' their top always meets hoheBoxPosZTop.
                    drawPart((gibtWidthLine - 1) * schrauberBoxDistX + hoheBoxDist, -useCabDepth, posZ_PanelOffset, hoheBoxWidth, cabDepth, plinthHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                Next
            Else
                '''' Papelle längs
                hoheBoxCountDepth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetFront)
                ' Cross-wise: the two counts swap roles. cabPlinthOffsetFront now counts boards
                ' running along Y, and cabPlinthOffsetLeft counts runners running along X.
                hoheBoxCountWidth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetLeft)

                Dim schrauberBoxDistY As Double = (cabWidth - hoheBoxDepth) / (hoheBoxCountDepth - 1)
                ' Boards are now spread across cabWidth, with the same correction rule as the
                ' depth spacing in the other branch.
                Dim boxDistY As Double = (cabWidth - defPL_Korrektur - defPL_Korrektur - hoheBoxDepth) / Math.Max(hoheBoxCountDepth - 1, 1)
                If boxRahmen = True Then
                    boxDistY = (cabWidth - hoheBoxDepth) / Math.Max(hoheBoxCountDepth - 1, 1)
                End If
                '''' Weitenverteilung: 4 Reihen
                Dim schrauberBoxDistX As Double = (cabDepth - hoheBoxWidth - hoheBoxDist - hoheBoxDist) / Math.Max(hoheBoxCountWidth - 1, 1)
                'From BOT to TOP
                For gibtDepthLine As Integer = 0 To hoheBoxCountDepth - 1
                    ' Board k starts at X = k * boxDistY measured from 0, not from the area's
                    ' posX, and spans useCabDepth in Y; the frame setting changes only the
                    ' spacing.
                    If boxRahmen = True Then
                        drawPart(gibtDepthLine * boxDistY, -useCabDepth - 0, hoheBoxPosZTop, hoheBoxDepth, useCabDepth - (0) - (0), Palettethick, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    Else
                        drawPart(gibtDepthLine * boxDistY, -useCabDepth, hoheBoxPosZTop, hoheBoxDepth, useCabDepth, Palettethick, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    End If

                Next
                '''' Rutschbrett 
                '''' Panels Early when KRut =1 is defned
                If cabParameterList.Item(cabParameterActive).cabKPaletteRutschbrett = True Then
                    ' Bottom boards go under the first and last board position, at Z 0, with full
                    ' useCabDepth.
                    drawPart(0 * boxDistY, -useCabDepth, 0, hoheBoxDepth, useCabDepth, Palettethick, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    drawPart((hoheBoxCountDepth - 1) * boxDistY, -useCabDepth, 0, hoheBoxDepth, useCabDepth, Palettethick, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    '''' Panels --- quer um diese Höhe weiter unten wegen POSZ
                    posZ_PanelOffset = 0 + Palettethick
                End If
                '''' Panels --- UNTEN
                '''' Panels --- quer
                For gibtWidthLine As Integer = 1 To hoheBoxCountWidth - 0
                    ' Each runner spans cabWidth in X at its depth offset, hoheBoxWidth deep and
                    ' 100 high, starting at posZ_PanelOffset.
                    drawPart(0, -useCabDepth + (gibtWidthLine - 1) * schrauberBoxDistX + hoheBoxDist, posZ_PanelOffset, cabWidth, hoheBoxWidth, plinthHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws a block base: depth-row boards at the bottom, square blocks on them, front boards per
    ''' column on the blocks, and panels on top. Drillings are added to each row board and nail
    ''' positions to listNailPosCSV.
    ''' </summary>
    Public Sub drawboxPalette06(cabAreaIn As cabArea)


        '''' Palette mit Zwischenlage 75
        '''' entspricht derzeitigem DEFAULT 1400 x 800
        ''' quer
        Dim hoheBoxDist As Double = 75
        ' hoheBoxDist is used here as the block side and the row-board depth, 75 or 100;
        ' hoheBoxWidth and hoheBoxDepth feed only the initial counts.
        Dim hoheBoxWidth As Double = 100
        Dim hoheBoxDepth As Double = 500
        Dim hoheBoxHeight As Double = 80
        Dim plinthHeight As Double = 17
        Dim defPL_Korrektur As Double = 0
        ' Extra X length for each block, 65 for types 120 and 121, spread so that outer blocks
        ' grow inward and middle blocks grow both ways.
        Dim defPL_Rutsch As Double = 0

        If boxRahmen = True Then
            defPL_Korrektur = cabParameterList.Item(cabParameterActive).partType.Item(60).partTypeThickness
        End If

        ' Types 100, 101, 120 and 121 use 100 blocks; every other non-zero type keeps 75.
        If cabParameterList.Item(cabParameterActive).cabPlinthType = 100 Or cabParameterList.Item(cabParameterActive).cabPlinthType = 101 Or
                cabParameterList.Item(cabParameterActive).cabPlinthType = 120 Or cabParameterList.Item(cabParameterActive).cabPlinthType = 121 Then
            hoheBoxDist = 100
            If cabParameterList.Item(cabParameterActive).cabPlinthType = 120 Or cabParameterList.Item(cabParameterActive).cabPlinthType = 121 Then
                defPL_Rutsch = 65
            End If
        End If

        ' Types 100, 110 and 120 use 24 thick boards; all others use 17.
        If cabParameterList.Item(cabParameterActive).cabPlinthType = 100 Or cabParameterList.Item(cabParameterActive).cabPlinthType = 110 Or
                cabParameterList.Item(cabParameterActive).cabPlinthType = 120 Then
            plinthHeight = 24
        End If


        If cabParameterList(cabParameterActive).cabPlinthType <> 0 AndAlso hoheBoxHeight >= 20.0 Then
            Dim hoheBoxCountDepth As Integer = CInt(Int((cabParameterList.Item(cabParameterActive).cabParaDepthprop - hoheBoxDist) / (hoheBoxWidth + hoheBoxDist))) + 2
            Dim hoheBoxCountWidth As Integer = CInt(Int((cabParameterList.Item(cabParameterActive).cabParaWidthprop - hoheBoxHeight) / (hoheBoxDepth + hoheBoxHeight))) + 2
            Dim hoheBoxDistDepth As Double = (cabParameterList.Item(cabParameterActive).cabParaDepthprop - hoheBoxCountDepth * hoheBoxDist) / (hoheBoxCountDepth - 1)
            Dim hoheBoxDistWidth As Double = (cabParameterList.Item(cabParameterActive).cabParaWidthprop - hoheBoxCountWidth * hoheBoxDist) / (hoheBoxCountWidth - 1)
            Dim hoheBoxNameTyp As String = cabConstants.nameSockel
            For jj As Integer = 1 To hoheBoxCountDepth
            Next
            '''' Ausdehnung PANEL ----- 02.10.2020
            Dim hoheBoxPosX As Double = cabAreaIn.posXprop - cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + defPL_Korrektur
            Dim hoheBoxLengthX As Double = cabAreaIn.widthprop + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness - defPL_Korrektur - defPL_Korrektur
            Dim hoheBoxPosY As Double = -useCabDepth + defPL_Korrektur
            ' Z stack with movePaletteZ 0 and type 100: boards 0 to 24, blocks 24 to 104, front
            ' boards 104 to 128, panels from 128; type 110 gives 17, 97 and 114.
            Dim hoheBoxPosZ As Double = 0 + movePaletteZ
            Dim hoheBoxBotZ As Double = hoheBoxPosZ + plinthHeight
            Dim hoheBoxTopZ As Double = hoheBoxBotZ + hoheBoxHeight
            Dim panelTyp As Double = hoheBoxTopZ + plinthHeight
            hoheBoxCountDepth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetLeft)
            hoheBoxCountWidth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetFront)

            ' Row and column pitches keep the last block flush with cabDepth and cabWidth.
            ' Example: cabWidth 1400, 3 columns and block 100 give 650, so blocks sit at 0, 650
            ' and 1300.
            Dim schrauberBoxDistY As Double = (cabDepth - hoheBoxDist) / Math.Max(hoheBoxCountDepth - 1, 1)
            Dim schrauberBoxDistX As Double = (cabWidth - hoheBoxDist) / Math.Max(hoheBoxCountWidth - 1, 1)
            Dim boxDistX As Double = (cabWidth - defPL_Korrektur - defPL_Korrektur - hoheBoxDist) / (hoheBoxCountWidth - 1)
            'From BOT to TOP
            For gibtDepthLine As Integer = 0 To hoheBoxCountDepth - 1
                '''' 1. Row Plinth
                If boxRahmen = True Then
                    ' With a frame the row board reaches the correction past the area each side;
                    ' without one it reaches the part-type-7 total thickness past each side.
                    drawPart(cabAreaIn.posXprop - defPL_Korrektur, -useCabDepth + gibtDepthLine * schrauberBoxDistY, hoheBoxPosZ, cabAreaIn.widthprop + 2 * defPL_Korrektur, hoheBoxDist, plinthHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                Else
                    drawPart(cabAreaIn.posXprop - cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThicknessGes, -useCabDepth + gibtDepthLine * schrauberBoxDistY, hoheBoxPosZ, cabAreaIn.widthprop + 2 * cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThicknessGes, hoheBoxDist, plinthHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                End If

                '''' Langlöcher als Bohrungen
                Dim partActive As Integer = cabParameterList.Item(cabParameterActive).cabPartList.Count - 1
                '''' Länge und POSX als Unterscheidung 
                Dim partPosX As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(partActive).posXprop
                Dim partLengthX As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(partActive).lengthXprop
                ' Each hole is 4 wide and as deep as the row board's lengthZ, rounded by CInt.
                Dim panelWidth As Integer = 4
                Dim panelHeight As Integer = CInt(cabParameterList.Item(cabParameterActive).cabPartList.Item(partActive).lengthZprop)
                ' Hole offsets inside a block, X from its left edge and Y from its front edge. The
                ' default gives 4 holes for a 100 block, the 75 pattern gives 3, and the
                ' defPL_Rutsch pattern gives 6 in two rows over the 165 wide block. Slots with X 0
                ' are placeholders.
                Dim posDrillX As Integer() = {25, 25, 70, 70, 0, 0}
                Dim posDrillZ As Integer() = {25, 70, 25, 70, 0, 0}
                If hoheBoxDist = 75 Then
                    posDrillX = {25, 53, 39, 0, 0, 0}
                    posDrillZ = {25, 25, 53, 0, 0, 0}
                End If
                If defPL_Rutsch > 0 Then
                    posDrillX = {25, 80, 135, 25, 80, 135}
                    posDrillZ = {25, 25, 25, 70, 70, 70}
                End If

                '''' Alle Boxen in Reihe 1
                For gibtWidthLine As Integer = 1 To hoheBoxCountWidth
                    '''' Box Front in Zeile GibtDepthLine = 0 in Reihe 1 ist NUR Sockel

                    '''' Alle Boxen in Reihe1 bis Reihe 7---------------

                    '''' Box Back in Zeile GibtDepthLine = 0 in Reihe 1 ist NUR Sockel

                    '''' 1. Reihe front box; gibtdepthline = 0
                    If gibtWidthLine = 1 Then
                        ' The first block grows right by defPL_Rutsch, the last grows left so it
                        ' still ends at cabWidth, and middle blocks are centered on their column.
                        ' Example: defPL_Rutsch 65 gives a middle block from X - 32.5 to X +
                        ' 132.5.
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX, -useCabDepth + gibtDepthLine * schrauberBoxDistY, hoheBoxBotZ, hoheBoxDist + defPL_Rutsch, hoheBoxDist, hoheBoxHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    ElseIf gibtWidthLine = hoheBoxCountWidth Then
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX - defPL_Rutsch, -useCabDepth + gibtDepthLine * schrauberBoxDistY, hoheBoxBotZ, hoheBoxDist + defPL_Rutsch, hoheBoxDist, hoheBoxHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    Else
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX - defPL_Rutsch / 2, -useCabDepth + gibtDepthLine * schrauberBoxDistY, hoheBoxBotZ, hoheBoxDist + defPL_Rutsch, hoheBoxDist, hoheBoxHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    End If

                    For gibtNails As Integer = 0 To posDrillX.Length - 1
                        ' Holes take the same shift as their block. Example: column 2, pitch 650
                        ' and offset 80 in a middle column give 650 + 80 - 32.5 = 697.5.
                        Dim posX As Double = (gibtWidthLine - 1) * schrauberBoxDistX + posDrillX(gibtNails) - If(gibtWidthLine = 1, 0, If(gibtWidthLine = hoheBoxCountWidth, defPL_Rutsch, defPL_Rutsch / 2))
                        ' Zero X offsets are placeholder slots, and no hole is added for them.
                        If posDrillX(gibtNails) > 0 Then
                            ' Each hole gets two drillings on the row board part: one from
                            ' hoheBoxTopZ upward and one from hoheBoxPosZ upward, both panelHeight
                            ' long.
                            cabParameterList.Item(cabParameterActive).cabPartList.Item(partActive).partDrillings.Add(
                        New cabParts.Drilling(posX, -useCabDepth + gibtDepthLine * schrauberBoxDistY + posDrillZ(gibtNails), hoheBoxTopZ, posX, -useCabDepth + gibtDepthLine * schrauberBoxDistY + posDrillZ(gibtNails), hoheBoxTopZ + panelHeight, panelWidth, panelHeight, "namebohrung", 1001))

                            cabParameterList.Item(cabParameterActive).cabPartList.Item(partActive).partDrillings.Add(
                        New cabParts.Drilling(posX, -useCabDepth + gibtDepthLine * schrauberBoxDistY + posDrillZ(gibtNails), hoheBoxPosZ, posX, -useCabDepth + gibtDepthLine * schrauberBoxDistY + posDrillZ(gibtNails), hoheBoxPosZ + panelHeight, panelWidth, panelHeight, "namebohrung", 1001))

                            '''' define for CSV
                            Dim nailPosGib As nailPos

                            ' Two nail entries go into the CSV list for each hole. The first Y
                            ' adds useCabDepth to the row offset, and the second uses the row
                            ' offset alone; neither uses the -useCabDepth origin of the drawing.
                            nailPosGib.npX = posX
                            nailPosGib.npY = useCabDepth + gibtDepthLine * schrauberBoxDistY + posDrillZ(gibtNails)
                            listNailPosCSV.Add(nailPosGib)
                            nailPosGib.npX = posX
                            nailPosGib.npY = gibtDepthLine * schrauberBoxDistY + posDrillZ(gibtNails)
                            listNailPosCSV.Add(nailPosGib)

                        End If
                    Next
                    ' Only in the first row: one board per column across the whole useCabDepth,
                    ' lying on the blocks at hoheBoxTopZ.
                    If gibtDepthLine = 0 Then
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX, -useCabDepth, hoheBoxTopZ, hoheBoxDist, useCabDepth, plinthHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    End If
                Next
            Next
            ' Panels start at panelTyp, the top of those front boards.
            drawPanelsOnPalette(hoheBoxPosX, hoheBoxPosY, panelTyp, defPL_Korrektur, hoheBoxLengthX, cabAreaIn)

        End If


    End Sub

    ''' <summary>
    ''' Like drawboxPalette06 but turned over: front boards per column at the bottom, blocks on them
    ''' stretched in Y instead of X, depth-row boards on top, and panels above. Drillings go only
    ''' through the top boards, and no CSV entries are made.
    ''' </summary>
    Public Sub drawboxPalette07(cabAreaIn As cabArea)


        '''' Palette mit Zwischenlage 75
        '''' entspricht derzeitigem DEFAULT 1400 x 800
        ''' quer
        Dim hoheBoxDist As Double = 75
        Dim hoheBoxWidth As Double = 100
        Dim hoheBoxDepth As Double = 500
        Dim hoheBoxHeight As Double = 80
        Dim plinthHeight As Double = 17
        Dim defPL_Korrektur As Double = 0
        Dim defPL_Rutsch As Double = 0

        ' Types 200, 201, 220 and 221 use 100 blocks, and 220 and 221 add 65 to block depth; types
        ' 200, 210 and 220 use 24 thick boards.
        If cabParameterList.Item(cabParameterActive).cabPlinthType = 200 Or cabParameterList.Item(cabParameterActive).cabPlinthType = 201 Or
                cabParameterList.Item(cabParameterActive).cabPlinthType = 220 Or cabParameterList.Item(cabParameterActive).cabPlinthType = 221 Then
            hoheBoxDist = 100
            If cabParameterList.Item(cabParameterActive).cabPlinthType = 220 Or cabParameterList.Item(cabParameterActive).cabPlinthType = 221 Then
                defPL_Rutsch = 65
            End If
        End If

        If cabParameterList.Item(cabParameterActive).cabPlinthType = 200 Or cabParameterList.Item(cabParameterActive).cabPlinthType = 210 Or
                cabParameterList.Item(cabParameterActive).cabPlinthType = 220 Then
            plinthHeight = 24
        End If
        If boxRahmen = True Then
            defPL_Korrektur = cabParameterList.Item(cabParameterActive).partType.Item(60).partTypeThickness
        End If

        If cabParameterList(cabParameterActive).cabPlinthType <> 0 AndAlso hoheBoxHeight >= 20.0 Then
            Dim hoheBoxCountDepth As Integer = CInt(Int((cabParameterList.Item(cabParameterActive).cabParaDepthprop - hoheBoxDist) / (hoheBoxWidth + hoheBoxDist))) + 2
            Dim hoheBoxCountWidth As Integer = CInt(Int((cabParameterList.Item(cabParameterActive).cabParaWidthprop - hoheBoxHeight) / (hoheBoxDepth + hoheBoxHeight))) + 2
            Dim hoheBoxDistDepth As Double = (cabParameterList.Item(cabParameterActive).cabParaDepthprop - hoheBoxCountDepth * hoheBoxDist) / (hoheBoxCountDepth - 1)
            Dim hoheBoxDistWidth As Double = (cabParameterList.Item(cabParameterActive).cabParaWidthprop - hoheBoxCountWidth * hoheBoxDist) / (hoheBoxCountWidth - 1)
            Dim hoheBoxNameTyp As String = cabConstants.nameSockel
            For jj As Integer = 1 To hoheBoxCountDepth
            Next
            '''' Ausdehnung PANEL ----- 02.10.2020
            Dim hoheBoxPosX As Double = cabAreaIn.posXprop - cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + defPL_Korrektur
            Dim hoheBoxLengthX As Double = cabAreaIn.widthprop + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness + cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThickness - defPL_Korrektur - defPL_Korrektur
            Dim hoheBoxPosY As Double = -useCabDepth + defPL_Korrektur
            Dim hoheBoxPosZ As Double = 0 + movePaletteZ
            Dim hoheBoxBotZ As Double = hoheBoxPosZ + plinthHeight
            ' Z stack with movePaletteZ 0 and 24 boards: bottom boards 0 to 24, blocks 24 to 104,
            ' row boards 104 to 128, panels from 128.
            Dim hoheBoxTopZ As Double = hoheBoxBotZ + hoheBoxHeight
            Dim panelTyp As Double = hoheBoxTopZ + plinthHeight
            hoheBoxCountDepth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetLeft)
            hoheBoxCountWidth = CInt(cabParameterList.Item(cabParameterActive).cabPlinthOffsetFront)

            ' Same pitch rule as drawboxPalette06, keeping the last row and column flush with
            ' cabDepth and cabWidth.
            Dim schrauberBoxDistY As Double = (cabDepth - hoheBoxDist) / Math.Max(hoheBoxCountDepth - 1, 1)
            Dim boxDistY As Double = (cabDepth - defPL_Korrektur - defPL_Korrektur - hoheBoxDist) / (hoheBoxCountDepth - 1)
            Dim schrauberBoxDistX As Double = (cabWidth - hoheBoxDist) / Math.Max(hoheBoxCountWidth - 1, 1)
            ' Unlike drawboxPalette03 and 05, panelDeduct applies to the row boards whether or not
            ' boxRahmen is set. Example for "PLFix" with total thickness T: without a frame the
            ' board runs from posX with length width; with correction C it runs from posX - C with
            ' length width + 2C.
            Dim panelDeduct As Double = 0
            If nameBoxTyp = "PLFix" Then
                panelDeduct = defPL_Korrektur - (cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThicknessGes)
            End If

            'From BOT to TOP
            For gibtDepthLine As Integer = 0 To hoheBoxCountDepth - 1
                '''' Plinth
                drawPart(cabAreaIn.posXprop - cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThicknessGes - panelDeduct, -useCabDepth + gibtDepthLine * schrauberBoxDistY, hoheBoxTopZ, cabAreaIn.widthprop + 2 * cabParameterList.Item(cabParameterActive).partType.Item(7).partTypeThicknessGes + 2 * panelDeduct, hoheBoxDist, plinthHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)

                '''' Langlöcher als Bohrungen
                Dim partActive As Integer = cabParameterList.Item(cabParameterActive).cabPartList.Count - 1
                '''' Länge und POSX als Unterscheidung 
                Dim partPosX As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(partActive).posXprop
                Dim partLengthX As Double = cabParameterList.Item(cabParameterActive).cabPartList.Item(partActive).lengthXprop
                ' The drillings below go to the last entry of cabPartList, read just after the row
                ' board was drawn.
                Dim panelWidth As Integer = 4
                Dim panelHeight As Integer = CInt(cabParameterList.Item(cabParameterActive).cabPartList.Item(partActive).lengthZprop)
                ' Patterns are the X and Y mirror of drawboxPalette06, since blocks here grow in
                ' Y; the defPL_Rutsch pattern has Y offsets 25, 80 and 135 across the 165 deep
                ' block.
                Dim posDrillX As Integer() = {25, 25, 70, 70, 0, 0}
                Dim posDrillZ As Integer() = {25, 70, 25, 70, 0, 0}
                If hoheBoxDist = 75 Then
                    posDrillX = {25, 25, 53, 0, 0, 0}
                    posDrillZ = {25, 53, 39, 0, 0, 0}
                End If
                If defPL_Rutsch > 0 Then
                    posDrillX = {25, 25, 25, 70, 70, 70}
                    posDrillZ = {25, 80, 135, 25, 80, 135}
                End If

                '''' Alle Boxen in Reihe 1
                For gibtWidthLine As Integer = 1 To hoheBoxCountWidth
                    '''' Box Front in Zeile GibtDepthLine = 0 in Reihe 1 ist NUR Sockel
                    If gibtDepthLine = 0 Then
                        'Quer
                        '''' Box Front
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX, -useCabDepth + gibtDepthLine * schrauberBoxDistY, hoheBoxBotZ, hoheBoxDist, hoheBoxDist + defPL_Rutsch, hoheBoxHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)

                        '''' Alle Boxen in Reihe1 bis Reihe 7--- 
                    ElseIf gibtDepthLine = hoheBoxCountDepth - 1 Then
                        ' The first row's block grows back by defPL_Rutsch from its row line, the
                        ' last row's block is moved forward by defPL_Rutsch so it still ends at
                        ' the back edge, and middle rows are centered.
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX, -useCabDepth + gibtDepthLine * schrauberBoxDistY - defPL_Rutsch, hoheBoxBotZ, hoheBoxDist, hoheBoxDist + defPL_Rutsch, hoheBoxHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    Else
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX, -useCabDepth + gibtDepthLine * schrauberBoxDistY - defPL_Rutsch / 2, hoheBoxBotZ, hoheBoxDist, hoheBoxDist + defPL_Rutsch, hoheBoxHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    End If
                    '''' Box Back in Zeile GibtDepthLine = 0 in Reihe 1 ist NUR Sockel

                    '''' Langlöcher als Bohrungen
                    For gibtNails As Integer = 0 To posDrillX.Length - 1
                        Dim posX As Double = (gibtWidthLine - 1) * schrauberBoxDistX + posDrillX(gibtNails)
                        ' Hole Y takes the same shift as its block, so holes stay at fixed offsets
                        ' inside the stretched block.
                        Dim posY As Double = -useCabDepth + gibtDepthLine * schrauberBoxDistY + posDrillZ(gibtNails) - If(gibtDepthLine = 0, 0, If(gibtDepthLine = hoheBoxCountDepth - 1, defPL_Rutsch, defPL_Rutsch / 2))
                        If posDrillX(gibtNails) > 0 Then
                            ' One drilling per hole, from hoheBoxTopZ upward through the top row
                            ' board.
                            cabParameterList.Item(cabParameterActive).cabPartList.Item(partActive).partDrillings.Add(
                        New cabParts.Drilling(posX, posY, hoheBoxTopZ, posX, posY, hoheBoxTopZ + panelHeight, panelWidth, panelHeight, "namebohrung", 1001))
                        End If
                    Next
                    '''' PANELS in vorderster Reihe (BOT)
                    If gibtDepthLine = 0 Then
                        ' Column boards lie at the bottom, hoheBoxPosZ, once per column, spanning
                        ' useCabDepth under all blocks of that column.
                        drawPart((gibtWidthLine - 1) * schrauberBoxDistX, -useCabDepth, hoheBoxPosZ, hoheBoxDist, useCabDepth, plinthHeight, cabAreaIn.idCAprop, hoheBoxNameTyp, "XY", cabAreaIn.idCAprop)
                    End If
                Next
            Next
            ' Panels start at panelTyp, the top of the row boards.
            drawPanelsOnPalette(hoheBoxPosX, hoheBoxPosY, panelTyp, defPL_Korrektur, hoheBoxLengthX, cabAreaIn)

        End If

    End Sub
#End Region
End Module
