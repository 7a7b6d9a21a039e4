' Splits cabinet panels that exceed the usable raw sheet size into pieces and draws each through
' drawPart. The routines take the sheet size from the active cabinet's part type, then from
' dash-separated fields of its panel name, in most routines then from the INI material settings.
' Except on the palette, a matching cabPanelList entry overrides it. Outside the palette routine,
' split pieces sit 2 units apart, with a connector profile on each face bridging the gap.
' drawPanelsTopBottom cuts strips along X and passes each to drawPanelsTopBottomY for a possible
' cut along Y, and the front/back routines work the same way in the XZ plane. They change
' distHProfil and append to the active cabinet's part-index lists.
Partial Module boxDrawing

#Region "panels"

    'draw panels on the palette
    Public Sub drawPanelsOnPalette(ByVal usePosX As Double, ByVal usePosY As Double, ByVal posZLevel3 As Double, ByVal thicknessFrame As Double, ByVal useLX As Double, cabAreaIn As cabArea)
        ' The panel name is read as dash-separated fields. When the part type has no explicit raw
        ' size, field 2 is used as the raw sheet length.
        Dim lengthRawMat() As String = Split(cabParameterList(cabParameterActive).partType(7).partTypePanel.panelName, "-")
        Dim rawLength As Double = 0
        ' Smallest piece length allowed when a run is split. A shorter leftover piece is raised to
        ' this value at the expense of the neighbouring piece.
        Dim useLengthMin As Double = 250
        Dim useOneOrTwoPanels As Integer = 2
        ' One piece across the depth is chosen only when the plinth offset on the side that
        ' matters for the plinth type is under 3: the front for type 1, the left for types 2 and
        ' 3. All other cases keep two pieces.
        If cabParameterList(cabParameterActive).cabPlinthType = 1 And cabParameterList(cabParameterActive).cabPlinthOffsetFront < 3 Then
            useOneOrTwoPanels = 1
        ElseIf cabParameterList(cabParameterActive).cabPlinthType = 2 And cabParameterList(cabParameterActive).cabPlinthOffsetLeft < 3 Then
            useOneOrTwoPanels = 1
        ElseIf cabParameterList(cabParameterActive).cabPlinthType = 3 And cabParameterList(cabParameterActive).cabPlinthOffsetLeft < 3 Then
            useOneOrTwoPanels = 1
        End If
        ' Explicit raw dimensions count only if both length and width are positive. Otherwise
        ' field 2 of the panel name is parsed with Val, and with fewer than three fields rawLength
        ' stays 0.
        If (cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawLength > 0 And cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawWidth > 0) Then
            rawLength = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawLength
        ElseIf lengthRawMat.Length > 2 Then
            rawLength = Val(lengthRawMat(2))
        End If
        ' The sheet length less saumMass is the usable length. If it exceeds the run useLX,
        ' nothing is cut along X.
        If rawLength - saumMass > useLX Then
            If useOneOrTwoPanels = 1 Then
                'one Panel
                drawPart(usePosX, usePosY, posZLevel3, useLX, useCabDepth - thicknessFrame - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
            Else
                'two panels
                If cabParameterList(cabParameterActive).cabPlinthType = 1 Or cabParameterList(cabParameterActive).cabPlinthType = 100 Then
                    ' Plinth types 1 and 100 split the width into two halves side by side. The
                    ' halves abut with no gap between them.
                    drawPart(usePosX, usePosY, posZLevel3, useLX / 2, useCabDepth - thicknessFrame - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                    drawPart(usePosX + useLX / 2, usePosY, posZLevel3, useLX / 2, useCabDepth - thicknessFrame - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                Else
                    ' Other plinth types split the depth instead. Each half is useCabDepth/2 -
                    ' thicknessFrame deep, and the second starts where the first ends.
                    drawPart(usePosX, usePosY, posZLevel3, useLX, useCabDepth / 2 - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                    drawPart(usePosX, usePosY + useCabDepth / 2 - thicknessFrame, posZLevel3, useLX, useCabDepth / 2 - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                End If
            End If

        Else
            ' The run is longer than the usable sheet. The left piece takes a full usable length
            ' and the right piece takes the rest after a 2-unit gap, e.g. usable 2000 and useLX
            ' 3000 give 2000 and 998.
            Dim panelLXL As Double = rawLength - saumMass
            Dim panelLXR As Double = useLX - 2 - (rawLength - saumMass)
            ' If the rest would be under useLengthMin, the right piece becomes 250 and the left
            ' piece shrinks so the total still fills useLX. For example, useLX 2100 with usable
            ' 2000 gives 1848 + 2 + 250.
            If useLX - (rawLength - saumMass) < useLengthMin Then
                panelLXL = useLX - useLengthMin - 2
                panelLXR = useLengthMin
            End If
            If useOneOrTwoPanels = 1 Then
                'two panels
                drawPart(usePosX, usePosY, posZLevel3, panelLXL, useCabDepth - thicknessFrame - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                ' The right piece starts after the left piece plus the 2-unit gap.
                drawPart(usePosX + panelLXL + 2, usePosY, posZLevel3, panelLXR, useCabDepth - thicknessFrame - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
            Else
                'four panels
                If cabParameterList(cabParameterActive).cabPlinthType = 1 Then
                    ' With plinth type 1 this branch draws two X halves of useLX/2 and ignores
                    ' panelLXL/panelLXR. Other plinth types get a 2 by 2 grid.
                    drawPart(usePosX, usePosY, posZLevel3, useLX / 2, useCabDepth - thicknessFrame - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                    drawPart(usePosX + useLX / 2, usePosY, posZLevel3, useLX / 2, useCabDepth - thicknessFrame - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                Else
                    ' The grid combines the left/right lengths with the depth halves. Columns sit
                    ' at usePosX and usePosX + panelLXL + 2, and rows at usePosY and usePosY +
                    ' useCabDepth/2 - thicknessFrame.
                    drawPart(usePosX, usePosY, posZLevel3, panelLXL, useCabDepth / 2 - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                    drawPart(usePosX, usePosY + useCabDepth / 2 - thicknessFrame, posZLevel3, panelLXL, useCabDepth / 2 - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                    drawPart(usePosX + panelLXL + 2, usePosY, posZLevel3, panelLXR, useCabDepth / 2 - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")
                    drawPart(usePosX + panelLXL + 2, usePosY + useCabDepth / 2 - thicknessFrame, posZLevel3, panelLXR, useCabDepth / 2 - thicknessFrame, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.idCAprop, cabConstants.nameZwischenBoden, "XY", cabAreaIn.idCAprop, "f0")

                End If

            End If

        End If

    End Sub

    'draw Panels Fach and Bottom in X axis
    Public Sub drawPanelsTopBottom(ByVal usePosX As Double, ByVal usePosY As Double, ByVal usePosZ As Double, ByVal thicknessFrame As Double, ByVal useLX As Double, ByVal useLY As Double, cabAreaIn As cabArea, namePart As String)
        ' Part type 7 with no border applies unless the name selects the shelf (type 4) or
        ' benchtop (type 16). Those two are inset by 20 on every side.
        Dim partNr As Integer = 7
        Dim partBorder As Double = 0
        If namePart = cabConstants.nameFachBoden Then
            partNr = 4
            partBorder = 20
        ElseIf namePart = cabConstants.nameBenchtop Then
            partNr = 16
            partBorder = 20
        End If
        Dim lengthRawMat() As String = Split(cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelName, "-")
        Dim rawLength As Double = 0
        Dim rawWidth As Double = 0
        Dim useLengthMin As Double = 250
        ' The raw sheet size comes from the part type when both sides are positive. Otherwise it
        ' comes from fields 2 and 3 of the panel name when there are at least four fields, and
        ' failing that from the Material section of the INI file.
        If cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawLength > 0 And cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawWidth > 0 Then
            rawLength = cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawLength
            rawWidth = cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawWidth
        ElseIf lengthRawMat.Length > 3 Then
            rawLength = Val(lengthRawMat(2))
            rawWidth = Val(lengthRawMat(3))
        Else
            rawLength = Val(INI.Lesen("Material", "RawLength", iniTelteDex))
            rawWidth = Val(INI.Lesen("Material", "RawWidth", iniTelteDex))
        End If

        ' A cabPanelList entry with the same panel name wins over all of the above, and only the
        ' first match is used.
        Dim panelList As List(Of Panels) = (From [panel] As Panels In cabPanelList Where [panel].panelName = cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelName).ToList()
        If panelList.Count > 0 Then
            rawLength = panelList(0).panelRawLength
            rawWidth = panelList(0).panelRawWidth
        End If
        ' When cabParaHFirstprop is set and the area exceeds the sheet in both directions, the
        ' sheet is turned so its width becomes the length cut along X. The width is read from the
        ' same three sources, but not from cabPanelList.
        If cabParameterList(cabParameterActive).cabParaHFirstprop = True And useLX > rawLength And useLY > rawWidth Then
            If cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawLength > 0 And cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawWidth > 0 Then
                rawLength = cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawWidth
            ElseIf lengthRawMat.Length > 3 Then
                rawLength = Val(lengthRawMat(3))
            Else
                rawLength = Val(INI.Lesen("Material", "RawWidth", iniTelteDex))
            End If
        End If
        ' Shelves and benchtops take their thickness from field 0 of the panel name and write it
        ' into the shared part type. The profile placement below and drawPanelsTopBottomY then
        ' read it as partTypeThicknessGes.
        If namePart = cabConstants.nameFachBoden Then
            cabParameterList(cabParameterActive).partType(partNr).partTypeThickness = Val(lengthRawMat(0))
            cabParameterList(cabParameterActive).partType(partNr).partTypeThicknessGes = Val(lengthRawMat(0))
        ElseIf namePart = cabConstants.nameBenchtop Then
            cabParameterList(cabParameterActive).partType(partNr).partTypeThickness = Val(lengthRawMat(0))
            cabParameterList(cabParameterActive).partType(partNr).partTypeThicknessGes = Val(lengthRawMat(0))
        End If

        ' If one usable sheet length covers useLX, the whole inset area goes to
        ' drawPanelsTopBottomY, which decides on any split along Y.
        If rawLength - saumMass > useLX Then
            drawPanelsTopBottomY(usePosX + partBorder, usePosY + partBorder, usePosZ, 0, useLX - 2 * partBorder, useLY - 2 * partBorder, cabAreaIn, namePart)
        Else
            ' The border inset is applied here once, and the strip loop below works on the reduced
            ' area.
            usePosX = usePosX + partBorder
            useLX -= 2 * partBorder
            usePosY = usePosY + partBorder
            useLY -= 2 * partBorder
            Dim connectorWidth As Integer = 2
            Dim numberPanelsMod As Double = useLX Mod (rawLength - saumMass)
            ' The run is laid out as numberPanels full-length strips plus one remainder strip, so
            ' the loop runs numberPanels + 1 times.
            Dim numberPanels As Integer = Int(useLX / (rawLength - saumMass))
            Dim useLengthM As Double = rawLength - saumMass
            ' useLengthR is what is left after the full strips and their 2-unit gaps. Example:
            ' usable 2000 and useLX 4100 give numberPanels 2 and useLengthR 4100 - 2*2002 = 96.
            Dim useLengthR As Double = useLX - (numberPanels * (connectorWidth + (rawLength - saumMass)))
            Dim useLengthS As Double = rawLength - saumMass
            ' Bottom panels put the remainder strip first, at the lowest X. All other parts put it
            ' last.
            If namePart.StartsWith(cabConstants.nameBodenUnten) Then
                useLengthS = useLengthR
            End If
            For i As Integer = 0 To numberPanels
                If namePart.StartsWith(cabConstants.nameBodenUnten) Then
                    ' Bottom parts: a remainder below 250 makes strip 0 exactly 250, and strip 1
                    ' loses the shortfall. In the example strip 0 becomes 250, strip 1 becomes
                    ' 1846 and strip 2 stays 2000, totalling 4100 with the gaps.
                    If i = 1 And useLengthMin > useLX - (numberPanels * (connectorWidth + (rawLength - saumMass))) Then
                        ' useLengthR has already been reset to the full usable length after strip
                        ' 0, so strip 1 becomes that length minus the shortfall below 250.
                        useLengthS = useLengthR - (useLengthMin - (useLX - (numberPanels * (connectorWidth + (rawLength - saumMass)))))
                    ElseIf i = 0 And useLengthS < useLengthMin Then
                        useLengthR -= (useLengthMin - useLengthS)
                        useLengthS = useLengthMin
                    End If
                Else
                    ' Other parts: the last strip takes the remainder. If that is below 250, the
                    ' second-to-last strip gives up the shortfall, so the example yields 2000,
                    ' 1846 and 250.
                    If i = numberPanels Then
                        useLengthS = useLengthR
                    ElseIf i = numberPanels - 1 And useLengthR < useLengthMin Then
                        useLengthS -= (useLengthMin - useLengthR)
                        useLengthR = useLengthMin
                    End If
                End If

                ' Every strip but the last is followed by a gap running from useLengthS to
                ' useLengthS + 2. The connector profiles are centred on it, starting at useLengthS
                ' + 1 - widthHProfil/2.
                If i < numberPanels Then
                    ' distHProfil is not local. Adding the modulo makes useLY - distHProfil a
                    ' multiple of 100, and the enlarged value persists for later profiles and
                    ' calls. E.g. useLY 1160 and distHProfil 100 give 160, so the profile is 1000
                    ' long and starts 80 in from the edge.
                    Dim distChanWidthModulo As Double = (useLY - distHProfil) Mod 100
                    distHProfil += distChanWidthModulo
                    ' One profile lies under the panels, ending at usePosZ, and the second sits on
                    ' top of them, above the panel thickness.
                    drawPart(usePosX + useLengthS + 1 - widthHProfil / 2, usePosY + distHProfil / 2, usePosZ - thicknessConnectorPalette,
                             widthHProfil, useLY - distHProfil, thicknessConnectorPalette,
                             cabAreaIn.idCAprop, cabConstants.nameHandle, "XY", cabAreaIn.idCAprop, "f0")
                    drawPart(usePosX + useLengthS + 1 - widthHProfil / 2, usePosY + distHProfil / 2, usePosZ + cabParameterList(cabParameterActive).partType(partNr).partTypeThicknessGes,
                             widthHProfil, useLY - distHProfil, thicknessConnectorPalette,
                             cabAreaIn.idCAprop, cabConstants.nameHerd, "XY", cabAreaIn.idCAprop, "f0")
                End If
                ' Each strip goes on to drawPanelsTopBottomY, which splits it along Y if the sheet
                ' is too narrow for useLY.
                drawPanelsTopBottomY(usePosX, usePosY, usePosZ, 0, useLengthS, useLY, cabAreaIn, namePart)
                ' The position advances past the strip and its 2-unit gap.
                usePosX = usePosX + useLengthS + 2
                If namePart.StartsWith(cabConstants.nameBodenUnten) Then
                    ' Records the index of the last entry in cabPartList in the bottom or top id
                    ' list of the active cabinet. After a bottom strip, later strips are reset to
                    ' the full usable length.
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                    useLengthR = useLengthM
                    useLengthS = useLengthR
                Else
                    cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                End If
            Next
        End If

    End Sub

    'draw Panels Fach and Bottom in Y axis
    Public Sub drawPanelsTopBottomY(ByVal usePosX As Double, ByVal usePosY As Double, ByVal usePosZ As Double, ByVal thicknessFrame As Double, ByVal useLX As Double, ByVal useLY As Double,
                                    cabAreaIn As cabArea, namePart As String)
        ' The part type is chosen as in drawPanelsTopBottom, but without a border, since the
        ' caller has already applied any inset.
        Dim partNr As Integer = 7
        If namePart = cabConstants.nameFachBoden Then
            partNr = 4
        ElseIf namePart = cabConstants.nameBenchtop Then
            partNr = 16
        End If
        Dim lengthRawMat() As String = Split(cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelName, "-")
        Dim rawLength As Double = 0
        Dim rawWidth As Double = 0
        Dim useLengthMin As Double = 250
        Dim usePanelX As Boolean = True

        ' The raw sheet size follows the same source order as drawPanelsTopBottom, including the
        ' cabPanelList override, but the sheet is never turned.
        If cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawLength > 0 And cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawWidth > 0 Then
            rawLength = cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawLength
            rawWidth = cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelRawWidth
        ElseIf lengthRawMat.Length > 3 Then
            rawLength = Val(lengthRawMat(2))
            rawWidth = Val(lengthRawMat(3))
        Else
            rawLength = Val(INI.Lesen("Material", "RawLength", iniTelteDex))
            rawWidth = Val(INI.Lesen("Material", "RawWidth", iniTelteDex))
        End If
        Dim panelList As List(Of Panels) = (From [panel] As Panels In cabPanelList Where [panel].panelName = cabParameterList(cabParameterActive).partType(partNr).partTypePanel.panelName).ToList()
        If panelList.Count > 0 Then
            rawLength = panelList(0).panelRawLength
            rawWidth = panelList(0).panelRawWidth
        End If
        ' One piece suffices if the usable sheet covers the area in either orientation. usePanelX
        ' staying True means a split along Y is needed.
        If rawLength - saumMass >= useLY And rawWidth - saumMass >= useLX Then
            usePanelX = False
        ElseIf rawLength - saumMass >= useLX And rawWidth - saumMass >= useLY Then
            usePanelX = False
        End If
        If usePanelX = False Then
            drawPart(usePosX, usePosY, usePosZ, useLX, useLY, cabParameterList(cabParameterActive).partType(partNr).partTypeThicknessGes, cabAreaIn.idCAprop, namePart, "XY", cabAreaIn.idCAprop, "f0")
        Else
            ' The split uses the sheet width: the first piece is a full usable width and the
            ' second is the rest after a 2-unit gap. The same 250 minimum rule applies as along X,
            ' and only two pieces are made.
            Dim panelLYL As Double = rawWidth - saumMass
            Dim panelLYR As Double = useLY - 2 - (rawWidth - saumMass)
            If useLY - (rawWidth - saumMass) < useLengthMin Then
                panelLYL = useLY - useLengthMin - 2
                panelLYR = useLengthMin
            End If
            ' For a part named exactly nameBodenUnten the two pieces swap, so the rest piece comes
            ' first at lower Y.
            If namePart = cabConstants.nameBodenUnten Then
                Dim help As Double = panelLYL
                panelLYL = panelLYR
                panelLYR = help
            End If
            ' Connector profiles run along X, centred on the gap at panelLYL + 1 and shortened by
            ' distHProfil (distHProfil/2 at each end). The first lies below the panels and the
            ' second above their thickness.
            drawPart(usePosX + distHProfil / 2, usePosY + panelLYL + 1 - widthHProfil / 2, usePosZ - thicknessConnectorPalette, useLX - distHProfil, widthHProfil, thicknessConnectorPalette, cabAreaIn.idCAprop, cabConstants.nameHandle, "XY", cabAreaIn.idCAprop, "f0")
            drawPart(usePosX + distHProfil / 2, usePosY + panelLYL + 1 - widthHProfil / 2, usePosZ + cabParameterList(cabParameterActive).partType(partNr).partTypeThicknessGes,
                                useLX - distHProfil, widthHProfil, thicknessConnectorPalette,
                                cabAreaIn.idCAprop, cabConstants.nameHerd, "XY", cabAreaIn.idCAprop, "f0")
            drawPart(usePosX, usePosY, usePosZ, useLX, panelLYL, cabParameterList(cabParameterActive).partType(partNr).partTypeThicknessGes, cabAreaIn.idCAprop, namePart, "XY", cabAreaIn.idCAprop, "f0")
            ' This registration runs right after the first piece, so Count - 1 is that piece. The
            ' second piece is not registered here; drawPanelsTopBottom registers the last entry
            ' after this call returns.
            If namePart.StartsWith(cabConstants.nameBodenUnten) Then
                cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
            Else
                cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
            End If
            drawPart(usePosX, usePosY + panelLYL + 2, usePosZ, useLX, panelLYR, cabParameterList(cabParameterActive).partType(partNr).partTypeThicknessGes, cabAreaIn.idCAprop, namePart, "XY", cabAreaIn.idCAprop, "f0")
        End If
    End Sub

    'draw Panels Seite links and rechts in X axis
    Public Sub drawPanelsFrontBack(ByVal usePosX As Double, ByVal usePosY As Double, ByVal usePosZ As Double, ByVal thicknessFrame As Double, ByVal useLX As Double, ByVal useLZ As Double,
                                      cabAreaIn As cabArea, namePart As String)
        ' Works like drawPanelsTopBottom in the XZ plane, always with part type 7 and no border,
        ' and with useLZ in place of the Y extent.
        Dim lengthRawMat() As String = Split(cabParameterList(cabParameterActive).partType(7).partTypePanel.panelName, "-")
        Dim rawLength As Double = 0
        Dim rawWidth As Double = 0
        Dim useLengthMin As Double = 250
        If cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawLength > 0 And cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawWidth > 0 Then
            rawLength = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawLength
            rawWidth = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawWidth
        ElseIf lengthRawMat.Length > 3 Then
            rawLength = Val(lengthRawMat(2))
            rawWidth = Val(lengthRawMat(3))
        Else
            rawLength = Val(INI.Lesen("Material", "RawLength", iniTelteDex))
            rawWidth = Val(INI.Lesen("Material", "RawWidth", iniTelteDex))
        End If
        Dim panelList As List(Of Panels) = (From [panel] As Panels In cabPanelList Where [panel].panelName = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelName).ToList()
        If panelList.Count > 0 Then
            rawLength = panelList(0).panelRawLength
            rawWidth = panelList(0).panelRawWidth
        End If
        ' The sheet is turned under the same conditions as for top/bottom panels, comparing the
        ' height useLZ with the sheet width.
        If cabParameterList(cabParameterActive).cabParaHFirstprop = True And useLX > rawLength And useLZ > rawWidth Then
            If cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawLength > 0 And cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawWidth > 0 Then
                rawLength = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawWidth
            ElseIf lengthRawMat.Length > 3 Then
                rawLength = Val(lengthRawMat(3))
            Else
                rawLength = Val(INI.Lesen("Material", "RawWidth", iniTelteDex))
            End If
        End If
        ' A single piece, with the thickness along Y and the height useLZ along Z.
        If rawLength - saumMass > useLX Then
            drawPart(usePosX, usePosY, usePosZ, useLX, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, useLZ, cabAreaIn.idCAprop, namePart, "XZ", cabAreaIn.idCAprop, "f0")
        Else
            Dim connectorWidth As Integer = 2
            Dim numberPanelsMod As Double = useLX Mod (rawLength - saumMass)
            Dim numberPanels As Integer = Int(useLX / (rawLength - saumMass))
            Dim useLengthM As Double = rawLength - saumMass
            Dim useLengthR As Double = useLX - (numberPanels * (connectorWidth + (rawLength - saumMass)))
            Dim useLengthS As Double = rawLength - saumMass
            ' Parts whose name starts with nameSeiteInnenLinks put the remainder strip first and
            ' raise it to at least 250, just like bottoms. Other parts put it last.
            If namePart.StartsWith(cabConstants.nameSeiteInnenLinks) Then
                useLengthS = useLengthR
            End If
            For i As Integer = 0 To numberPanels
                If namePart.StartsWith(cabConstants.nameSeiteInnenLinks) Then
                    If i = 1 And useLengthMin > useLX - (numberPanels * (connectorWidth + (rawLength - saumMass))) Then
                        useLengthS = useLengthR - (useLengthMin - (useLX - (numberPanels * (connectorWidth + (rawLength - saumMass)))))
                    ElseIf i = 0 And useLengthS < useLengthMin Then
                        useLengthR -= (useLengthMin - useLengthS)
                        useLengthS = useLengthMin
                    End If
                Else
                    If i = numberPanels Then
                        useLengthS = useLengthR
                    ElseIf i = numberPanels - 1 And useLengthR < useLengthMin Then
                        useLengthS -= (useLengthMin - useLengthR)
                        useLengthR = useLengthMin
                    End If
                End If

                If i < numberPanels Then
                    ' distHProfil is rounded the same way as along Y, here against the height
                    ' useLZ, and the shared value changes again.
                    Dim distChanWidthModulo As Double = (useLZ - distHProfil) Mod 100
                    distHProfil += distChanWidthModulo
                    ' The profiles sit against the front face, just below usePosY, and the back
                    ' face, beyond the thickness. Each spans the height minus distHProfil.
                    drawPart(usePosX + useLengthS + 1 - widthHProfil / 2, usePosY - thicknessConnectorPalette, usePosZ + distHProfil / 2,
                             widthHProfil, thicknessConnectorPalette, useLZ - distHProfil,
                             cabAreaIn.idCAprop, cabConstants.nameHandle, "XZ", cabAreaIn.idCAprop, "f0")
                    drawPart(usePosX + useLengthS + 1 - widthHProfil / 2, usePosY + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, usePosZ + distHProfil / 2,
                             widthHProfil, thicknessConnectorPalette, useLZ - distHProfil,
                             cabAreaIn.idCAprop, cabConstants.nameHerd, "XZ", cabAreaIn.idCAprop, "f0")
                End If
                ' Strips are drawn directly at full height. Unlike top/bottom panels, there is no
                ' further split along Z.
                drawPart(usePosX, usePosY, usePosZ, useLengthS, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, useLZ, cabAreaIn.idCAprop, namePart, "XZ", cabAreaIn.idCAprop, "f0")
                usePosX = usePosX + useLengthS + 2
                If namePart.StartsWith(cabConstants.nameSeiteInnenLinks) Then
                    ' The strip just drawn is recorded in the back id list for nameSeiteInnenLinks
                    ' parts, and in the front list otherwise.
                    cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                    useLengthR = useLengthM
                    useLengthS = useLengthR
                Else
                    cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                End If
            Next
        End If
    End Sub

    'draw Panels Seite links and rechts in z axis
    Public Sub drawPanelsFrontBackZ(ByVal usePosX As Double, ByVal usePosY As Double, ByVal usePosZ As Double, ByVal thicknessFrame As Double, ByVal useLX As Double, ByVal useLZ As Double,
                                      cabAreaIn As cabArea, namePart As String)
        ' Splits along Z using only the sheet length, taken from the part type's raw length, field
        ' 2 of the panel name or a cabPanelList entry. There is no INI fallback, so rawLength
        ' stays 0 when none of these applies.
        Dim lengthRawMat() As String = Split(cabParameterList(cabParameterActive).partType(7).partTypePanel.panelName, "-")
        Dim rawLength As Double = 0
        Dim useLengthMin As Double = 250
        If cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawLength > 0 And cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawWidth > 0 Then
            rawLength = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawLength
        ElseIf lengthRawMat.Length > 2 Then
            rawLength = Val(lengthRawMat(2))
        End If
        Dim panelList As List(Of Panels) = (From [panel] As Panels In cabPanelList Where [panel].panelName = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelName).ToList()
        If panelList.Count > 0 Then
            rawLength = panelList(0).panelRawLength
        End If
        ' If the usable sheet length exceeds the height, one piece covers it.
        If rawLength - saumMass > useLZ Then
            drawPart(usePosX, usePosY, usePosZ, useLX, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, useLZ, cabAreaIn.idCAprop, namePart, "XZ", cabAreaIn.idCAprop, "f0")
        Else
            ' panelLZL is a full usable sheet and panelLZR is the rest after a 2-unit gap, with
            ' the 250 minimum rule. For example, height 2100 with usable 2000 gives 1848 and 250.
            Dim panelLZL As Double = rawLength - saumMass
            Dim panelLZR As Double = useLZ - 2 - (rawLength - saumMass)
            If useLZ - (rawLength - saumMass) < useLengthMin Then
                panelLZL = useLZ - useLengthMin - 2
                panelLZR = useLengthMin
            End If
            ' The rest piece panelLZR is placed at the bottom, so the gap and its profiles sit at
            ' panelLZR + 1. The profiles run along X, shortened by distHProfil, in front of and
            ' behind the panel.
            drawPart(usePosX + distHProfil / 2, usePosY - thicknessConnectorPalette, usePosZ + panelLZR + 1 - widthHProfil / 2, useLX - distHProfil, thicknessConnectorPalette, widthHProfil, cabAreaIn.idCAprop, cabConstants.nameHandle, "XZ", cabAreaIn.idCAprop, "f0")
            drawPart(usePosX + distHProfil / 2, usePosY + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, usePosZ + panelLZR + 1 - widthHProfil / 2, useLX - distHProfil, thicknessConnectorPalette, widthHProfil, cabAreaIn.idCAprop, cabConstants.nameHerd, "XZ", cabAreaIn.idCAprop, "f0")
            ' The lower piece is registered immediately, so Count - 1 refers to it.
            drawPart(usePosX, usePosY, usePosZ, useLX, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, panelLZR, cabAreaIn.idCAprop, namePart, "XZ", cabAreaIn.idCAprop, "f0")
            If namePart.StartsWith(cabConstants.nameSeiteInnenLinks) Then
                cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
            Else
                cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
            End If
            ' The upper full piece starts above the rest piece and the 2-unit gap.
            drawPart(usePosX, usePosY, usePosZ + panelLZR + 2, useLX, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, panelLZL, cabAreaIn.idCAprop, namePart, "XZ", cabAreaIn.idCAprop, "f0")
        End If
    End Sub

#End Region

End Module
