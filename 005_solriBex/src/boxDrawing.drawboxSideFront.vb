' Draws the front of a box for one cabinet area, either as one full panel or split into several
' panels with connector strips over the joints, and then adds the closure hardware chosen by
' nameBoxClip. The method reads the active cabParameterList entry and module-level dimensions,
' overwrites the shared distConnectorPalette, and appends each front panel's index in cabPartList
' to idFrontprop of cabinet area 0. The clip section then picks panels from that index list and
' attaches clips, grooves or drillings to them. The index list only works if each panel is the
' last part appended when its index is recorded.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports solriBex.cabDrawing
Imports solriBex.TelteDex2017

Partial Module boxDrawing
    'zeichnen von Wand
    Sub drawboxSideFront(ByVal cabAreaIn As cabArea)
        '=========================
        'Vorderseite Front einfügen
        Dim plinth_Height As Double = 0
        ' The widest single front panel is 1250 minus saumMass, unless panel type 7 gives a raw
        ' width, which then replaces the 1250. Both the width split and the height split below use
        ' this limit.
        Dim partMaxWidth As Double = (1250 - saumMass)
        If cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawWidth > 0 Then partMaxWidth = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawWidth - saumMass

        ' The plinth height is taken only when a plinth type is set, and it stays 0 otherwise.
        If cabParameterList(cabParameterActive).cabPlinthType <> 0 Then plinth_Height = cabParameterList(cabParameterActive).cabPlinthHeight
        ' The four panel indices start at 0 and are set only inside the clip sections, from the
        ' entries of idFrontprop.
        Dim backID, frontIDR, frontIDL, backIDL As Integer

        ' Start positions are taken from cabinet area 0 rather than cabAreaIn and are moved
        ' outward by the part type 7 thickness, so the front panel sits outside the area on the
        ' left and in front of it in Y.
        Dim xPos As Double = cabParameterList(cabParameterActive).cabAreaList(0).posXprop - cabParameterList(cabParameterActive).partType(7).partTypeThickness
        ' The right outer edge is the area's right side plus one panel thickness. Only the FixClip
        ' branches use it, for the right-hand clip.
        Dim xPosRight As Double = cabParameterList(cabParameterActive).cabAreaList(0).posXprop + cabParameterList(cabParameterActive).cabAreaList(0).widthprop + cabParameterList(cabParameterActive).partType(7).partTypeThickness
        Dim yPos As Double = cabParameterList(cabParameterActive).cabAreaList(0).posYprop - cabParameterList(cabParameterActive).partType(7).partTypeThickness
        ' And binds tighter than Or, so the front is split either when CheckBoxItem2 is checked
        ' and the box type is one of the five listed, or when both the area height and useCabWidth
        ' exceed partMaxWidth. Neither Or nor And short-circuits, so every part of the condition
        ' is evaluated.
        If TelteDex2017.CheckBoxItem2.Checked And
                (nameBoxTyp = "SMART" Or nameBoxTyp = "PREMIUM" Or nameBoxTyp = "MEco" Or nameBoxTyp = "MSmart" Or nameBoxTyp = "MPremium") Or
                (cabAreaIn.heightprop > partMaxWidth And useCabWidth > partMaxWidth And nameBoxTyp = nameBoxTyp) Then
            '=========================
            'Frontverkleidung
            If cabParameterList(cabParameterActive).cabParaHFirstprop Then
                ' Any piece narrower than 250 is widened to 250 by taking width from the piece
                ' before it.
                Dim leistenInputWidth As Double = (250)
                Dim widthFrontAll = useCabWidth
                Dim heightCabinetCompl = cabAreaIn.heightprop
                Dim posZAll = cabAreaIn.posZprop

                Dim dist As Double = (thicknessFProfile)
                ' This 2 mm gap is left between neighbouring panels and is also counted in the
                ' remainder formula below.
                Dim disti As Integer = 2

                Dim modWidth = widthFrontAll Mod (partMaxWidth)
                ' With the loop running from 0 to this count inclusive, the front is built from
                ' count plus one pieces. For example, a width of 3000 with partMaxWidth 1200 gives
                ' a count of 2 and three pieces.
                Dim anzahlSynchPro As Integer = CInt(Int(widthFrontAll / (partMaxWidth)))
                ' The remainder subtracts both the full pieces and their gaps. For 3000 and 1200
                ' this is 3000 − 2·1202 = 596, giving pieces of 1200, 1200 and 596 that fill 3000
                ' with their two gaps. When the width is an exact multiple, the remainder goes
                ' negative (2400 gives −4) and is then corrected by the adjustment in the loop.
                Dim widhtLastSynchPro = widthFrontAll - (anzahlSynchPro * (disti + partMaxWidth))
                Dim actualWidth As Double = partMaxWidth
                ' If the width is below partMaxWidth, the count is 0 and the single pass takes the
                ' remainder branch, which equals the full width, so one undivided panel is drawn.
                For iPartNo = 0 To anzahlSynchPro
                    If iPartNo = anzahlSynchPro Then
                        actualWidth = widhtLastSynchPro
                    ElseIf iPartNo = anzahlSynchPro - 1 _
                    AndAlso widhtLastSynchPro < leistenInputWidth Then
                        ' When the last piece would be under 250, the second-to-last piece gives
                        ' up the shortfall. For width 2500 the remainder is 96, so that piece
                        ' becomes 1200 − 154 = 1046 and the last piece becomes 250
                        ' (1200+2+1046+2+250 = 2500). For width 2400 the remainder is −4, giving
                        ' pieces of 1200, 946 and 250.
                        actualWidth = actualWidth - (leistenInputWidth - widhtLastSynchPro)
                        widhtLastSynchPro = leistenInputWidth
                    End If

                    ' Every piece except the last gets connector strips at its right edge, which
                    ' covers each joint once.
                    If iPartNo < anzahlSynchPro Then
                        ' The connector length is the area height minus 2·140, rounded down to
                        ' whole hundreds and then reduced by 5. For height 2000 this is
                        ' Int(1725/100)·100 − 5 = 1695, leaving 152.5 above and below it.
                        Dim heightSynchPro = Int((cabAreaIn.heightprop - 140 - 140 + 5) / 100) * 100 - 5
                        ' In inch mode the length is instead the height minus distHProfil,
                        ' truncated to a whole number.
                        If iniIsInch.ToUpper = "INCH" Then heightSynchPro = Int(cabAreaIn.heightprop - distHProfil)
                        ' Setting the shared distConnectorPalette to this half-margin centres the
                        ' strip vertically, and any later reader of that global sees this area's
                        ' value.
                        Dim partContHeight As Double = (cabAreaIn.heightprop - heightSynchPro) / 2
                        'Griff Ausschnitt
                        distConnectorPalette = partContHeight
                        Dim heightfront As Double = cabAreaIn.heightprop - distConnectorPalette - distConnectorPalette
                        Dim depthCon As Double = thicknessConnectorPalette
                        ' Both strips are centred on the piece's right edge. The first lies in
                        ' front of the panel at yPos minus its thickness, and the second lies
                        ' behind it at yPos plus partTypeThicknessGes. They are drawn before the
                        ' panel so that the panel, not a strip, is the last part when its index is
                        ' recorded.
                        Dim widthCon As Double = widthConnectorPalette
                        ' Boden
                        drawPart(xPos + actualWidth - (widthCon / 2), yPos - depthCon,
                                     cabAreaIn.posZprop + distConnectorPalette,
                                         widthCon, depthCon, heightfront, cabAreaIn.idCAprop, nameHandle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        ' Deckel
                        drawPart(xPos + actualWidth - (widthCon / 2), yPos + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes,
                                    cabAreaIn.posZprop + distConnectorPalette,
                                        widthCon, depthCon, heightfront, cabAreaIn.idCAprop, nameHerd, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If
                    'halbDoors
                    drawPanelsFrontBack(xPos, yPos, cabAreaIn.posZprop, 0, actualWidth, cabAreaIn.heightprop, cabAreaIn, nameFrontBlende & "2")
                    ' The next piece starts after this piece's width plus the 2 mm gap.
                    xPos = xPos + actualWidth + disti
                    ' Count − 1 refers to the panel drawPanelsFrontBack has just appended. The
                    ' clip logic later tells the pieces apart by this list.
                    cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)

                Next
                ' xPos is reset to the left start because the clip calls below use it as the left
                ' reference.
                xPos = cabParameterList(cabParameterActive).cabAreaList(0).posXprop - cabParameterList(cabParameterActive).partType(7).partTypeThickness

            Else
                Dim leistenInputWidth As Double = (250)
                Dim widthFrontAll = useCabWidth
                Dim heightCabinetCompl = cabAreaIn.heightprop
                Dim posZAll = cabAreaIn.posZprop

                Dim dist As Double = (thicknessFProfile)
                ' For the height split, the limit is capped at the cabinet height. Then the count
                ' is 1 and the remainder is −2, which sends the next step to the even split.
                If heightCabinetCompl < partMaxWidth Then partMaxWidth = heightCabinetCompl
                Dim partMaxHeight As Double = partMaxWidth
                Dim disti As Integer = 2

                Dim modHeight = heightCabinetCompl Mod (partMaxHeight)
                Dim anzahlSynchPro As Integer = CInt(Int(heightCabinetCompl / (partMaxHeight)))
                Dim actualHeight As Double = partMaxWidth

                ' This value holds the remaining height of the upper row, despite its name. With
                ' height 1500 and limit 1200 it is 1500 − 1202 = 298.
                Dim widhtLastSynchPro = heightCabinetCompl - (anzahlSynchPro * (disti + partMaxHeight))
                ' The max-size lower row is kept only in inch mode with a remainder above 10.
                ' There a remainder under 250 is raised to 250 at the lower row's cost: height
                ' 1300 gives a remainder of 98, so the rows become 1048 and 250. In every other
                ' case the height minus the gap is halved, so height 2000 gives two rows of 999.
                If iniIsInch.ToUpper = "INCH" And widhtLastSynchPro > 10 Then
                    If widhtLastSynchPro < leistenInputWidth Then
                        'zurück auf 10cm und größer wegen Schiene
                        actualHeight = actualHeight + widhtLastSynchPro - leistenInputWidth
                        widhtLastSynchPro = leistenInputWidth
                    End If
                Else
                    actualHeight = (heightCabinetCompl - disti) / 2
                    widhtLastSynchPro = actualHeight
                End If
                ' The lower row starts above the frame profile thickness and spans the full
                ' useCabWidth. Its index is recorded immediately, before anything else is
                ' appended.
                drawPanelsFrontBack(xPos, yPos, cabAreaIn.posZprop + thicknessFProfile, 0, useCabWidth, actualHeight, cabAreaIn, nameFrontBlende & "1")
                cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                'halbDoors

                drawPanelsFrontBack(xPos, yPos, cabAreaIn.posZprop + thicknessFProfile + actualHeight + disti, 0, useCabWidth, widhtLastSynchPro, cabAreaIn, nameFrontBlende & "2")
                ' The upper row is recorded second, so idFrontprop receives the lower row index
                ' first.
                cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                ' The same rounding used for the vertical connectors is applied here to the
                ' cabinet width, because this connector runs horizontally along the joint between
                ' the rows.
                Dim heightSynchPro = Int((useCabWidth - 140 - 140 + 5) / 100) * 100 - 5
                If iniIsInch.ToUpper = "INCH" Then heightSynchPro = Int(useCabWidth - distHProfil)
                Dim partContHeight As Double = (useCabWidth - heightSynchPro) / 2
                distConnectorPalette = partContHeight
                ' Width and height are swapped compared with the vertical connectors: the strip is
                ' heightfront long in X and widthConnectorPalette tall, centred on the top edge of
                ' the lower row. It is drawn after both panels have been recorded, so it does not
                ' affect the index list.
                Dim heightfront As Double = useCabWidth - distConnectorPalette - distConnectorPalette
                'Ausschnitt Griffe
                drawPart(xPos + distConnectorPalette, yPos - thicknessConnectorPalette,
                             cabAreaIn.posZprop + thicknessFProfile + actualHeight - widthConnectorPalette / 2,
                                     heightfront, thicknessConnectorPalette, widthConnectorPalette, cabAreaIn.idCAprop, nameHandle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                ' Deckel
                drawPart(xPos + distConnectorPalette, yPos + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes,
                                    cabAreaIn.posZprop + thicknessFProfile + actualHeight - widthConnectorPalette / 2,
                                        heightfront, thicknessConnectorPalette, widthConnectorPalette, cabAreaIn.idCAprop, nameHerd, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
            End If
            'Fronteinbauelemente - Clip
            If cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop.Count > 0 Then
                ' All four indices default to the first front panel, so any count other than 2 or
                ' 4 puts every clip on that one panel.
                backID = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)
                frontIDR = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)
                frontIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)
                backIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)

                If cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop.Count = 2 Then
                    ' Equal Z means the two panels sit side by side from the width split, so the
                    ' left-side indices take the second panel. Different Z means stacked rows, so
                    ' the upper row becomes frontIDR and backIDL.
                    If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)).posZprop =
                            cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)).posZprop Then
                        frontIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                        backIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                    Else
                        frontIDR = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                        backIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                    End If
                ElseIf cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop.Count = 4 Then
                    ' With four entries, this branch maps index 2 to frontIDR and index 1 to
                    ' frontIDL.
                    frontIDR = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(2)
                    frontIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                    backIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(3)
                End If


                If nameBoxClip = "Z-Clip" Then
                    ' The split front gets two clips at half height (less gapPanels) and two at
                    ' the top edge. The left clips use xPos with angle 0 and the right clips use
                    ' useCabWidth with angle 180, each tied to the panel index passed last. Every
                    ' clip variant below follows the same pattern.
                    drawZClip(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, backID, 0)
                    drawZClip(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, frontIDL, 0)

                    'obere Wand links und rechts
                    drawZClip(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawZClip(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)

                ElseIf nameBoxClip = "ScrewClip" Then
                    drawScrewClip(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, backID, 0)
                    drawScrewClip(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, frontIDL, 0)

                    'obere Wand links und rechts
                    drawScrewClip(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawScrewClip(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)

                ElseIf nameBoxClip = "ScrewClipH" Then
                    drawScrewClipH(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, backID, 0)
                    drawScrewClipH(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, frontIDL, 0)

                    'obere Wand links und rechts
                    drawScrewClipH(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawScrewClipH(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)

                ElseIf nameBoxClip = "ScrewClipS" Then
                    drawScrewClipS(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, backID, 0)
                    drawScrewClipS(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, frontIDL, 0)

                    'obere Wand links und rechts
                    drawScrewClipS(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawScrewClipS(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)

                ElseIf nameBoxClip = "FastClip" Then
                    drawFastClip(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, backID, 0)
                    drawFastClip(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, frontIDL, 0)

                    'obere Wand links und rechts
                    drawFastClip(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawFastClip(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)

                ElseIf nameBoxClip = "FixClip" Then
                    Dim grooveDistFix As Double = 5
                    Dim grooveDepthFix As Double = 10
                    Dim grooveInStart As Double = 100
                    ' The groove is placed behind the front at a distance equal to the backIDL
                    ' part's thickness.
                    Dim grooveZFixClip As Double = cabParameterList(cabParameterActive).cabPartList(backIDL).partThickness

                    ' Each INI value is used only when Val reads it as greater than 1. Otherwise
                    ' the default is written back with its comma turned into a dot, so Val, which
                    ' reads only dots, can parse it next time.
                    If Val(INI.Lesen("Box", "groove_Depth_FixClip", iniTelteDex)) > 1 Then grooveDepthFix = Val(INI.Lesen("Box", "groove_Depth_FixClip", iniTelteDex)) Else INI.Schreiben("Box", "groove_Depth_FixClip", Replace(grooveDepthFix.ToString, ",", "."), iniTelteDex)
                    If Val(INI.Lesen("Box", "groove_Width_FixClip", iniTelteDex)) > 1 Then grooveDistFix = Val(INI.Lesen("Box", "groove_Width_FixClip", iniTelteDex)) Else INI.Schreiben("Box", "groove_Width_FixClip", Replace(grooveDistFix.ToString, ",", "."), iniTelteDex)
                    If Val(INI.Lesen("Box", "groove_Pos_FixClip", iniTelteDex)) > 1 Then grooveInStart = Val(INI.Lesen("Box", "groove_Pos_FixClip", iniTelteDex)) Else INI.Schreiben("Box", "groove_Pos_FixClip", Replace(grooveInStart.ToString, ",", "."), iniTelteDex)
                    ' Each groove is paired with one Fix-Clip hardware entry named with the type 7
                    ' thickness. The entry is added once per groove, twice in all.
                    addHWtoPartList("Fix-Clip" & cabParameterList(cabParameterActive).partType(7).partTypeThickness, "0", "", 0, "", False)

                    ' frontIDL is tagged FixClip, and flags 2–4 of the last part list entry are
                    ' set to "1".
                    cabParameterList(cabParameterActive).cabPartList(frontIDL).partListArray(7) = "FixClip"
                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(2) = "1"
                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(3) = "1"
                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(4) = "1"
                    ' The left groove starts grooveInStart from the area's left edge, is
                    ' grooveDistFix wide, and runs along the full Z length of the frontIDL panel
                    ' along the +Y direction.
                    cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, frontIDL, (New cabParts.Groove(cabAreaIn.posXprop + grooveInStart, cabAreaIn.posYprop - grooveZFixClip, cabParameterList(cabParameterActive).cabPartList(frontIDL).posZprop,
                                                    cabAreaIn.posXprop + grooveInStart + grooveDistFix, cabAreaIn.posYprop - grooveZFixClip, cabParameterList(cabParameterActive).cabPartList(frontIDL).posZprop + cabParameterList(cabParameterActive).cabPartList(frontIDL).lengthZprop,
                                                    grooveDistFix, grooveDepthFix, cabAreaIn.widthprop, "grooveSLD", New vec3DTC(0, 1, 0))))

                    addHWtoPartList("Fix-Clip" & cabParameterList(cabParameterActive).partType(7).partTypeThickness, "0", "", 0, "", False)

                    cabParameterList(cabParameterActive).cabPartList(frontIDL).partListArray(7) = "FixClip"
                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(2) = "1"
                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(3) = "1"
                    cabParameterList(cabParameterActive).cabPartList.Last.partListArray(4) = "1"
                    ' The right groove mirrors the left one: it ends grooveInStart before the
                    ' area's right edge, so with the defaults and an area width of 1000 it spans X
                    ' from posX+895 to posX+900.
                    cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, frontIDL, (New cabParts.Groove(cabAreaIn.posXprop + cabAreaIn.widthprop - grooveInStart - grooveDistFix, cabAreaIn.posYprop - grooveZFixClip, cabParameterList(cabParameterActive).cabPartList(frontIDL).posZprop,
                                                    cabAreaIn.posXprop + cabAreaIn.widthprop - grooveInStart, cabAreaIn.posYprop - grooveZFixClip, cabParameterList(cabParameterActive).cabPartList(frontIDL).posZprop + cabParameterList(cabParameterActive).cabPartList(frontIDL).lengthZprop,
                                                    grooveDistFix, grooveDepthFix, cabAreaIn.widthprop, "grooveSLD", New vec3DTC(0, 1, 0))))

                    Dim posFixClip As Integer = frontIDR
                    ' Both top Fix clips are tied to frontIDR. The right clip uses xPosRight,
                    ' which lies outside the area by one panel thickness.
                    drawFixClipLSeite(xPos, yPos, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, posFixClip, 0)
                    drawFixClipLSeite(xPosRight, yPos, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, posFixClip, 0)

                    If TelteDex2017.CheckBoxItem2.Checked Then
                        'unten
                    End If

                ElseIf nameBoxClip = "Schubriegel" Then
                    Dim schubRiegelPos As Double = 15
                    Dim schubRiegelDia As Double = 8
                    Dim schubRiegelDepth As Double = 10
                    Dim schubRiegelZPos As Double = 22
                    ' The bolt holes start on the backID panel's inner face, which is yPos plus
                    ' that panel's thickness, and are drilled schubRiegelDepth toward −Y.
                    Dim schubRiegelTI As Double = cabParameterList(cabParameterActive).cabPartList(backIDL).partThickness
                    ' The INI keys use the same pattern as the groove settings: read when greater
                    ' than 1, otherwise seeded with the default.
                    If Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex)) > 1 Then schubRiegelPos = Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex)) Else INI.Schreiben("Box", "pos_SchubriegelL", Replace(schubRiegelPos.ToString, ",", "."), iniTelteDex)
                    If Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex)) > 1 Then schubRiegelDia = Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex)) Else INI.Schreiben("Box", "dia_SchubriegelL", Replace(schubRiegelDia.ToString, ",", "."), iniTelteDex)
                    If Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex)) > 1 Then schubRiegelDepth = Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex)) Else INI.Schreiben("Box", "depth_SchubriegelL", Replace(schubRiegelDepth.ToString, ",", "."), iniTelteDex)
                    If Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex)) > 1 Then schubRiegelZPos = Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex)) Else INI.Schreiben("Box", "pos_SchubriegelTascheZ", Replace(schubRiegelZPos.ToString, ",", "."), iniTelteDex)
                    Dim schubRiegelXL As Double
                    Dim schubRiegelYL As Double

                    schubRiegelXL = cabParameterList(cabParameterActive).cabPartList(backID).partThickness
                    schubRiegelYL = schubRiegelZPos
                    ' The top holes sit schubRiegelZPos (22 by default) below the area's top, 15
                    ' in from xPos on the left and 15 in from useCabWidth on the right. The right
                    ' hole's end Z uses schubRiegelZPos directly, which equals schubRiegelYL.
                    cabParameterList(cabParameterActive).cabPartList(backID).partDrillings.Add(New cabParts.Drilling(xPos + schubRiegelPos, yPos + schubRiegelXL, cabAreaIn.posZprop + cabAreaIn.heightprop - schubRiegelYL, xPos + schubRiegelPos, yPos + schubRiegelXL - schubRiegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop - schubRiegelYL, schubRiegelDia, schubRiegelDepth, "Schubriegel", 1001))
                    cabParameterList(cabParameterActive).cabPartList(backID).partDrillings.Add(New cabParts.Drilling(useCabWidth - schubRiegelPos, yPos + schubRiegelXL, cabAreaIn.posZprop + cabAreaIn.heightprop - schubRiegelYL, useCabWidth - schubRiegelPos, yPos + schubRiegelXL - schubRiegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop - schubRiegelZPos, schubRiegelDia, schubRiegelDepth, "Schubriegel", 1001))

                    ' The split front gets a second pair of holes at half height, also on backID.
                    cabParameterList(cabParameterActive).cabPartList(backID).partDrillings.Add(New cabParts.Drilling(xPos + schubRiegelPos, yPos + schubRiegelXL, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - schubRiegelYL, xPos + schubRiegelPos, yPos + schubRiegelXL - schubRiegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - schubRiegelYL, schubRiegelDia, schubRiegelDepth, "Schubriegel", 1001))
                    cabParameterList(cabParameterActive).cabPartList(backID).partDrillings.Add(New cabParts.Drilling(useCabWidth - schubRiegelPos, yPos + schubRiegelXL, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - schubRiegelYL, useCabWidth - schubRiegelPos, yPos + schubRiegelXL - schubRiegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - schubRiegelYL, schubRiegelDia, schubRiegelDepth, "Schubriegel", 1001))


                End If

            End If
        Else
            ' The unsplit front is a single panel of the area's full height, raised by the frame
            ' profile thickness. It is recorded as the only front entry this method adds.
            drawPanelsFrontBack(xPos, yPos, cabAreaIn.posZprop + thicknessFProfile, 0, useCabWidth, cabAreaIn.heightprop, cabAreaIn, nameFrontBlende)
            cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)

            'Fronteinbauelemente - Clip
            If cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop.Count > 0 Then
                ' The index logic repeats the split branch, except that with four entries index 1
                ' maps to frontIDR and index 2 maps to frontIDL.
                backID = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)
                frontIDR = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)
                frontIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)
                backIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)
                If cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop.Count = 2 Then
                    If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(0)).posZprop =
                                cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)).posZprop Then
                        frontIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                        backIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                    Else
                        frontIDR = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                        backIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                    End If
                ElseIf cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop.Count = 4 Then
                    frontIDR = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(1)
                    frontIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(2)
                    backIDL = cabParameterList(cabParameterActive).cabAreaList(0).idFrontprop(3)
                End If
                ' The unsplit front gets clips only at the top edge, with no half-height pair.
                If nameBoxClip = "Z-Clip" Then
                    'obere Wand links und rechts
                    drawZClip(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawZClip(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)

                ElseIf nameBoxClip = "ScrewClip" Then
                    'obere Wand links und rechts
                    drawScrewClip(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawScrewClip(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)
                ElseIf nameBoxClip = "ScrewClipH" Then
                    'obere Wand links und rechts
                    drawScrewClipH(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawScrewClipH(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)
                ElseIf nameBoxClip = "ScrewClipS" Then
                    'obere Wand links und rechts
                    drawScrewClipS(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawScrewClipS(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)
                ElseIf nameBoxClip = "FastClip" Then
                    'obere Wand links und rechts
                    drawFastClip(xPos, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, frontIDR, 0)
                    drawFastClip(useCabWidth, -useCabDepth, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, backIDL, 0)

                ElseIf nameBoxClip = "FixClip" Then
                    ' Count − 1 is still the panel recorded just above, because nothing has been
                    ' appended since then.
                    Dim posFixClip As Integer = cabParameterList(cabParameterActive).cabPartList.Count - 1
                    drawFixClipLSeite(xPos, yPos, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, posFixClip, 0)
                    drawFixClipLSeite(xPosRight, yPos, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, posFixClip, 0)
                    ' With CheckBoxItem2 checked, a second pair of Fix clips is placed at half
                    ' height, shifted 1 in Y.
                    If TelteDex2017.CheckBoxItem2.Checked Then
                        drawFixClipLSeite(xPos, yPos + 1, cabAreaIn.posZprop + cabAreaIn.heightprop / 2, 0, posFixClip, 0)
                        drawFixClipLSeite(xPosRight, yPos + 1, cabAreaIn.posZprop + cabAreaIn.heightprop / 2, 180, posFixClip, 0)
                    End If
                    If TelteDex2017.CheckBoxItem3.Checked Then

                    End If
                ElseIf nameBoxClip = "Schubriegel" Then
                    Dim schubRiegelPos As Double = 15
                    Dim schubRiegelDia As Double = 8
                    Dim schubRiegelDepth As Double = 10
                    Dim schubRiegelZPos As Double = 22
                    Dim schubRiegelTI As Double = cabParameterList(cabParameterActive).cabPartList(backIDL).partThickness
                    If Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex)) > 1 Then schubRiegelPos = Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex)) Else INI.Schreiben("Box", "pos_SchubriegelL", Replace(schubRiegelPos.ToString, ",", "."), iniTelteDex)
                    If Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex)) > 1 Then schubRiegelDia = Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex)) Else INI.Schreiben("Box", "dia_SchubriegelL", Replace(schubRiegelDia.ToString, ",", "."), iniTelteDex)
                    If Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex)) > 1 Then schubRiegelDepth = Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex)) Else INI.Schreiben("Box", "depth_SchubriegelL", Replace(schubRiegelDepth.ToString, ",", "."), iniTelteDex)
                    If Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex)) > 1 Then schubRiegelZPos = Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex)) Else INI.Schreiben("Box", "pos_SchubriegelTascheZ", Replace(schubRiegelZPos.ToString, ",", "."), iniTelteDex)
                    Dim schubRiegelXL As Double
                    Dim schubRiegelYL As Double

                    ' Only the top pair of bolt holes is drilled here, on the backID panel, using
                    ' the same offsets and INI-backed defaults as the split front.
                    schubRiegelXL = cabParameterList(cabParameterActive).cabPartList(backID).partThickness
                    schubRiegelYL = schubRiegelZPos
                    cabParameterList(cabParameterActive).cabPartList(backID).partDrillings.Add(New cabParts.Drilling(xPos + schubRiegelPos, yPos + schubRiegelXL, cabAreaIn.posZprop + cabAreaIn.heightprop - schubRiegelYL, xPos + schubRiegelPos, yPos + schubRiegelXL - schubRiegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop - schubRiegelYL, schubRiegelDia, schubRiegelDepth, "Schubriegel", 1001))
                    cabParameterList(cabParameterActive).cabPartList(backID).partDrillings.Add(New cabParts.Drilling(useCabWidth - schubRiegelPos, yPos + schubRiegelXL, cabAreaIn.posZprop + cabAreaIn.heightprop - schubRiegelYL, useCabWidth - schubRiegelPos, yPos + schubRiegelXL - schubRiegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop - schubRiegelZPos, schubRiegelDia, schubRiegelDepth, "Schubriegel", 1001))
                End If

            End If

        End If
    End Sub


End Module
