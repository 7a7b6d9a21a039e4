' Places one handle on a front of the active cabinet. It works out the handle's size, orientation
' and position, draws it as boxes in the 3D model, writes the handle position back into the
' front's parameters, adds a handle entry to the part list and drills the part that carries it.
' Control runs in this order: the front index from the handle name, per-front overrides of the
' cabinet-wide handle settings, a clean-up of length, thickness and orientation by handle type, a
' height cap from the sloped side walls, and a Z picked from the front top, the front bottom or
' the hposHandleZMax line. All state is read from and written to
' globalVars.cabParameterList(globalVars.cabParameterActive), so the area, its fronts and its part
' list must already exist. Pocket handles (type 5) stop before drawing, type 0 handles end early
' unless drilling is set up, and drawing branches exist for orientations 0, 1 and 10, followed by
' a search for the front part under the handle and its drillings.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports System.IO

Partial Module cabDrawingMiddle
    ''' <summary>
    ''' The text after the last "f" in hName is read as a 1-based front number. hposXSFront is the X
    ''' the handle is anchored at and is shifted several times below. hUkFront and hHeightFront are
    ''' the front's bottom Z and height. hposHandleZMax is the Z line a handle is centred on when
    ''' the front reaches above it. All arguments are ByVal, so the reassignments below stay local.
    ''' The rotation arguments go unchanged to every drawPart call.
    ''' </summary>
    Sub drawHandle(ByVal hposXSFront As Double, ByVal hposWidthFront As Double, ByVal hdistHandleHorizontal As Double, ByVal hfrontYPos As Double, ByVal hsizeHandleDepth As Double, ByVal hdistHandleVertical As Double, ByVal hsizeHandleThickness As Double, ByVal hsizeHandleLength As Double, ByVal hcabAreaInidCAprop As Integer, ByVal hName As String, ByVal hAngleZ As Double, ByVal hOrientation As Integer, ByVal hUkFront As Double, ByVal hHeightFront As Double, ByVal hposHandleZMax As Double, Optional ByVal rotAngle As Double = 0.0, Optional ByVal rotAxisX As Double = 0.0, Optional ByVal rotAxisY As Double = 0.0, Optional ByVal rotAxisZ As Double = 0.0, Optional ByVal leftDoor As Boolean = False, Optional ByVal lShapeRightDoor As Boolean = False)

        ' Name of a model file for importEYE: each drawing branch imports it only when it is
        ' non-empty and exists on disk, and otherwise builds the handle as a box with
        ' cabDrawing.drawPart.
        Dim vnameImportEye As String = ""
        ' Ceiling heights at the handle X under the left and right sloped walls. The right wall is
        ' evaluated at roomWidth - X, so the left-hand function serves both sides. Both values are
        ' recomputed after hposXSFront has been shifted, before heightHandleTopFront reads them.
        Dim hMaxsideLeft As Double = cabMath.maxHeightatXLeft(hposXSFront, hposXSFront, 0, 10, cabDimensions.slSZ, cabDimensions.slA)
        Dim hMaxsideRight As Double = cabMath.maxHeightatXLeft(cabDimensions.roomWidth - hposXSFront, cabDimensions.roomWidth - hposXSFront, 0, 10, cabDimensions.srSZ, cabDimensions.srA)

        Dim heightHandleTopFront As Double
        Dim handlePosHandleZ As Double
        ' testID is an index into cabPartList, with -1 meaning no part chosen yet. It is set to
        ' the area's first front part below and, at the end, names the part that receives the
        ' drillings.
        Dim testID As Integer = -1
        ' Keeps hposXSFront as it was when a per-front horizontal offset was resolved. The
        ' horizontal-bar branch can then rebuild its X from that base even after hposXSFront has
        ' moved.
        Dim parentPosHandleX As Double = -1
        ' Val reads only a leading number and gives 0 otherwise, so a missing or non-numeric
        ' setting switches off the vertical centring of low handles for every positive front
        ' height.
        Dim heightHandleMiddleUpto As Double = Val(INI.Lesen("Design", "HandleMiddleUpto", globalVars.iniTelteDex))

        ' Text after the last "f" minus one gives a 0-based front index, e.g. "handle_f3" gives 2.
        ' A name whose tail does not start with a digit gives Val 0, so the index is -1 and the
        ' whole method does nothing.
        Dim handleFNr As Integer = CInt(Val(Split(hName, "f").Last()) - 1)

        ' When an area has several fronts and its first front has typeID 906, handle numbers are
        ' shifted by one, so "f1" addresses fronts(1) instead of fronts(0).
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts.Count > 1 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(0).typeID = 906 Then
            handleFNr = handleFNr + 1
        End If

        ' Everything below, including drawing, parameter write-back and drilling, runs only for a
        ' valid front index.
        If handleFNr >= 0 Then
            ' handleTypeBH starts from the cabinet-wide type and is replaced by the front's own
            ' handleType unless that is -1, which means the front inherits the cabinet setting.
            Dim handleTypeBH As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType
            Dim hdistHolesBH As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHoles
            Dim hdistHandleHorizontalBH As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHandleHorizontal
            Dim hdistHandleVerticalBH As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHandleVertical

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).handleType <> -1 Then
                handleTypeBH = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).handleType
                ' Type 2 on an area whose first front has typeID 5 is forced to orientation 0. The
                ' anchor moves right by half of the incoming length, which is measured before
                ' distHoles can replace that length.
                If handleTypeBH = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(0).typeID = 5 Then
                    hOrientation = 0
                    hposXSFront = hposXSFront + hsizeHandleLength / 2.0
                End If
            End If
            ' A positive hole spacing on the front replaces the handle length. A spacing of
            ' exactly 0 is handled in the type cascade below, where the handle becomes a square of
            ' side hsizeHandleThickness.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHoles > 0 Then
                hsizeHandleLength = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHoles
            End If

            Dim handlePosX As Double = -1
            Dim handleDistHorizontalFront As Double = -1
            Dim handlepposX As Double
            ' A per-front horizontal distance is honoured only when it is set (not -1) and the
            ' area's first front has a typeID below 5. handlePosX stays -1 otherwise, which later
            ' tells the horizontal-bar branch to ignore it.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHandleHorizontal <> -1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(0).typeID < 5 Then
                Dim ihdistHandleHorizontal As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHandleHorizontal
                Dim ihsizeHandleLength As Double = hsizeHandleLength
                ' A value strictly between 0 and 1 is a fraction of the front width, and the
                ' result is the handle's start, so half the length is taken off. For example, 0.5
                ' on a 600 wide front with a 128 long handle gives 300 - 64 = 236. Types 1 and 2
                ' drop the half length and sit on the fraction point itself.
                If ihdistHandleHorizontal > 0 And ihdistHandleHorizontal < 1 Then
                    If handleTypeBH = 2 Or handleTypeBH = 1 Then
                        ihsizeHandleLength = 0
                    End If
                    ihdistHandleHorizontal = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHandleHorizontal * hposWidthFront - ihsizeHandleLength / 2.0
                End If
                ' The raw configured value is kept next to the resolved one. For a value of 1 or
                ' more both are equal and cancel in parentPosHandleX + handlePosX -
                ' handleDistHorizontalFront. For 0.5 resolved to 236, the bar starts 235.5 right
                ' of parentPosHandleX.
                handleDistHorizontalFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHandleHorizontal
                handlePosX = ihdistHandleHorizontal
                parentPosHandleX = hposXSFront
            End If
            ' -1 means no per-front vertical distance. Any other value replaces the argument,
            ' including values between 0 and 1, which are scaled to the front height further down.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHandleVertical <> -1 Then
                hdistHandleVertical = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHandleVertical
            End If
            ' Default drilling target: the area's first front part, if the area has any fronts.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Count > 0 Then
                testID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop(0)
            End If
            'Handle Trim
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType <> 0 Then
                ' With a top trim, the offset passed to maxHeightatXLeft grows from 10 by
                ' cabTrimTopHeight. The right side again uses the left-hand function at the
                ' mirrored X.
                hMaxsideLeft = cabMath.maxHeightatXLeft(hposXSFront, hposXSFront, 0, 10 + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight, cabDimensions.slSZ, cabDimensions.slA)
                hMaxsideRight = cabMath.maxHeightatXLeft(cabDimensions.roomWidth - hposXSFront, cabDimensions.roomWidth - hposXSFront, 0, 10 + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight, cabDimensions.srSZ, cabDimensions.srA)
            End If

            ' Only the first matching case applies, so a hole spacing of 0 wins over any handle
            ' type. After this cascade, hsizeHandleLength is the extent along Z in orientation 0,
            ' and hOrientation selects one of the drawing branches further down.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHoles = 0 Then
                ' Zero hole spacing gives a single-point handle: a square of side thickness, drawn
                ' by the low-handle branch (orientation 1).
                hsizeHandleLength = hsizeHandleThickness
                hOrientation = 1
            ElseIf handleTypeBH = 1 Then
                ' Type 1 is also made square, but kept in orientation 0, so it goes through the
                ' tall-handle placement and gets the Z offsets used for that branch.
                hsizeHandleLength = hsizeHandleThickness
                hOrientation = 0
            ElseIf handleTypeBH = 3 And hOrientation = 0 Then
                ' Type 3 in orientation 0 swaps length and thickness. A 160 x 20 handle becomes 20
                ' long and 160 thick, which the drawing code treats as a horizontal bar because
                ' thickness > length.
                Dim itmp As Double = hsizeHandleLength
                hsizeHandleLength = hsizeHandleThickness
                hsizeHandleThickness = itmp
            ElseIf handleTypeBH = 3 And hOrientation = 6 Then
                ' Type 3 in orientation 6 swaps length and depth, fixes the thickness at 20 and
                ' continues as orientation 0.
                Dim itmp As Double = hsizeHandleLength
                hsizeHandleLength = hsizeHandleDepth
                hsizeHandleDepth = itmp
                hsizeHandleThickness = 20
                hOrientation = 0
            ElseIf handleTypeBH = 2 And hOrientation = 6 Then
                hOrientation = 0
            ElseIf handleTypeBH = 5 Then
                ' Pocket handles take the cabinet's pocket diameter for both sides. They stop
                ' after the part-list stage, so these sizes reach the part-list entry, not the 3D
                ' model.
                hsizeHandleLength = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePocketDiameter
                hsizeHandleThickness = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePocketDiameter
            End If
            'Verteilung der Höhen-------------------------------------------------------

            If ((hdistHandleVertical > 0) And (hdistHandleVertical < 1)) Then
                ' Both orientations scale the same way: 0.25 on a 720 high front becomes 180.
                ' Every later test sees an absolute distance unless the product itself stays below
                ' 1.
                If hOrientation = 1 Then
                    hdistHandleVertical = hdistHandleVertical * hHeightFront
                Else
                    hdistHandleVertical = hdistHandleVertical * hHeightFront
                End If
            End If
            ' Only the hdistHandleHorizontal argument is tested here, not a per-front override.
            ' Except for first-front typeIDs 3 and 5, the anchor moves left by half the length so
            ' the handle is centred on the given X, e.g. 300 with length 128 becomes 236.
            If hdistHandleHorizontal = 0.5 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(0).typeID = 3 Then
                    If leftDoor Then
                        hposXSFront += 0
                    Else
                        hposXSFront += 0
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(0).typeID <> 5 Then
                    hposXSFront = hposXSFront - hsizeHandleLength / 2.0
                End If
            End If

            ' Ceiling heights recomputed at the final anchor X. Here the left side uses offset 0
            ' and the right side uses maxHeightatXRight at the unmirrored X. A top trim then
            ' replaces both with the trim-adjusted values.
            hMaxsideLeft = cabMath.maxHeightatXLeft(hposXSFront, hposXSFront, 0, 0, cabDimensions.slSZ, cabDimensions.slA)
            hMaxsideRight = cabMath.maxHeightatXRight(hposXSFront, hposXSFront, 0, 10, cabDimensions.srSZ, cabDimensions.srA)

            'Handle Trim
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType <> 0 Then
                hMaxsideLeft = cabMath.maxHeightatXLeft(hposXSFront, hposXSFront, 0, 10 + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight, cabDimensions.slSZ, cabDimensions.slA)
                hMaxsideRight = cabMath.maxHeightatXLeft(cabDimensions.roomWidth - hposXSFront, cabDimensions.roomWidth - hposXSFront, 0, 10 + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight, cabDimensions.srSZ, cabDimensions.srA)
            End If

            ' heightHandleTopFront is the highest Z the handle may reach. It starts as the front
            ' top and is lowered to the sloped-wall ceiling when the anchor lies left of slSX or
            ' right of srSX on an unrotated cabinet whose slope value exceeds 1.
            heightHandleTopFront = hUkFront + hHeightFront
            If hposXSFront < cabDimensions.slSX And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And (cabDimensions.slA > 1) Then
                heightHandleTopFront = hMaxsideLeft
            ElseIf hposXSFront > cabDimensions.srSX And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And (cabDimensions.srA > 1) Then
                heightHandleTopFront = hMaxsideRight
            ElseIf (globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270) And (cabDimensions.slA > 1) Then
                ' For a cabinet turned to 270 degrees, the left slope is sampled at -hfrontYPos.
                ' If it cuts into the front, hHeightFront itself is shortened, so every later use
                ' of the front top also drops to the ceiling.
                Dim ihMaxside As Double = cabMath.maxHeightatXLeft(-1 * hfrontYPos, -1 * hfrontYPos, 0, 0, cabDimensions.slSZ, cabDimensions.slA)
                If (ihMaxside < hUkFront + hHeightFront) Then
                    hHeightFront = ihMaxside - hUkFront
                    heightHandleTopFront = hUkFront + hHeightFront
                End If
            End If


            ' Picks the handle's bottom Z. If the handle centre, measured down from the front top,
            ' is at or below hposHandleZMax, the handle hangs from the top. With Uk 100, height
            ' 700, distance 50 and length 128, the centre is 686; for a limit of 900 the bottom is
            ' 800 - 50 - 128 = 622. The ceiling replaces the front top when the ceiling is lower.
            If hUkFront + hHeightFront - hdistHandleVertical - hsizeHandleLength / 2.0 <= hposHandleZMax Then
                If hUkFront + hHeightFront > heightHandleTopFront Then
                    handlePosHandleZ = heightHandleTopFront - hdistHandleVertical - hsizeHandleLength
                Else
                    handlePosHandleZ = hUkFront + hHeightFront - hdistHandleVertical - hsizeHandleLength
                End If
            Else
                ' Front starts too close under the limit to centre the handle there, so the handle
                ' stands at hdistHandleVertical above the front bottom instead.
                If hUkFront > hposHandleZMax - hsizeHandleLength Then
                    handlePosHandleZ = hUkFront + hdistHandleVertical
                Else
                    ' hposHandleZMax + length/2 is the handle top when it is centred on the
                    ' limit.
                    If hposHandleZMax + hsizeHandleLength / 2.0 > heightHandleTopFront Then
                        handlePosHandleZ = heightHandleTopFront - hdistHandleVertical - hsizeHandleLength
                    Else
                        ' Centred on the limit: with 900 and a length of 128, the bottom is 836.
                        handlePosHandleZ = hposHandleZMax - hsizeHandleLength / 2.0
                    End If
                End If
            End If


            ' Pocket handles store nothing. For the others the bottom Z is stored, then refined by
            ' the checks below, where a later assignment overwrites an earlier one.
            If handleFNr >= 0 And handleTypeBH <> 5 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleZ = handlePosHandleZ

                ' Type 0 stores the handle centre instead of the bottom.
                If handleTypeBH = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleZ = handlePosHandleZ + hsizeHandleLength / 2.0
                End If
                ' An 8 x 8 handle stores bottom + 8. An 8 long handle thicker than it stores its
                ' top, or exactly hposHandleZMax when it was centred on that line in orientation
                ' 0.
                If hsizeHandleLength = hsizeHandleThickness And hsizeHandleLength = 8 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleZ = handlePosHandleZ + hsizeHandleThickness
                ElseIf hsizeHandleLength < hsizeHandleThickness And hsizeHandleLength = 8 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleZ = handlePosHandleZ + hsizeHandleLength
                    If handlePosHandleZ = hposHandleZMax - hsizeHandleLength / 2.0 And hOrientation = 0 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleZ = hposHandleZMax
                    End If
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType = 1 Then ' Bügel
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleZ = handlePosHandleZ + hsizeHandleLength
                End If

                ' posHandleX is stored as the handle's centre in X: anchor plus half thickness.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleX = hposXSFront + hsizeHandleThickness / 2.0
            End If


            ' -1 marks "no drawn position yet". Drilling is skipped unless a later branch sets
            ' handlepposX, and the type 0 path below fills both from stored values.
            handlepposX = -1
            handlePosHandleZ = -1


            If handleTypeBH = 0 Then 'Handles =0 / Drawers =1 / Base Handles =2
                ' Type 0 is handled only as a drilling. Without drilling enabled, or with a hole
                ' depth of 30 or less, the method ends here without a part-list entry.
                If Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDrillHoles And globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDepthHole > 30) Then
                    Exit Sub

                Else
                    Dim ihdistHandleHorizontal As Double
                    ihdistHandleHorizontal = 10
                    ' 100 matches none of the drawing branches, so type 0 draws nothing and goes
                    ' straight to the drilling stage. The diameter/depth test further down can
                    ' still switch it to 10.
                    hOrientation = 100
                    ' Z comes from the value just stored for this front, i.e. the handle centre
                    ' set for type 0.
                    handlePosHandleZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleZ
                    ' The hole sits 10 outside the area: right of its right edge for front typeID
                    ' 1, left of its left edge otherwise. For example, posX 0 and width 600 give
                    ' 610 or -10.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 1 Then
                        handlepposX = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).widthprop + ihdistHandleHorizontal
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 2 Then
                        handlepposX = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).posXprop - ihdistHandleHorizontal
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 5 Then
                        handlepposX = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).posXprop - ihdistHandleHorizontal
                    Else
                        handlepposX = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).posXprop - ihdistHandleHorizontal
                    End If
                    'Verteilung der Höhen-------------------------------------------------------

                    hfrontYPos = hfrontYPos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThicknessGes
                End If

            ElseIf handleTypeBH = 5 Then 'Pocket Handles
                ' Pocket handles end here: no part-list entry, no geometry and no drilling.
                Exit Sub
            End If
            '-------------N3.7
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idSubAreaprop >= 10 Then
                hfrontYPos = hfrontYPos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThicknessGes + hsizeHandleDepth
            End If
            ' Three part-list formats, selected by cabMath.checkVersionOK: full lookup with price
            ' (202210), length in the name (202147 only), or a plain name otherwise.
            If cabMath.checkVersionOK(202147) Then
                If cabMath.checkVersionOK(202210) Then
                    Dim hPanelTextureName As String = globalVars.cabParameterList(globalVars.cabParameterActive).partType(32).partTypePanel.panelName
                    ' ahsizeHandleBevel is cabMath.maxWert of thickness and length, and is the
                    ' size that appears in the part name and in the price scaling below.
                    Dim ahsizeHandleBevel As Double = cabMath.maxWert(hsizeHandleThickness, hsizeHandleLength)
                    If globalVars.iniFBInvido <> "1" Then
                        ' Outside the iniFBInvido = "1" mode, a panel name not starting with
                        ' cabConstants.nameHandle is swapped for a fixed filler string. pItems
                        ' then only matches panels whose names contain that string.
                        If Not hPanelTextureName.StartsWith(cabConstants.nameHandle) Then hPanelTextureName = "XXXXXXXXXXXYYYYYYYYYYYYZZZZZ"
                    End If
                    Dim pItems As List(Of Panels) = (From x As Panels In globalVars.cabPanelList
                                                     Where x.panelName.Contains(hPanelTextureName)).ToList
                    ' The Double is turned into text for Contains, so a size of 128 matches any
                    ' panel whose name contains "128". Matches by size take precedence over
                    ' matches by texture name.
                    Dim pItemsName As List(Of Panels) = (From x As Panels In globalVars.cabPanelList
                                                         Where x.panelName.Contains(ahsizeHandleBevel)).ToList

                    Dim pItemsC As New List(Of Panels)
                    If pItemsName.Count > 0 Then
                        pItemsC = pItemsName
                    Else
                        pItemsC = pItems
                    End If

                    If pItemsC.Count > 0 Then
                        ' In the iniFBInvido = "1" mode, a handle longer than it is thick takes
                        ' the first matching panel's thickness as its length.
                        If globalVars.iniFBInvido = "1" And hsizeHandleLength > hsizeHandleThickness Then hsizeHandleLength = pItemsC(0).panelThickness

                        ' When one handle dimension equals the panel thickness, the panel's
                        ' square-metre price is used unchanged. iniFBInvido = "1" lists the part
                        ' under the partType(32) panel name and description; otherwise it is
                        ' listed under nameHandle_size.
                        If hsizeHandleLength = pItemsC(0).panelThickness Or hsizeHandleThickness = pItemsC(0).panelThickness Then
                            If globalVars.iniFBInvido = "1" Then
                                cabDrawing.addHWtoPartList(globalVars.cabParameterList(globalVars.cabParameterActive).partType(32).partTypePanel.panelName, pItemsC(0).panelPriceSQM, globalVars.cabParameterList(globalVars.cabParameterActive).partType(32).partTypePanel.panelDescription, ahsizeHandleBevel, "", False)
                            Else
                                cabDrawing.addHWtoPartList(cabConstants.nameHandle & "_" & ahsizeHandleBevel, pItemsC(0).panelPriceSQM, hPanelTextureName, ahsizeHandleBevel, "", False)
                            End If
                        Else
                            ' Otherwise the price is scaled by size over panel thickness: price
                            ' 40, thickness 20 and size 128 give 40 / 20 * 128 = 256.
                            cabDrawing.addHWtoPartList(cabConstants.nameHandle & "_" & ahsizeHandleBevel, pItemsC(0).panelPriceSQM / pItemsC(0).panelThickness * ahsizeHandleBevel, "", ahsizeHandleBevel, "", False)
                        End If
                    Else
                        ' No matching panel at all: the handle is listed at price 0.
                        cabDrawing.addHWtoPartList(cabConstants.nameHandle & "_" & ahsizeHandleBevel, 0, "", ahsizeHandleBevel, "", False)
                    End If
                Else
                    cabDrawing.addHWtoPartList(cabConstants.nameHandle & "_" & hsizeHandleLength, "", "0", 0, "", False)
                End If
            Else
                cabDrawing.addHWtoPartList(cabConstants.nameHandle, "0", "", 0, "", False)
            End If
            ' -1 means no second hole. The drawing branches set the second hole's X and Z here,
            ' and the second drilling is added only when hposXSFrontFirst has changed.
            Dim hposXSFrontFirst As Double = -1
            Dim heightHandleTopFirst As Double = -1

            ' Margins added around the drawn box: zTop extends it above and below, zBottom to the
            ' left and right. A 128 long handle with the default zTop of 10 is drawn 148 tall,
            ' starting 10 lower. Type 1 gets no margin, and type 3 gets 10 on each side instead.
            Dim zTop As Double = 10
            Dim zBottom As Double = 0

            If handleTypeBH = 1 Then
                zTop = 0 ' Bügel
            ElseIf handleTypeBH = 3 Then
                zTop = 0
                zBottom = 10
            End If

            ' A hole depth over 50 together with a diameter over 100 selects the three-box
            ' orientation 10, whatever the type cascade chose.
            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDepthHole > 50 And globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDiaHole > 100) Then hOrientation = 10
            ' A negative ceiling skips all drawing and drilling.
            If Not (heightHandleTopFront < 0) Then
                If hOrientation = 0 Then 'Hohe Griffe ab 30 mm Steghoehe
                    ' Repeats the top/bottom/limit choice made for the stored Z, now to get the
                    ' drawn position. VB names ignore case, so handleposHandleZ and
                    ' handlePosHandleZ are one variable, while handlepposX is separate from
                    ' handlePosX.
                    If hUkFront + hHeightFront - hdistHandleVertical - hsizeHandleLength / 2.0 <= hposHandleZMax Then
                        If File.Exists(vnameImportEye) And vnameImportEye <> "" Then
                            My.Forms.TelteDex2017.importEYE(vnameImportEye, -0.5 * Math.PI, 0.5 * Math.PI, hposXSFront, hfrontYPos, hUkFront + hHeightFront - hdistHandleVertical)
                        Else
                            If hUkFront + hHeightFront > heightHandleTopFront Then
                                ' Ceiling below the front top: the handle hangs
                                ' hdistHandleVertical under the ceiling. A horizontal bar
                                ' (thickness > length) is moved right by that same distance.
                                handlepposX = hposXSFront - hsizeHandleThickness / 2.0
                                If hsizeHandleThickness > hsizeHandleLength Then
                                    handlepposX = hposXSFront - hsizeHandleThickness / 2.0 + hdistHandleVertical
                                End If

                                handleposHandleZ = heightHandleTopFront - hdistHandleVertical - hsizeHandleLength
                                cabDrawing.drawPart(handlepposX - zBottom, hfrontYPos - hsizeHandleDepth, handleposHandleZ - zTop, hsizeHandleThickness + zBottom + zBottom, hsizeHandleDepth, hsizeHandleLength + zTop + zTop, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
                            Else

                                ' Handle centred on the anchor in X, with its bottom placed
                                ' hdistHandleVertical plus its length below the front top.
                                handlepposX = hposXSFront - hsizeHandleThickness / 2.0
                                handleposHandleZ = hUkFront + hHeightFront - hdistHandleVertical - hsizeHandleLength
                                ' A distance below -1 is measured up from the front bottom: -50
                                ' with length 128 puts the bottom at Uk + 50 - 128.
                                If hdistHandleVertical < -1 Then
                                    handleposHandleZ = hUkFront - hdistHandleVertical - hsizeHandleLength
                                End If
                                ' Fractions that are still between 0 and 1 put the handle centre
                                ' at that share of the front height, and the front's stored
                                ' posHandleZ becomes that centre.
                                If hdistHandleVertical > 0 And hdistHandleVertical < 1 Then
                                    handleposHandleZ = hUkFront + hHeightFront * hdistHandleVertical - hsizeHandleLength / 2.0
                                    If handleFNr >= 0 Then
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                                    End If
                                End If


                                ' Horizontal bar: X is its left end at the anchor, or its right
                                ' end at the anchor on a left door. With a per-front horizontal
                                ' offset, it starts from parentPosHandleX instead. Z moves up half
                                ' the length to the bar's centre line.
                                If hsizeHandleThickness > hsizeHandleLength Then
                                    handlepposX = hposXSFront
                                    If leftDoor Then
                                        handlepposX = hposXSFront - hsizeHandleThickness
                                    ElseIf handlePosX <> -1 Then
                                        zBottom = 0
                                        handlepposX = parentPosHandleX + handlePosX - handleDistHorizontalFront
                                    End If
                                    handleposHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                                ElseIf hsizeHandleThickness = hsizeHandleLength And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 5 Then
                                    handlepposX = handlepposX + hsizeHandleLength / 2.0
                                    handleposHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                                ElseIf hsizeHandleThickness = hsizeHandleLength And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 30 Then
                                    handlepposX = handlepposX + hsizeHandleLength / 2.0
                                    handleposHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                                ElseIf hsizeHandleThickness = hsizeHandleLength And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID <> 5 Then
                                    handleposHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                                End If

                                ' For centred handles on fronts with typeID up to 3, X is taken
                                ' from the last front part so the handle sits at its edge, 0.5
                                ' inside. Anchor 300, part 600 wide, thickness 20, length 128: a
                                ' right door gives 300 + 300 - 10 - 0.5 + 64 = 653.5, and a left
                                ' door gives 54.5. Rotated cabinets use the part's lengthYprop.
                                If hdistHandleHorizontal = 0.5 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID <= 3 Then  ' PD Shaker True Left door Actually
                                    Dim id As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Last
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                        If leftDoor Then
                                            handlepposX = hposXSFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthXprop / 2 - hsizeHandleThickness / 2 + 0.5 + hsizeHandleLength / 2.0
                                        Else
                                            handlepposX = hposXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthXprop / 2 - hsizeHandleThickness / 2 - 0.5 + hsizeHandleLength / 2.0
                                        End If
                                    Else
                                        If leftDoor Then
                                            handlepposX = hposXSFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthYprop / 2 - hsizeHandleThickness / 2 + 0.5 + hsizeHandleLength / 2.0
                                        Else
                                            handlepposX = hposXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthYprop / 2 - hsizeHandleThickness / 2 - 0.5 + hsizeHandleLength / 2.0
                                        End If
                                    End If

                                End If
                                ' The box spans thickness (+ 2 zBottom) in X, depth in Y and
                                ' length (+ 2 zTop) in Z. It starts depth in front of hfrontYPos,
                                ' so the handle stands out on the negative Y side of the front
                                ' face.
                                cabDrawing.drawPart(handlepposX - zBottom, hfrontYPos - hsizeHandleDepth, handleposHandleZ - zTop, hsizeHandleThickness + zBottom + zBottom, hsizeHandleDepth, hsizeHandleLength + zTop + zTop, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
                            End If
                        End If
                    ElseIf hUkFront > hposHandleZMax - hsizeHandleLength Then

                        If File.Exists(vnameImportEye) And vnameImportEye <> "" Then
                            My.Forms.TelteDex2017.importEYE(vnameImportEye, -0.5 * Math.PI, 0.5 * Math.PI, hposXSFront, hfrontYPos, hUkFront + hHeightFront - hdistHandleVertical)
                        Else
                            ' Bottom-referenced placement: the handle starts hdistHandleVertical
                            ' above the front bottom. Horizontal bars and square handles are then
                            ' lowered by half their length, because their Z describes a centre
                            ' line.
                            handlepposX = hposXSFront - hsizeHandleThickness / 2.0
                            handleposHandleZ = hUkFront + hdistHandleVertical
                            If hsizeHandleThickness > hsizeHandleLength Then
                                handlepposX = hposXSFront
                                If leftDoor Then
                                    handlepposX = hposXSFront - hsizeHandleThickness
                                End If
                                handleposHandleZ = handleposHandleZ - hsizeHandleLength / 2.0
                            ElseIf hsizeHandleThickness = hsizeHandleLength Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(0).typeID = 30 Then
                                    handlepposX = handlepposX + hsizeHandleLength / 2.0
                                    handleposHandleZ = handleposHandleZ - hsizeHandleLength / 2.0
                                Else
                                    handleposHandleZ = handleposHandleZ - hsizeHandleLength / 2.0
                                End If
                            End If
                            ' Stores the handle's upper end (Z + length) as the front's posHandleZ
                            ' for this placement.
                            If handleFNr >= 0 Then
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).posHandleZ = handleposHandleZ + hsizeHandleLength
                            End If

                            ' Same edge placement as in the top-referenced branch, but the typeID
                            ' is read from the area's first front rather than from this handle's
                            ' front.
                            If hdistHandleHorizontal = 0.5 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(0).typeID <= 3 Then  ' PD Shaker True Left door Actually
                                Dim id As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Last
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                    If leftDoor Then
                                        handlepposX = hposXSFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthXprop / 2 - hsizeHandleThickness / 2 + 0.5 + hsizeHandleLength / 2.0
                                    Else
                                        handlepposX = hposXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthXprop / 2 - hsizeHandleThickness / 2 - 0.5 + hsizeHandleLength / 2.0
                                    End If
                                Else
                                    If leftDoor Then
                                        handlepposX = hposXSFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthYprop / 2 - hsizeHandleThickness / 2 + 0.5 + hsizeHandleLength / 2.0
                                    Else
                                        handlepposX = hposXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthYprop / 2 - hsizeHandleThickness / 2 - 0.5 + hsizeHandleLength / 2.0
                                    End If
                                End If
                            End If

                            ' A 40 thick type 1 handle is drawn only as deep as it is tall: length
                            ' becomes the depth and Z moves up by half the difference, e.g. depth
                            ' 20 gives Z + 10.
                            If handleTypeBH = 1 And hsizeHandleThickness = 40 Then
                                hsizeHandleLength = hsizeHandleDepth
                                handleposHandleZ = handleposHandleZ + (hsizeHandleThickness - hsizeHandleDepth) / 2.0
                            End If

                            ' If the first front's parent area holds more than two fronts, the
                            ' last of them is used as reference. Its orientation decides whether
                            ' only Y is recomputed (YZ parts) or, with a face frame, all three
                            ' coordinates are taken from that part.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).idParentAreaprop).idFrontprop.Count > 2 Then
                                testID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).idParentAreaprop).idFrontprop.Last
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).partOrientation = "YZ" Then

                                    ' For a YZ part, hdistHandleHorizontal is measured back from
                                    ' the part's far Y edge, with the handle depth centred on that
                                    ' point.
                                    hfrontYPos = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).lengthYprop - hdistHandleHorizontal + hsizeHandleDepth / 2.0
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame Then
                                    hfrontYPos = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).posYprop
                                    handleposHandleZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).posZprop + hdistHandleVertical - hsizeHandleLength / 2.0
                                    ' With a face frame, hdistHandleHorizontal and
                                    ' hdistHandleVertical are offsets from the part's own X and Z,
                                    ' and the handle is centred on them. hposXSFront follows so
                                    ' the later part search and drilling use the new X.
                                    handlepposX = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).posXprop + hdistHandleHorizontal - hsizeHandleLength / 2.0

                                    hposXSFront = handlepposX

                                End If
                            End If

                            cabDrawing.drawPart(handlepposX - zBottom, hfrontYPos - hsizeHandleDepth, handleposHandleZ - zTop, hsizeHandleThickness + zBottom + zBottom, hsizeHandleDepth, hsizeHandleLength + zTop + zTop, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
                            ' After drawing with a face frame, the anchor becomes the handle
                            ' centre in X, which the second-hole and target-part logic below read.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame Then
                                hposXSFront = handlepposX + hsizeHandleLength / 2.0
                            End If
                        End If
                    Else
                        ' Top of the handle if it is centred on the limit, with an extra half
                        ' length for handles no longer than they are thick. With a limit of 900
                        ' and a 128 x 20 handle, this gives 964. If that passes the ceiling, the
                        ' handle hangs from the ceiling instead.
                        Dim ihposHandleZMax As Double = hposHandleZMax + hsizeHandleLength / 2.0 + hsizeHandleLength / 2.0
                        If hsizeHandleLength > hsizeHandleThickness Then ihposHandleZMax = hposHandleZMax + hsizeHandleLength / 2.0
                        If File.Exists(vnameImportEye) And vnameImportEye <> "" Then
                            My.Forms.TelteDex2017.importEYE(vnameImportEye, -0.5 * Math.PI, 0.5 * Math.PI, hposXSFront, hfrontYPos, hUkFront + hHeightFront - hdistHandleVertical)
                        Else
                            ' Ceiling case. A horizontal bar is also pushed right by
                            ' hdistHandleVertical, or placed with its right end at the anchor on a
                            ' left door.
                            If ihposHandleZMax > heightHandleTopFront Then
                                handlepposX = hposXSFront - hsizeHandleThickness / 2.0
                                If hsizeHandleThickness > hsizeHandleLength Then
                                    handlepposX = hposXSFront - hsizeHandleThickness / 2.0 + hdistHandleVertical
                                    If leftDoor Then
                                        handlepposX = hposXSFront - hsizeHandleThickness
                                    End If
                                End If
                                handleposHandleZ = heightHandleTopFront - hdistHandleVertical - hsizeHandleLength
                                cabDrawing.drawPart(handlepposX - zBottom, hfrontYPos - hsizeHandleDepth, handleposHandleZ - zTop, hsizeHandleThickness + zBottom + zBottom, hsizeHandleDepth, hsizeHandleLength + zTop + zTop, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
                            Else
                                handlepposX = hposXSFront - hsizeHandleThickness / 2.0
                                ' Centred on the limit. Handles shorter than 10 that are not
                                ' square are put entirely below it: length 8 and thickness 20 give
                                ' limit - 8.
                                If hsizeHandleLength < 10 Then
                                    If hsizeHandleLength = hsizeHandleThickness Then
                                        handleposHandleZ = hposHandleZMax - hsizeHandleLength / 2.0
                                    Else
                                        handleposHandleZ = hposHandleZMax - hsizeHandleLength
                                    End If
                                Else
                                    handleposHandleZ = hposHandleZMax - hsizeHandleLength / 2.0
                                End If

                                ' A vertical distance still between 0 and 1 overrides the limit
                                ' and centres the handle on that share of the front height.
                                If ((hdistHandleVertical > 0) And (hdistHandleVertical < 1)) Then
                                    handleposHandleZ = hUkFront + hHeightFront * hdistHandleVertical - hsizeHandleLength / 2.0
                                End If

                                ' Horizontal bar: left end at the anchor (right end on a left
                                ' door) and Z raised by half the length. Square handles on typeID
                                ' 5 fronts move right by half their size.
                                If hsizeHandleThickness > hsizeHandleLength Then
                                    handlepposX = hposXSFront
                                    If leftDoor Then
                                        handlepposX = hposXSFront - hsizeHandleThickness
                                    End If
                                    handleposHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                                ElseIf hsizeHandleThickness = hsizeHandleLength And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 5 Then
                                    handlepposX = handlepposX + hsizeHandleLength / 2.0
                                    handleposHandleZ = handleposHandleZ
                                ElseIf hsizeHandleThickness = hsizeHandleLength And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID <> 5 Then
                                    handleposHandleZ = handleposHandleZ
                                End If
                                ' Edge placement for centred handles, as in the other two
                                ' branches, keyed on the first front's typeID.
                                If hdistHandleHorizontal = 0.5 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(0).typeID <= 3 Then  ' PD Shaker True Left door Actually
                                    Dim id As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Last
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                        If leftDoor Then
                                            handlepposX = hposXSFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthXprop / 2 - hsizeHandleThickness / 2 + 0.5 + hsizeHandleLength / 2.0
                                        Else
                                            handlepposX = hposXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthXprop / 2 - hsizeHandleThickness / 2 - 0.5 + hsizeHandleLength / 2.0
                                        End If
                                    Else
                                        If leftDoor Then
                                            handlepposX = hposXSFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthYprop / 2 - hsizeHandleThickness / 2 + 0.5 + hsizeHandleLength / 2.0
                                        Else
                                            handlepposX = hposXSFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthYprop / 2 - hsizeHandleThickness / 2 - 0.5 + hsizeHandleLength / 2.0
                                        End If
                                    End If

                                End If

                                ' Same box layout as the other orientation-0 drawings.
                                cabDrawing.drawPart(handlepposX - zBottom, hfrontYPos - hsizeHandleDepth, handleposHandleZ - zTop, hsizeHandleThickness + zBottom + zBottom, hsizeHandleDepth, hsizeHandleLength + zTop + zTop, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
                            End If
                        End If
                    End If

                    ' Hole positions after the drawing. A horizontal bar gets its second hole at
                    ' the far end, X + thickness, at the same centre Z. Otherwise the second hole
                    ' goes at the top of a vertical handle: bottom 622 with length 128 gives holes
                    ' at 622 and 750 on the anchor X. Square typeID 5 handles shift to their
                    ' centre and get no second hole.
                    If hsizeHandleThickness > hsizeHandleLength Then
                        hposXSFrontFirst = handlepposX + hsizeHandleThickness
                        handleposHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                        heightHandleTopFirst = handleposHandleZ
                    ElseIf hsizeHandleThickness = hsizeHandleLength And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 5 Then
                        handlepposX = handlepposX + hsizeHandleLength / 2.0
                        handleposHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                    Else
                        handlepposX = hposXSFront
                        hposXSFrontFirst = hposXSFront
                        heightHandleTopFirst = handleposHandleZ + hsizeHandleLength
                    End If

                ElseIf hOrientation = 1 Then 'Low Handles < 30 mm Steghöhe

                    ' Low handles. A single-point handle (spacing 0) whose front type differs from
                    ' the cabinet type moves right by half the cabinet spacing: 160 gives +80. It
                    ' is drawn without margin, as a square of side thickness.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHoles = 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleType <> globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).handleType Then
                            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 3 Then
                                hposXSFront = hposXSFront + (globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHoles - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHoles) / 2.0
                            End If
                        End If
                        zTop = 0
                        hsizeHandleLength = hsizeHandleThickness
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHoles > 0 Then
                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHoles = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHoles Then
                            ' A front spacing different from the cabinet one moves the handle
                            ' right by half the difference, e.g. cabinet 160 and front 128 give
                            ' +16. The hole centre then lines up with that of a cabinet-spacing
                            ' handle.
                            hposXSFront = hposXSFront + (globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDistHoles - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).distHoles) / 2.0
                        End If
                    End If

                    If File.Exists(vnameImportEye) And vnameImportEye <> "" Then
                        My.Forms.TelteDex2017.importEYE(vnameImportEye, -0.5 * Math.PI, 0.5 * Math.PI, hposXSFront, hfrontYPos, hUkFront + hHeightFront - hdistHandleVertical)
                    Else
                        handlepposX = hposXSFront
                        ' Here the handle lies along X, so its height is the thickness: its centre
                        ' sits hdistHandleVertical below the front top.
                        handleposHandleZ = hUkFront + hHeightFront - hdistHandleVertical - hsizeHandleThickness / 2.0
                        If ((hdistHandleVertical > 0) And (hdistHandleVertical < 1)) Then
                            handleposHandleZ = hUkFront + hHeightFront * hdistHandleVertical - hsizeHandleLength / 2.0
                        End If
                        ' Fronts lower than HandleMiddleUpto get the handle centred vertically:
                        ' height 150 and thickness 20 give Uk + 65.
                        If hHeightFront < heightHandleMiddleUpto Then
                            handleposHandleZ = hUkFront + hHeightFront / 2.0 - hsizeHandleThickness / 2.0
                        End If

                        ' Centred handles on typeID 5 fronts sit at the left door's edge, 0.5
                        ' inside, measured from the last front part. Right doors keep the anchor
                        ' and replace the X margin with zBottom.
                        If hdistHandleHorizontal = 0.5 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(0).typeID = 5 Then  ' PD Shaker True Left door Actually
                            Dim id As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Last
                            If leftDoor Then
                                handlepposX = hposXSFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(id).lengthXprop / 2 - hsizeHandleThickness / 2 + 0.5 + hsizeHandleLength / 2.0
                            Else
                                handlepposX = handlepposX
                                zTop = zBottom
                            End If


                        End If
                        ' Axes are swapped relative to orientation 0: length (+ 2 zTop) runs along
                        ' X, starting zTop left of the anchor, and thickness runs along Z with no
                        ' margin.
                        cabDrawing.drawPart(handlepposX - zTop, hfrontYPos - hsizeHandleDepth, handleposHandleZ, hsizeHandleLength + zTop + zTop, hsizeHandleDepth, hsizeHandleThickness, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
                    End If
                    ' Type 1 gets a single hole at the anchor, on the handle's centre height.
                    ' Other types get their second hole length further right at the same height.
                    If handleTypeBH = 1 Then
                        handlepposX = hposXSFront
                        handleposHandleZ = handleposHandleZ + hsizeHandleThickness / 2.0
                    Else
                        hposXSFrontFirst = hposXSFront + hsizeHandleLength
                        handleposHandleZ = handleposHandleZ + hsizeHandleThickness / 2.0
                        heightHandleTopFirst = handleposHandleZ
                    End If

                ElseIf hOrientation = 10 Then 'Old Handles

                    ' Three boxes hang on hposHandleZMax. The first is a plate 40 wide and 5 deep,
                    ' reaching cabHandleDiaHole below the line and 50 above. The second is a 20
                    ' cube standing 40 out from the front.
                    handlepposX = hposXSFront
                    handleposHandleZ = hposHandleZMax
                    cabDrawing.drawPart(handlepposX - 20, hfrontYPos - 5, handleposHandleZ - globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDiaHole, 40, 5, globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDiaHole + 50, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
                    cabDrawing.drawPart(handlepposX, hfrontYPos - 40, handleposHandleZ, 20, 40, 20, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)

                    If leftDoor Then
                        ' Third box: a bar cabHandleDepthHole long and 20 square, extending left
                        ' from 10 right of the anchor on a left door, and right from 10 left of
                        ' the anchor otherwise.
                        cabDrawing.drawPart(handlepposX - globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDepthHole + 10, hfrontYPos - 40, handleposHandleZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDepthHole, 20, 20, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
                    Else
                        cabDrawing.drawPart(handlepposX - 10, hfrontYPos - 40, handleposHandleZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDepthHole, 20, 20, hcabAreaInidCAprop, hName, "XZ", hcabAreaInidCAprop, 0, 0, 0, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
                    End If

                End If

                ' Chooses the part that receives the drillings. The default is the first front, or
                ' the second when there are exactly two and the first's idPartStr contains
                ' "frontWL1".
                Dim ca As cabArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop)
                If ca.idFrontprop.Count <> 0 Then

                    testID = ca.idFrontprop(0)
                    If ca.idFrontprop.Count = 2 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).idPartStr.Contains("frontWL1") Then
                            testID = ca.idFrontprop(1)
                        End If
                    End If
                    If ca.idFrontprop.Count >= 1 Then

                        ' The first front whose extent contains the handle wins. On an unrotated
                        ' cabinet, its X range must contain the anchor and its Z range must run
                        ' from below the hole Z to above the second-hole height. At 270 degrees
                        ' the Y range is tested at -roomDepth1 + anchor, at 90 degrees at -anchor,
                        ' and other angles test Z only.
                        For Each idFrontPart As Integer In ca.idFrontprop
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then 'LEFT

                                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posXprop < hposXSFront) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthXprop > hposXSFront) _
                                        And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop < handleposHandleZ) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthZprop > heightHandleTopFirst) Then
                                    testID = idFrontPart
                                    Exit For
                                End If

                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then 'TOP
                                ' At 270 degrees the Z test uses the hole Z at both ends, not the
                                ' second-hole height.
                                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posYprop < -1 * cabDimensions.roomDepth1 + hposXSFront) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthYprop > -1 * cabDimensions.roomDepth1 + hposXSFront) _
                                    And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop < handleposHandleZ) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthZprop > handleposHandleZ) Then
                                    testID = idFrontPart
                                    Exit For
                                End If

                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then  'RIGHT
                                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posYprop < -1 * hposXSFront) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthYprop > -1 * hposXSFront) _
                                        And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop < handleposHandleZ) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthZprop > heightHandleTopFirst) Then
                                    testID = idFrontPart
                                    Exit For
                                End If
                            Else
                                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop < handleposHandleZ) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthZprop > heightHandleTopFirst) Then
                                    testID = idFrontPart
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' rightSpecial is set when the area's first right part is the right side and
                    ' the chosen front's idPartStr contains "frontW"; it changes the rules below.
                    Dim rightSpecial As Boolean = False


                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idRightprop.Count > 0 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idRightprop(0)).partName = cabConstants.nameSeiteRechts And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).idPartStr.Contains("frontW") Then
                            rightSpecial = True
                        End If
                    End If

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then 'CAB LEFT
                        ' These rules run after the loop and can replace its pick. On an unrotated
                        ' cabinet, an anchor right of the first front's start selects the last
                        ' front. With rightSpecial, an anchor still inside the first front's X
                        ' span selects the first front again.
                        If (hposXSFront > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop(0)).posXprop) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Count > 1) Then
                            testID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Last
                            If (rightSpecial And (hposXSFront > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop(0)).posXprop) And (hposXSFront < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop(0)).lengthXprop)) Then
                                testID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop(0)
                            End If

                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then 'CAB TOP
                        ' At 270 degrees the comparison is in Y, with the anchor offset by
                        ' roomDepth1. At 90 degrees the negated anchor is compared with the first
                        ' front's far Y edge.
                        If (hposXSFront < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop(0)).posYprop + cabDimensions.roomDepth1) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Count > 1) Then
                            testID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Last
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then 'CAB RIGHT
                        Dim otherPos As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop(0)).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop(0)).lengthYprop
                        If (-1 * hposXSFront < otherPos) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Count > 1) Then
                            testID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idFrontprop.Last
                        End If
                    End If

                    'Extra Blende in vorne

                    If hsizeHandleDepth < hsizeHandleThickness And ca.idFrontprop.Count > 1 Then
                        ' Used when the handle is thinner in depth than in thickness and there are
                        ' several fronts. Unrotated cabinets take the first front deeper in Y than
                        ' wide in X whose Z range covers the handle, unless rightSpecial. Other
                        ' angles take the first non-nameFrontBlende front wider in X than in Y.
                        For Each idFrontPart As Integer In ca.idFrontprop
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then 'LEFT
                                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthYprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthXprop) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop < handleposHandleZ) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthZprop > heightHandleTopFirst) And Not (rightSpecial) Then
                                    testID = idFrontPart
                                    Exit For
                                End If
                            Else
                                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).partName <> cabConstants.nameFrontBlende) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthXprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthYprop) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop < handleposHandleZ) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontPart).lengthZprop > heightHandleTopFirst) Then
                                    testID = idFrontPart
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' Hole depth and diameter come from the cabinet. cDrill and cLeft give the
                    ' drilling code and the direction of through-holes along Y, and pThickness the
                    ' target part's thickness used for through-holes.
                    Dim idepth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDepthHole
                    Dim idiaHole As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDiaHole
                    Dim partName As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).partName
                    Dim partType As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).partType
                    Dim pThickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).partThickness
                    Dim cDrill As Integer = 1000
                    Dim cLeft As Integer = 1
                    ' Sub-areas from 10 up drill the other way: Y moves back by the handle depth
                    ' (and by the part thickness for negative depths), the depth changes sign, and
                    ' through-holes point toward negative Y. The special depth values below are
                    ' therefore compared after this flip, so a configured 1 becomes -1.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idSubAreaprop >= 10 Then
                        hfrontYPos = hfrontYPos - hsizeHandleDepth
                        If idepth < 0 Then hfrontYPos = hfrontYPos - pThickness
                        idepth = -1 * idepth
                        cDrill = 1001
                        cLeft = -1
                    ElseIf idepth < -1 Then
                        ' Without a sub-area, a depth below -1 starts the hole at the back face of
                        ' the part.
                        hfrontYPos = hfrontYPos + pThickness
                    End If

                    ' Type 0 drills into a side part instead of a front: the right side for front
                    ' typeID 1, the left side for typeID 2, and otherwise the left side when one
                    ' exists. The hole runs idepth along Y from the point set in the type 0
                    ' branch.
                    If handlepposX <> -1 And handleTypeBH = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDrillHoles Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idRightprop.Count > 0 Then
                            testID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idRightprop(0)
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idLeftprop.Count > 0 Then
                            testID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idLeftprop(0)
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idLeftprop IsNot Nothing AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idLeftprop.Count <> 0 Then
                            testID = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).idLeftprop(0)
                        End If
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos, handleposHandleZ, handlepposX, hfrontYPos + idepth, handleposHandleZ, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, cDrill))

                    ElseIf handlepposX <> -1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDrillHoles Then

                        ' Drilling along Y through the front face applies to handles thinner than
                        ' deep, to low handles and to type 3. Deep handles (thickness at least
                        ' depth) are drilled along X into their side further down.
                        If hsizeHandleThickness < hsizeHandleDepth Or hOrientation = 1 Or handleTypeBH = 3 Then


                            If hsizeHandleThickness = hsizeHandleLength And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 5 Then
                                handlepposX = handlepposX
                            ElseIf hsizeHandleThickness = hsizeHandleLength And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hcabAreaInidCAprop).cabAreaParameters.fronts(handleFNr).typeID = 30 Then
                                ' Square handles on typeID 30 fronts drill at their centre. Other
                                ' square handles, except on typeID 5 fronts, get a second hole at
                                ' X + thickness on the centre height.
                                handlepposX = handlepposX + hsizeHandleLength / 2.0
                                handleposHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                            ElseIf hsizeHandleThickness = hsizeHandleLength Then

                                hposXSFrontFirst = handlepposX + hsizeHandleThickness
                                handleposHandleZ = handleposHandleZ + hsizeHandleLength / 2.0
                                heightHandleTopFirst = handleposHandleZ

                            End If

                            Dim idrillImportBackCorrection As Double = 0.0

                            ' When fronts are shown open and the target is a drawer front, the
                            ' hole moves with it along the front's opening axis: y normally, x at
                            ' 90 degrees.
                            If globalVars.openFront Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).partName = cabConstants.nameDrawerFront Then 'pull out front
                                    idrillImportBackCorrection = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).partFrontOpenAxis.y
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                        idrillImportBackCorrection = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(testID).partFrontOpenAxis.x
                                    End If
                                    hfrontYPos = hfrontYPos + idrillImportBackCorrection
                                End If
                            End If

                            ' Depth 0.5 adds two blind holes, one from each face, meeting at mid
                            ' thickness. -1 is a through-hole from the back face to the front, 1 a
                            ' through-hole from the front face back, and any other value a blind
                            ' hole of that depth, with negative values drilled toward negative Y.
                            If idepth = 0.5 Then 'NR has to be adjusted at the TOP too!!
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos, handleposHandleZ, handlepposX, hfrontYPos + pThickness / 2.0, handleposHandleZ, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, cDrill))
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos + cLeft * pThickness, handleposHandleZ, handlepposX, hfrontYPos + pThickness / 2.0, handleposHandleZ, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, cDrill))
                            ElseIf idepth = -1 Then
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos + cLeft * pThickness, handleposHandleZ, handlepposX, hfrontYPos, handleposHandleZ, idiaHole, pThickness, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, cDrill))

                            ElseIf idepth = 1 Then
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos, handleposHandleZ, handlepposX, hfrontYPos + cLeft * pThickness, handleposHandleZ, idiaHole, pThickness, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, cDrill))

                            Else
                                If idepth < 0 Then
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos, handleposHandleZ, handlepposX, hfrontYPos + idepth, handleposHandleZ, idiaHole, -1 * idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, cDrill))
                                Else
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos, handleposHandleZ, handlepposX, hfrontYPos + idepth, handleposHandleZ, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, cDrill))
                                End If
                            End If

                        Else

                            ' For side drilling, X is the handle's left edge at the anchor, or for
                            ' an L-shaped right door a point thickness/2 plus the part thickness
                            ' right of the anchor. Y is the middle of the handle's depth.
                            If lShapeRightDoor Then 'X-is from right HINGE / Handle is right / so left handles may not collide with right handles
                                handlepposX = hposXSFront + hsizeHandleThickness / 2.0 + pThickness
                            Else
                                handlepposX = hposXSFront - hsizeHandleThickness / 2.0
                            End If
                            hfrontYPos = hfrontYPos - hsizeHandleDepth / 2.0

                            ' Same depth codes as the Y drilling, but along X starting at
                            ' handleposX - pThickness. The drilling code is fixed to 1000,
                            ' whatever sub-area direction was chosen.
                            If idepth = 0.5 Then 'NR has to be adjusted at the TOP too!!
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX - pThickness, hfrontYPos, handleposHandleZ, handlepposX - pThickness / 2.0, hfrontYPos, handleposHandleZ, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos, handleposHandleZ, handlepposX - pThickness / 2.0, hfrontYPos, handleposHandleZ, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                            ElseIf idepth = -1 Then
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos, handleposHandleZ, handlepposX - pThickness, hfrontYPos, handleposHandleZ, idiaHole, pThickness, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                            ElseIf idepth = 1 Then
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX - pThickness, hfrontYPos, handleposHandleZ, handlepposX, hfrontYPos, handleposHandleZ, idiaHole, pThickness, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                            Else
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX - pThickness, hfrontYPos, handleposHandleZ, handlepposX - pThickness + idepth, hfrontYPos, handleposHandleZ, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                            End If


                        End If
                    End If

                    ' Second hole, named with suffix "2", at hposXSFrontFirst and
                    ' heightHandleTopFirst. It is added only when a drawing branch set it,
                    ' drilling is enabled and the type is not 1.
                    If hposXSFrontFirst <> -1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleDrillHoles And Not (handleTypeBH = 1) Then

                        If hsizeHandleThickness < hsizeHandleDepth Or hOrientation = 1 Or handleTypeBH = 3 Then


                            ' Same four depth cases as the first Y hole, at the second hole's
                            ' position and with the same target part.
                            If idepth = 0.5 Then 'NR has to be adjusted at the TOP too!!
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(hposXSFrontFirst, hfrontYPos, heightHandleTopFirst, hposXSFrontFirst, hfrontYPos + pThickness / 2.0, heightHandleTopFirst, idiaHole, idepth, cabConstants.nameHandle & "2", 0, 0, 1, 0, 0, 0, cDrill))
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(hposXSFrontFirst, hfrontYPos + cLeft * pThickness, heightHandleTopFirst, hposXSFrontFirst, hfrontYPos + pThickness / 2.0, heightHandleTopFirst, idiaHole, idepth, cabConstants.nameHandle & "2", 0, 0, 1, 0, 0, 0, cDrill))
                            ElseIf idepth = -1 Then
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(hposXSFrontFirst, hfrontYPos + cLeft * pThickness, heightHandleTopFirst, hposXSFrontFirst, hfrontYPos, heightHandleTopFirst, idiaHole, pThickness, cabConstants.nameHandle & "2", 0, 0, 1, 0, 0, 0, cDrill))
                            ElseIf idepth = 1 Then
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(hposXSFrontFirst, hfrontYPos, heightHandleTopFirst, hposXSFrontFirst, hfrontYPos + cLeft * pThickness, heightHandleTopFirst, idiaHole, pThickness, cabConstants.nameHandle & "2", 0, 0, 1, 0, 0, 0, cDrill))
                            Else
                                If idepth < 0 Then

                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(hposXSFrontFirst, hfrontYPos, heightHandleTopFirst, hposXSFrontFirst, hfrontYPos + idepth, heightHandleTopFirst, idiaHole, -1 * idepth, cabConstants.nameHandle & "2", 0, 0, 1, 0, 0, 0, cDrill))
                                Else
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(hposXSFrontFirst, hfrontYPos, heightHandleTopFirst, hposXSFrontFirst, hfrontYPos + idepth, heightHandleTopFirst, idiaHole, idepth, cabConstants.nameHandle & "2", 0, 0, 1, 0, 0, 0, cDrill))
                                End If
                            End If
                        Else

                            ' Side-drilled handles recompute X from the anchor just as for the
                            ' first hole, and use only the second height for the second hole.
                            If lShapeRightDoor Then 'X-is from right HINGE / Handle is right / so left handles may not collide with right handles
                                handlepposX = hposXSFront + hsizeHandleThickness / 2.0 + pThickness
                            Else
                                handlepposX = hposXSFront - hsizeHandleThickness / 2.0
                            End If

                            If idepth = 0.5 Then 'NR has to be adjusted at the TOP too!!
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX - pThickness, hfrontYPos, heightHandleTopFirst, handlepposX - pThickness / 2.0, hfrontYPos, heightHandleTopFirst, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos, heightHandleTopFirst, handlepposX - pThickness / 2.0, hfrontYPos, heightHandleTopFirst, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                            ElseIf idepth = -1 Then
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX, hfrontYPos, heightHandleTopFirst, handlepposX - pThickness, hfrontYPos, heightHandleTopFirst, idiaHole, pThickness, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                            ElseIf idepth = 1 Then
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX - pThickness, hfrontYPos, heightHandleTopFirst, handlepposX, hfrontYPos, heightHandleTopFirst, idiaHole, pThickness, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                            Else
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, testID, New cabParts.Drilling(handlepposX - pThickness, hfrontYPos, heightHandleTopFirst, handlepposX - pThickness + idepth, hfrontYPos, heightHandleTopFirst, idiaHole, idepth, cabConstants.nameHandle & "1", 0, 0, 1, 0, 0, 0, 1000))
                            End If

                        End If
                    End If
                End If
            End If
        End If

    End Sub

End Module
