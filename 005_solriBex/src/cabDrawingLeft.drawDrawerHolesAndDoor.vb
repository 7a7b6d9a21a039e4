' Generates drilling records for drawer hardware and door hinges and appends them to parts of the
' active cabinet in globalVars.cabParameterList at cabParameterActive, so that index must point at
' the cabinet being drawn. drawDrawerHolesLeft turns each hole of a drawer definition into a
' Drilling on the panel named by the hole's reference ID, and for reference IDs from 20 up it adds
' a second hole measured from the opposite end. drawDoorLeft picks a hinge definition from how far
' the door overlaps the area edge, works out hinge heights and, when the cabinet has a 32-pitch
' hole row, snaps them to it. It then calls drawDoorHolesLeft once per hinge, which places that
' hinge's holes on the back part, the front part or the door part.
Partial Module cabDrawingLeft
    ''' <summary>
    ''' Lists the drawer hardware once, then walks createDrawer.drawerHoles in order and appends a
    ''' Drilling for each hole pointing in -X or -Y. Holes pointing in +X or +Y, or with neither X
    ''' nor Y at magnitude 1, produce no drilling. The passed reference values only seed the
    ''' positions: a hole whose reference ID is outside 0–5 and 20–25 reuses whatever positions the
    ''' previous hole set.
    ''' </summary>
    Public Sub drawDrawerHolesLeft(ByVal cabAreaIn As cabArea, ByVal createDrawer As cncDrawers, ByVal referencePosXL1 As Double, ByVal referencePosXL2 As Double, ByVal referencePosXR1 As Double, ByVal referencePosXR2 As Double, ByVal referencePosY1 As Double, ByVal referencePosZ1 As Double, ByVal idPanelBack As Integer, ByVal idPanelFront As Integer, ByVal idPanelSideLeft As Integer, ByVal idPanelSideRight As Integer, ByVal idPanelBottom As Integer, ByVal idPanelDrawerFront As Integer)
        Dim referencePosXL As Double = referencePosXL1
        Dim referencePosXR As Double = referencePosXR1
        Dim referencePosY As Double = referencePosY1
        Dim referencePosZ As Double = referencePosZ1
        Dim idLeft As Integer

        Dim idRightKeep As Integer = idPanelDrawerFront
        Dim idRight As Integer

        ' -1 means no panel chosen yet; each direction branch replaces it with a default part
        ' index before cabPartList is indexed.
        Dim idPartReference As Integer = -1
        Dim holeTyp As Integer
        ' Running hole counter used as the drilling name suffix. It advances for every hole,
        ' drilled or not, so a hole and its mirrored twin share one name such as drawerName_3.
        Dim postnr As Integer = 0

        ' An area with idCI = 0 takes its own first back and front part; any other area takes them
        ' from its parent area in the active cabinet. idRight is the default target for -X holes,
        ' and idLeft receives mirrored -X holes.
        If cabAreaIn.idCI = 0 Then
            idLeft = cabAreaIn.idBackprop(0)
            idRight = cabAreaIn.idFrontprop(0)
        Else
            idLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop(0)
            idRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop(0)
        End If

        idPanelDrawerFront = idRightKeep

        ' Hardware is listed once per call, however many holes follow.
        cabDrawing.addHWtoPartList(createDrawer.drawerName, createDrawer.drawerPrice, createDrawer.drawerDescription, 0, "", False)

        For Each createHole As cncHoles In createDrawer.drawerHoles
            ' Reset for each hole so one hole's panel choice never leaks into the next; the
            ' reference positions are not reset.
            idPartReference = -1
            ' 0/20 use the cabinet area itself, 1/21 and 2/22 the front panel, 3/23 the back
            ' panel, 4/24 the drawer front and 5/25 the bottom. The width and thickness added
            ' always come from the back panel. 0/20 take referencePosZ1.
            If createHole.holeReferenceID = 0 Or createHole.holeReferenceID = 20 Then
                ' Reference 0/20 works in the area's own frame. The drawer's X runs along the
                ' area's Y axis from posY to posY + depth, and the Y reference is the area's right
                ' edge posX + width. Example: posY 20 and depth 560 give XL 20 and XR 580.
                referencePosZ = referencePosZ1
                referencePosXL = cabAreaIn.posYprop
                referencePosXR = cabAreaIn.posYprop + cabAreaIn.depthprop
                referencePosY = cabAreaIn.posXprop + cabAreaIn.widthprop
            ElseIf createHole.holeReferenceID = 1 Or createHole.holeReferenceID = 21 Then
                ' References 1/21 and 2/22 are computed identically from the front panel's
                ' position.
                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posYprop
                referencePosXR = referencePosXL + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partWidth
                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partThickness
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop
                idPartReference = idPanelFront
            ElseIf createHole.holeReferenceID = 2 Or createHole.holeReferenceID = 22 Then
                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posYprop
                referencePosXR = referencePosXL + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partWidth
                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partThickness
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop
                idPartReference = idPanelFront
            ElseIf createHole.holeReferenceID = 3 Or createHole.holeReferenceID = 23 Then
                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posYprop
                referencePosXR = referencePosXL + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partWidth
                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partThickness
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posZprop
                idPartReference = idPanelBack
            ElseIf createHole.holeReferenceID = 4 Or createHole.holeReferenceID = 24 Then
                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posYprop
                referencePosXR = referencePosXL + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partWidth
                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partThickness
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posZprop
                idPartReference = idPanelDrawerFront
            ElseIf createHole.holeReferenceID = 5 Or createHole.holeReferenceID = 25 Then
                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posYprop
                referencePosXR = referencePosXL + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partWidth
                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partThickness
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posZprop
                idPartReference = idPanelBottom
            End If

            ' Each Drilling gets an entry point (three values) and then that point moved depth
            ' units along the hole direction. The first axis comes from referencePosY minus
            ' holePosY and the second from referencePosXL plus holePosX, so the hardware's X
            ' offset runs along the cabinet's second axis. Example: XL 20, holePosX 37 and depth
            ' 12 give 57 to 45.
            If Math.Abs(createHole.holeDirection.x) = 1 Then
                If createHole.holeDirection.x = -1 Then
                    holeTyp = 1001
                    ' With no explicit panel, a -X hole goes to idRight, the front part of the
                    ' area or its parent.
                    If idPartReference = -1 Then
                        idPartReference = idRight
                    End If
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartReference).partDrillings.Add(New cabParts.Drilling(referencePosY - createHole.holePosY, referencePosXL + createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY - createHole.holePosY, referencePosXL + createHole.holePosX + createHole.holeDirection.x * createHole.holeDepth, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createDrawer.drawerName & "_" & postnr, holeTyp))
                End If
            ElseIf Math.Abs(createHole.holeDirection.y) = 1 Then
                ' A -Y hole keeps the X offset from XL and moves the first coordinate by depth.
                ' Example: Y 600, holePosY 9 and depth 10 give 591 to 581.
                If createHole.holeDirection.y = -1 Then
                    holeTyp = 1001
                    ' With no explicit panel, a -Y hole goes to the drawer front passed in.
                    If idPartReference = -1 Then
                        idPartReference = idPanelDrawerFront
                    End If
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartReference).partDrillings.Add(New cabParts.Drilling(referencePosY - createHole.holePosY, referencePosXL + createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY - createHole.holePosY + createHole.holeDirection.y * createHole.holeDepth, referencePosXL + createHole.holePosX, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createDrawer.drawerName & "_" & postnr, holeTyp))
                End If
            End If

            ' IDs of 20 and above add a twin hole. It uses the same offsets, measured back from
            ' referencePosXR instead of forward from referencePosXL, so it lands at the other end
            ' of the drawer width.
            If createHole.holeReferenceID >= 20 Then
                If Math.Abs(createHole.holeDirection.x) = 1 Then
                    If createHole.holeDirection.x = -1 Then
                        ' The mirrored -X hole runs toward the higher second coordinate and is
                        ' typed 1000, while the first is 1001. Example: XR 580, holePosX 37 and
                        ' depth 12 give 543 to 555.
                        holeTyp = 1000
                        ' The first block may already have replaced -1 with idRight, so idRight
                        ' from a reference without a panel also sends the mirrored hole to the
                        ' back part. A hole on an explicit panel stays on that panel.
                        If idPartReference = -1 Or (idPartReference = idRight And (createHole.holeReferenceID < 21 Or createHole.holeReferenceID > 25)) Then
                            idPartReference = idLeft
                        End If
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartReference).partDrillings.Add(New cabParts.Drilling(referencePosY - createHole.holePosY, referencePosXR - createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY - createHole.holePosY, referencePosXR - createHole.holePosX - createHole.holeDirection.x * createHole.holeDepth, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createDrawer.drawerName & "_" & postnr, holeTyp))
                    End If
                ElseIf Math.Abs(createHole.holeDirection.y) = 1 Then
                    If createHole.holeDirection.y = -1 Then
                        ' The mirrored -Y hole keeps the first hole's first coordinate and
                        ' direction; only its second coordinate comes from XR, and it falls back
                        ' to the drawer front in the same way.
                        holeTyp = 1001
                        If idPartReference = -1 Then
                            idPartReference = idPanelDrawerFront
                        End If
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartReference).partDrillings.Add(New cabParts.Drilling(referencePosY - createHole.holePosY, referencePosXR - createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY - createHole.holePosY + createHole.holeDirection.y * createHole.holeDepth, referencePosXR - createHole.holePosX, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createDrawer.drawerName & "_" & postnr, holeTyp))
                    End If
                End If
            End If

            postnr += 1
        Next
    End Sub

    ''' <summary>
    ''' Chooses the hinge definition and the usable hinge range, spaces the hinges between the
    ''' bottom and top distances, and calls drawDoorHolesLeft once per hinge, bottom to top.
    ''' doorHingePos 1 compares the door against the area's left edge and 2 against its right edge.
    ''' frontUsed supplies a Z shift for each hinge.
    ''' </summary>
    Public Sub drawDoorLeft(ByVal cabAreaIn As cabArea, ByVal doorHeight As Double, ByVal doorPosZ As Double, ByVal doorPosY As Double, ByVal doorPosX1 As Double, ByVal doorPosX2 As Double, ByVal doorHingePos As Integer, ByVal frontUsed As cabAreaParameter.front, Optional ByVal angleFront As Double = 0)
        ' Cabinet-wide hinge name; below, only a non-empty area-specific name replaces it.
        Dim hingeOnlayName As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayName
        Dim hingePos As Integer
        Dim doorCutout As Double

        ' Codes 101 and 102 keep the cabinet hinge name and use the front part's Z length as
        ' cutout, then continue as side 2 or side 1 respectively; the edge comparison below is
        ' skipped for them.
        If doorHingePos = 101 Then
            doorCutout = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).lengthZprop
            hingePos = 1
            doorHingePos = 2
        ElseIf doorHingePos = 102 Then
            doorCutout = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).lengthZprop
            hingePos = 1
            doorHingePos = 1
        Else
            ' Side 1 compares the door's left edge doorPosX1 with the area's posX. More than 8
            ' beyond it means onlay, 0–8 beyond means half onlay, and inside means inlay; exactly
            ' equal keeps the cabinet name. Example: with posX 500, a doorPosX1 of 490 gives
            ' onlay, 495 gives half onlay and 505 gives inlay.
            If doorHingePos = 1 Then
                doorCutout = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).lengthZprop
                If doorPosX1 < cabAreaIn.posXprop - 8 Then
                    If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then
                        hingeOnlayName = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                    End If
                    hingePos = 1
                ElseIf doorPosX1 < cabAreaIn.posXprop Then
                    If cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName <> "" Then
                        hingeOnlayName = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                    End If
                    hingePos = 2
                ElseIf doorPosX1 > cabAreaIn.posXprop Then
                    If cabAreaIn.cabAreaParameters.areaHingeInlayName <> "" Then
                        hingeOnlayName = cabAreaIn.cabAreaParameters.areaHingeInlayName
                    End If
                    hingePos = 3
                End If
            ElseIf doorHingePos = 2 Then
                ' Side 2 uses the back part's Z length as cutout, or the full door height when the
                ' area has no back part.
                If cabAreaIn.idBackprop.Count > 0 Then
                    doorCutout = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBackprop(0)).lengthZprop
                Else
                    doorCutout = doorHeight
                End If
                ' Same three bands as side 1, measured outward from the area's right edge posX +
                ' width using doorPosX2.
                If doorPosX2 > cabAreaIn.posXprop + cabAreaIn.widthprop + 8 Then
                    If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then
                        hingeOnlayName = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                    End If
                    hingePos = 1
                ElseIf doorPosX2 > cabAreaIn.posXprop + cabAreaIn.widthprop Then
                    If cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName <> "" Then
                        hingeOnlayName = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                    End If
                    hingePos = 2
                ElseIf doorPosX2 < cabAreaIn.posXprop + cabAreaIn.widthprop Then
                    If cabAreaIn.cabAreaParameters.areaHingeInlayName <> "" Then
                        hingeOnlayName = cabAreaIn.cabAreaParameters.areaHingeInlayName
                    End If
                    hingePos = 3
                End If
            End If
        End If

        ' doorCutout is still 0 here when doorHingePos was none of 1, 2, 101 or 102.
        Dim doorCutoutValue As Double = cabMath.minWert(doorCutout, doorHeight)
        ' When the last part in the list has a bottom polygon, its Z values can shorten the hinge
        ' range. Side 1 reads the second-to-last point and side 2 the point at index 2, so the
        ' polygon needs at least three points. If that Z minus doorPosZ is below doorHeight, it
        ' becomes the range. Example: Z 900, doorPosZ 100 and doorHeight 900 give 800.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom IsNot Nothing Then
            Dim maxPosZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom.Count - 2).z
            Dim minPosZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(2).z
            If (maxPosZ - doorPosZ) < doorHeight And doorHingePos = 1 Then
                doorCutoutValue = (maxPosZ - doorPosZ)
            ElseIf (minPosZ - doorPosZ) < doorHeight And doorHingePos = 2 Then
                doorCutoutValue = (minPosZ - doorPosZ)
            End If
        End If

        ' Local copies, so the grid snapping below can shift them without changing the cabinet
        ' settings. hingeCount and the spacing further down still read the cabinet values.
        Dim getHingeDistBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom
        Dim getHingeDistTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop

        ' Snapping applies only to row types 1–3 with a pitch of exactly 32 and a front distance
        ' strictly between 30 and 40. The reference Z sits half a pitch (16) above the row start.
        ' Type 1 measures from the first area's posZ, types 2 and 3 from this area's posZ, and the
        ' equal-distance option from this area's firstHolePosZ.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist = 32 And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistFront < 40 And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistFront > 30 Then
            Dim holePosZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3 Then
                holePosZ = cabAreaIn.posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesEqualDist And (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) Then
                holePosZ = cabAreaIn.firstHolePosZ + globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist / 2
            End If
            ' Lowers the bottom distance by the remainder so the bottom hinge sits a whole number
            ' of pitches above the reference. Example: doorPosZ 100, distance 80 and reference 53
            ' give 127 Mod 32 = 31, so the distance becomes 49 and the hinge sits at 149, which is
            ' 96 above. VB Mod keeps the sign of the dividend, so a hinge below the reference
            ' gives a negative remainder and the distance grows instead.
            Dim restValue As Double = ((doorPosZ + getHingeDistBottom) - holePosZ) Mod 32
            getHingeDistBottom = getHingeDistBottom - restValue
            restValue = ((doorPosZ + doorCutoutValue - getHingeDistTop) - (doorPosZ + getHingeDistBottom)) Mod 32
            getHingeDistTop = getHingeDistTop - restValue
        End If

        ' Last part index, moved back four places when a front frame exists. drawDoorHolesLeft
        ' searches downward from here for the nearest door part. Example: 20 parts with a front
        ' frame give 15.
        Dim countPartList As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrame = True Then
            countPartList = countPartList - 4
        End If
        ' Like treats hingeOnlayName as a pattern, so wildcards in it are honoured; the last
        ' matching hinge is used at every position.
        Dim listHinges = (From foundItems In globalVars.cabCNCHingesList Where foundItems.hingeName Like hingeOnlayName).ToList
        ' Number of gaps no larger than cabHingeMaxDist between the cabinet's bottom and top
        ' distances; the loop below places hingeCount + 2 hinges. Example: height 720, distances
        ' 100 and 100, and max 400 give Int(1.3) = 1, so three hinges. Int rounds down, so a door
        ' shorter than the two distances gives a negative count and no hinges.
        Dim hingeCount As Integer = Int((doorHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop) / globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist)
        If hingeCount > -1 Then
            ' Even spacing, truncated to a whole number: in the example above, 520 / 2 gives 260.
            Dim countHinges As Integer = Int((doorHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop) / (hingeCount + 1))
            Dim doorPosZBottom As Double = (doorPosZ + getHingeDistBottom)
            ' On the 32 grid the spacing is also cut to a multiple of 32 (260 becomes 256), so
            ' each hinge stays on the grid counted from the snapped bottom hinge.
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesType = 3) And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist = 32 And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistFront < 40 And globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistFront > 30 Then
                Dim countHingesRest As Double = countHinges Mod 32
                countHinges = countHinges - countHingesRest
            End If

            If listHinges.Count > 0 Then
                ' Hinge i sits at the snapped bottom height plus i spacings plus the front's
                ' doorHingeDistMoveZ(i), so that collection must hold at least hingeCount + 2
                ' entries. The area's left and right edges are passed as the second reference
                ' pair.
                For hingI As Integer = 0 To hingeCount + 1
                    Dim multiplyTempDoubleValue As Double = cabMath.valFromString(frontUsed.doorHingeDistMoveZ(hingI).ToString)
                    drawDoorHolesLeft(cabAreaIn, listHinges(listHinges.Count - 1), doorPosX1, doorPosX2, cabAreaIn.posXprop, cabAreaIn.posXprop + cabAreaIn.widthprop, doorPosY, doorPosZBottom + multiplyTempDoubleValue + (countHinges * hingI), doorHingePos, countPartList)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists one hinge and counts it in the price data, then turns each hole of createHinge into a
    ''' Drilling at height referencePosZ1. The target is the back part, the area's first front part
    ''' or a door part, chosen by doorHingePos and hole direction. Only doorHingePos 1 and 2 produce
    ''' drillings; other values still count the hinge. referencePosY is taken from the area's right
    ''' edge posX + width.
    ''' </summary>
    Public Sub drawDoorHolesLeft(ByVal cabAreaIn As cabArea, ByVal createHinge As cncHinges, ByVal referencePosXL1 As Double, ByVal referencePosXR1 As Double, ByVal referencePosXL2 As Double, ByVal referencePosXR2 As Double, ByVal referencePosY1 As Double, ByVal referencePosZ1 As Double, ByVal doorHingePos As Integer, ByVal idRight As Integer)
        Dim referencePosXL As Double = referencePosXL1
        Dim referencePosXR As Double = referencePosXR1
        Dim referencePosY As Double = cabAreaIn.posXprop + cabAreaIn.widthprop
        Dim referencePosZ As Double = referencePosZ1
        Dim idPartReference As Integer = -1
        Dim idLeft As Integer = cabAreaIn.idFrontprop(0)
        Dim holeTyp As Integer
        Dim postnr As Integer = 0

        ' The back part receives +X holes on side 1, and -X holes on side 2 outside sub-area 0;
        ' with no back part those holes are skipped.
        If cabAreaIn.idBackprop.Count > 0 Then
            idPartReference = cabAreaIn.idBackprop(0)
        End If

        ' Walks idRight down until it names a left or right door part. Index 0 ends the walk
        ' whatever its name, so without a door part the Y-direction holes go to part 0.
        If idRight >= 0 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partName <> cabConstants.nameDoorLeft And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partName <> cabConstants.nameDoorRight Then
                Do Until globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partName = cabConstants.nameDoorLeft Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partName = cabConstants.nameDoorRight Or idRight = 0
                    idRight -= 1
                Loop
            End If
        End If

        ' One hinge is counted per call, so drawDoorLeft's loop adds hingeCount + 2.
        cabDrawing.addHWtoPartList(createHinge.hingeName, createHinge.hingePrice, createHinge.hingeDescription, 0, "", False)
        globalVars.priceDV(globalVars.cabParameterActive).dv_band_stk.valueDV += 1

        For Each createHole As cncHoles In createHinge.hingeHoles
            ' Reference 0 measures across the area's depth range. Reference 1 starts at the front
            ' part's Y position and uses the door's right edge as the far reference. Other IDs
            ' keep the previous hole's values, which start as the door edges.
            If createHole.holeReferenceID = 0 Then
                referencePosXL = cabAreaIn.posYprop
                referencePosXR = cabAreaIn.posYprop + cabAreaIn.depthprop
            ElseIf createHole.holeReferenceID = 1 Then
                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLeft).posYprop
                referencePosXR = referencePosXR1
            End If

            ' Side 1 measures X offsets forward from referencePosXL: +X goes to the back part, -X
            ' to the front part.
            If doorHingePos = 1 Then
                If Math.Abs(createHole.holeDirection.x) = 1 Then
                    If createHole.holeDirection.x = 1 And idPartReference >= 0 Then
                        holeTyp = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartReference).partDrillings.Add(New cabParts.Drilling(referencePosY - createHole.holePosY, referencePosXL + createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY - createHole.holePosY, referencePosXL + createHole.holePosX + createHole.holeDirection.x * createHole.holeDepth, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                    ElseIf createHole.holeDirection.x = -1 Then
                        holeTyp = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLeft).partDrillings.Add(New cabParts.Drilling(referencePosY - createHole.holePosY, referencePosXL + createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY - createHole.holePosY, referencePosXL + createHole.holePosX + createHole.holeDirection.x * createHole.holeDepth, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                    End If
                ElseIf Math.Abs(createHole.holeDirection.y) = 1 Then
                    ' Y holes go to the door part and start at referencePosY plus holePosY. Both Y
                    ' directions end depth units further in +Y and differ only in type: 1001 for
                    ' +Y, 1000 for -Y. Example: Y 600, holePosY 3 and depth 11 give 603 to 614.
                    If createHole.holeDirection.y = 1 Then
                        holeTyp = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(referencePosY + createHole.holePosY, referencePosXL + createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY + createHole.holePosY + createHole.holeDirection.y * createHole.holeDepth, referencePosXL + createHole.holePosX, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                    ElseIf createHole.holeDirection.y = -1 Then
                        holeTyp = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(referencePosY + createHole.holePosY, referencePosXL + createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY + createHole.holePosY - createHole.holeDirection.y * createHole.holeDepth, referencePosXL + createHole.holePosX, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                    End If
                End If
            ElseIf doorHingePos = 2 Then
                ' Side 2 measures X offsets back from referencePosXR, so the same hinge definition
                ' lands mirrored against side 1.
                If Math.Abs(createHole.holeDirection.x) = 1 Then
                    If createHole.holeDirection.x = -1 Then
                        ' The target is the area's last front part, or, when that is a door part,
                        ' the first front part of the cabinet's first area.
                        Dim partCount As Integer = cabAreaIn.idFrontprop.Last
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partCount).partName = cabConstants.nameDoorLeft Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partCount).partName = cabConstants.nameDoorRight Then
                            partCount = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idFrontprop.First
                        End If
                        holeTyp = 1000
                        ' In sub-area 0 the hole is placed in cabinet coordinates. The first axis
                        ' starts at cabPosXprop + cabEndLeftDepthprop and the second at the Y
                        ' position of the area's first left part; the end lies depth units further
                        ' along the second axis.
                        If cabAreaIn.idSubAreaprop = 0 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partCount).partDrillings.Add(New cabParts.Drilling(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - createHole.holePosY, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop - createHole.holePosX, referencePosZ + createHole.holePosZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - createHole.holePosY, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).posYprop - createHole.holePosX - createHole.holeDirection.x * createHole.holeDepth, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                        ElseIf idPartReference >= 0 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartReference).partDrillings.Add(New cabParts.Drilling(referencePosY - createHole.holePosY, referencePosXR - createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY - createHole.holePosY, referencePosXR - createHole.holePosX - createHole.holeDirection.x * createHole.holeDepth, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                        End If
                    ElseIf createHole.holeDirection.x = 1 Then
                        ' +X holes on side 2 go to the area's first front part and run from XR -
                        ' holePosX toward the lower second coordinate.
                        holeTyp = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLeft).partDrillings.Add(New cabParts.Drilling(referencePosY - createHole.holePosY, referencePosXR - createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY - createHole.holePosY, referencePosXR - createHole.holePosX - createHole.holeDirection.x * createHole.holeDepth, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                    End If
                ElseIf Math.Abs(createHole.holeDirection.y) = 1 Then
                    If createHole.holeDirection.y = 1 Then
                        holeTyp = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(referencePosY + createHole.holePosY, referencePosXR - createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY + createHole.holePosY + createHole.holeDirection.y * createHole.holeDepth, referencePosXR - createHole.holePosX, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                    ElseIf createHole.holeDirection.y = -1 Then
                        holeTyp = 1000
                        ' In sub-area 0 the -Y hole starts from the cabinet's left end depth and
                        ' the door part's own Y position and ends depth units further in +Y. In
                        ' other sub-areas it starts at referencePosY + holePosY and ends depth
                        ' units lower.
                        If cabAreaIn.idSubAreaprop = 0 Then
                            referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(referencePosXL + createHole.holePosY, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).posYprop + createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosXL + createHole.holePosY - createHole.holeDirection.y * createHole.holeDepth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).posYprop + createHole.holePosX, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                        Else
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(referencePosY + createHole.holePosY, referencePosXR - createHole.holePosX, referencePosZ + createHole.holePosZ, referencePosY + createHole.holePosY + createHole.holeDirection.y * createHole.holeDepth, referencePosXR - createHole.holePosX, referencePosZ + createHole.holePosZ, createHole.holeDiameter, createHole.holeDepth, createHinge.hingeName & "_" & postnr, holeTyp))
                        End If
                    End If
                End If
            End If
            ' Suffixes restart at 0 for every hinge, so the hinges of one door produce repeated
            ' names such as hingeName_0.
            postnr += 1
        Next
    End Sub
End Module
