' Builds the left-side geometry of a cabinet front: the front panel (solid, or a four-piece frame
' with a filling), its buffer drillings, marker cubes and reference ID, and the handle with its
' mounting holes. Both subs read and write the active parameter set,
' globalVars.cabParameterList(globalVars.cabParameterActive). They draw through drawPart and add
' holes with cabParameterList_cabPartList_partDrillings_Add. drawHandleLeft takes its hole
' positions from the bounding box of the newest entity in TelteDex2017.Model1, read right after
' its own drawPart call. It drills into the area's last idFrontprop entry, so that front must
' already be listed. drawFrontPartLeft drills into the last entry of cabPartList.
Partial Module cabDrawingLeft
    ''' <summary>
    ''' Draws the handle box, then optionally drills its holes into the front. In orientation 0 the
    ''' handle runs along Z and sits top-anchored, bottom-anchored or centred on hposHandleZMax. In
    ''' orientation 1 it lies across, centred on hposXSFront. Handle type 0 draws nothing. The
    ''' handle is drawn padded, and the hole points come from the padded box shrunk back by the same
    ''' offsets.
    ''' </summary>
    Public Sub drawHandleLeft(ByVal hposXSFront As Double, ByVal hposWidthFront As Double, ByVal hdistHandleHorizontal As Double, ByVal hfrontYPos As Double, ByVal hsizeHandleDepth As Double, ByVal hdistHandleVertical As Double, ByVal hsizeHandleThickness As Double, ByVal hsizeHandleLength As Double, ByVal hcabAreaInidCAprop As Integer, ByVal hName As String, ByVal hAngleZ As Double, ByVal hOrientation As Integer, ByVal hUkFront As Double, ByVal hHeightFront As Double, ByVal hposHandleZMax As Double, Optional rotAngle As Double = 0.0, Optional rotAxisX As Double = 0.0, Optional rotAxisY As Double = 0.0, Optional rotAxisZ As Double = 0.0, Optional ByVal leftDoor As Boolean = False)

        Dim name1 As String = ""
        ' zFrontBmin and hposHandleZMaxB both start at roomHeight and are used only as replacement
        ' Z limits further down.
        Dim zFrontBmin As Double = roomHeight
        Dim hposHandleZMaxB As Double = roomHeight

        ' Type 0 returns before anything is drawn or added to the hardware list.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 0 Then 'nur Fingerleiste kein Griff
            Exit Sub
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 1 Then 'tip on
            ' For type 1 the handle is square in its two visible dimensions, so length and
            ' thickness are equal from here on.
            hsizeHandleLength = hsizeHandleThickness
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 3 And hOrientation = 0 Then 'stangengriff Tiefe drehen
            ' For type 3 in orientation 0, length and thickness are swapped, so the drawn box's Z
            ' extent becomes the former thickness.
            Dim help1 As Double = hsizeHandleLength
            hsizeHandleLength = hsizeHandleThickness
            hsizeHandleThickness = help1
            If leftDoor = True Then
                ' On a left door the start is moved back by the swapped thickness (the former
                ' length), so the handle ends at the original hposXSFront instead of starting
                ' there.
                hposXSFront = hposXSFront - hsizeHandleThickness
            End If
        End If

        ' hposHandleZMin is the top edge of the front. It caps the Z of top-anchored handles.
        Dim hposHandleZMin As Double = hUkFront + hHeightFront

        ' Outside the slSX..srSX range the cap becomes roomHeight. The front-top comparisons below
        ' then choose the placement based on the front's own top instead.
        If hposXSFront < cabDimensions.slSX Then
            hposHandleZMin = zFrontBmin
        ElseIf hposXSFront > cabDimensions.srSX Then
            hposHandleZMin = hposHandleZMaxB
        End If

        ' Moves the handle position out by the thickness of part type 12. Sub-areas numbered 10 or
        ' higher also add partTypeThicknessGes plus the handle depth.
        hfrontYPos = hfrontYPos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idSubAreaprop >= 10 Then
            hfrontYPos = hfrontYPos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThicknessGes + hsizeHandleDepth
        End If

        ' Adds one handle entry to the hardware list before drawing, even when the placement
        ' branches below draw nothing.
        cabDrawing.addHWtoPartList(cabConstants.nameHandle, "0", "", 0.0, "", False)
        Dim hsizeHandleOffsetZ As Double = 0.0
        Dim hsizeHandleOffsetY As Double = 0.0
        If hOrientation = 0 Then
            ' The handle is drawn 10 longer at each end. The holes are later placed 10 in from
            ' each end of the drawn box, which puts them exactly at the handle ends.
            hsizeHandleOffsetZ = 10.0
            ' If the handle's midpoint, hung hdistHandleVertical below the front top, is not above
            ' hposHandleZMax, the handle is top-anchored. Example: top 720, distance 50, length
            ' 128 gives a box from 532 to 680 in Z, with holes at 542 and 670.
            If hUkFront + hHeightFront - hdistHandleVertical - hsizeHandleLength / 2 <= hposHandleZMax Then
                If Dir(name1) = "" Or name1 = "" Then
                    ' If the front top exceeds the cap (possible when the cap is not roomHeight),
                    ' the cap is used as the anchor instead of the front top.
                    If hUkFront + hHeightFront > hposHandleZMin Then
                        drawPart(hfrontYPos, hposXSFront, hposHandleZMin - hdistHandleVertical - hsizeHandleLength - hsizeHandleOffsetZ, hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength + hsizeHandleOffsetZ + hsizeHandleOffsetZ, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)
                    Else
                        drawPart(hfrontYPos, hposXSFront, hUkFront + hHeightFront - hdistHandleVertical - hsizeHandleLength - hsizeHandleOffsetZ, hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength + hsizeHandleOffsetZ + hsizeHandleOffsetZ, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)
                    End If
                End If
            ElseIf hUkFront > hposHandleZMax - hsizeHandleLength Then
                If Dir(name1) = "" Or name1 = "" Then
                    ' Second case: the front's bottom edge lies above hposHandleZMax minus the
                    ' handle length. The handle then starts hdistHandleVertical above the bottom
                    ' edge (minus the 10 padding).
                    drawPart(hfrontYPos, hposXSFront, hUkFront + hdistHandleVertical - hsizeHandleOffsetZ, hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength + hsizeHandleOffsetZ + hsizeHandleOffsetZ, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)
                End If
            Else
                If Dir(name1) = "" Or name1 = "" Then
                    ' Otherwise the handle is centred on hposHandleZMax. If its upper end would
                    ' pass the cap, it falls back to hanging below the cap.
                    If hposHandleZMax + hsizeHandleLength / 2 > hposHandleZMin Then
                        drawPart(hfrontYPos, hposXSFront, hposHandleZMin - hdistHandleVertical - hsizeHandleLength - hsizeHandleOffsetZ, hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength + hsizeHandleOffsetZ + hsizeHandleOffsetZ, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)
                    Else
                        drawPart(hfrontYPos, hposXSFront, hposHandleZMax - hsizeHandleLength / 2 - hsizeHandleOffsetZ, hsizeHandleDepth, hsizeHandleThickness, hsizeHandleLength + hsizeHandleOffsetZ + hsizeHandleOffsetZ, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)
                    End If
                End If
            End If
            ' Set after drawing, so it only shifts the Y of the hole point read from the bounding
            ' box.
            hsizeHandleOffsetY = 4.0
        ElseIf hOrientation = 1 Then
            hsizeHandleOffsetY = 10.0
            If Dir(name1) = "" Or name1 = "" Then
                ' Across orientation: the box is hposXSFront minus half the length wide, so it is
                ' centred on hposXSFront, and it hangs from the front top minus
                ' hdistHandleVertical. It has no Z padding.
                drawPart(hfrontYPos, hposXSFront - hsizeHandleLength / 2, hUkFront + hHeightFront - hdistHandleVertical, hsizeHandleDepth, hsizeHandleLength, hsizeHandleThickness, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ, 0, 0)
            End If
            ' In this orientation the hole Z points are taken 4 inside the box's bottom and top
            ' faces.
            hsizeHandleOffsetZ = 4.0
        End If

        ' The holes go into the last front part registered for this area. An empty idFrontprop
        ' list makes .Last throw.
        Dim hidFrontprop As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Last
        Dim hcabHandleDepthHole As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDepthHole
        Dim hcabHandleDiaHole As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDiaHole
        Dim hnamepart As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(hidFrontprop).partName
        Dim hparttype As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(hidFrontprop).partType
        Dim hpartThickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(hidFrontprop).partThickness
        ' Bounding box of the newest entity in Model1, read right after the drawPart call above.
        ' The padding offsets are removed here to get the hole points. Both X values come from
        ' BoxMin.X.
        Dim hbox_min_partA_X As Double = TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 1).BoxMin.X
        Dim hbox_min_partA_Y As Double = TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 1).BoxMin.Y + hsizeHandleOffsetY
        Dim hbox_min_partA_Z As Double = TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 1).BoxMin.Z + hsizeHandleOffsetZ
        Dim hbox_max_partA_X As Double = TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 1).BoxMin.X
        Dim hbox_max_partA_Y As Double = TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 1).BoxMax.Y
        Dim hbox_max_partA_Z As Double = TelteDex2017.Model1.Entities(TelteDex2017.Model1.Entities.Count - 1).BoxMax.Z - hsizeHandleOffsetZ
        ' Undoes the extra handle depth added for sub-areas of 10 and up. A negative hole depth
        ' also moves the position back by the front thickness. The sign of the depth is then
        ' flipped, so 1 and -1 swap cases below.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idSubAreaprop >= 10 Then
            hfrontYPos = hfrontYPos - hsizeHandleDepth
            If hcabHandleDepthHole < 0 Then
                hfrontYPos = hfrontYPos - hpartThickness
            End If
            hcabHandleDepthHole = -1.0 * hcabHandleDepthHole
        Else
            ' Outside sub-areas, only a depth below -1 shifts the position by the front thickness.
            ' Exactly -1 does not.
            If hcabHandleDepthHole < -1 Then
                hfrontYPos = hfrontYPos + hpartThickness
            End If
        End If
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDrillHoles = True Then
            ' Depth 0.5: two holes into the same point, half a front thickness from
            ' hbox_min_partA_X. One starts a full thickness before it, one starts at it, and both
            ' use the configured depth of 0.5.
            If hcabHandleDepthHole = 0.5 Then
                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, hidFrontprop, New cabParts.Drilling(hbox_min_partA_X - hpartThickness, hfrontYPos, hbox_min_partA_Z, hbox_min_partA_X - hpartThickness / 2, hfrontYPos, hbox_min_partA_Z, hcabHandleDiaHole, hcabHandleDepthHole, cabConstants.nameHandle + "1", 0, 0, 1, 0, 0, 0, 1000))
                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, hidFrontprop, New cabParts.Drilling(hbox_min_partA_X, hfrontYPos, hbox_min_partA_Z, hbox_min_partA_X - hpartThickness / 2, hfrontYPos, hbox_min_partA_Z, hcabHandleDiaHole, hcabHandleDepthHole, cabConstants.nameHandle + "1", 0, 0, 1, 0, 0, 0, 1000))
            Else
                ' Depth -1: holes run the full front thickness, ending at hbox_min_partA_X at the
                ' box's min Y. The second hole is added only when the two Z points differ, so a
                ' single-point handle gets one hole.
                If hcabHandleDepthHole = -1 Then
                    cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, hidFrontprop, New cabParts.Drilling(hbox_min_partA_X - hpartThickness, hbox_min_partA_Y, hbox_min_partA_Z, hbox_min_partA_X, hbox_min_partA_Y, hbox_min_partA_Z, hcabHandleDiaHole, hpartThickness, cabConstants.nameHandle + "1", 0, 0, 1, 0, 0, 0, 1000))
                    If hbox_max_partA_Z <> hbox_min_partA_Z Then
                        cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, hidFrontprop, New cabParts.Drilling(hbox_max_partA_X - hpartThickness, hbox_min_partA_Y, hbox_max_partA_Z, hbox_max_partA_X, hbox_min_partA_Y, hbox_max_partA_Z, hcabHandleDiaHole, hpartThickness, cabConstants.nameHandle + "1", 0, 0, 1, 0, 0, 0, 1000))
                    End If
                ElseIf hcabHandleDepthHole = 1 Then
                    ' Depth 1: the same two holes, drilled in the opposite direction and at
                    ' hfrontYPos instead of the box's min Y.
                    cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, hidFrontprop, New cabParts.Drilling(hbox_min_partA_X, hfrontYPos, hbox_min_partA_Z, hbox_min_partA_X - hpartThickness, hfrontYPos, hbox_min_partA_Z, hcabHandleDiaHole, hpartThickness, cabConstants.nameHandle + "1", 0, 0, 1, 0, 0, 0, 1000))
                    If hbox_max_partA_Z <> hbox_min_partA_Z Then
                        cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, hidFrontprop, New cabParts.Drilling(hbox_max_partA_X, hfrontYPos, hbox_max_partA_Z, hbox_max_partA_X - hpartThickness, hfrontYPos, hbox_max_partA_Z, hcabHandleDiaHole, hpartThickness, cabConstants.nameHandle + "1", 0, 0, 1, 0, 0, 0, 1000))
                    End If
                Else
                    ' Any other depth gives one blind hole at the lower Z point, starting a
                    ' thickness before hbox_min_partA_X and running hcabHandleDepthHole along that
                    ' axis.
                    cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, hidFrontprop, New cabParts.Drilling(hbox_min_partA_X - hpartThickness, hfrontYPos, hbox_min_partA_Z, hbox_min_partA_X - hpartThickness + hcabHandleDepthHole, hfrontYPos, hbox_min_partA_Z, hcabHandleDiaHole, hcabHandleDepthHole, cabConstants.nameHandle + "1", 0, 0, 1, 0, 0, 0, 1000))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws one front and records its derived data. Sink and stove names get a centred panel only.
    ''' Other fronts get a solid panel or a frame with a filling, then buffer drillings, an ID
    ''' string stored on fronts(frontC), and marker cubes. The panel is drawn with the part-type
    ''' thickness as its first extent and posWidthFront as its second.
    ''' </summary>
    Public Sub drawFrontPartLeft(ByVal posXSFront As Double, ByVal posYSFront As Double, ByVal ukFront As Double, ByVal posWidthFront As Double, ByVal frontThickness As Double, ByVal heightFront As Double, ByVal cabAreaidCAprop As Integer, ByVal namefront As String, ByVal orientationFront As String, ByVal frontC As Integer, ByVal partType As Integer)
        'partType = nameBottom or nameLeft ....
        Dim i_partName As Integer
        Dim x As Double 'offset to calculate mid of frontPart (maybe with thickness)
        Dim y As Double 'offset to calculate mid of frontPart (maybe with thickness)
        Dim posYSF As Double
        Dim posYEF As Double
        Dim posZEF As Double
        Dim posZSF As Double

        ' Sink and stove fronts are centred in the area's width and depth. For example, area width
        ' 600 and front width 596 give x = 2. The early Exit Sub skips drillings, the ID string
        ' and the cubes.
        If namefront = cabConstants.nameSpuele Or namefront = cabConstants.nameHerd Then '_1 or _2
            x = (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).widthprop - posWidthFront) / 2
            y = (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).depthprop - frontThickness) / 2
            cabDrawing.drawPart(posXSFront + x, -y - frontThickness, ukFront, posWidthFront, frontThickness, heightFront, cabAreaidCAprop, namefront, orientationFront,
                               cabAreaidCAprop, frontC.ToString, partType, 0, 0, 0, 0, 0)
            Exit Sub
        End If

        ' Moves the start along the front by the type-12 thickness minus this part type's own
        ' thickness. An Abstellleiste trim adds the type-49 thickness on top.
        posYSFront = posYSFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(partType).partTypeThickness
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 Then       ' Abstellleiste
            posYSFront = posYSFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness
        End If

        'front and doors without arch
        'standard
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrame = False Then
            ' Solid front: one part whose size comes from the part-type thickness, posWidthFront
            ' and heightFront.
            cabDrawing.drawPart(posXSFront, posYSFront, ukFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(partType).partTypeThickness, posWidthFront, heightFront, cabAreaidCAprop, namefront, orientationFront,
                             cabAreaidCAprop, frontC.ToString, partType, 0, 0, 0, 0, 0)

        Else
            'frame
            Dim fnameS As String = Replace(Replace(namefront, "front", cabConstants.nameFrame), "blind", cabConstants.nameFrame)
            ' Frame piece names put nameFrame plus O/L/R/U in place of "front" or "blind". The
            ' filling name only replaces "front".
            Dim fnameSO As String = Replace(Replace(namefront, "front", cabConstants.nameFrame + "O"), "blind", cabConstants.nameFrame + "O")
            Dim fnameSL As String = Replace(Replace(namefront, "front", cabConstants.nameFrame + "L"), "blind", cabConstants.nameFrame + "L")
            Dim fnameSR As String = Replace(Replace(namefront, "front", cabConstants.nameFrame + "R"), "blind", cabConstants.nameFrame + "R")
            Dim fnameSU As String = Replace(Replace(namefront, "front", cabConstants.nameFrame + "U"), "blind", cabConstants.nameFrame + "U")
            'filling
            Dim fnameF As String = Replace(namefront, "front", cabConstants.nameFilling)
            'rahmen links
            Dim fdicke As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(60).partTypeThickness
            ' The left and right stiles span the full height. The top and bottom rails fit between
            ' them, so they are 2 times cabFrontFrameWidth shorter than the front.
            cabDrawing.drawPart(posXSFront, posYSFront, ukFront, fdicke, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, heightFront, cabAreaidCAprop, fnameSL, orientationFront,
                             cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
            'rahmen rechts
            cabDrawing.drawPart(posXSFront, posYSFront + posWidthFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, ukFront, fdicke,
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, heightFront, cabAreaidCAprop, fnameSR, orientationFront,
                             cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
            'rahmen oben
            cabDrawing.drawPart(posXSFront, posYSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, ukFront + heightFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, fdicke,
                            posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, fnameSO, orientationFront,
                             cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
            'rahmen unten
            cabDrawing.drawPart(posXSFront, posYSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, ukFront, fdicke,
                             posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth, cabAreaidCAprop, fnameSU, orientationFront,
                             cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
            'filling
            cabDrawing.drawPart(posXSFront + (fdicke - globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness) / 2, posYSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, ukFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).partType(17).partTypeThickness,
                             posWidthFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, heightFront - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth + 2 * globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap, cabAreaidCAprop, fnameF, orientationFront,
                             cabAreaidCAprop, frontC.ToString, 0, 0, 0, 0, 0, 0)
        End If

        ' Index of the last part in cabPartList; the buffer holes go into this part. In the frame
        ' case it is whichever part is last in the list after the framed front was drawn.
        i_partName = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
        ' Fronts whose names start with "frontDOL" get no buffer holes, except in area 0. Each
        ' hole also adds one buffer entry to the hardware list, so each front gets two entries.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDrill = True And (namefront.StartsWith("frontDOL") = False Or cabAreaidCAprop = 0) Then
            posYSF = posYSFront
            posYEF = posYSFront + posWidthFront
            posZSF = ukFront
            posZEF = ukFront + heightFront
            Dim cpufferDist As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDist
            Dim cpufferDistX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDist
            Dim cpufferDistYS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDistY
            Dim cpufferDistY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDistY
            Dim cpufferDepth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDepth
            Dim cpufferDia As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPufferDia
            ' In area 0, fronts with typeID 1 or 3 get the holes cabPufferDist in from the far
            ' edge (posYEF). All other fronts get them in from the near edge (posYSF).
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(0).typeID = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(0).typeID = 3) And cabAreaidCAprop = 0 Then
                cabDrawing.addHWtoPartList(cabConstants.calcAnschlagpufferText, cabConstants.calcAnschlagpufferPrice, "", 0.0, "", False)
                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, i_partName, New Drilling(posXSFront, posYEF - cpufferDist, posZSF + cpufferDistY, posXSFront + cpufferDepth, posYEF - cpufferDist, posZSF + cpufferDistY, cpufferDia, cpufferDepth, "Hole", 0, 0, 1, 0, 0, 0, 1000))
                cabDrawing.addHWtoPartList(cabConstants.calcAnschlagpufferText, cabConstants.calcAnschlagpufferPrice, "", 0.0, "", False)
                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, i_partName, New Drilling(posXSFront, posYEF - cpufferDist, posZEF - cpufferDistY, posXSFront + cpufferDepth, posYEF - cpufferDist, posZEF - cpufferDistY, cpufferDia, cpufferDepth, "Hole", 0, 0, 1, 0, 0, 0, 1000))
            Else
                cabDrawing.addHWtoPartList(cabConstants.calcAnschlagpufferText, cabConstants.calcAnschlagpufferPrice, "", 0.0, "", False)
                ' The two holes sit cabPufferDistY above the bottom edge and the same distance
                ' below the top edge. Each is drilled cabPufferDepth along X from posXSFront.
                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, i_partName, New Drilling(posXSFront, posYSF + cpufferDist, posZSF + cpufferDistY, posXSFront + cpufferDepth, posYSF + cpufferDist, posZSF + cpufferDistY, cpufferDia, cpufferDepth, "Hole", 0, 0, 1, 0, 0, 0, 1000))
                cabDrawing.addHWtoPartList(cabConstants.calcAnschlagpufferText, cabConstants.calcAnschlagpufferPrice, "", 0.0, "", False)
                cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, i_partName, New Drilling(posXSFront, posYSF + cpufferDist, posZEF - cpufferDistY, posXSFront + cpufferDepth, posYSF + cpufferDist, posZEF - cpufferDistY, cpufferDia, cpufferDepth, "Hole", 0, 0, 1, 0, 0, 0, 1000))
            End If
        End If

        Dim i_posz As Double = 0
        ' Fronts lower than 300 have their top and bottom cubes pushed 150 apart along Y in
        ' opposite directions.
        If heightFront < 300 Then
            i_posz = 150
        End If

        'RefID1-2-3
        Dim frontIDString As String
        Dim fposz As Double

        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop >= 10 Then
            ' In VB arithmetic binds tighter than &, so Count - 1 is computed before joining. For
            ' example, areaIDString "A", sub-area 12 and 8 parts give "A12_7p". Sub-areas below 10
            ' omit the sub-area number.
            frontIDString = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.areaIDString & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).idSubAreaprop & "_" & globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1 & "p"
        Else
            frontIDString = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.areaIDString & "_" & globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1 & "p"
        End If

        ' Ties front frontC of the area to the part index in the ID string. The index counts every
        ' part in the list, including frame pieces and the filling.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaidCAprop).cabAreaParameters.fronts(frontC).idFrontPartList = frontIDString

        fposz = 100

        ' Names starting with "profile" get no top and bottom cubes.
        If Mid(namefront, 1, 7) <> "profile" Then
            TelteDex2017.drawCubeTCFront(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + 10 - fposz, posYSFront + posWidthFront / 2 - i_posz + fposz, ukFront, fposz, 0, 0, 3 * Math.PI / 4, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_u", cabAreaidCAprop, 0, 1)
            TelteDex2017.drawCubeTCFront(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + 10 - fposz, posYSFront + posWidthFront / 2 + i_posz + fposz, ukFront + heightFront, fposz, 0, 0, -Math.PI / 4, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_o", cabAreaidCAprop, 0, 1)
        End If

        ' The middle cube is drawn for every front handled past the early exit. It sits 50 above
        ' half height, and each cube gets its own angle argument.
        TelteDex2017.drawCubeTCFront(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + 10 - fposz, posYSFront + posWidthFront / 2 + fposz, ukFront + heightFront / 2 + 50, fposz, 0, 0, -Math.PI / 4, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_m", cabAreaidCAprop, 0, 1)       ' 2018-5-17

        ' Fronts whose names start with "blind" also get cubes near both side edges: posYSFront
        ' and posYSFront + posWidthFront, since the -100 and +fposz cancel.
        If Mid(namefront, 1, 5) = "blind" Then
            TelteDex2017.drawCubeTCFront(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + 10 - fposz, posYSFront - 100 + fposz, ukFront + heightFront / 2 + 50, fposz, 0, 0, -3 * Math.PI / 4, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_l", cabAreaidCAprop, 0, 1)
            TelteDex2017.drawCubeTCFront(posXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness + 10 - fposz, posYSFront + posWidthFront - 100 + fposz, ukFront + heightFront / 2 + 50, fposz, 0, 0, Math.PI / 4, "cubeFront_" & cabAreaidCAprop & "_" & frontC & "_r", cabAreaidCAprop, 0, 1)
        End If

    End Sub 'drawfrontPartLeft

End Module
