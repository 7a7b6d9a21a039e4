' Computes the position and size of side panels and horizontal dividers for the cabinet selected
' by globalVars.cabParameterActive, and passes them to drawPart. It then links the new part to
' cabinet areas through the cabDrawing idFront, idTop, idBack and idBottom add helpers. All state
' is shared through globalVars: cabAreaList supplies the area geometry, and cabPartList.Count - 1
' is read right after each drawPart call as the index of the part just drawn, so every link call
' must follow its drawPart call. drawcabSideLeftLeft either cuts the left side into pieces around
' open areas or draws it as one piece. drawcabSideRightLeft derives offsets and a thickness from
' neighbouring areas, and drawcabHorizontalDividerLeft draws a divider and passes the parent
' area's links on to the area after it.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry


Partial Module cabDrawingLeft
    ''' <summary>
    ''' Draws the left side for cabAreaIn. Offsets read from neighbouring areas shorten or extend
    ''' the panel. If open areas share the first left area's Y position, the side is cut into pieces
    ''' between them; otherwise one piece is drawn and linked as the front of the area at
    ''' firstAreaIDLeft.
    ''' </summary>
    Public Sub drawcabSideLeftLeft(ByVal cabAreaIn As cabArea)
        Dim xpos As Double = 0
        Dim ypos As Double = 0
        Dim thickness As Double = 0
        Dim overlapLeft As Double = 0
        Dim overlapTop As Double = 0
        Dim plinthOverlapFront As Double = 0

        ' A side marked as deleted is still drawn when cabEndLeftprop is 5; otherwise the method
        ' returns without drawing.
        If globalVars.cabParameterList(globalVars.cabParameterActive).leftDeleted = True Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop <> 5 Then
                Exit Sub
            End If
        End If

        overlapTop = 0
        plinthOverlapFront = 0

        ' With cabPlinthType 1 the panel reaches down by the plinth height. A nonzero zDiffBottom
        ' on area 1 later replaces this value.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 Then
            plinthOverlapFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight

        End If

        ' Area index 1 is read only when the list has at least two entries. Each nonzero offset
        ' overwrites its default, and zero keeps the earlier value. zDiffBottom is negated, so
        ' zDiffBottom -20 gives plinthOverlapFront 20: the single piece then starts 20 lower and
        ' is 20 taller.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > 1 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.zDiffTop <> 0 Then
                overlapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.zDiffTop
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.zDiffBottom <> 0 Then
                plinthOverlapFront = -globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.zDiffBottom
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffFront <> 0 Then
                overlapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffFront
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffBack <> 0 Then
                Dim overlapRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.yDiffBack
            End If

        End If
        ' The area after firstAreaIDLeft runs second, so its nonzero values win over those from
        ' area 1. The Count - 1 guard makes sure index firstAreaIDLeft + 1 exists.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1 > globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft + 1).cabAreaParameters.zDiffTop <> 0 Then
                overlapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft + 1).cabAreaParameters.zDiffTop
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft + 1).cabAreaParameters.yDiffFront <> 0 Then
                overlapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft + 1).cabAreaParameters.yDiffFront
            End If
        End If
        ' When cabEndLeftLeftprop is 4 and both angle distances are positive, the depth distance
        ' is added to overlapLeft, which narrows the panel because its width is computed as width
        ' + xpos - overlapLeft.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLeftprop = 4 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthLeftprop > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthLeftprop > 0 Then
            overlapLeft = overlapLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthLeftprop
        End If

        ' xpos moves the panel start back (posX - xpos) and widens it by the same amount. For
        ' example, partType(9) thickness 8 and cabDistanceBack 10 give xpos 18, and cabDetailBack
        ' 3 brings it down to 10. The cabDetailBack 3 step does not depend on the level check, so
        ' xpos can reach -8.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
            xpos = xpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
            xpos = xpos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
        End If
        ' ypos is how far the panel reaches below the area's bottom, and thickness is how far it
        ' reaches above the area's top. They start from the partType(2) and partType(1)
        ' thicknesses and are zeroed when the matching detail flag is not 1.
        ypos = globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness
        thickness = globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop <> 1 Then
            thickness = 0
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop <> 1 Then
            ypos = 0
        Else
            ' With bottom detail 1, ypos also grows by a depth. By default this is
            ' cabOverlapBottomLeftLeft. With edge automatics and top detail 1, it is
            ' cabOverlapBottomRight plus the partType(6) left edge thickness, or plus
            ' cabDistanceEdgeAutomatics when that is positive. For example, 19 + (2 + 1) gives
            ' ypos 22.
            Dim depth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeftLeft
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailEdgeAutomatics = True And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1 Then
                depth = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeEdgeLeft.edgeThickness
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                    depth = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceEdgeAutomatics
                End If
            End If
            ypos = ypos + depth
        End If
        ' overlapTop from the neighbour is added first. Then, if this area's zDiffTop is negative
        ' and the next area's value is higher, the step between them is added as well. For
        ' example, -30 here and -10 next adds 20.
        thickness = thickness + overlapTop
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1 > globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft AndAlso (cabAreaIn.cabAreaParameters.zDiffTop < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop > cabAreaIn.cabAreaParameters.zDiffTop) Then
            thickness = thickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop - cabAreaIn.cabAreaParameters.zDiffTop
        End If

        ' The panel thickness defaults to partType(5). If a backup part exists whose partIDStr
        ' matches the name built from area 0's areaIDString, partDividedStr, nameSeiteLinks and
        ' "XZ", the first match's panel thickness is used instead.
        Dim thicknessPF As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
        Dim partName As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.areaIDString & "_part" & globalVars.partDividedStr & "_" & cabConstants.nameSeiteLinks & "XZ"
        Dim cabPartsBackupList1 As List(Of cabPartsParameter) = globalVars.cabPartsBackupList.Where(Function(p) p.partIDStr = partName).ToList
        If cabPartsBackupList1.Count > 0 Then
            thicknessPF = cabPartsBackupList1(0).partMaterialPanel.panelThickness
        End If
        ' Open areas whose posY lies within 0.01 of the first left area's posY are collected and
        ' sorted by posZ. If any exist, the side is drawn as separate pieces in the gaps between
        ' them, and the method ends without reaching the single-piece path.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > 1 Then
            Dim cabAreaList1 As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(a) Math.Abs(a.posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop) < 0.01 And a.cabAreaParameters.openArea = True).ToList
            Dim cabAreaListOrd As List(Of cabArea) = cabAreaList1.OrderBy(Function(b) b.posZprop).ToList
            If cabAreaListOrd.Count > 0 Then
                ' positionZ is the bottom of the next piece and heightM is the top of the whole
                ' side. For example, posZ 100, height 700, ypos 19 and thickness 19 give positionZ
                ' 81 and heightM 819.
                Dim positionZ As Double = cabAreaIn.posZprop - ypos
                Dim heightM As Double = positionZ + cabAreaIn.heightprop + ypos + thickness
                Dim heightCa1 As Double = cabAreaIn.heightprop
                Dim firstPartLeft As Integer = -1
                Dim lastPartLeft As Double = -1
                For Each cabAreaI1 As cabArea In cabAreaListOrd
                    ' Each piece runs from positionZ up to the bottom of the open area, and pieces
                    ' of 50 or less are skipped. positionZ then jumps to the top of the open area.
                    ' Continuing the example, an open area at posZ 300 with height 200 gives a
                    ' piece from 81 with height 219, and positionZ becomes 500.
                    heightCa1 = cabAreaI1.posZprop - positionZ
                    If cabAreaI1.posZprop - positionZ > 50 Then
                        drawPart(cabAreaIn.posXprop - xpos, cabAreaIn.posYprop - thicknessPF, positionZ, cabAreaIn.widthprop + xpos - overlapLeft, thicknessPF, heightCa1, cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        If firstPartLeft = -1 Then
                            firstPartLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        End If
                    End If
                    positionZ = cabAreaI1.posZprop + cabAreaI1.heightprop
                Next
                ' The last piece runs from the top of the final open area to heightM, for example
                ' 819 - 500 = 319. It is drawn only if it is taller than the partType(1)
                ' partTypeThicknessGes plus 1.
                heightCa1 = heightM - positionZ
                If heightCa1 > globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes + 1 Then
                    drawPart(cabAreaIn.posXprop - xpos, cabAreaIn.posYprop - thicknessPF, positionZ, cabAreaIn.widthprop + xpos - overlapLeft, thicknessPF, heightCa1, cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If
                ' firstPartLeft to lastPartLeft is the range of cabPartList indexes scanned next.
                ' If the loop drew nothing, the range falls back to the last index alone, and -1
                ' means cabPartList is empty, so the method returns.
                lastPartLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                If firstPartLeft = -1 Then
                    firstPartLeft = CInt(lastPartLeft)
                    If firstPartLeft = -1 Then
                        Exit Sub
                    End If
                End If
                ' For each open area, a piece in the range that starts at or below the area's top
                ' and ends above it is the piece directly above that area, and its index is
                ' recorded as that area's front.
                Dim cabAreaListOpen As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(a) Math.Abs(a.posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop) < 0.01 And a.cabAreaParameters.openArea = True).ToList
                Dim cabAreaListOrd1 As List(Of cabArea) = cabAreaListOpen.OrderBy(Function(b) b.posZprop).ToList
                For Each cabAreaLast1 As cabArea In cabAreaListOrd1
                    ' lastPartLeft is held as a Double, so CInt turns it back into an index for
                    ' the loop bound.
                    For i As Integer = firstPartLeft To CInt(lastPartLeft)
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(i).posZprop <= cabAreaLast1.posZprop + cabAreaLast1.heightprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(i).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(i).lengthZprop > cabAreaLast1.posZprop + cabAreaLast1.heightprop Then
                            cabDrawing.cabParameterList_cabAreaList_idFrontprop_Add(globalVars.cabParameterActive, cabAreaLast1.idCAprop, i)
                        End If
                    Next
                Next

                Exit Sub
            End If
        End If


        ' Single-piece path, skipped entirely when cabEndLeftprop is 6. For area 0, the geometry
        ' comes from the area at firstAreaIDLeft and X comes from cabPosXprop. With cabDetailBack
        ' 3, overlapLeft drops by cabEndLeftDepthprop minus that area's width, so a depth of 600
        ' with a width of 560 widens the piece by 40.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop <> 6 Then
            If cabAreaIn.idCAprop = 0 Then
                Dim cabAreaLeft1 As cabArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                    overlapLeft = overlapLeft - (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - cabAreaLeft1.widthprop)
                End If
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + 0, cabAreaLeft1.posYprop - thicknessPF, cabAreaLeft1.posZprop - ypos - plinthOverlapFront, cabAreaLeft1.widthprop + xpos - overlapLeft, thicknessPF, cabAreaLeft1.heightprop + ypos + thickness + plinthOverlapFront, cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                cabDrawing.cabParameterList_cabAreaList_idFrontprop_Add(globalVars.cabParameterActive, globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                Exit Sub
            End If
            ' For other areas, one piece spans from the area bottom minus ypos and
            ' plinthOverlapFront up to the area top plus thickness. It is linked as the front of
            ' firstAreaIDLeft, not of cabAreaIn.
            drawPart(cabAreaIn.posXprop - xpos, cabAreaIn.posYprop - thicknessPF, cabAreaIn.posZprop - ypos - plinthOverlapFront, cabAreaIn.widthprop + xpos - overlapLeft, thicknessPF, cabAreaIn.heightprop + ypos + thickness + plinthOverlapFront, cabAreaIn.idCAprop, cabConstants.nameSeiteLinks, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
            cabDrawing.cabParameterList_cabAreaList_idFrontprop_Add(globalVars.cabParameterActive, globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)

        End If
    End Sub
    ''' <summary>
    ''' Uses the same deleted check as the left side, with cabEndRightprop 5. zDiffTop and
    ''' yDiffFront are read from area cabParaNoVDprop + 1 without a count guard, so that index and
    ''' idCAprop + 1 must exist. xpos follows the same rule as the left side.
    ''' </summary>
    Public Sub drawcabSideRightLeft(ByVal cabAreaIn As cabArea)
        Dim xpos As Double = 0
        Dim thickness As Double = 0
        Dim rightOverlapLeft As Double = 0
        Dim rightOverlapTop As Double = 0

        If globalVars.cabParameterList(globalVars.cabParameterActive).rightDeleted = True Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop <> 5 Then
                Exit Sub
            End If
        End If

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 Then
            Dim plinthOverlapFront As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight

        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop + 1).cabAreaParameters.zDiffTop <> 0 Then
            rightOverlapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop + 1).cabAreaParameters.zDiffTop
        End If

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop + 1).cabAreaParameters.yDiffFront <> 0 Then
            rightOverlapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop + 1).cabAreaParameters.yDiffFront
        End If

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
            xpos = xpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
            xpos = xpos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
        End If
        Dim ypos As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness

        thickness = globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness
        thickness = thickness + rightOverlapTop
        ' The step rule matches the left side: a zDiffTop of -30 here and -10 on the next area
        ' raises thickness by 20, on top of the partType(1) thickness and rightOverlapTop.
        If cabAreaIn.cabAreaParameters.zDiffTop < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop > cabAreaIn.cabAreaParameters.zDiffTop Then
            thickness = thickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).cabAreaParameters.zDiffTop - cabAreaIn.cabAreaParameters.zDiffTop
        End If
    End Sub
    ''' <summary>
    ''' Draws a horizontal divider on top of cabAreaIn, links it as that area's top, copies the
    ''' parent's links, and links it as the bottom of the following area.
    ''' </summary>
    Public Sub drawcabHorizontalDividerLeft(ByVal cabAreaIn As cabArea)
        Dim xpos As Double = 0
        Dim partLW As String
        Dim horOverlapBack As Double
        Dim horOverlapFront As Double
        xpos = 0
        ' idCI 0 selects nameZwischenBoden, which extends back by xpos under the same level rule
        ' as the sides. cabDetailBack 3 subtracts the partType(9) thickness again, and 5 resets
        ' xpos to 0. Any other idCI gives nameFachBoden with xpos 0.
        If cabAreaIn.idCI = 0 Then
            partLW = cabConstants.nameZwischenBoden
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
                xpos = xpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                    xpos = xpos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 Then
                    xpos = 0
                End If
            End If
        Else
            partLW = cabConstants.nameFachBoden
        End If
        ' A non-positive offsetBack is subtracted from the back overlap, so overlapHorizontalBack
        ' 2 with offsetBack -5 gives 7, while a positive offsetBack is ignored here. The front
        ' overlap is negated, so the width formula adds it: width + xpos + back +
        ' overlapHorizontalFront.
        If cabAreaIn.cabAreaParameters.offsetBack <= 0 Then
            horOverlapFront = -cabAreaIn.cabAreaParameters.overlapHorizontalFront
            horOverlapBack = cabAreaIn.cabAreaParameters.overlapHorizontalBack - cabAreaIn.cabAreaParameters.offsetBack

        Else
            horOverlapFront = -cabAreaIn.cabAreaParameters.overlapHorizontalFront
            horOverlapBack = cabAreaIn.cabAreaParameters.overlapHorizontalBack
        End If
        ' A nameFachBoden divider is set back at the front by the parent's offsetInterior, or by
        ' cabOffsetInterior when the parent's value is 0. An offset of 20 shortens the divider by
        ' 20.
        If partLW = cabConstants.nameFachBoden Then

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior = 0 Then
                horOverlapFront = horOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabOffsetInterior
            Else
                horOverlapFront = horOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
            End If

        End If
        ' If the parent's top minus offsetBackTop lies below the divider's top, xpos is reset to
        ' partType(9) thickness plus cabDistanceBack. This overrides the earlier values, including
        ' 0 for nameFachBoden.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetBackTop < cabAreaIn.posZprop + cabAreaIn.heightprop Then
            xpos = globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
        End If
        ' The divider sits at the area's top (posZ + height) in the XY plane with the partType(3)
        ' thickness, and the index of the new part is recorded as the top of cabAreaIn.
        drawPart(cabAreaIn.posXprop - xpos - horOverlapBack, cabAreaIn.posYprop, cabAreaIn.posZprop + cabAreaIn.heightprop, cabAreaIn.widthprop + xpos + horOverlapBack - horOverlapFront, cabAreaIn.depthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness, cabAreaIn.idCAprop, partLW, "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
        cabDrawing.cabParameterList_cabAreaList_idTopprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
        ' cabAreaIn inherits only the parent's first front and back links. The bottom link is
        ' inherited only when the area is first in its row.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 Then
            cabDrawing.cabParameterList_cabAreaList_idFrontprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop(0))
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop.Count > 0 Then
            cabDrawing.cabParameterList_cabAreaList_idBackprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop(0))
        End If
        If cabAreaIn.firstInRowprop = True Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBottomprop.Count > 0 Then
                cabDrawing.cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBottomprop(0))
            End If
        End If
        ' If the next area's idSubAreaprop is 10 or more, the target is idCAprop + 2 and it is
        ' linked only when it is last in its row. Otherwise, idCAprop + 1 always gets the divider
        ' as its bottom, plus the parent's links when it is last in its row. Both indexes must
        ' exist in cabAreaList.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).idSubAreaprop >= 10 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 2).lastInRowprop = True Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 Then
                    cabDrawing.cabParameterList_cabAreaList_idFrontprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop(0))
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop.Count > 0 Then
                    cabDrawing.cabParameterList_cabAreaList_idBackprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop(0))
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Count > 0 Then
                    cabDrawing.cabParameterList_cabAreaList_idTopprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop(0))
                End If
                ' The divider just drawn becomes the bottom of the following area, and the
                ' parent's front, back and top links copied above close off that area.
                cabDrawing.cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop + 2, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                Exit Sub
            End If
        Else
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idCAprop + 1).lastInRowprop = True Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 Then
                    cabDrawing.cabParameterList_cabAreaList_idFrontprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop(0))
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop.Count > 0 Then
                    cabDrawing.cabParameterList_cabAreaList_idBackprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop(0))
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Count > 0 Then
                    cabDrawing.cabParameterList_cabAreaList_idTopprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop(0))
                End If
                cabDrawing.cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
                Exit Sub
            End If
            ' An area that is not last in its row gets only the divider as its bottom, without the
            ' parent's links.
            cabDrawing.cabParameterList_cabAreaList_idBottomprop_Add(globalVars.cabParameterActive, cabAreaIn.idCAprop + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1)
        End If
    End Sub
End Module
