' Builds the back of a box cabinet in the active parameter set: it draws one or more back panels,
' records each panel's part index in the idBackprop list of cabAreaList(0), and then attaches the
' clip hardware, grooves or drillings chosen by nameBoxClip. When the split condition holds, the
' back is cut into side-by-side panels or into two stacked panels with connector strips at the
' joints. Otherwise a single full-width panel is drawn. Clip placement depends on the panel
' indices resolved from idBackprop, so panels must be drawn and registered before any hardware is
' added.
Option Strict Off
Option Explicit On
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports ccRemoteInterface
Imports ccRemoteNetInterface
Imports Newtonsoft.Json
Imports System.Data.SqlClient

Partial Module boxDrawing
    ''' <summary>
    ''' Reads its sizes from module-level state (useCabWidth, saumMass, thicknessFProfile,
    ''' diffToPalette, the connector dimensions) and from the active cabParameterList entry, not
    ''' only from cabAreaIn. Every panel it draws is registered against cabAreaList(0), whatever
    ''' area is passed in.
    ''' </summary>
    Public Sub drawboxSideBack(ByVal cabAreaIn As cabArea)

        Dim distSeitenBoden as Double = 0
        ' The default panel width is 1250 minus saumMass. A positive panelRawWidth on part type 7
        ' replaces the 1250, so a raw width of 0 or less keeps the default.
        Dim widthBackPanel as Double = 1250 - saumMass
        Dim heightBackPanel as Double = saumMass
        if globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypePanel.panelRawWidth > 0 then
            widthBackPanel = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypePanel.panelRawWidth - saumMass
        End If
        if globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypePanel.panelRawLength > 0 then
            heightBackPanel = globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypePanel.panelRawLength
            heightBackPanel = saumMass
        End If
        if globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 0 then
            distSeitenBoden = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
        End If

        dim idBack as Integer
        dim idBack00 as Integer
        dim idBack01 as Integer
        dim idBack03 as Integer
        ' These are the left start x, one part-type-7 thickness outside area 0, and the matching
        ' right limit on the far side. box_x_back is advanced while side-by-side panels are drawn
        ' and is reset further down before the clips use it.
        Dim box_x_back as Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
        Dim box_x_back_max as Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness
        ' The back sits behind the palette offset, so y is negative: diffToPalette plus one part
        ' thickness toward -y.
        Dim box_y_back as Double = - diffToPalette - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness

        ' The back is split when checkbox 3 is set for one of the five listed box types, or when
        ' both the area height and useCabWidth exceed one panel width. In every other case the
        ' single-panel branch near the end runs.
        If (TelteDex2017.CheckBoxItem3.Checked _
            And (nameBoxTyp = "SMART" Or nameBoxTyp = "PREMIUM" Or nameBoxTyp = "MEco" Or nameBoxTyp = "MSmart" Or nameBoxTyp = "MPremium")) _
        Or ((cabAreaIn.heightprop > widthBackPanel And useCabWidth > widthBackPanel) And nameBoxTyp = nameBoxTyp) Then

            ' cabParaHFirstprop picks the split direction. When it is True, panels stand side by
            ' side along x; when it is False, two panels are stacked along z.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHFirstprop = True Then
                Dim difference2 as Double = 250
                Dim cabAreaWidth as Double = useCabWidth
                Dim seitenHeight as Double = cabAreaIn.heightprop
                Dim seitenPosZ as Double = cabAreaIn.posZprop
                Dim materialStaerkeBetweenSeiten as Double = thicknessFProfile
                Dim divisorForDistProfile as Integer = 2
                ' anzSeit is the number of full panels that fit the width. restSeit is what
                ' remains after each of them has taken its width plus a 2-unit gap. Example: width
                ' 2600 with 1200-wide panels gives anzSeit 2 and restSeit 2600 - 2*1202 = 196.
                Dim modFromPreisFlachAreaLeft as Double = cabAreaWidth Mod widthBackPanel
                Dim anzSeit as Integer = Int(cabAreaWidth / (widthBackPanel))
                Dim restSeit as Double = cabAreaWidth - anzSeit * (divisorForDistProfile + widthBackPanel)
                Dim widthSeit As Double = widthBackPanel
                ' The loop runs anzSeit+1 times, and the last pass draws the remainder panel. If
                ' anzSeit is 0, the single pass draws one panel as wide as the whole cabinet and
                ' no connectors. widthSeit keeps its value between passes and is changed only on
                ' the last two.
                For i1 = 0 To anzSeit
                    If i1 = anzSeit Then
                        widthSeit = restSeit
                    ElseIf i1 = (anzSeit - 1) Then
                        If restSeit < difference2 Then
                            widthSeit = widthSeit - (difference2 - restSeit)
                            restSeit = difference2
                        End If
                    End If
                    ' Connector strips are drawn only at joints, on every pass except the last.
                    ' Each strip is centred on the right edge of the current panel.
                    If i1 < anzSeit Then
                        '***** Distanz Fachtraeger-Profil
                        Dim distProfil As Double = Int(((cabAreaIn.heightprop - 140 - 140 + 5) / 100)) * 100 - 5
                        ' In inch mode the profile distance is instead the area height minus
                        ' distHProfil, truncated to a whole number.
                        If iniIsInch.ToUpper() = "INCH" Then
                            distProfil = Int(cabAreaIn.heightprop - distHProfil)
                        End If
                        ' distConnectorPalette is not declared in this method, so the value
                        ' assigned here stays visible to other code after the call.
                        distConnectorPalette = (cabAreaIn.heightprop - distProfil) / 2

                        Dim heightSeit As Double = cabAreaIn.heightprop - distConnectorPalette - distConnectorPalette

                        ' Two identical strips are placed on either face of the panel. One sits
                        ' one strip thickness in front of box_y_back, and the other sits past the
                        ' full thickness (partTypeThicknessGes) of part type 7. Both start
                        ' distConnectorPalette above the area bottom.
                        drawPart(box_x_back + widthSeit - widthConnectorPalette / 2, box_y_back - thicknessConnectorPalette, cabAreaIn.posZprop + distConnectorPalette, widthConnectorPalette, thicknessConnectorPalette, heightSeit, cabAreaIn.idCAprop, nameHandle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        drawPart(box_x_back + widthSeit - widthConnectorPalette / 2, box_y_back + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.posZprop + distConnectorPalette, widthConnectorPalette, thicknessConnectorPalette, heightSeit, cabAreaIn.idCAprop, nameHerd, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                    End If
                    '***** draw back panel
                    drawPanelsFrontBack(box_x_back, box_y_back, cabAreaIn.posZprop, 0, widthSeit, cabAreaIn.heightprop, cabAreaIn, nameFrontBlende & "2")
                    ' The step of widthSeit + 2 matches the 2-unit gap (divisorForDistProfile)
                    ' that was subtracted when restSeit was computed. Changing one without the
                    ' other makes the panels no longer add up to the width.
                    box_x_back = box_x_back + widthSeit + 2

                    ' The panel just drawn is assumed to be the last entry of cabPartList, so
                    ' Count - 1 is taken as its index and stored in idBackprop of area 0.
                    cabParameterList_cabAreaList_idBackprop_Add(globalVars.cabParameterActive, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)


                Next
                ' The loop moved box_x_back to the right end, so it is reset here to the left
                ' start. The left-hand clips below depend on this reset.
                box_x_back = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness

            Else 'Seiteninnen horizontale Platten
                Dim side_aussparungHoehe As Double = 250
                Dim cabAreaWidth As Double = useCabWidth
                Dim heightSide As Double = cabAreaIn.heightprop

                Dim seitenPosZ As Double = cabAreaIn.posZprop
                Dim materialStaerkeBetweenSeiten As Double = thicknessFProfile

                ' The stacked panels are capped at the area height, so a low cabinet still yields
                ' anzSeit of at least 1.
                Dim widthSeiten As Double = widthBackPanel
                If (heightSide < widthSeiten) Then
                    widthSeiten = heightSide
                End If

                Dim divisorForDistProfile As Integer = 2
                Dim modFromPreisFlachAreaLeft As Double = heightSide Mod widthSeiten
                Dim anzSeit As Integer = Int(heightSide / (widthSeiten))
                Dim widthSeit1 As Double = widthSeiten
                ' widthSeit2 is the height left after anzSeit panels and their 2-unit gaps. Only
                ' in inch mode with more than 10 left does it count. There, a remainder under 250
                ' is raised to 250 and taken from the lower panel.
                Dim widthSeit2 As Double = heightSide - anzSeit * (divisorForDistProfile + widthSeiten)
                If iniIsInch.ToUpper() = "INCH" And widthSeit2 > 10 Then
                    If widthSeit2 < side_aussparungHoehe Then
                        widthSeit1 = widthSeit1 + widthSeit2 - side_aussparungHoehe
                        widthSeit2 = side_aussparungHoehe
                    End If
                Else
                    widthSeit1 = (heightSide - divisorForDistProfile) / 2
                    widthSeit2 = widthSeit1
                End If

                '****************************** back panel
                drawPanelsFrontBack(box_x_back, box_y_back, cabAreaIn.posZprop + thicknessFProfile, 0, useCabWidth, widthSeit1, cabAreaIn, nameSeiteInnenLinks & "1")
                cabParameterList_cabAreaList_idBackprop_Add(globalVars.cabParameterActive, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)

                drawPanelsFrontBack(box_x_back, box_y_back, cabAreaIn.posZprop + widthSeit1 + divisorForDistProfile, 0, useCabWidth, widthSeit2, cabAreaIn, nameSeiteInnenLinks & "2")
                cabParameterList_cabAreaList_idBackprop_Add(globalVars.cabParameterActive, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)

                '****************************** horizont. Stege
                Dim distProfil As Double = Int(((useCabWidth - 140 - 140 + 5) / 100)) * 100 - 5
                If iniIsInch.ToUpper() = "INCH" Then
                    distProfil = Int(cabAreaIn.heightprop - distHProfil)
                End If
                ' This height-based assignment is overwritten a few lines later, so the
                ' width-based value at the end is the one the strips use.
                distConnectorPalette = (cabAreaIn.heightprop - distProfil) / 2
                If iniIsInch.ToUpper() = "INCH" Then
                    distProfil = Int(useCabWidth - distHProfil)
                End If
                distConnectorPalette = (useCabWidth - distProfil) / 2

                ' The strip length is the cabinet width minus both margins. With the example
                ' above, that is 2600 - 305 = 2295.
                Dim heightConnectorPalette As Double = useCabWidth - distConnectorPalette - distConnectorPalette

                ' The horizontal strips are centred in z on the seam at widthSeit1 above the area
                ' bottom. They start distConnectorPalette in from the left and lie on both faces
                ' of the back, with the same y offsets as the vertical strips.
                drawPart(box_x_back + distConnectorPalette, box_y_back - thicknessConnectorPalette, cabAreaIn.posZprop + widthSeit1 - widthConnectorPalette / 2, heightConnectorPalette, thicknessConnectorPalette, widthConnectorPalette, cabAreaIn.idCAprop, nameHandle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                drawPart(box_x_back + distConnectorPalette, box_y_back + globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThicknessGes, cabAreaIn.posZprop + widthSeit1 - widthConnectorPalette / 2, heightConnectorPalette, thicknessConnectorPalette, widthConnectorPalette, cabAreaIn.idCAprop, nameHerd, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

            End If

            ' All four clip targets start on the first registered panel. Both split paths register
            ' at least one panel, so idBackprop(0) exists at this point.
            idBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)
            idBack00 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)
            idBack01 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)
            idBack03 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)
            '+++ back idBack
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop.Count = 2 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)).posZprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)).posZprop Then
                    idBack01 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                    idBack03 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                Else
                    idBack00 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                    idBack03 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop.Count = 4 Then
                idBack00 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                idBack01 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(2)
                idBack03 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(3)
            End If

            ' Each clip type places four clips. The left ones are at box_x_back with angle 0, and
            ' the right ones at useCabWidth with angle 180. One pair sits gapPanels below
            ' mid-height and one pair at the top edge, and each clip is tied to the panel resolved
            ' above.
            If nameBoxClip = "Z-Clip" Then
                drawZClip(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, idBack, 1)
                drawZClip(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, idBack01, 1)
                drawZClip(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawZClip(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "ScrewClip" Then
                drawScrewClip(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, idBack, 1)
                drawScrewClip(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, idBack01, 1)
                drawScrewClip(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawScrewClip(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "ScrewClipH" Then
                drawScrewClipH(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, idBack, 1)
                drawScrewClipH(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, idBack01, 1)
                drawScrewClipH(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawScrewClipH(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "ScrewClipS" Then
                drawScrewClipS(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, idBack, 1)
                drawScrewClipS(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, idBack01, 1)
                drawScrewClipS(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawScrewClipS(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "FastClip" Then
                drawFastClip(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 0, idBack, 1)
                drawFastClip(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - gapPanels, 180, idBack01, 1)
                drawFastClip(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawFastClip(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "FixClip" Then ' Fix-Clip
                ' These are default Fix-Clip groove sizes. Each one is replaced by the value in
                ' the Box section of the INI file when that value is above 1. Otherwise the
                ' default is written back with a dot as the decimal separator, so the file gets
                ' the entry for later runs.
                Dim groove_width_FixClip As Double = 5
                Dim groove_depth_FixClip As Double = 10
                Dim groove_pos_x_FixClip As Double = 100
                ' The groove y position is offset by the thickness of the panel resolved as
                ' idBack03.
                Dim groove_depth_backPanel As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack03).partThickness
                If Val(INI.Lesen("Box", "groove_Depth_FixClip", iniTelteDex)) > 1 Then
                    groove_depth_FixClip = Val(INI.Lesen("Box", "groove_Depth_FixClip", iniTelteDex))
                Else
                    INI.Schreiben("Box", "groove_Depth_FixClip", Replace(groove_depth_FixClip.ToString, ",", "."), iniTelteDex)
                End If
                If Val(INI.Lesen("Box", "groove_Width_FixClip", iniTelteDex)) > 1 Then
                    groove_width_FixClip = Val(INI.Lesen("Box", "groove_Width_FixClip", iniTelteDex))
                Else
                    INI.Schreiben("Box", "groove_Width_FixClip", Replace(groove_width_FixClip.ToString, ",", "."), iniTelteDex)
                End If
                If Val(INI.Lesen("Box", "groove_Pos_FixClip", iniTelteDex)) > 1 Then
                    groove_pos_x_FixClip = Val(INI.Lesen("Box", "groove_Pos_FixClip", iniTelteDex))
                Else
                    INI.Schreiben("Box", "groove_Pos_FixClip", Replace(groove_pos_x_FixClip.ToString, ",", "."), iniTelteDex)
                End If

                ' A hardware line named after the part-type-7 thickness is added for each of the
                ' two grooves. idBack01 is tagged "FixClip" in slot 7 of its part-list array, and
                ' slots 2 to 4 of whatever part is now last in cabPartList are set to "1".
                addHWtoPartList("Fix-Clip" & globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness, "0", "", 0, "", False)
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack01).partListArray(7) = "FixClip"
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"

                ' The left groove starts groove_pos_x_FixClip in from the area's left edge and is
                ' groove_width_FixClip wide. It runs the full z length of panel idBack01 and is
                ' cut in the -y direction. With defaults and the area at x 0, it spans 100 to 105.
                cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idBack01,
                        New cabParts.Groove(cabAreaIn.posXprop + groove_pos_x_FixClip, cabAreaIn.posYprop + cabAreaIn.depthprop + groove_depth_backPanel,
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack01).posZprop, cabAreaIn.posXprop + groove_pos_x_FixClip + groove_width_FixClip, cabAreaIn.posYprop + cabAreaIn.depthprop + groove_depth_backPanel, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack01).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack01).lengthZprop,
                        groove_width_FixClip, groove_depth_FixClip, cabAreaIn.widthprop, "grooveSLD", New vec3DTC(0, -1, 0)))

                addHWtoPartList("Fix-Clip" & globalVars.cabParameterList(globalVars.cabParameterActive).partType(7).partTypeThickness, "0", "", 0, "", False)
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack01).partListArray(7) = "FixClip"
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(2) = "1"
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(3) = "1"
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.partListArray(4) = "1"

                ' The right groove mirrors the left one from the area's right edge. For a
                ' 2000-wide area with defaults, it spans 1895 to 1900.
                cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idBack01, _
                          New cabParts.Groove(cabAreaIn.posXprop + cabAreaIn.widthprop - groove_pos_x_FixClip - groove_width_FixClip, cabAreaIn.posYprop + cabAreaIn.depthprop + groove_depth_backPanel, _
                          globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack01).posZprop, cabAreaIn.posXprop + cabAreaIn.widthprop - groove_pos_x_FixClip, cabAreaIn.posYprop + cabAreaIn.depthprop + groove_depth_backPanel, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack01).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack01).lengthZprop, _
                          groove_width_FixClip, groove_depth_FixClip, cabAreaIn.widthprop, "grooveSLD", New vec3DTC(0, -1, 0)))

                ' The two L-side Fix-Clips go at the top edge on the panel resolved as idBack00.
                ' The left one is at box_x_back with angle 0, and the right one at box_x_back_max
                ' with angle 180.
                Dim idBack10 As Integer = idBack00
                drawFixClipLSeite(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack10, 1)
                drawFixClipLSeite(box_x_back_max, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack10, 1)

                If TelteDex2017.CheckBoxItem2.Checked Then
                End If
                If TelteDex2017.CheckBoxItem3.Checked Then
                End If
            ElseIf nameBoxClip = "Schubriegel" Then
                ' Sliding-bolt hole defaults are overridden from the INI file in the same way: a
                ' value above 1 wins, otherwise the default is written back.
                Dim posSchubriegelL As Double = 15
                Dim SchubriegelDIA As Double = 8
                Dim SchubriegelDepth As Double = 10
                Dim SchubriegelPosZTasche As Double = 22
                Dim groove_depth_backPanel As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack03).partThickness
                If Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex)) > 1 Then
                    posSchubriegelL = Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex))
                Else
                    INI.Schreiben("Box", "pos_SchubriegelL", Replace(posSchubriegelL.ToString, ",", "."), iniTelteDex)
                End If
                If Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex)) > 1 Then
                    SchubriegelDIA = Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex))
                Else
                    INI.Schreiben("Box", "dia_SchubriegelL", Replace(SchubriegelDIA.ToString, ",", "."), iniTelteDex)
                End If
                If Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex)) > 1 Then
                    SchubriegelDepth = Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex))
                Else
                    INI.Schreiben("Box", "depth_SchubriegelL", Replace(SchubriegelDepth.ToString, ",", "."), iniTelteDex)
                End If
                If Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex)) > 1 Then
                    SchubriegelPosZTasche = Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex))
                Else
                    INI.Schreiben("Box", "pos_SchubriegelTascheZ", Replace(SchubriegelPosZTasche.ToString, ",", "."), iniTelteDex)
                End If
                Dim groove_depth_Sideleft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack).partThickness
                Dim posSchubriegelTaschZ As Double = SchubriegelPosZTasche

                ' Four drillings are added to the first panel. They are posSchubriegelL in from
                ' the left start and from useCabWidth, at posZTasche below the top and below
                ' mid-height. Each is bored along +y from box_y_back to the set depth with the set
                ' diameter.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack).partDrillings.Add(New cabParts.Drilling(box_x_back + posSchubriegelL, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop - posSchubriegelTaschZ,
                                                                              box_x_back + posSchubriegelL, box_y_back + SchubriegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop - posSchubriegelTaschZ,
                                                                              SchubriegelDIA, SchubriegelDepth, "Schubriegel", 1001))
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack).partDrillings.Add(New cabParts.Drilling(useCabWidth - posSchubriegelL, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop - posSchubriegelTaschZ,
                                                               useCabWidth - posSchubriegelL, box_y_back + SchubriegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop - posSchubriegelTaschZ,
                                                               SchubriegelDIA, SchubriegelDepth, "Schubriegel", 1001))
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack).partDrillings.Add(New cabParts.Drilling(box_x_back + posSchubriegelL, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - posSchubriegelTaschZ,
                                                                  box_x_back + posSchubriegelL, box_y_back + SchubriegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - posSchubriegelTaschZ,
                                                                  SchubriegelDIA, SchubriegelDepth, "Schubriegel", 1001))
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack).partDrillings.Add(New cabParts.Drilling(useCabWidth - posSchubriegelL, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - posSchubriegelTaschZ,
                                                                  useCabWidth - posSchubriegelL, box_y_back + SchubriegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop / 2 - posSchubriegelTaschZ,
                                                                  SchubriegelDIA, SchubriegelDepth, "Schubriegel", 1001))
            End If
        Else
            ' This is the unsplit case: one panel the full useCabWidth wide and the full area
            ' height tall, raised by thicknessFProfile. It is registered as the last part.
            drawPanelsFrontBack(box_x_back, box_y_back, cabAreaIn.posZprop + thicknessFProfile, 0, useCabWidth, cabAreaIn.heightprop, cabAreaIn, nameSeiteInnenLinks)
            cabParameterList_cabAreaList_idBackprop_Add(globalVars.cabParameterActive, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)

            ' Here the targets are set only when idBackprop has entries, so with an empty list the
            ' integers keep their default of 0.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop.Count > 0 Then
                idBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop.Count > 0 Then
                idBack00 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop.Count > 0 Then
                idBack01 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop.Count > 0 Then
                idBack03 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)
            End If

            '+++ back idBack
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop.Count = 2 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(0)).posZprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)).posZprop Then
                    idBack01 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                    idBack03 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                Else
                    idBack00 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                    idBack03 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop.Count = 4 Then
                idBack00 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(2)
                idBack01 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(1)
                idBack03 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idBackprop(3)
            End If
            ' Without a split, only the two top-edge clips are placed, left at angle 0 and right
            ' at 180, on idBack00 and idBack03.
            If nameBoxClip = "Z-Clip" Then
                drawZClip(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawZClip(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "ScrewClip" Then
                drawScrewClip(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawScrewClip(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "ScrewClipH" Then
                drawScrewClipH(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawScrewClipH(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "ScrewClipS" Then
                drawScrewClipS(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawScrewClipS(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "FastClip" Then
                drawFastClip(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack00, 1)
                drawFastClip(useCabWidth, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack03, 1)
            ElseIf nameBoxClip = "FixClip" Then
                ' The Fix-Clips attach to the last part in cabPartList. Nothing has been drawn
                ' since the panel was registered, so that is the single back panel.
                Dim idBack10 as Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                drawFixClipLSeite(box_x_back, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 0, idBack10, 1)
                drawFixClipLSeite(box_x_back_max, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop, 180, idBack10, 1)
                If TelteDex2017.CheckBoxItem2.Checked Then
                End If
                ' With checkbox 3 set, a second pair of Fix-Clips is added at mid-height, 1 unit
                ' further along y.
                If TelteDex2017.CheckBoxItem3.Checked Then
                    drawFixClipLSeite(box_x_back, box_y_back + 1, cabAreaIn.posZprop + cabAreaIn.heightprop / 2, 0, idBack10, 1)
                    drawFixClipLSeite(box_x_back_max, box_y_back + 1, cabAreaIn.posZprop + cabAreaIn.heightprop / 2, 180, idBack10, 1)
                End If
            ElseIf nameBoxClip = "Schubriegel" Then
                ' The INI defaults and write-back work as in the split branch. Only the two top
                ' drillings are added here, posSchubriegelL in from each side and posZTasche below
                ' the top edge.
                Dim posSchubriegelL As Double = 15
                Dim SchubriegelDIA As Double = 8
                Dim SchubriegelDepth As Double = 10
                Dim SchubriegelPosZTasche As Double = 22
                Dim groove_depth_backPanel As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack03).partThickness
                If Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex)) > 1 Then
                    posSchubriegelL = Val(INI.Lesen("Box", "pos_SchubriegelL", iniTelteDex))
                Else
                    INI.Schreiben("Box", "pos_SchubriegelL", Replace(posSchubriegelL.ToString, ",", "."), iniTelteDex)
                End If
                If Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex)) > 1 Then
                    SchubriegelDIA = Val(INI.Lesen("Box", "dia_SchubriegelL", iniTelteDex))
                Else
                    INI.Schreiben("Box", "dia_SchubriegelL", Replace(SchubriegelDIA.ToString, ",", "."), iniTelteDex)
                End If
                If Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex)) > 1 Then
                    SchubriegelDepth = Val(INI.Lesen("Box", "depth_SchubriegelL", iniTelteDex))
                Else
                    INI.Schreiben("Box", "depth_SchubriegelL", Replace(SchubriegelDepth.ToString, ",", "."), iniTelteDex)
                End If
                If Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex)) > 1 Then
                    SchubriegelPosZTasche = Val(INI.Lesen("Box", "pos_SchubriegelTascheZ", iniTelteDex))
                Else
                    INI.Schreiben("Box", "pos_SchubriegelTascheZ", Replace(SchubriegelPosZTasche.ToString, ",", "."), iniTelteDex)
                End If
                Dim groove_depth_Sideleft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack).partThickness

                Dim posSchubriegelTaschZ As Double = SchubriegelPosZTasche

                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack).partDrillings.Add(New cabParts.Drilling(box_x_back + posSchubriegelL, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop - posSchubriegelTaschZ,
                                                                          box_x_back + posSchubriegelL, box_y_back + SchubriegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop - posSchubriegelTaschZ,
                                                                          SchubriegelDIA, SchubriegelDepth, "Schubriegel", 1001))
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBack).partDrillings.Add(New cabParts.Drilling(useCabWidth - posSchubriegelL, box_y_back, cabAreaIn.posZprop + cabAreaIn.heightprop - posSchubriegelTaschZ,
                                                           useCabWidth - posSchubriegelL, box_y_back + SchubriegelDepth, cabAreaIn.posZprop + cabAreaIn.heightprop - posSchubriegelTaschZ,
                                                           SchubriegelDIA, SchubriegelDepth, "Schubriegel", 1001))
            End If
        End If

    End Sub

End Module
