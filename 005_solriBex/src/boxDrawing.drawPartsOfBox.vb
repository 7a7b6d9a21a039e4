' Builds the 3D model of the active box in TelteDex2017.Model1 from
' cabParameterList(cabParameterActive), working through module-level state
' (useCabWidth/Depth/Height, boxRahmen, diffToPalette, distTop) that is set first and then used
' for the drawing calls that follow. It sizes interior area 0 from the wall thickness, optionally
' shrinking it when a frame variant is chosen. It then draws the sides, top and profiles, thin
' slabs for part cutouts, frame parts and caps. Stacked copies are made by cloning entities
' upward. Finally it draws the palette chosen by cabPlinthType, writes the collected nail
' positions to a CSV file, and adds dimension arrows and a marker sphere.
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports Rectangle = devDept.Eyeshot.Entities.Rectangle
Imports System.Drawing
Imports devDept.Graphics

Imports System.Net.Http
Imports System.Net.Http.Headers
Imports RestSharp
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Drawing.Drawing2D
Imports devDept.Serialization

Partial Module boxDrawing

    ''' <summary>
    ''' Does nothing when the active parameter set has no areas, because every later step reads or
    ''' writes cabAreaList(0).
    ''' </summary>
    Public Sub drawPartsOfBox()
        If cabParameterList(cabParameterActive).cabAreaList.Count = 0 Then
        Else
            ' Working copies of the cabinet size; the frame branch shrinks and later restores
            ' these, so cabWidth/cabDepth/cabHeight stay unchanged for the rest of the method.
            useCabWidth = cabWidth
            useCabDepth = cabDepth
            useCabHeight = cabHeight
            boxRahmen = False
            diffToPalette = 0
            nameBoxTyp = cabParameterList(cabParameterActive).cabDrawerName
            nameBoxClip = cabParameterList(cabParameterActive).cabConnection
            movePaletteZ = 0
            ' Only an exact match of cabDepth with 555.555 sets movePaletteZ to -700; any other
            ' depth leaves it at the 0 set just above.
            If cabDepth = 555.555 Then
                movePaletteZ = -700
            End If
            ' saumMass is only overwritten for a positive percentage; zero or negative keeps
            ' whatever value it already held.
            If cabParameterList(cabParameterActive).partType(7).partTypePanel.panelWastePercentage > 0 Then
                saumMass = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelWastePercentage
            End If
            ' Part types 7, 2, 16, 4 and 1 all get both partTypeThickness and partTypeThicknessGes
            ' set to partType(1).partTypeThicknessGes, so later formulas can use either field
            ' interchangeably for these types.
            cabParameterList(cabParameterActive).partType(7).partTypeThickness = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabParameterList(cabParameterActive).partType(2).partTypeThickness = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabParameterList(cabParameterActive).partType(2).partTypeThicknessGes = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabParameterList(cabParameterActive).partType(16).partTypeThickness = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabParameterList(cabParameterActive).partType(16).partTypeThicknessGes = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabParameterList(cabParameterActive).partType(4).partTypeThickness = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabParameterList(cabParameterActive).partType(4).partTypeThicknessGes = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabParameterList(cabParameterActive).partType(1).partTypeThickness = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes

            ' Case-insensitive comparison, so "inch" or "Inch" also selects 105.0; iniIsInch must
            ' not be Nothing here.
            If iniIsInch.ToUpper = "INCH" Then
                distHProfil = 105.0
            Else
                distHProfil = 55.0
            End If
            ' Area 0 is placed inside the walls of type 7: e.g. width 1000 and thickness 19 give
            ' posX 19 and width 1000-19-19 = 962; depth runs along negative Y, so depth 600 gives
            ' posY -581 and depth 562.
            cabParameterList(cabParameterActive).cabAreaList(0).posXprop = cabParameterList(cabParameterActive).partType(7).partTypeThickness
            cabParameterList(cabParameterActive).cabAreaList(0).widthprop = useCabWidth - cabParameterList(cabParameterActive).partType(7).partTypeThickness - cabParameterList(cabParameterActive).partType(7).partTypeThickness
            cabParameterList(cabParameterActive).cabAreaList(0).posYprop = -useCabDepth + cabParameterList(cabParameterActive).partType(7).partTypeThickness
            cabParameterList(cabParameterActive).cabAreaList(0).depthprop = useCabDepth - cabParameterList(cabParameterActive).partType(7).partTypeThickness - cabParameterList(cabParameterActive).partType(7).partTypeThickness
            'RV0720
            If nameBoxTyp = "PLFix" Or (cabParameterList(cabParameterActive).cabTrimTopHeight > 0 And (nameBoxTyp = "PREMIUM" Or nameBoxTyp = "MSmart" Or nameBoxTyp = "MSLong" Or nameBoxTyp = "MPremium" Or nameBoxTyp = "MPLong")) Then
                ' Frame variants: PLFix always, or the PREMIUM/M-types only when a positive
                ' cabTrimTopHeight is set.
                boxRahmen = True
                diffToPalette = 20.0
                If nameBoxTyp = "PLFix" Then
                    diffToPalette = 26.5
                End If
                ' The box is shrunk by diffToPalette on both sides, e.g. PLFix with width 1000
                ' gives useCabWidth 947, area posX 26.5+19 = 45.5 and area width 947-38 = 909.
                useCabDepth = useCabDepth - diffToPalette * 2
                useCabWidth = useCabWidth - diffToPalette * 2

                cabParameterList(cabParameterActive).cabAreaList(0).posXprop = diffToPalette + cabParameterList(cabParameterActive).partType(7).partTypeThickness
                cabParameterList(cabParameterActive).cabAreaList(0).widthprop = useCabWidth - cabParameterList(cabParameterActive).partType(7).partTypeThickness - cabParameterList(cabParameterActive).partType(7).partTypeThickness
                ' posY is shifted by -diffToPalette as well, so the inner area stays centred
                ' inside the original outer depth.
                cabParameterList(cabParameterActive).cabAreaList(0).posYprop = -useCabDepth - diffToPalette + cabParameterList(cabParameterActive).partType(7).partTypeThickness
                cabParameterList(cabParameterActive).cabAreaList(0).depthprop = useCabDepth - cabParameterList(cabParameterActive).partType(7).partTypeThickness - cabParameterList(cabParameterActive).partType(7).partTypeThickness
            End If
            ' Entity index markers into Model1.Entities; they stay -1 unless the box parts are
            ' drawn below, and the stacking step checks firstArea > -1 before using them.
            Dim firstPart As Integer = -1
            Dim lastPart As Integer = -1
            Dim firstArea As Integer = -1
            Dim lastArea As Integer = -1
            ' Requires a non-negative cabTrimTopHeight; a negative value skips all box parts,
            ' cutouts and frame here.
            If startBox = True And openFront = False And cabParameterList(cabParameterActive).cabTrimTopHeight >= 0 Then
                Dim anzahlBox As Integer = 1
                If cabParameterList(cabParameterActive).cabParaNoVDprop > 1 Then
                    anzahlBox = 1
                End If
                ' distTop is added to the Z of top cutout slabs below and subtracted again from
                ' stacked copies.
                distTop = 900
                For j As Integer = 1 To anzahlBox
                    ' Entities count before drawing equals the index of the first entity this pass
                    ' adds.
                    firstPart = TelteDex2017.Model1.Entities.Count
                    drawboxSideLeft(cabParameterList(cabParameterActive).cabAreaList(0))
                    drawboxSideRight(cabParameterList(cabParameterActive).cabAreaList(0))
                    drawboxSideBack(cabParameterList(cabParameterActive).cabAreaList(0))
                    drawboxSideFront(cabParameterList(cabParameterActive).cabAreaList(0))
                    drawboxSideBottom(cabParameterList(cabParameterActive).cabAreaList(0))
                    If j > 1 Then
                        distTop = 0
                    End If
                    ' Indices from firstArea to lastPart are exactly the entities added by
                    ' drawboxSideTop; firstPart to lastArea covers everything added in this pass.
                    firstArea = TelteDex2017.Model1.Entities.Count
                    drawboxSideTop(cabParameterList(cabParameterActive).cabAreaList(0))
                    lastPart = TelteDex2017.Model1.Entities.Count - 1
                    drawFProfiles(cabParameterList(cabParameterActive).cabAreaList(0), False)
                    lastArea = TelteDex2017.Model1.Entities.Count - 1
                    If j > 1 Then
                        ' Later passes are lifted as a block: j = 2 moves by cabHeight + 1000,
                        ' each further pass by another cabHeight + 10.
                        For i As Integer = firstPart To lastArea
                            TelteDex2017.Model1.Entities(i).Translate(0, 0, cabHeight + 1000 + (j - 2) * (cabHeight + 10))
                        Next
                        TelteDex2017.Model1.Refresh()
                    End If
                Next
                'RV0720
                If nameBoxTyp = "MSmart" Or nameBoxTyp = "MSLong" Or nameBoxTyp = "MPremium" Or nameBoxTyp = "MPLong" Then
                    ' Caps are drawn only for the four M box types, after the main box parts
                    ' exist.
                    drawMehrwegKappen(cabParameterList(cabParameterActive).cabAreaList(0))
                End If
                ' For each part with cutouts, only partCutouts(0) is used, and its cutoutVertices
                ' must hold at least three points because index 2 is read as the opposite corner
                ' to index 0.
                For i As Integer = 0 To cabParameterList(cabParameterActive).cabPartList.Count - 1
                    If cabParameterList(cabParameterActive).cabPartList(i).partCutouts.Count > 0 Then
                        Dim pPosX As Double = cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutVertices(0).x
                        Dim pPosY As Double = cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutVertices(0).y
                        ' pLength and pWidth are the cutout size as corner differences; pLength1
                        ' and pWidth1 are the raw coordinates of vertex 2, used as the size in the
                        ' non-centred branch.
                        Dim pLength As Double = cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutVertices(2).x - pPosX
                        Dim pWidth As Double = cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutVertices(2).y - pPosY
                        Dim pLength1 As Double = cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutVertices(2).x
                        Dim pWidth1 As Double = cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutVertices(2).y
                        ' Vertex 0 at exactly (0.5, 0.5) means the cutout is centred on the part:
                        ' e.g. part length 600 and vertices 0.5..100.5 give pLength 100, so X =
                        ' posX + 300 - 50 = posX + 250, leaving 250 on each side.
                        If pPosX = 0.5 And pPosY = 0.5 Then
                            If cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameFrontBlende) Then
                                ' The cutoutDepth sign differs per face (-0.1 or 0.1); it is only
                                ' set in the centred branch, the other branch leaves the stored
                                ' depth unchanged.
                                cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutDepth = -0.1
                                ' A 0.1 thick slab in the XZ plane, placed 0.1 in front of the
                                ' outer face at area posY minus the wall thickness.
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop + pPosX * cabParameterList(cabParameterActive).cabPartList(i).lengthXprop - pLength * pPosX,
                             cabParameterList(cabParameterActive).cabAreaList(0).posYprop - cabParameterList(cabParameterActive).partType(7).partTypeThickness - 0.1,
                             cabParameterList(cabParameterActive).cabPartList(i).posZprop + pPosY * cabParameterList(cabParameterActive).cabPartList(i).lengthZprop - pWidth * pPosY,
                             pLength, 0.1, pWidth, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            ElseIf cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameSeiteInnenLinks) Then
                                cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutDepth = -0.1
                                ' Inner left cutouts sit 0.1 in from Y = -diffToPalette, so the
                                ' frame offset moves them with the shrunk box.
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop + pPosX * cabParameterList(cabParameterActive).cabPartList(i).lengthXprop - pLength * pPosX,
                             -diffToPalette + 0.1,
                             cabParameterList(cabParameterActive).cabPartList(i).posZprop + pPosY * cabParameterList(cabParameterActive).cabPartList(i).lengthZprop - pWidth * pPosY,
                             pLength, 0.1, pWidth, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            ElseIf cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameBodenOben) Then
                                cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutDepth = 0.1
                                ' Top cutouts lie 0.1 above useCabHeight + distTop, matching the
                                ' raised position used for the top in this method.
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop + pPosX * cabParameterList(cabParameterActive).cabPartList(i).lengthXprop - pLength * pPosX,
                             cabParameterList(cabParameterActive).cabAreaList(0).posYprop - cabParameterList(cabParameterActive).partType(7).partTypeThickness + pPosY * cabParameterList(cabParameterActive).cabPartList(i).lengthYprop - pWidth * pPosY,
                             useCabHeight + distTop + 0.1,
                             pLength, pWidth, 0.1, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            ElseIf cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameSeiteLinks) Then
                                cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutDepth = -0.1
                                ' On side panels the cutout length runs along Y and the width
                                ' along Z; the slab is 0.1 thick in X, just outside the left face.
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop - 0.1,
                             cabParameterList(cabParameterActive).cabPartList(i).posYprop + cabParameterList(cabParameterActive).cabPartList(i).lengthYprop * pPosX - pLength * pPosX,
                             cabParameterList(cabParameterActive).cabPartList(i).posZprop + cabParameterList(cabParameterActive).cabPartList(i).lengthZprop * pPosY - pWidth * pPosY,
                             0.1, pLength, pWidth, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            ElseIf cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameSeiteRechts) Then
                                cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutDepth = 0.1
                                ' Right side slabs start at posX + lengthX, the outer face of the
                                ' right panel.
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop + cabParameterList(cabParameterActive).cabPartList(i).lengthXprop,
                              cabParameterList(cabParameterActive).cabPartList(i).posYprop + cabParameterList(cabParameterActive).cabPartList(i).lengthYprop * pPosX - pLength * pPosX,
                              cabParameterList(cabParameterActive).cabPartList(i).posZprop + cabParameterList(cabParameterActive).cabPartList(i).lengthZprop * pPosY - pWidth * pPosY,
                              0.1, pLength, pWidth, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            End If
                        Else
                            ' Non-centred cutouts use vertex 0 as an absolute offset from the part
                            ' origin and vertex 2's coordinates as the size.
                            If cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameFrontBlende) Then
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop + pPosX,
                             cabParameterList(cabParameterActive).cabPartList(i).posYprop - 0.1,
                             cabParameterList(cabParameterActive).cabPartList(i).posZprop + pPosY,
                             pLength1, 0.1, pWidth1, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            ElseIf cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameSeiteInnenLinks) Then
                                ' Inner left offsets are mirrored from the far X end: X = posX +
                                ' lengthX - pPosX - pLength1.
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop + cabParameterList(cabParameterActive).cabPartList(i).lengthXprop - pPosX - pLength1,
                                0.1,
                             cabParameterList(cabParameterActive).cabPartList(i).posZprop + pPosY,
                             pLength1, 0.1, pWidth1, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            ElseIf cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameBodenOben) Then
                                ' Top cutouts measure Y from the back edge -useCabDepth, not from
                                ' the part position.
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop + pPosX,
                              -useCabDepth + pPosY,
                              useCabHeight + distTop + 0.1,
                              pLength1, pWidth1, 0.1, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            ElseIf cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameSeiteLinks) Then
                                ' Left side offsets are mirrored along Y from posY + lengthY,
                                ' while the right side below counts forward from posY.
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop - 0.1,
                              cabParameterList(cabParameterActive).cabPartList(i).posYprop + cabParameterList(cabParameterActive).cabPartList(i).lengthYprop - pPosX - pLength1,
                              cabParameterList(cabParameterActive).cabPartList(i).posZprop + pPosY,
                              pLength1, 0.1, pWidth1, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            ElseIf cabParameterList(cabParameterActive).cabPartList(i).partName.StartsWith(cabConstants.nameSeiteRechts) Then
                                drawPart(cabParameterList(cabParameterActive).cabPartList(i).posXprop + cabParameterList(cabParameterActive).cabPartList(i).lengthXprop,
                              cabParameterList(cabParameterActive).cabPartList(i).posYprop + pPosX,
                              cabParameterList(cabParameterActive).cabPartList(i).posZprop + pPosY,
                              pLength1, 0.1, pWidth1, 0, cabParameterList(cabParameterActive).cabPartList(i).partCutouts(0).cutoutString, cabParameterList(cabParameterActive).cabPartList(i).partOrientation, 0, 0, 0, 0, i, 0, 0, 0)
                            End If
                        End If
                    End If
                Next
                ' Draws the four frame members around the restored full footprint; only frame
                ' variants reach this.
                If boxRahmen = True And cabParameterList(cabParameterActive).cabTrimTopHeight >= 0 Then
                    ' Frame height comes from cabTrimTopHeight, except for PLFix which uses a
                    ' fixed height of 100 and a fixed thickness of 24 with its own material file.
                    Dim z As Double = cabParameterList(cabParameterActive).cabTrimTopHeight
                    cabParameterList(cabParameterActive).partType(60).partTypeThickness = cabParameterList(cabParameterActive).partType(7).partTypeThickness
                    cabParameterList(cabParameterActive).partType(60).partTypeMaterialName = cabParameterList(cabParameterActive).partType(7).partTypeMaterialName
                    If nameBoxTyp = "PLFix" Then
                        z = 100
                        cabParameterList(cabParameterActive).partType(60).partTypeThickness = 24
                        cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes = 24
                        cabParameterList(cabParameterActive).partType(60).partTypeMaterialName = ".\Palette.jpg"
                    End If
                    Dim area As cabArea
                    area = cabParameterList(cabParameterActive).cabAreaList(0)
                    Dim zHeight As Double = 128
                    ' Undo the frame shrink so the frame spans the full outer size again; area 0
                    ' is then re-widened using partType(60)'s thickness.
                    useCabDepth = useCabDepth + diffToPalette * 2
                    useCabWidth = useCabWidth + diffToPalette * 2

                    cabParameterList(cabParameterActive).cabAreaList(0).posXprop = cabParameterList(cabParameterActive).partType(60).partTypeThickness
                    cabParameterList(cabParameterActive).cabAreaList(0).widthprop = useCabWidth - cabParameterList(cabParameterActive).partType(60).partTypeThickness - cabParameterList(cabParameterActive).partType(60).partTypeThickness

                    ' Front and back members run the full width in XZ at Y = -thicknessGes and Y =
                    ' -useCabDepth, all starting at Z = zHeight.
                    drawPart(0, 0 - cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, zHeight, useCabWidth, cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, z, area.idCAprop, cabConstants.nameFrame, "XZ", area.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    drawPart(0, 0 - useCabDepth, zHeight, useCabWidth, cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, z, area.idCAprop, cabConstants.nameFrame, "XZ", area.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    ' Side members fit between them in YZ: length useCabDepth - thickness -
                    ' thicknessGes, e.g. 24 + 24 gives useCabDepth - 48 for PLFix.
                    drawPart(0, 0 - useCabDepth + cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, zHeight, cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, useCabDepth - cabParameterList(cabParameterActive).partType(60).partTypeThickness - cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, z, area.idCAprop, cabConstants.nameFrame, "YZ", area.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    drawPart(useCabWidth - cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, 0 - useCabDepth + cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, zHeight, cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, useCabDepth - cabParameterList(cabParameterActive).partType(60).partTypeThickness - cabParameterList(cabParameterActive).partType(60).partTypeThicknessGes, z, area.idCAprop, cabConstants.nameFrame, "YZ", area.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If
                ' The Nothing check must come first; StartsWith on a Nothing string would throw.
                If (Not cabParameterList(cabParameterActive).cabConnectionBlind Is Nothing) Then
                    If cabParameterList(cabParameterActive).cabConnectionBlind.StartsWith("ECK") Then
                        drawEckKappen(cabParameterList(cabParameterActive).cabAreaList(0))
                    End If
                End If
            ElseIf boxRahmen = True And openFront = True Then
                Dim z As Double = cabParameterList(cabParameterActive).cabTrimTopHeight
                cabParameterList(cabParameterActive).partType(60).partTypeThickness = cabParameterList(cabParameterActive).partType(7).partTypeThickness
                cabParameterList(cabParameterActive).partType(60).partTypeMaterialName = cabParameterList(cabParameterActive).partType(7).partTypeMaterialName
                If nameBoxTyp = "PLFix" Then
                    cabParameterList(cabParameterActive).partType(60).partTypeThickness = 24
                End If
                Dim area As cabArea
                area = cabParameterList(cabParameterActive).cabAreaList(0)
                Dim zHeight As Double = 128
                useCabDepth = useCabDepth + diffToPalette * 2
                useCabWidth = useCabWidth + diffToPalette * 2

                cabParameterList(cabParameterActive).cabAreaList(0).posXprop = cabParameterList(cabParameterActive).partType(60).partTypeThickness
                cabParameterList(cabParameterActive).cabAreaList(0).widthprop = useCabWidth - cabParameterList(cabParameterActive).partType(60).partTypeThickness - cabParameterList(cabParameterActive).partType(60).partTypeThickness
            End If
            ' Stacking: each extra copy clones every entity present now, including palette-less
            ' box parts and frame.
            If cabParameterList(cabParameterActive).cabParaNoVDprop > 1 Then
                ' Captured before cloning so the loop does not clone the copies it appends.
                Dim lastEntity As Integer = TelteDex2017.Model1.Entities.Count - 1
                For i As Integer = 0 To cabParameterList(cabParameterActive).cabParaNoVDprop - 1
                    For j = 0 To lastEntity
                        TelteDex2017.Model1.Entities.Add(TelteDex2017.Model1.Entities(j).Clone())
                        ' Copy i (from 0) is lifted by cabHeight + 1000 + i*(cabHeight + 10); with
                        ' cabHeight 800 that is 1800, then 2610.
                        TelteDex2017.Model1.Entities.Last.Translate(0, 0, cabHeight + 1000 + i * (cabHeight + 10))

                        Dim aktPart As Integer = TelteDex2017.Model1.Entities.Count - 1
                        Dim aktAreapart As Integer = TelteDex2017.Model1.Entities.Count - 1

                        ' Top entities, which were drawn raised by distTop, are lowered back by
                        ' distTop in every copy.
                        If firstArea > -1 And j >= firstArea And j <= lastPart Then
                            TelteDex2017.Model1.Entities.Last.Translate(0, 0, -distTop)

                        Else
                            ' Other entities are only lowered when their bounding box starts above
                            ' cabHeight, i.e. parts that sit at the raised top level.
                            If TelteDex2017.Model1.Entities(j).BoxMin.Z > cabHeight Then
                                TelteDex2017.Model1.Entities.Last.Translate(0, 0, -distTop)
                            End If

                        End If
                    Next
                    TelteDex2017.Model1.Refresh()
                Next
            End If
            '---------------------------------------------------
            If System.IO.File.Exists(nameNailsPosCSV) Then
                Kill(nameNailsPosCSV)
            End If
            ' Cleared before the palette routines run; the list is read after them to write the
            ' CSV.
            listNailPosCSV.Clear()
            'RV0122
            If cabParameterList(cabParameterActive).cabPlinthType = 0 Then
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 1 Then
                ' Dispatch order matters only for readability since the cases do not overlap; 0
                ' and unlisted values draw no palette, and both 600-699 and 8 use
                ' drawboxPalette05.
                drawboxPalette01(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType >= 100 And cabParameterList(cabParameterActive).cabPlinthType < 200 Then
                drawboxPalette06(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 2 Then
                drawboxPalette02(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType >= 200 And cabParameterList(cabParameterActive).cabPlinthType < 300 Then
                drawboxPalette07(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 3 Then
                drawboxPalette03(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 4 Then
                drawboxPalette00(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 6 Then
                drawboxPalette04(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType >= 600 And cabParameterList(cabParameterActive).cabPlinthType < 700 Then
                drawboxPalette05(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 8 Then
                drawboxPalette05(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 5 Then
                drawboxPalette0US01(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 7 Then
                drawboxPalette0US02(cabParameterList(cabParameterActive).cabAreaList(0))
            ElseIf cabParameterList(cabParameterActive).cabPlinthType >= 1000 And cabParameterList(cabParameterActive).cabPlinthType < 1300 Then
                drawboxPalette0US03(cabParameterList(cabParameterActive).cabAreaList(0))
            End If
            If listNailPosCSV.Count > 0 Then
                Dim lastx As Double = -999
                Dim aktCSVRow As String

                ' Points are sorted by X then Y so all Y values of one X end up in one row, e.g.
                ' (10,5), (10,7), (20,3) give rows "10;5;7" and "20;3".
                For Each pcnpos In listNailPosCSV.OrderBy(Function(p) (p.npX, p.npY)).ToList()
                    ' Points with X or Y equal to zero are skipped entirely.
                    If pcnpos.npX <> 0 And pcnpos.npY <> 0 Then
                        If lastx = pcnpos.npX Then
                            aktCSVRow = aktCSVRow + ";" + pcnpos.npY.ToString
                        Else
                            ' A new X writes out the row built so far before starting a new one
                            ' with that X.
                            appendToFile(nameNailsPosCSV, aktCSVRow)
                            lastx = pcnpos.npX
                            aktCSVRow = pcnpos.npX.ToString + ";" + pcnpos.npY.ToString
                        End If
                    End If
                Next
                ' The last row is still open after the loop and has to be written here.
                If aktCSVRow IsNot Nothing Then
                    appendToFile(nameNailsPosCSV, aktCSVRow)
                End If

            End If

            '---------------------------------------------------
            If startBox = True And openFront = False Then
                ' Arrows sit at the top centre pointing +Z, the right face centre pointing +X and
                ' the back face centre pointing -Y, all offset by the cabinet position.
                drawArrowTC(New Point3D(Val(cabParameterList(cabParameterActive).cabPosXprop) + useCabWidth / 2, Val(cabParameterList(cabParameterActive).cabPosYprop) + (-useCabDepth / 2), Val(cabParameterList(cabParameterActive).cabPosZprop) + useCabHeight), 200, 80, 50, 70, New Vector3D(0, 0, 1), "ArrowCabHeight", 0)
                drawArrowTC(New Point3D(Val(cabParameterList(cabParameterActive).cabPosXprop) + useCabWidth, Val(cabParameterList(cabParameterActive).cabPosYprop) + (-useCabDepth / 2), Val(cabParameterList(cabParameterActive).cabPosZprop) + useCabHeight / 2), 200, 80, 50, 70, New Vector3D(1, 0, 0), "ArrowCabWidth", 0)
                drawArrowTC(New Point3D(Val(cabParameterList(cabParameterActive).cabPosXprop) + useCabWidth / 2, Val(cabParameterList(cabParameterActive).cabPosYprop) + (-useCabDepth), Val(cabParameterList(cabParameterActive).cabPosZprop) + useCabHeight / 2), 200, 80, 50, 70, New Vector3D(0, -1, 0), "ArrowCabEndLeft", 0)
                ' The cube spans the cabinet bounds grown by 1 in each direction, using the
                ' restored useCab sizes.
                TelteDex2017.drawCubesTC(cabParameterList(cabParameterActive).cabPosXprop - 1, cabParameterList(cabParameterActive).cabPosYprop - useCabDepth - 1, cabParameterList(cabParameterActive).cabPosZprop - 1, cabParameterList(cabParameterActive).cabPosXprop + useCabWidth + 1, cabParameterList(cabParameterActive).cabPosYprop + 1, cabParameterList(cabParameterActive).cabPosZprop + useCabHeight + 1)
            End If
            Dim mymesh As devDept.Eyeshot.Entities.Mesh
            ' A sphere of radius 30 with 8 by 8 subdivisions, added at the origin in AliceBlue
            ' after everything else.
            mymesh = devDept.Eyeshot.Entities.Mesh.CreateSphere(30, 8, 8)
            TelteDex2017.Model1.Entities.Add(mymesh, Drawing.Color.AliceBlue)
        End If
    End Sub

End Module
