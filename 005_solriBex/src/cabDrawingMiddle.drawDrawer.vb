' Works out where one drawer box sits inside a cabinet area and how big it is, then adds its
' parts, spacer panels, connection areas and holes to the active parameter set in globalVars.
' drawDrawerMiddle runs in stages: choose the drawer name and offset settings, derive depth and
' height from the area, its fronts, neighbouring doors and room limits, pick entries from
' cabCNCDrawersList, then build a wooden box or a system drawer. Each new part's index is read as
' cabPartList.Count - 1 right after its drawPart call. lastIDPanelDistLeft/Right and
' lastHeightDrawer outlive the call, so one drawer can reuse or stretch what an earlier call
' stored.
Imports solriBex.My

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry


Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Draws one drawer into cabAreaIn. drawerPosZ and drawerHeight describe the slot the caller
    ''' offers. drawerType 2 takes the interior path (door scan, interior name and depth); any other
    ''' value takes the front path, and 1 has its own height cap and INI keys. frontPartIDStr is
    ''' read as a front index, and a trailing "i" switches to the interior clearances and lets
    ''' interiorDepth fix the depth. drawerdistInlay is the Y at which the box starts. Nothing is
    ''' returned: the results are parts, connection areas and shared values changed in place.
    ''' </summary>
    Sub drawDrawerMiddle(ByVal cabAreaIn As cabArea, ByVal drawerHeight As Double, ByVal drawerPosZ As Double, _
                         ByVal drawerType As Integer, _
                         ByVal frontPartIDStr As String, ByVal drawerdistInlay As Double, _
                         ByVal interiorDepth As Double)
        ' Default name from the active parameter set. A front's own drawerName, or on the interior
        ' path the interior or area name, can replace it. The final name picks the catalog
        ' entries, and if it ends up empty the routine stops before anything is drawn.
        Dim drawerName As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName
        ' Bottom of the slot as passed in. drawerPosZ is moved later (to the area bottom, by gaps,
        ' by moveDrawerZ), so the clamps after the catalog pick measure the space left in the slot
        ' as drawerHeightSave - (neuposy - drawerPosZsaved).
        Dim drawerPosZsaved As Double = drawerPosZ
        ' safetyBottom is the clearance kept under the top edge and is subtracted whenever the
        ' height is clamped; safetyTop (next line) is the clearance added above drawerPosZ when
        ' the box bottom is placed.
        Dim safetyBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerSafetyDistTop
        Dim safetyTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerSafetyDistBottom
        ' Part indices into cabPartList, -1 meaning none. middleLeft1/Right1 are spacer panels
        ' beside the box; middleLeft2/Right2 are the box sides handed to the groove and hole
        ' steps, and a spacer can take their place; the id variables on the next line are the
        ' other box panels.
        Dim middleLeft1, middleRight1 As Integer
        Dim idDrawerFront, idDrawerBack, middleLeft2, middleRight2, idDrawerBottom, idDrawerTop As Integer

        ' Starting at -1 means the closing step, which copies these into lastIDPanelDistLeft/Right
        ' only when they are above 0, stores nothing when no spacer was drawn or stretched.
        middleLeft1 = -1
        middleRight1 = -1
        Dim ID5front As Integer
        ' Slot height before any per-front override. It bounds the height: an override taller than
        ' the slot is pulled back below, and the later clamps measure against it.
        Dim drawerHeightSave As Double = drawerHeight
        ' Starting value only. The back-panel rules, front type 2 inset, per-front values,
        ' interior setbacks and room limits below may replace or shorten it.
        Dim drawerDepth As Double = cabAreaIn.depthprop
        ' -1 means no explicit interior depth. It is set only for fronts marked "i"; a positive
        ' value then replaces the computed interior depth, and because drawerDepth then equals it,
        ' the cabinet-level depth rule further down leaves it alone.
        Dim InnenDepth As Double = -1
        ' Selects the wooden box construction (0 to 4) used in the drawing stage. The interior
        ' parameter set can replace it, and the section-based wooden fallback forces it to 0.
        Dim WoodenDrawerType As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType
        ' Val reads the leading number and stops at the first other character, so "2i" gives 2 and
        ' an empty string gives 0. The result indexes both the area's fronts list and its
        ' idFrontprop part list.
        ID5front = CInt(Val(frontPartIDStr))
        ' Without "i", a front's own drawerName wins over the default when that front exists and
        ' its name is not empty. With "i", interior clearances replace the defaults only where
        ' they are not -1, and interiorDepth is kept for later.
        If Not (frontPartIDStr.EndsWith("i")) Then
            ' AndAlso keeps fronts(ID5front) from being read when the index is past the end of the
            ' list.
            If cabAreaIn.cabAreaParameters.fronts.Count > ID5front AndAlso cabAreaIn.cabAreaParameters.fronts(ID5front).drawerName <> "" Then
                drawerName = cabAreaIn.cabAreaParameters.fronts(ID5front).drawerName
            End If
        Else
            ' -1.0 marks an unset interior value. Example: cabDrawerSafetyDistTopInterior = 4
            ' makes safetyBottom 4; at -1 the front value stays.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerSafetyDistTopInterior <> -1.0 Then safetyBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerSafetyDistTopInterior
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerSafetyDistBottomInterior <> -1.0 Then safetyTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerSafetyDistBottomInterior
            InnenDepth = interiorDepth
        End If
        ' Box panel offsets. DD_DistFrontBottom raises the bottom panel, DD_DistFrontTop becomes
        ' distanceBottom (how far the bottom reaches past the inner faces of the sides and the
        ' front), and DD_DistBackTop/Bottom trim the back panel at top and bottom.
        Dim DD_DistFrontBottom, DD_DistFrontTop, DD_DistBackTop, DD_DistBackBottom As Double

        DD_DistFrontBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBottom ''bottom offset 5.1.2018
        DD_DistFrontTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerOverlapBottom ''overlap 5.1.2018
        DD_DistBackTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBackTop
        DD_DistBackBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBackBottom

        ' Offsets of the box front panel from the box bottom and top. Every wooden branch uses
        ' them for the front panel, whatever drawerType is, and the type 3 branch also uses them
        ' for the side-to-front connection areas.
        Dim DD_DistFrontBottomInterior, DD_DistFrontTopInterior As Double
        DD_DistFrontTopInterior = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontTop ''top offset 5.1.2018
        DD_DistFrontBottomInterior = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontBottom  ''bottom offset 5.1.2018

        ' An interior drawer switches the construction type and all six box offsets to the
        ' interior set, but only when cabDrawerDistFrontTypeInterior is 0 or more; a negative
        ' value keeps the front set for interior drawers too.
        If drawerType = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontTypeInterior >= 0 Then  '' neu 20.02.2019
            WoodenDrawerType = globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerTypeInterior
            DD_DistFrontBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBottomInterior
            DD_DistFrontTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerOverlapBottomInterior
            DD_DistBackTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBackTopInterior
            DD_DistBackBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBackBottomInterior
            DD_DistFrontTopInterior = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontTopInterior
            DD_DistFrontBottomInterior = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontBottomInterior
        End If

        ' Space to keep free beside the box on each side, from a face frame or a door hinge
        ' distance. It shifts neuposx, narrows widthElement, and, when larger than distfronttrim,
        ' causes a spacer panel to be drawn in it.
        Dim Width_inner_left As Double
        Dim Width_inner_right As Double

        Width_inner_left = 0
        Width_inner_right = 0
        ' Threshold a side width must exceed to get a spacer: 12 by default, lowered to 5 as soon
        ' as any face-frame width is computed. Example: a hinge distance of 10 with no face frame
        ' gives no spacer; a face-frame width of 10 does.
        Dim distfronttrim As Integer = 12

        ' Without back detail the depth is the cabinet depth minus the Y offset between area 0 and
        ' this area. A result above the cabinet depth means the offset was negative, so it is
        ' applied the other way. Example: depth 560 with an offset of 20 in either direction gives
        ' 540.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 0 Then
            drawerDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop _
              - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop - cabAreaIn.posYprop)
            If drawerDepth > globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop Then
                drawerDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop _
                    + (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop - cabAreaIn.posYprop)
            End If
        ElseIf cabAreaIn.cabAreaParameters.backDelete = True Then
            ' With the back removed the same formula is used, but a result above the cabinet depth
            ' is capped at the cabinet depth. Example: depth 560, area 0 at posY 0, this area at
            ' posY 20: 560 + 20 = 580, capped to 560.
            drawerDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop _
               - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop - cabAreaIn.posYprop)
            If drawerDepth > globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop Then
                drawerDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
            End If
        End If
        ' Front type 2 on a top-level subarea (id below 10): the depth loses the distance between
        ' drawerdistInlay and the area's posY. Example: drawerdistInlay 25, posY 5: 20 less depth.
        If cabAreaIn.cabAreaParameters.Fronttype = 2 And cabAreaIn.idSubAreaprop < 10 Then
            drawerDepth = drawerDepth - (drawerdistInlay - cabAreaIn.posYprop)
        End If
        ' Front drawer path. A front's own drawerHeight or drawerDepth above 0 overrides the
        ' computed value; 0 keeps it.
        If drawerType <> 2 Then
            If cabAreaIn.cabAreaParameters.fronts(ID5front).drawerHeight > 0 Then
                drawerHeight = cabAreaIn.cabAreaParameters.fronts(ID5front).drawerHeight
            End If
            If cabAreaIn.cabAreaParameters.fronts(ID5front).drawerDepth > 0 Then
                drawerDepth = cabAreaIn.cabAreaParameters.fronts(ID5front).drawerDepth
            End If
            ' With a face frame, each side's free width is the trim width minus the side part's
            ' thickness. A nameMittelSeite part shares its trim with the neighbouring area, so
            ' half of each is used. Example: trim 40, side 19: an outer side gives 21, a
            ' nameMittelSeite side 20 - 9.5 = 10.5.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame Then
                If cabAreaIn.idLeftprop.Count <> 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partName = cabConstants.nameMittelSeite Then
                        Width_inner_left = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth / 2 - _
                                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partThickness / 2
                        distfronttrim = 5
                    Else

                        Width_inner_left = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth - _
                             globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partThickness
                        distfronttrim = 5
                    End If
                End If
                If cabAreaIn.idRightprop.Count <> 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partName = cabConstants.nameMittelSeite Then
                        Width_inner_right = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth / 2 - _
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partThickness / 2
                        distfronttrim = 5
                    Else

                        Width_inner_right = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth - _
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partThickness
                        distfronttrim = 5
                    End If
                End If
                ' Only the first front (index 0) gets extra bottom clearance for the trim over the
                ' bottom part, halved when that part is a nameZwischenBoden. Example: trim 40,
                ' bottom 19: +21, or +10.5. The larger safetyTop raises the box bottom in the
                ' drawing stage.
                If cabAreaIn.idBottomprop.Count <> 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partName = cabConstants.nameZwischenBoden And ID5front = 0 Then
                        safetyTop += globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partThickness / 2
                    ElseIf ID5front = 0 Then
                        safetyTop += globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partThickness
                    End If
                End If
            End If
            ' A front drawer clears the stored spacer ids, so no spacer left by an earlier call is
            ' stretched for it; the ids it draws itself are stored again at the end.
            lastIDPanelDistLeft = -1
            lastIDPanelDistRight = -1
        Else
            ' Interior path. Without an interior drawer name the routine returns here, before any
            ' part is drawn or any shared value is changed.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName Is Nothing Then
                Exit Sub
            End If
            Dim elementnext2 As cabArea

            ' Left-hand scan over areas of the same subarea that have a left part. For each front
            ' entry of type 1 or 3, the area's front parts that are doors (left or right door
            ' name, or an idPartStr containing "LDOL\") are compared with the drawer's Z range; an
            ' overlapping door sets Width_inner_left, and a later match overwrites an earlier one.
            Dim elementsNext2List As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(elem) elem.idLeftprop.Count > 0 AndAlso elem.idSubAreaprop = cabAreaIn.idSubAreaprop).ToList

            If elementsNext2List.Count > 0 Then
                ' Z tolerance around a door: 30 when the door part has a handle on its left or
                ' right edge, else 5. Example: a door at posZ 500 with a handle counts from 470; a
                ' drawer at 450 with height 30 reaches 480 and overlaps it.
                Dim distFrontDoor As Integer = 5
                For Each elementnext2 In elementsNext2List
                    For Each frontsNext2 As cabAreaParameter.front In elementnext2.cabAreaParameters.fronts
                        If (frontsNext2.typeID = 1 Or frontsNext2.typeID = 3) And cabAreaIn.idSubAreaprop = elementnext2.idSubAreaprop Then
                            If elementnext2.idFrontprop.Count > 0 Then
                                For Each idFrontNext2 As Integer In elementnext2.idFrontprop
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).edgeRightprop.Contains(cabConstants.nameHandle) Or _
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).edgeLeftprop.Contains(cabConstants.nameHandle) Then
                                        distFrontDoor = 30
                                    Else
                                        distFrontDoor = 5
                                    End If
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).partName = cabConstants.nameDoorLeft Or _
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).partName = cabConstants.nameDoorRight Or _
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).idPartStr.Contains("LDOL\") Then
                                        ' Overlap test: door bottom minus tolerance at or below
                                        ' the drawer top, and door top plus tolerance at or above
                                        ' the drawer bottom.
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).posZprop - distFrontDoor <= drawerPosZ + drawerHeight And _
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).lengthZprop + distFrontDoor >= drawerPosZ Then
                                            ' The width comes from the front entry
                                            ' (doorHingeDistInternalDrawer), not from the door
                                            ' part itself.
                                            Width_inner_left = frontsNext2.doorHingeDistInternalDrawer
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next

                    ' With a face frame, the neighbour area's left part sets Width_inner_left from
                    ' the trim, replacing any hinge distance found for that area in the loop
                    ' above; the last area in the list decides.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame Then
                        If elementnext2.idLeftprop.Count <> 0 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(elementnext2.idLeftprop(0)).partName = cabConstants.nameMittelSeite Then
                                Width_inner_left = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth / 2 - _
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(elementnext2.idLeftprop(0)).partThickness / 2
                                distfronttrim = 5
                            Else
                                Width_inner_left = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth - _
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(elementnext2.idLeftprop(0)).partThickness
                                distfronttrim = 5
                            End If
                        End If
                    End If
                Next
            End If

            ' Right-hand check: only areas in the same subarea are taken. The door overlap test
            ' here uses no tolerance.
            Dim elementsNext3List As List(Of cabArea) = _
                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(elem) elem.idRightprop.Count > 0 AndAlso elem.idSubAreaprop = cabAreaIn.idSubAreaprop).ToList
            ' Mirror of the left scan for the right side: front entries of type 2 or 3, doors also
            ' recognised by "RDOR\", and the width taken from doorHingeDistInternalDrawerRight.
            If elementsNext3List.Count > 0 Then
                For Each elementnext2 In elementsNext3List
                    For Each frontsNext2 As cabAreaParameter.front In elementnext2.cabAreaParameters.fronts
                        If (frontsNext2.typeID = 2 Or frontsNext2.typeID = 3) And cabAreaIn.idSubAreaprop = elementnext2.idSubAreaprop Then
                            If elementnext2.idFrontprop.Count > 0 Then
                                For Each idFrontNext2 As Integer In elementnext2.idFrontprop
                                    If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).partName = cabConstants.nameDoorLeft Or _
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).idPartStr.Contains("LDOL\") Or
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).partName = cabConstants.nameDoorRight Or
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).idPartStr.Contains("RDOR\")) Then
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).posZprop <= drawerPosZ + drawerHeight And _
                                                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).posZprop + _
                                                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontNext2).lengthZprop >= drawerPosZ Then
                                            Width_inner_right = frontsNext2.doorHingeDistInternalDrawerRight
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                    ' Face-frame rule for the right side, read from the neighbour area's right
                    ' part and again overriding a hinge distance.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame Then
                        If elementnext2.idRightprop.Count <> 0 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(elementnext2.idRightprop(0)).partName = cabConstants.nameMittelSeite Then
                                Width_inner_right = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth / 2 - _
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(elementnext2.idRightprop(0)).partThickness / 2
                                distfronttrim = 5
                            Else
                                Width_inner_right = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth - _
                                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(elementnext2.idRightprop(0)).partThickness
                                distfronttrim = 5
                            End If
                        End If
                    End If
                Next
            End If
            ' Interior name: the parameter default, replaced by the area's areaDrawerName when
            ' that is set. A nested area (idCI above 0) with no top part takes the parent area's
            ' areaDrawerName instead, even when that one is empty, which then ends the routine at
            ' the empty-name check.
            drawerName = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName
            If cabAreaIn.cabAreaParameters.areaDrawerName <> "" Then ''special drawer name for one area 15.11.2018
                drawerName = cabAreaIn.cabAreaParameters.areaDrawerName
                If cabAreaIn.idCI > 0 And cabAreaIn.idTopprop.Count = 0 Then
                    drawerName = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.areaDrawerName
                End If
            End If

            ' Parent area with front type 2: the interior depth loses cabDistInlayFront.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 Then
                drawerDepth = drawerDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront
            End If

            ' Setback from the front, taken from the first non-zero of: the parent's
            ' offsetInteriorDrawer, the parent's offsetInterior, the global
            ' cabOffsetInteriorDrawer. Example: 0, 30, 40 gives 30.
            Dim offsetMov As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInteriorDrawer
            If offsetMov = 0 Then offsetMov = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
            If offsetMov = 0 Then offsetMov = globalVars.cabParameterList(globalVars.cabParameterActive).cabOffsetInteriorDrawer

            drawerDepth = drawerDepth - offsetMov
            ' An explicit interior depth from an "i" front replaces all the reductions above.
            If InnenDepth > 0 Then
                drawerDepth = InnenDepth
            End If
            ' Interior boxes get no extra bottom clearance: the wooden box bottom sits at
            ' drawerPosZ plus the catalog's distance below, the system drawer at drawerPosZ.
            safetyTop = 0
        End If


        ' Only a per-front height override can push drawerHeight above the slot; then the slot
        ' minus both clearances is used. Example: slot 180, override 200, clearances 3 and 2: 175.
        If drawerHeight > drawerHeightSave Then
            drawerHeight = drawerHeightSave - safetyBottom - safetyTop
        End If


        ' A slot starting below the area is moved up to the area bottom; the height loses the part
        ' below only if the raised top would pass the original slot. Example: area bottom 100,
        ' drawerPosZ 90, height 200, slot 200: 210 > 200, so 190 from 100.
        If (drawerPosZ < cabAreaIn.posZprop) Then
            If drawerHeight + (cabAreaIn.posZprop - drawerPosZ) > drawerHeightSave Then
                drawerHeight = drawerHeight - (cabAreaIn.posZprop - drawerPosZ)
            End If
            drawerPosZ = cabAreaIn.posZprop
            ' No bottom part, and the parent's typeOfBottom is not 2: the box reaches down through
            ' the partType(2) thickness, gaining that much height. Example: thickness 19 turns 190
            ' from 100 into 209 from 81.
            If cabAreaIn.idBottomprop.Count = 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.typeOfBottom = 2 Then
                drawerHeight = drawerHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness
                drawerPosZ = drawerPosZ - globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness '' 06.03.2017 
            End If
        End If
        ' Front drawer beyond the first. If this front or the previous one is type 6, the box
        ' rises by half the partType(28) thickness less half cabGapInsideprop. Example: 19 and 3
        ' give +8. A positive moveDrawerZ then adds its own shift.
        If Val(ID5front) > 0 And Not (drawerType = 2) Then  ''gaps between two fronts 30.03.20
            If cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
                If cabAreaIn.cabAreaParameters.fronts(ID5front - 1).typeID = 6 Or cabAreaIn.cabAreaParameters.fronts(ID5front).typeID = 6 Then
                    Dim gapInside As Double
                    gapInside = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop '' update 30.03.2020
                    drawerPosZ = drawerPosZ + globalVars.cabParameterList(globalVars.cabParameterActive).partType(28).partTypeThickness / 2 - gapInside / 2
                End If
                If cabAreaIn.cabAreaParameters.fronts(ID5front).moveDrawerZ > 0 Then
                    drawerPosZ = drawerPosZ + cabAreaIn.cabAreaParameters.fronts(ID5front).moveDrawerZ
                End If
            End If
        ElseIf Not (drawerType = 2) Then
            ' First front drawer: only its moveDrawerZ shift applies, and only when it is
            ' positive.
            If cabAreaIn.cabAreaParameters.fronts.Count > 0 Then '' moveDrawerZ for all fronts 10.03.2021
                If cabAreaIn.cabAreaParameters.fronts(ID5front).moveDrawerZ > 0 Then
                    drawerPosZ = drawerPosZ + cabAreaIn.cabAreaParameters.fronts(ID5front).moveDrawerZ
                End If
            End If
        End If
        ' Top clamp: a box passing the area top is cut to end safetyBottom below it, and further
        ' by railFrontWidth when the area's top type and rail front type are both 2. Example: area
        ' 100 to 800, drawerPosZ 650, clearance 3: 147; with a 60 rail: 87.
        If (drawerPosZ + drawerHeight) > cabAreaIn.posZprop + cabAreaIn.heightprop Then
            drawerHeight = cabAreaIn.posZprop + cabAreaIn.heightprop - drawerPosZ - safetyBottom
            If cabAreaIn.cabAreaParameters.typeOfTop = 2 And cabAreaIn.cabAreaParameters.railFrontType = 2 And (cabAreaIn.idParentCAprop > 0 Or cabAreaIn.idCAprop = 0) Then
                drawerHeight = cabAreaIn.posZprop + cabAreaIn.heightprop - drawerPosZ - safetyBottom - cabAreaIn.cabAreaParameters.railFrontWidth
            End If
        End If
        ' Room reserved above the box for a following profile front; only the front-drawer height
        ' cap in the drawing stage subtracts it.
        Dim ConnectionfrontArea As Double
        ConnectionfrontArea = 0

        ' Fixed 2 added to every profile overlap below.
        Dim distfrontlisten As Integer = 2

        ' Becomes False when the front's own drawerHeight is above 0 and fits the current height;
        ' the profile rules then still move the box but leave its height alone.
        Dim governDrawerHeight As Boolean = True

        If cabAreaIn.cabAreaParameters.fronts.Count <> 0 Then
            If cabAreaIn.cabAreaParameters.fronts.Item(ID5front).drawerHeight <= drawerHeight And cabAreaIn.cabAreaParameters.fronts.Item(ID5front).drawerHeight > 0 Then
                governDrawerHeight = False
            End If
        End If

        ' Previous front is type 90: the box moves up by cabProfileOverlapMiddle plus 2 and, when
        ' the height is governed, loses the same amount. Example: overlap 10 gives +12 and -12.
        If ID5front > 0 And cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
            If cabAreaIn.cabAreaParameters.fronts.Item(ID5front - 1).typeID = 90 Then
                drawerPosZ = drawerPosZ + globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle + distfrontlisten
                If governDrawerHeight Then drawerHeight = drawerHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle - distfrontlisten
            End If
        End If

        ' Next front is type 90: the height loses overlap + 2 + safetyBottom, using
        ' cabProfileOverlapMiddle unless that profile front is the last, and ConnectionfrontArea
        ' keeps overlap + 2. Example: three fronts, this one index 0, index 1 type 90: 0 < 1, so
        ' the middle overlap.
        If ID5front < cabAreaIn.cabAreaParameters.fronts.Count - 1 And ID5front >= 0 Then
            If cabAreaIn.cabAreaParameters.fronts.Item(ID5front + 1).typeID = 90 Then
                If ID5front < cabAreaIn.cabAreaParameters.fronts.Count - 2 And ID5front >= 0 Then
                    If governDrawerHeight Then drawerHeight = drawerHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle _
                       - distfrontlisten - safetyBottom
                    ConnectionfrontArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlapMiddle + distfrontlisten
                Else
                    If governDrawerHeight Then drawerHeight = drawerHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap _
                        - distfrontlisten - safetyBottom
                    ConnectionfrontArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileOverlap + distfrontlisten
                End If
            ElseIf cabAreaIn.cabAreaParameters.fronts.Item(ID5front).typeID = 6 And ID5front > 0 Then '' update 30.03.2020
                drawerHeight = drawerHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(28).partTypeThickness / 2
                If cabAreaIn.cabAreaParameters.fronts.Count > ID5front + 1 Then
                    If cabAreaIn.cabAreaParameters.fronts.Item(ID5front + 1).typeID = 6 Then
                        drawerHeight = drawerHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(28).partTypeThickness / 2
                    End If
                End If
            End If
        End If
        ' For a nested area (idCI above 0) the parent stands for the cabinet in the depth rule
        ' below.
        Dim cabinetTopLevel As cabArea = cabAreaIn
        If cabAreaIn.idCI > 0 Then
            cabinetTopLevel = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop)
        End If
        ' Interior drawer without explicit depth: when the cabinet's left part starts at the
        ' cabinet's own front (tested per Z rotation 0, 90 or 270, using room coordinates at 90
        ' and 270), the depth is reset to the cabinet depth minus cabOffsetInteriorDrawer,
        ' dropping the reductions above. Other rotations keep the depth.
        If drawerType = 2 And (cabinetTopLevel.idLeftprop.Count > 0 And drawerDepth <> InnenDepth) Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabinetTopLevel.idLeftprop(0)).posYprop = cabinetTopLevel.posYprop Then
                    drawerDepth = cabinetTopLevel.depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabOffsetInteriorDrawer
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabinetTopLevel.idLeftprop(0)).posXprop - roomWidth = cabinetTopLevel.posYprop Then
                    drawerDepth = cabinetTopLevel.depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabOffsetInteriorDrawer
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then ''update 12.12.2020
                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabinetTopLevel.idLeftprop(0)).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabinetTopLevel.idLeftprop(0)).lengthXprop) * -1 = cabinetTopLevel.posYprop Then
                    drawerDepth = cabinetTopLevel.depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabOffsetInteriorDrawer
                End If
            End If
        End If

        ' Rotated cabinets: the depth is limited by room geometry at the box top height, only when
        ' checkVersionOK(202316) passes. At 90 the TrimTop argument is 50, or 10 for trim type 0,
        ' or 20 for trim type 3.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
            Const unterschnitt As Double = 30
            Dim TrimTop As Double = 50
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 0 Then
                TrimTop = 10
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 3 Then
                TrimTop = 20
            End If
            Dim maxbreite As Double
            ' posXatHeightRight receives the box top Z, TrimTop, srSZ and srA; its result is
            ' compared with the depth measured from roomWidth plus posY, and the limit applies
            ' only when srSX is above 50, with 30 more taken off.
            maxbreite = posXatHeightRight(drawerPosZ + drawerHeight, TrimTop, srSZ, srA)

            If drawerDepth > maxbreite - (roomWidth + (cabAreaIn.posYprop)) And checkVersionOK(202316) And srSX > 50 Then drawerDepth = maxbreite - (roomWidth + (cabAreaIn.posYprop)) - unterschnitt
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
            ' At 270 a fixed 50 is passed, the limit is -posY minus maxbreite with nothing more
            ' taken off, and slSX must be above 50.
            Const unterschnittTrimTop As Double = 50
            Dim maxbreite As Double
            maxbreite = posXatHeightLeft(drawerPosZ + drawerHeight, unterschnittTrimTop, slSZ, slA)

            If drawerDepth > (-1 * (cabAreaIn.posYprop)) - maxbreite And checkVersionOK(202316) And slSX > 50 Then drawerDepth = (-1 * (cabAreaIn.posYprop)) - maxbreite
        End If


        ' Empty name: stop. Only a front drawer's stored spacer ids have been cleared by now.
        If drawerName = "" Then Exit Sub

        ' Catalog match by name: entries whose name starts with drawerName (Like with a trailing
        ' *, so characters such as ? or # in the name work as patterns) or equals "/" plus the
        ' name. A wooden first match, with interior wooden type 3 and the
        ' Design/OffsetFrontNegative INI value "1", shortens the depth by the partType(20)
        ' thickness.
        Dim drawerListCNC As List(Of cncDrawers) = globalVars.cabCNCDrawersList.Where(Function(elem) elem.DrawerName Like drawerName & "*" OrElse elem.DrawerName = "/" & drawerName).ToList
        If drawerListCNC.Count > 0 AndAlso drawerListCNC(0).drawerMake = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerTypeInterior = 3 Then  ''4.8.2021
            If INI.Lesen("Design", "OffsetFrontNegative", globalVars.iniTelteDex) = "1" Then
                drawerDepth = drawerDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness
            End If
        End If

        ' When the level-1 area's yDiffFront is positive, the depth loses it plus the partType(9)
        ' thickness and cabDistanceBack. Example: 20 + 8 + 2 = 30 off.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront > 0 Then
            drawerDepth = drawerDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront - (globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack)
        End If

        ' Same name filter as above, run again after the depth changes for the height-based choice
        ' below.
        Dim drawerListCNC2 As List(Of cncDrawers) = globalVars.cabCNCDrawersList.Where(Function(elem) (elem.DrawerName Like drawerName & "*" OrElse elem.DrawerName = "/" & drawerName)).ToList
        Dim maxDepth As Double
        maxDepth = 0
        For Each add As cncDrawers In drawerListCNC2
            If add.drawerMinDepth > maxDepth And add.drawerMinHeight < drawerHeight Then
                maxDepth = add.drawerMinDepth  ''Max drawer Depth 28.04.2016
            End If
        Next

        ' Same-height drawers: for front drawers whose first match is a system drawer (drawerMake
        ' 2), in an area with areaDrawerSameHeight and checkVersionOK(202133), a front of height 0
        ' or 1 reuses lastHeightDrawer; if none is stored yet, this height is stored. It is not
        ' reset here, so it carries into later calls.
        If cabAreaIn.cabAreaParameters.fronts.Count > 0 And drawerType <> 2 And drawerListCNC2.Count > 0 Then '' update 30.03.20
            If drawerListCNC2(0).drawerMake = 2 And cabAreaIn.cabAreaParameters.areaDrawerSameHeight And checkVersionOK(202133) And (cabAreaIn.cabAreaParameters.fronts(ID5front).height = 1 Or cabAreaIn.cabAreaParameters.fronts(ID5front).height = 0) And lastHeightDrawer > 0 Then
                drawerHeight = lastHeightDrawer
            End If
            If drawerListCNC2(0).drawerMake = 2 And cabAreaIn.cabAreaParameters.areaDrawerSameHeight And checkVersionOK(202133) And lastHeightDrawer = 0 Then
                lastHeightDrawer = drawerHeight
            End If
        End If

        ' Candidates whose minimum height fits the current height; empty when nothing fits, which
        ' opens the startPelraTo fallback.
        Dim drawerListCNC1 As List(Of cncDrawers) = drawerListCNC2.Where(Function(elem) elem.drawerMinHeight <= drawerHeight).ToList

        ' Cleared on every call; only the startPelraTo price lookup sets it again.
        globalVars.lastMHLPreis = 0
        ' INI section for the startPelraTo fallback; it stays "Masse" unless a code match below
        ' picks another section name from the Auswahl section.
        Dim SK_Member As String = "Masse"
        Dim mmInnenschubstring As String = ""
        ' When no catalog entry fits and startPelraTo is set, the INI section is chosen from
        ' codes in the drawer names. Appending ";" lets a code at the very end of a name match the
        ' "/code;" form. If no code matches, the section stays "Masse".
        If startPelraTo And drawerListCNC1.Count = 0 Then
            If (drawerName + ";").Contains("/281;") Then
                mmInnenschubstring = "_281"
            ElseIf (drawerName + ";").Contains("/630;") Then
                mmInnenschubstring = "_630"
            End If
            ' Drawer type 1 looks for /275; or /274; in the parameter drawer name first, then in
            ' drawerName, and always uses 152 in the key. Other types check the parameter interior
            ' name, then drawerName, taking the first code found in the order 156, 154, 153, 155,
            ' 157, 283, 482. Keys are "275_" or "274_", the code and the _281 or _630 suffix.
            If drawerType = 1 Then '' update 19.03.2021
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName.Contains("/275;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_152" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName.Contains("/274;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_152" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/275;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_152" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/274;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_152" + mmInnenschubstring, m3SchukapINIsStr)
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/275;") Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/156;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_156" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/154;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_154" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/153;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_153" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/155;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_155" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/157;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_157" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/283;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_283" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/482;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_482" + mmInnenschubstring, m3SchukapINIsStr)
                End If
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/274;") Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/156;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_156" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/154;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_154" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/153;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_153" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/155;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_155" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/157;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_157" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/283;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_283" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName.Contains("/482;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_482" + mmInnenschubstring, m3SchukapINIsStr)
                End If
            ElseIf drawerName.Contains("/275;") Then
                If drawerName.Contains("/156;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_156" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/154;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_154" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/153;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_153" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/155;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_155" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/157;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_157" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/283;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_283" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/482;") Then
                    SK_Member = INI.Lesen("Auswahl", "275_482" + mmInnenschubstring, m3SchukapINIsStr)
                End If
            ElseIf drawerName.Contains("/274;") Then
                If drawerName.Contains("/156;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_156" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/154;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_154" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/153;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_153" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/155;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_155" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/157;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_157" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/283;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_283" + mmInnenschubstring, m3SchukapINIsStr)
                ElseIf drawerName.Contains("/482;") Then
                    SK_Member = INI.Lesen("Auswahl", "274_482" + mmInnenschubstring, m3SchukapINIsStr)
                End If
            End If

            ' The section's top clearance comes off the height, then a synthetic catalog entry, a
            ' system drawer unless changed below, is appended so the drawing stage has an entry to
            ' work with.
            Dim luftnachoben As Double = valFromString(INI.Lesen(SK_Member, "luftnachoben", m3SchukapINIsStr))
            drawerHeight = drawerHeight - luftnachoben
            drawerListCNC1.Add(New cncDrawers)
            drawerListCNC1.Last.drawerMake = 2
            Dim luftnachhinten As Double = valFromString(INI.Lesen(SK_Member, "Luft hinten", m3SchukapINIsStr))
            Dim distdrawerHinten As Double = 3
            ' Names starting with HOLZSCHUBKASTEN, in any case, make the synthetic entry wooden,
            ' with its box length set to the depth minus the section's "Luft hinten" value.
            ' Example: depth 500, Luft hinten 12: 488. WoodenDrawerType 0 sends it to the
            ' startPelraTo build.
            If drawerName.ToUpper.StartsWith("HOLZSCHUBKASTEN") Then
                drawerListCNC1.Last.drawerMake = 1
                drawerListCNC1.Last.drawerLengthWoodenDrawer = Int(drawerDepth / 20) * 20 - 10
                drawerListCNC1.Last.drawerLengthWoodenDrawer = drawerDepth - 10 - luftnachhinten
                If drawerType = 2 Then
                    drawerListCNC1.Last.drawerLengthWoodenDrawer = drawerListCNC1.Last.drawerLengthWoodenDrawer + distdrawerHinten
                End If

                drawerListCNC1.Last.drawerLengthWoodenDrawer = drawerDepth - luftnachhinten
                WoodenDrawerType = 0
            End If
        End If

        ' Drawing stage, entered when candidates exist or the name holds a " >> " redirect.
        If drawerListCNC1.Count > 0 Or drawerName.Contains(" >> ") Then
            Dim drawerListCNC1A_maxHeight As Double
            ' Candidates match the name or its "_b_" variant. Non-"_b_" entries must also fit: a
            ' wooden box no longer than the drawer depth (a system drawer has no wooden length).
            Dim drawerListCNC1A As List(Of cncDrawers) = drawerListCNC1.Where(Function(elem) ((elem.DrawerName Like drawerName & "*" OrElse elem.DrawerName = "/" & drawerName) OrElse
                                                                                      (elem.DrawerName Like "*_b_*" AndAlso elem.DrawerName Like drawerName & "_b_")) AndAlso (elem.drawerLengthWoodenDrawer <= drawerDepth OrElse elem.DrawerName Like "*_b_*")).ToList
            ' Largest minimum height among the candidates. The next list keeps only entries of
            ' exactly that height, the tallest catalog box that fits. Example: minimum heights 70,
            ' 150, 150 with drawerHeight 160 keep both 150 entries; the last one gives the
            ' dimensions, the first the family name.
            drawerListCNC1A_maxHeight = 0
            For Each add As cncDrawers In drawerListCNC1A
                If add.drawerMinHeight > drawerListCNC1A_maxHeight Then
                    drawerListCNC1A_maxHeight = add.drawerMinHeight
                End If
            Next

            Dim drawerListCNC1B As List(Of cncDrawers) = drawerListCNC1A.Where(Function(elem) elem.drawerMinHeight = drawerListCNC1A_maxHeight).ToList

            ' Redirect: the part after " >> " selects entries from the whole catalog by the same
            ' name rule, with no height or length fit, and replaces the chosen list. Example: "A
            ' >> B" takes entries starting with B or named /B.
            If drawerName.Contains(" >> ") And checkVersionOK(202047) Then
                Dim drawerNameL() As String = Split(drawerName, " >> ")
                drawerListCNC1B = globalVars.cabCNCDrawersList.Where(Function(elem) elem.DrawerName Like drawerNameL(1) & "*" OrElse elem.DrawerName = "/" & drawerNameL(1)).ToList

            End If

            ' startPelraTo with no candidate of positive height: the last entry in drawerListCNC1,
            ' which is the synthetic one when the section fallback ran, takes the current depth
            ' and height as its minimums.
            If startPelraTo AndAlso drawerListCNC1A_maxHeight = 0 Then
                drawerListCNC1.Last.drawerMinDepth = drawerDepth
                drawerListCNC1.Last.drawerMinHeight = drawerHeight
            End If

            ' Only a non-empty choice draws anything; with none, the routine ends with
            ' partDividedStr and the stored spacer ids untouched.
            If drawerListCNC1B.Count > 0 Then
                Dim neuposx, neuposxBack, neuposxBottom, distanceleft, neuposy, widthElement, widthElementBack, widthElementBottom, drawerDepthback, drawerHeightMore As Double
                Dim distanceBottom As Double
                ' Bottom overhang past the inner faces of the sides and front in the wooden
                ' branches; when it is 0, type 3 adds an extra front connection area.
                distanceBottom = DD_DistFrontTop

                ' Shared suffix that stays set while this drawer's parts are created ("_D" plus
                ' the front index when checkVersionOK(202316) passes). It is cleared to "" after
                ' the build and before the height-table exits.
                globalVars.partDividedStr = ""


                If checkVersionOK(202316) Then
                    globalVars.partDividedStr = "_D" & ID5front
                End If
                ' Area whose fronts are checked for drilling collisions at the end; a nested area
                ' (idCI above 0) hands this to its parent.
                Dim ID_CA_Element As Integer
                ID_CA_Element = cabAreaIn.idCAprop
                ' Z start and height of the band used for that collision check; they follow the
                ' box and later the spacer panels.
                Dim actual_CH, actual_CH2 As Double
                actual_CH = 0
                actual_CH2 = 0

                If cabAreaIn.idCI > 0 Then
                    ID_CA_Element = cabAreaIn.idParentCAprop
                End If

                ' Indices of spacer panels drawn or stretched in this call, -1 for none; the
                ' collision box is widened by them.
                Dim actual_CA_right1 As Integer = -1
                Dim actual_CA_Left1 As Integer = -1

                ' Wooden drawer when the last chosen entry has drawerMake 1; the box starts
                ' drawerDistToSideWoodenDrawer inside the free side width.
                If drawerListCNC1B(drawerListCNC1B.Count - 1).drawerMake = 1 Then '' 17.05.2021
                    ' Example: area at posX 0, free width 21, side distance 13: neuposx 34.
                    neuposx = cabAreaIn.posXprop + Width_inner_left + drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToSideWoodenDrawer


                    ' Box front Y: the inset distance, plus cabDistInlayFront for a nested or
                    ' interior drawer whose parent has front type 2.
                    distanceleft = drawerdistInlay
                    If cabAreaIn.cabAreaParameters.cabIDCI <> 0 Or drawerType = 2 Then
                        distanceleft = drawerdistInlay
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 Then
                            distanceleft += globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront
                        End If
                    End If
                    ' Box bottom: slot bottom plus the catalog distance below plus safetyTop.
                    ' Example: 100 + 5 + 21 = 126.
                    neuposy = drawerPosZ + drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToElementBelow + safetyTop
                    ' A type 6 front that is neither the first nor the last loses half
                    ' cabGapInsideprop.
                    If cabAreaIn.cabAreaParameters.fronts.Count <> 0 AndAlso (cabAreaIn.cabAreaParameters.fronts.Item(Val(ID5front)).typeID = 6 And Val(ID5front) > 0 And Val(ID5front) < cabAreaIn.cabAreaParameters.fronts.Count - 1) Then
                        drawerHeight = drawerHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                    End If

                    ' Last front: with the area's front type 2 and an inner gap below 20,
                    ' safetyBottom grows by the space between the slot top and the area top (area
                    ' top 800, slot 600 + 180: +20). Otherwise, under area 0's type 2 rail on a
                    ' type 2 top, when the area reaches the cabinet top and the slot enters the
                    ' rail's width, safetyBottom becomes that width.
                    If cabAreaIn.cabAreaParameters.Fronttype = 2 And cabAreaIn.cabAreaParameters.fronts.Count = ID5front + 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop < 20 Then
                        safetyBottom = safetyBottom + (cabAreaIn.posZprop + cabAreaIn.heightprop) - (drawerPosZsaved + drawerHeightSave)
                    ElseIf cabAreaIn.cabAreaParameters.fronts.Count = ID5front + 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 2 And _
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontType = 2 AndAlso Not (cabAreaIn.posZprop + cabAreaIn.heightprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + _
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop) AndAlso drawerPosZsaved + drawerHeightSave > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posZprop + _
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).heightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontWidth Then
                        safetyBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).cabAreaParameters.railFrontWidth
                    End If
                    ' Set when one of the clamps below changes the height; only then is the
                    ' same-height rule applied again.
                    Dim checkheightDynamic As Boolean = False
                    If (lastHeightDrawer = drawerHeight And lastHeightDrawer > 0) And False Then

                    ElseIf neuposy + drawerHeight > cabAreaIn.posZprop + cabAreaIn.heightprop - safetyBottom Then
                        ' The box top may not pass the area top minus safetyBottom. An interior
                        ' drawer is also held to the slot: the saved height, less the rise of
                        ' neuposy, less safetyBottom. Example: slot 180 from 100, neuposy 105,
                        ' clearance 3: 172.
                        drawerHeight = cabAreaIn.posZprop + cabAreaIn.heightprop - neuposy - safetyBottom
                        If drawerHeight > drawerHeightSave - (neuposy - drawerPosZsaved) - drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToElementBelow - safetyBottom And drawerType = 2 Then
                            If drawerHeight > drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom Then
                                drawerHeight = drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom
                                checkheightDynamic = True
                            End If
                        End If
                        checkheightDynamic = True
                    ElseIf drawerHeight > drawerHeightSave - (neuposy - drawerPosZsaved) - drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToElementBelow - safetyBottom And drawerType = 1 Then '' 24.07.2022
                        If drawerHeight > drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom - ConnectionfrontArea Then
                            drawerHeight = drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom - ConnectionfrontArea
                            checkheightDynamic = True
                        End If
                    ElseIf drawerHeight > drawerHeightSave - (neuposy - drawerPosZsaved) - drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToElementBelow - safetyBottom And drawerType = 2 Then
                        If drawerHeightSave > 30 AndAlso drawerHeight > drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom Then
                            drawerHeight = drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom
                            checkheightDynamic = True
                        End If
                    End If

                    ' Type 6 front that is not the last and ends below the slot remainder: its own
                    ' drawerHeight is used when it lies between the current height and the
                    ' remainder. Within 10 of the remainder, the height then loses half the
                    ' partType(28) thickness and gains half the inner gap (19 and 3: -8).
                    If cabAreaIn.cabAreaParameters.fronts.Count <> 0 AndAlso cabAreaIn.cabAreaParameters.fronts(Val(ID5front)).typeID = 6 And Val(ID5front) < cabAreaIn.cabAreaParameters.fronts.Count - 1 Then
                        If drawerHeight < drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom Then
                            If cabAreaIn.cabAreaParameters.fronts.Item(ID5front).drawerHeight > drawerHeight And cabAreaIn.cabAreaParameters.fronts.Item(ID5front).drawerHeight < drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom Then
                                drawerHeight = cabAreaIn.cabAreaParameters.fronts.Item(ID5front).drawerHeight
                                checkheightDynamic = True
                            ElseIf drawerHeight > drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom Then
                                drawerHeight = drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom
                                checkheightDynamic = True
                            End If
                        End If
                        If drawerHeight > drawerHeightSave - (neuposy - drawerPosZsaved) - safetyBottom - 10 Then
                            drawerHeight = drawerHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(28).partTypeThickness / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                        End If
                    End If
                    ' After a clamp, front drawers in a same-height area reuse or store
                    ' lastHeightDrawer, as in the check before the catalog pick.
                    If cabAreaIn.cabAreaParameters.fronts.Count > 0 And drawerType <> 2 And checkheightDynamic Then
                        If cabAreaIn.cabAreaParameters.areaDrawerSameHeight And checkVersionOK(202133) And (cabAreaIn.cabAreaParameters.fronts(ID5front).height = 1 Or cabAreaIn.cabAreaParameters.fronts(ID5front).height = 0) And lastHeightDrawer > 0 Then
                            drawerHeight = lastHeightDrawer
                        End If
                        If cabAreaIn.cabAreaParameters.areaDrawerSameHeight And checkVersionOK(202133) And (cabAreaIn.cabAreaParameters.fronts(ID5front).height = 1 Or cabAreaIn.cabAreaParameters.fronts(ID5front).height = 0) And lastHeightDrawer = 0 Then
                            lastHeightDrawer = drawerHeight
                        End If
                    End If

                    ' Box width: area width less the catalog side distance on both sides and both
                    ' free widths. Example: 600 - 2 x 13 - 21 - 0 = 553.
                    widthElement = cabAreaIn.widthprop - (drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToSideWoodenDrawer * 2) - Width_inner_left - _
                        Width_inner_right
                    ' Box length from the chosen entry; interior drawers with the
                    ' Design/OffsetFrontNegative value "1" add the full partType(20) thickness
                    ' (partTypeThicknessGes).
                    drawerDepthback = drawerListCNC1B(drawerListCNC1B.Count - 1).drawerLengthWoodenDrawer
                    If drawerType = 2 AndAlso INI.Lesen("Design", "OffsetFrontNegative", globalVars.iniTelteDex) = "1" Then
                        drawerDepthback = drawerListCNC1B(drawerListCNC1B.Count - 1).drawerLengthWoodenDrawer + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThicknessGes
                    End If
                    ' Working box height, capped by cabDrawerMaxHeight for all but interior
                    ' drawers.
                    drawerHeightMore = drawerHeight
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerMaxHeight < drawerHeightMore And drawerType <> 2 Then
                        drawerHeightMore = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerMaxHeight
                    End If

                    ' Height table in iniAzHeightsStr, "/"-separated: the loop keeps the last
                    ' entry below the height, so with rising entries the largest one under it.
                    ' Example: "80/120/160" with 150 gives 120. Used only with more than one entry
                    ' and checkVersionOK(202533).
                    If iniFBBrilevel = "1" And iniAzHeightsStr <> "" Then
                        Dim drawerHeightsArr() As String = Split(iniAzHeightsStr, "/")
                        Dim drawerHeightsID As Integer = -1
                        If drawerHeightsArr.Length > 1 And checkVersionOK(202533) Then
                            For vH As Integer = 0 To drawerHeightsArr.Length - 1
                                If drawerHeightMore > valFromString(drawerHeightsArr(vH)) Then drawerHeightsID = vH
                            Next
                            ' Exit Sub here clears partDividedStr first, as the end of the routine
                            ' would.
                            If drawerHeightsID < 0 Then globalVars.partDividedStr = "" : Exit Sub
                            ' The picked entry becomes the box height in place of the cap above.
                            drawerHeightMore = valFromString(drawerHeightsArr(drawerHeightsID))
                        End If
                    ElseIf checkVersionOK(202619) Then
                        ' Same table pick without the iniFBBrilevel switch. An empty string splits
                        ' into a single element, which the length test skips, leaving the height
                        ' unchanged.
                        Dim drawerHeightsArr() As String = Split(iniAzHeightsStr, "/")
                        Dim drawerHeightsID As Integer = -1
                        If drawerHeightsArr.Length > 1 And checkVersionOK(202533) Then
                            For vH As Integer = 0 To drawerHeightsArr.Length - 1
                                If drawerHeightMore > valFromString(drawerHeightsArr(vH)) Then drawerHeightsID = vH
                            Next
                            If drawerHeightsID < 0 Then globalVars.partDividedStr = "" : Exit Sub
                            drawerHeightMore = valFromString(drawerHeightsArr(drawerHeightsID))
                        End If
                    End If

                    ' Y of the box front panel, and of the back panel, which sits one partType(23)
                    ' thickness before the box end. Example: 25 + 500 - 12 = 513.
                    Dim distanceT, distanceTFront As Double

                    distanceTFront = distanceleft
                    distanceT = distanceleft + drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness

                    ' Subareas from 10 up align the box with the area's rear end: distanceleft
                    ' becomes that end less the box length, the front panel sits one partType(14)
                    ' thickness in from it, front type 2 moves both toward smaller Y by
                    ' cabDistInlayFront plus a panel thickness, and the back panel Y equals
                    ' distanceleft.
                    If cabAreaIn.idSubAreaprop >= 10 Then
                        distanceleft = cabAreaIn.posYprop + cabAreaIn.depthprop - drawerDepthback
                        ''distanceTFront = distance between front and back of drawer bottom
                        distanceTFront = cabAreaIn.posYprop + cabAreaIn.depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 Or cabAreaIn.cabAreaParameters.Fronttype = 2 Then
                            distanceleft = distanceleft - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                            distanceTFront = distanceTFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness
                        End If
                        distanceT = distanceleft
                    End If

                    ' Bottom thickness: partType(26) by default. With checkVersionOK(202349), a
                    ' backup part whose id is the area id string, "_part_D", the front index, "_"
                    ' and the bottom name supplies the sum of panel, both veneers and both
                    ' surfaces, when it has a panel. Example: 8 + 0.5 + 0.5 + 0.2 + 0.2 = 9.4.
                    Dim bottomThickness As Double '' neu 26.04.2021
                    bottomThickness = globalVars.cabParameterList(globalVars.cabParameterActive).partType(26).partTypeThickness
                    Dim bottomGroupName As String = cabAreaIn.cabAreaParameters.areaIDString & "_part_D" & ID5front.ToString & "_" & cabConstants.nameDrawerboxBottom
                    If checkVersionOK(202349) Then
                        Dim panelSchublade001 As List(Of cabPartsParameter) = globalVars.cabPartsBackupList.Where(Function(elem) elem.partIDStr = bottomGroupName).ToList
                        If panelSchublade001.Count > 0 Then
                            If Not panelSchublade001(0).partMaterialPanel Is Nothing Then
                                bottomThickness = panelSchublade001(0).partMaterialPanel.panelThickness + panelSchublade001(0).partMaterialVeneerInside.veneerThickness + panelSchublade001(0).partMaterialVeneerOutside.veneerThickness + panelSchublade001(0).partMaterialSurfaceInside.surfaceThickness + panelSchublade001(0).partMaterialSurfaceOutside.surfaceThickness
                            End If
                        End If
                    End If

                    ' Left and right side heights start at the box height; a front's lzSideLeft or
                    ' lzSideRight other than -1 replaces them, and noShelvesDrawer gives the
                    ' stiffener count, all only with checkVersionOK(202438).
                    Dim drawerHeightS, drawerHeightBack As Double
                    drawerHeightS = drawerHeightMore
                    drawerHeightBack = drawerHeightMore

                    Dim StiffenerNum As Integer = 0

                    If checkVersionOK(202438) AndAlso cabAreaIn.cabAreaParameters.fronts.Count > ID5front And cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
                        If cabAreaIn.cabAreaParameters.fronts(ID5front).lzSideLeft <> -1 Then
                            drawerHeightS = cabAreaIn.cabAreaParameters.fronts(ID5front).lzSideLeft
                        End If
                        If cabAreaIn.cabAreaParameters.fronts(ID5front).lzSideRight <> -1 Then
                            drawerHeightBack = cabAreaIn.cabAreaParameters.fronts(ID5front).lzSideRight
                        End If
                        StiffenerNum = cabAreaIn.cabAreaParameters.fronts(ID5front).noShelvesDrawer
                    End If
                    ' Front part linked to the box in connection areas: entry ID5front of
                    ' idFrontprop. If the index is past the list, the first front is taken, or the
                    ' last one when the first ends below the box bottom.
                    Dim idFrontL As Integer = -1
                    If Val(ID5front) >= cabAreaIn.idFrontprop.Count And cabAreaIn.idFrontprop.Count > 0 Then
                        idFrontL = cabAreaIn.idFrontprop(0)
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontL).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontL).lengthZprop < neuposy Then
                            idFrontL = cabAreaIn.idFrontprop.Last
                        End If
                    ElseIf cabAreaIn.idFrontprop.Count > 0 Then
                        idFrontL = cabAreaIn.idFrontprop.Item(Val(ID5front))
                    End If

                    ' The collision band starts as the box itself.
                    actual_CH = neuposy
                    actual_CH2 = drawerHeightMore
                    Dim sanfteinfahr, sanfteinfahrFront As Double
                    sanfteinfahr = 0
                    sanfteinfahrFront = 0
                    ' A box of 30 or less is drawn as a bottom only, plus a front board for
                    ' interior drawers. In the startPelraTo case nothing is drawn.
                    If drawerHeightMore <= 30 Then
                        ' All ids go to -1, so the groove and stiffener step below is skipped for
                        ' such a flat box.
                        If Not (startPelraTo) Then
                            idDrawerFront = -1
                            idDrawerBack = -1
                            middleLeft2 = -1
                            middleRight2 = -1
                            idDrawerBottom = -1
                            idDrawerTop = -1

                            ' Interior: the bottom starts behind the front board and is shorter by
                            ' its thickness, and the board stands at distanceTFront between the
                            ' interior front offsets. A connection area then links bottom and
                            ' board on the plane of the bottom's front edge, spanning the box
                            ' width and height, with each part's type thickness and Y rotation.
                            If drawerType = 2 Then
                                drawPart(neuposx, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, neuposy, widthElement, drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                idDrawerBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                                drawPart(neuposx, distanceTFront, neuposy + DD_DistFrontBottomInterior, widthElement, globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, _
                                drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior, 0, cabConstants.nameDrawerboxFront, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                idDrawerFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(
                                    neuposx,
                                    distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness,
                                    neuposy,
                                    neuposx + widthElement,
                                    distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness,
                                    neuposy + drawerHeightMore,
                                    idDrawerBottom,
                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).partType).partTypeThickness,
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).rotateYprop,
                                    idDrawerFront,
                                    globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerFront).partType).partTypeThickness,
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerFront).rotateYprop,
                                    0,
                                    0,
                                    True,
                                    "XZ",
                                    widthElement,
                                    drawerHeightMore,
                                    0,
                                    0))
                            Else
                                ' Front drawer: the bottom alone, at full length from the box
                                ' start.
                                drawPart(neuposx, distanceleft, neuposy, widthElement, drawerDepthback, bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            End If

                        End If

                    ElseIf WoodenDrawerType = 0 Then

                        ' The startPelraTo path needs a box of at least 55 and the switch turned
                        ' on. Otherwise nothing is drawn, and the part IDs are reset after the
                        ' block.
                        If Not (startPelraTo And drawerHeightMore < 55) Then
                            ' The startPelraTo build also needs SwitchButtonItem1 on the main form
                            ' to be on.
                            If Not (startPelraTo And My.Forms.TelteDex2017.SwitchButtonItem1.Value = False) Then

                                ' startPelraTo build: every size comes from the chosen INI
                                ' section. hoehen, nennlaengenFront and nennlaengenInnen are
                                ' ";"-separated nominal values, and a Grifffraesung of 0 is
                                ' replaced by the rear pull distance when that exceeds 50.
                                If startPelraTo Then
                                    Dim drawerHeightsStr() As String = Split(INI.Lesen(SK_Member, "hoehen", m3SchukapINIsStr), ";")
                                    ' dividerLimit narrows the box on each side; panelStrength is
                                    ' the thickness of every panel in this build, the width of the
                                    ' sides and the depth of the front and back.
                                    Dim dividerLimit As Double = valFromString(INI.Lesen(SK_Member, "distanz", m3SchukapINIsStr))
                                    Dim panelStrength As Double = valFromString(INI.Lesen(SK_Member, "matstaerke", m3SchukapINIsStr))
                                    Dim distancewithBottom As Double = valFromString(INI.Lesen(SK_Member, "schubbodendistanzunten", m3SchukapINIsStr))
                                    Dim bottomStrength As Double = valFromString(INI.Lesen(SK_Member, "schubbodenstaerke", m3SchukapINIsStr))
                                    ' The anheben value lifts the box: it is added to the height
                                    ' cap, taken off the height, and added to neuposy while the
                                    ' parts are drawn.
                                    sanfteinfahr = valFromString(INI.Lesen(SK_Member, "anheben", m3SchukapINIsStr))
                                    Dim lengthsFront() As String = Split(INI.Lesen(SK_Member, "nennlaengenFront", m3SchukapINIsStr), ";")
                                    Dim lengthsInner As String() = Split(INI.Lesen(SK_Member, "nennlaengenInnen", m3SchukapINIsStr), ";")
                                    Dim luftnachoben As Double = valFromString(INI.Lesen(SK_Member, "luftnachoben", m3SchukapINIsStr))
                                    Dim SchubkastenKonstruktion As Double = valFromString(INI.Lesen(SK_Member, "Schubkastenkonstruktion", m3SchukapINIsStr))
                                    Dim AbstandUnten_Schubkastenboden As Double = valFromString(INI.Lesen(SK_Member, "Abstand unten (Schubkastenboden)", m3SchukapINIsStr))
                                    Dim Ueberstand_SchubkastenbodenInSeiten As Double = valFromString(INI.Lesen(SK_Member, "Ueberstand Schubkastenboden in Seiten", m3SchukapINIsStr))
                                    Dim AbstandOben_RW As Double = valFromString(INI.Lesen(SK_Member, "Abstand oben (RW)", m3SchukapINIsStr))
                                    Dim AbstandUnten_RW As Double = valFromString(INI.Lesen(SK_Member, "Abstand unten (RW)", m3SchukapINIsStr))
                                    Dim AbstandOben_Vorderteil As Double = valFromString(INI.Lesen(SK_Member, "Abstand oben (Vorderteil)", m3SchukapINIsStr))
                                    Dim AbstandUnten_Vorderteil As Double = valFromString(INI.Lesen(SK_Member, "Abstand unten (Vorderteil)", m3SchukapINIsStr))
                                    Dim AbstandLinks_Vorderteil As Double = valFromString(INI.Lesen(SK_Member, "Abstand links (Vorderteil)", m3SchukapINIsStr))
                                    Dim AbstandRechts_Vorderteil As Double = valFromString(INI.Lesen(SK_Member, "Abstand rechts (Vorderteil)", m3SchukapINIsStr))
                                    Dim AbstandNachHinten_EnglischerAuszug As Double = valFromString(INI.Lesen(SK_Member, "Abstand nach hinten (Englischer Auszug)", m3SchukapINIsStr))
                                    Dim AbstandOben As Double = valFromString(INI.Lesen(SK_Member, "Abstand oben", m3SchukapINIsStr))
                                    Dim AbstandUnten As Double = valFromString(INI.Lesen(SK_Member, "Abstand unten", m3SchukapINIsStr))
                                    Dim Grifffraesung As Double = valFromString(INI.Lesen(SK_Member, "Grifffraesung", m3SchukapINIsStr))
                                    If AbstandNachHinten_EnglischerAuszug > 50 And Grifffraesung = 0 Then
                                        Grifffraesung = AbstandNachHinten_EnglischerAuszug
                                    End If

                                    ' The height restarts from drawerHeight, dropping the table
                                    ' pick and cap above, is capped at cabDrawerMaxHeight plus the
                                    ' lift (not for interior drawers), and is then lowered by the
                                    ' lift. The box narrows by dividerLimit on each side.
                                    drawerHeightMore = drawerHeight '' update 26.04.2021
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerMaxHeight + sanfteinfahr < drawerHeightMore And drawerType <> 2 Then
                                        drawerHeightMore = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerMaxHeight + sanfteinfahr
                                    End If
                                    neuposx = neuposx + dividerLimit
                                    widthElement = widthElement - 2 * dividerLimit
                                    drawerHeightMore = drawerHeightMore - sanfteinfahr

                                    ' A height below the first hoehen entry draws nothing in this
                                    ' build.
                                    If Not (drawerHeightMore < Val(drawerHeightsStr(0))) Then
                                        Dim priceKey As String
                                        Dim priceHeightOffset, lengthM, widthM, heightM As Double
                                        Dim suffixInterior As String
                                        Dim InnenSchubGriffTyp_actual As Integer
                                        ' Snap down to a nominal height: at the first entry above
                                        ' the height the previous one is taken; if the last entry
                                        ' is still at or below, the last. Example: "60;90;120"
                                        ' with 100 gives 90, with 130 gives 120.
                                        For heightType As Integer = 0 To drawerHeightsStr.Length - 1
                                            If Val(drawerHeightsStr(heightType)) > drawerHeightMore And heightType > 0 Then '' 4.11.2021
                                                drawerHeightMore = Val(drawerHeightsStr(heightType - 1))
                                                Exit For
                                            ElseIf Val(drawerHeightsStr(heightType)) <= drawerHeightMore And heightType = drawerHeightsStr.Length - 1 Then
                                                drawerHeightMore = Val(drawerHeightsStr.Last)
                                                Exit For
                                            End If
                                        Next
                                        ' The box length snaps down the same way, to
                                        ' nennlaengenFront for type 1 or nennlaengenInnen
                                        ' otherwise, except that a length equal to the last entry
                                        ' stays as it is. Example: "300;350;400" with 380 gives
                                        ' 350.
                                        For heightType As Integer = 0 To lengthsFront.Length - 1
                                            If drawerType = 1 Then
                                                For heightType2 As Integer = 0 To lengthsFront.Length - 1
                                                    If Val(lengthsFront(heightType2)) > drawerDepthback And heightType2 > 0 Then
                                                        drawerDepthback = Val(lengthsFront(heightType2 - 1))
                                                        Exit For
                                                    ElseIf Val(lengthsFront(heightType2)) < drawerDepthback And heightType2 = lengthsFront.Length - 1 Then
                                                        drawerDepthback = Val(lengthsFront.Last)
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                For heightType2 As Integer = 0 To lengthsInner.Length - 1
                                                    If Val(lengthsInner(heightType2)) > drawerDepthback And heightType2 > 0 Then
                                                        drawerDepthback = Val(lengthsInner(heightType2 - 1))
                                                        Exit For
                                                    ElseIf Val(lengthsInner(heightType2)) < drawerDepthback And heightType2 = lengthsInner.Length - 1 Then
                                                        drawerDepthback = Val(lengthsInner.Last)
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        Next

                                        ' The box is raised by the lift here and lowered again
                                        ' after the spacer step.
                                        neuposy = neuposy + sanfteinfahr  ''update 6.10.2018
                                        priceHeightOffset = 0
                                        ' Sizes in metres for the price key; a zero dimension
                                        ' skips the lookup and leaves lastMHLPreis at 0.
                                        lengthM = drawerDepthback / 1000
                                        widthM = widthElement / 1000
                                        heightM = drawerHeightMore / 1000
                                        If lengthM * widthM * heightM <> 0 Then
                                            ' Price key: "SK", the length rounded up to the next
                                            ' 100 plus 3, the width rounded up to the next 100,
                                            ' and the height. Example: 450 x 553 x 100 gives
                                            ' SK503.600.100; an exact 500 length also moves up, to
                                            ' 603.
                                            priceKey = "SK" & CStr((Int(10 * lengthM) + 1) / 10 * 1000 + 3) & "." & CStr((Int(10 * widthM) + 1) / 10 * 1000) & "." & CStr((heightM - priceHeightOffset) * 1000)
                                            globalVars.lastMHLPreis = valFromString(INI.Lesen("SK", priceKey, m3SchukapINIsStr))
                                        End If
                                        suffixInterior = ""
                                        ' Interior parts get "I" appended to the part name.
                                        If drawerType = 2 Then
                                            suffixInterior = "I"
                                        End If
                                        ' With fronts shown open, the box follows the front whose
                                        ' Z range holds its bottom: the shift is the front's open
                                        ' axis y at rotation 0, minus the absolute axis x
                                        ' otherwise, only for fronts with open angle 0. A nested
                                        ' area with idCI 1 uses the parent's fronts at 0.75 of
                                        ' that, or -0.75 of its depth when the parent has none.
                                        If globalVars.openFront Then
                                            If cabAreaIn.idFrontprop.Count > 0 Then
                                                For Each fr As Integer In cabAreaIn.idFrontprop
                                                    If neuposy > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).posZprop And neuposy < _
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).lengthZprop Then
                                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).partFrontOpenAngle = 0 Then
                                                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                                                sanfteinfahrFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).partFrontOpenAxis.y
                                                            Else

                                                                sanfteinfahrFront = -1 * Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).partFrontOpenAxis.x)
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            ElseIf cabAreaIn.idCI = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 Then
                                                For Each fr As Integer In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop
                                                    If neuposy > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).posZprop And neuposy < _
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).lengthZprop Then
                                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                                            sanfteinfahrFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).partFrontOpenAxis.y * 0.75 ''update 16.08.2021
                                                        Else
                                                            sanfteinfahrFront = -1 * Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(fr).partFrontOpenAxis.x) * 0.75 ''update 16.08.2021
                                                        End If
                                                    End If
                                                Next
                                            ElseIf cabAreaIn.idCI = 1 Then
                                                sanfteinfahrFront = -cabAreaIn.depthprop * 0.75 ''update 16.08.2021
                                            End If
                                        End If
                                        ' The shift is applied for the parts below and taken back
                                        ' after the bottom is drawn.
                                        distanceleft = distanceleft + sanfteinfahrFront

                                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(24).partTypeMaterialName = ""

                                        ' Interior drawers set the shared handle type from
                                        ' Grifffraesung. Values under 50 are cleared before the
                                        ' sides, the front board gets the stored value back, and
                                        ' the back wall and everything after see 0.
                                        If drawerType = 2 Then
                                            globalVars.InnenSchubGriffTyp = Grifffraesung
                                        End If
                                        InnenSchubGriffTyp_actual = globalVars.InnenSchubGriffTyp
                                        If globalVars.InnenSchubGriffTyp < 50 Then globalVars.InnenSchubGriffTyp = 0

                                        ' Two sides at both box edges, in the YZ plane, over the
                                        ' full length.
                                        drawPart(neuposx, distanceleft, neuposy, panelStrength, drawerDepthback, drawerHeightMore, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                        drawPart(neuposx + widthElement - panelStrength, distanceleft, neuposy, panelStrength, drawerDepthback, drawerHeightMore, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)


                                        ' Front board and back wall, extended by the section's
                                        ' left, right, top and bottom distances. At 90 and 270 the
                                        ' board sits one panel behind the box start and the back
                                        ' wall at the box end; at rotation 0 the board is at the
                                        ' start and the back wall one panel before the end.
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                            globalVars.InnenSchubGriffTyp = InnenSchubGriffTyp_actual
                                            drawPart(neuposx - AbstandLinks_Vorderteil, distanceleft + panelStrength, neuposy - AbstandUnten_Vorderteil, widthElement + AbstandLinks_Vorderteil + AbstandRechts_Vorderteil, _
                                                     Int(panelStrength), drawerHeightMore + AbstandUnten_Vorderteil + AbstandOben_Vorderteil, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                            globalVars.InnenSchubGriffTyp = 0
                                            drawPart(neuposx, distanceleft + drawerDepthback - panelStrength + panelStrength, neuposy - AbstandUnten_RW, widthElement, panelStrength, drawerHeightMore + AbstandUnten_RW + AbstandOben_RW, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                            globalVars.InnenSchubGriffTyp = InnenSchubGriffTyp_actual
                                            drawPart(neuposx - AbstandLinks_Vorderteil, distanceleft + panelStrength, neuposy - AbstandUnten_Vorderteil, widthElement + AbstandLinks_Vorderteil + AbstandRechts_Vorderteil, _
                                                     Int(panelStrength), drawerHeightMore + AbstandUnten_Vorderteil + AbstandOben_Vorderteil, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                            globalVars.InnenSchubGriffTyp = 0
                                            drawPart(neuposx, distanceleft + drawerDepthback - panelStrength + panelStrength, neuposy - AbstandUnten_RW, widthElement, panelStrength, drawerHeightMore + AbstandUnten_RW + AbstandOben_RW, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                        Else
                                            globalVars.InnenSchubGriffTyp = InnenSchubGriffTyp_actual
                                            drawPart(neuposx - AbstandLinks_Vorderteil, distanceleft, neuposy - AbstandUnten_Vorderteil, widthElement + AbstandLinks_Vorderteil + AbstandRechts_Vorderteil, _
                                                     Int(panelStrength), drawerHeightMore + AbstandUnten_Vorderteil + AbstandOben_Vorderteil, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0) '' front part of the drawer
                                            globalVars.InnenSchubGriffTyp = 0
                                            drawPart(neuposx, distanceleft + drawerDepthback - panelStrength, neuposy - AbstandUnten_RW, widthElement, panelStrength, drawerHeightMore + AbstandUnten_RW + AbstandOben_RW, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0) '' back wall of the drawer
                                        End If

                                        ' When the front board reaches down (Abstand unten
                                        ' Vorderteil above 0) the bottom starts behind it;
                                        ' otherwise it runs the full length. It reaches Ueberstand
                                        ' into each side. Example: width 553, panel 16, overlap 8:
                                        ' 553 - 32 + 16 = 537.
                                        If AbstandUnten_Vorderteil > 0 Then
                                            drawPart(neuposx + panelStrength - Ueberstand_SchubkastenbodenInSeiten, distanceleft + panelStrength - Ueberstand_SchubkastenbodenInSeiten, neuposy + AbstandUnten_Schubkastenboden, widthElement - 2 * panelStrength + 2 * Ueberstand_SchubkastenbodenInSeiten, drawerDepthback - 1 * panelStrength + 1 * Ueberstand_SchubkastenbodenInSeiten, bottomStrength, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                        Else
                                            drawPart(neuposx + panelStrength - Ueberstand_SchubkastenbodenInSeiten, distanceleft, neuposy + AbstandUnten_Schubkastenboden, widthElement - 2 * panelStrength + 2 * Ueberstand_SchubkastenbodenInSeiten, drawerDepthback, bottomStrength, 0, cabConstants.pelratoSchubkastenTeil + suffixInterior, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                        End If '' drawer bottom
                                        lastIDPanelSKM3 = My.Forms.TelteDex2017.Model1.Entities.Count - 1
                                        distanceleft = distanceleft - sanfteinfahrFront

                                    End If

                                Else

                                    ' Outside startPelraTo, type 0 is one block part for the whole
                                    ' box.
                                    drawPart(neuposx, distanceleft, neuposy, widthElement, drawerDepthback, drawerHeightMore, 0, cabConstants.nameDrawerBox, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)

                                End If
                            End If
                        End If

                        ' A type 0 box has no separate panels, so the ids are cleared and the
                        ' groove step is skipped.
                        idDrawerFront = -1
                        idDrawerBack = -1
                        middleLeft2 = -1
                        middleRight2 = -1
                        idDrawerBottom = -1
                        idDrawerTop = -1

                    ElseIf WoodenDrawerType = 1 Then   ''MDF

                        ' Type 1: full-length sides, front and back between them, a bottom widened
                        ' by distanceBottom at each side, and connection areas at the front and at
                        ' the back.
                        drawPart(neuposx, distanceleft, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerDepthback, drawerHeightS, 0, cabConstants.nameDrawerboxSideLeft, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleLeft2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        ' The right side is placed flush with the box's right edge using the
                        ' partType(22) thickness and the right side height.
                        drawPart(neuposx + widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, distanceleft, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerDepthback, drawerHeightBack, 0, cabConstants.nameDrawerboxSideRight, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)  '' update 21.10.2016
                        middleRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        ' Interior drawer with cabDrawerDistFrontEnglishInterior above 0 and at
                        ' most 5, and checkVersionOK(202511): the value becomes the shared handle
                        ' type for the box front only and is reset to 0 after it.
                        If drawerType = 2 AndAlso (globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontEnglishInterior > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontEnglishInterior <= 5) AndAlso checkVersionOK(202511) Then
                            globalVars.InnenSchubGriffTyp = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontEnglishInterior
                        End If
                        ' Front panel between the sides: the box width less both side thicknesses,
                        ' raised by DD_DistFrontBottomInterior and shortened by both interior
                        ' front offsets.
                        drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, distanceTFront, neuposy + DD_DistFrontBottomInterior, _
                               widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, _
                               drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior, 0, cabConstants.nameDrawerboxFront, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        globalVars.InnenSchubGriffTyp = 0
                        idDrawerFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        ' Back panel at distanceT, raised by DD_DistBackBottom and shortened by
                        ' both back offsets.
                        drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, distanceT, neuposy + DD_DistBackBottom, _
                              widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness, _
                              drawerHeightMore - DD_DistBackBottom - DD_DistBackTop, 0, cabConstants.nameDrawerboxBack, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        idDrawerBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        ' When the back starts above the bottom's top face (DD_DistBackBottom at
                        ' least the bottom offset plus thickness), the bottom gains the back
                        ' thickness less distanceBottom and runs under the back.
                        Dim offsetBackBottom As Double = 0
                        If DD_DistBackBottom >= DD_DistFrontBottom + bottomThickness Then
                            offsetBackBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - distanceBottom
                        End If

                        If drawerType = 2 Then

                            ' Bottom between the front and back panels plus distanceBottom at each
                            ' end, raised by DD_DistFrontBottom. Example: length 500, back 12,
                            ' front 12, overhang 6: 500 - 12 - 12 + 6 + 6 = 488.
                            drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - distanceBottom, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness - distanceBottom, _
                       neuposy + DD_DistFrontBottom, widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + distanceBottom + distanceBottom, _
                            drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + distanceBottom + distanceBottom + offsetBackBottom, _
                        bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)  ''bottom
                        Else
                            drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - distanceBottom, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness - distanceBottom, _
                       neuposy + DD_DistFrontBottom, widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + distanceBottom + distanceBottom, _
                            drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + distanceBottom + distanceBottom + offsetBackBottom, _
                        bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)  ''bottom
                        End If
                        idDrawerBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        ' drawWoodenDrawerConnectionArea is called at the front panel's Y and then
                        ' at the back panel's Y, each time with both side ids and idFrontL.
                        drawWoodenDrawerConnectionArea(neuposx, widthElement, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerFront).posYprop, drawerDepthback, neuposy, drawerHeightMore, idDrawerFront, middleLeft2, middleRight2, idFrontL)
                        drawWoodenDrawerConnectionArea(neuposx, widthElement, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBack).posYprop, drawerDepthback, neuposy, drawerHeightMore, idDrawerBack, middleLeft2, middleRight2, idFrontL)

                    ElseIf WoodenDrawerType = 2 Then

                        ' Type 2: front and back stand on the bottom. offsetVR shortens the bottom
                        ' by the right edge thickness of partType(21) when iniReduceLengthByEdge
                        ' is "1".
                        Dim offsetVR As Double = 0
                        If globalVars.iniReduceLengthByEdge = "1" Then
                            offsetVR -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeEdgeRight.edgeThickness
                        End If
                        drawPart(neuposx, distanceleft, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerDepthback, drawerHeightS, 0, cabConstants.nameDrawerboxSideLeft, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleLeft2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        drawPart(neuposx + widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, distanceleft, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerDepthback, drawerHeightBack, 0, cabConstants.nameDrawerboxSideRight, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        ' The front starts above the bottom (bottom offset plus thickness) and is
                        ' that much shorter; in subareas from 10 up it also moves one front
                        ' thickness toward smaller Y.
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, distanceTFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, _
                            neuposy + DD_DistFrontBottomInterior + DD_DistFrontBottom + bottomThickness, widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness,
                            drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior - (DD_DistFrontBottom + bottomThickness), 0, cabConstants.nameDrawerboxFront, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        Else
                            drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, distanceTFront, neuposy + DD_DistFrontBottomInterior + DD_DistFrontBottom + bottomThickness, widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness,
                            drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior - (DD_DistFrontBottom + bottomThickness), 0, cabConstants.nameDrawerboxFront, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        End If

                        idDrawerFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        ' The back stands on the bottom too: raised and shortened by the bottom
                        ' offset plus thickness as well as by its own offsets.
                        drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, distanceT, neuposy + DD_DistBackBottom + DD_DistFrontBottom + bottomThickness, _
                                widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness, _
                                drawerHeightMore - DD_DistBackBottom - DD_DistBackTop - (DD_DistFrontBottom + bottomThickness), 0, cabConstants.nameDrawerboxBack, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        idDrawerBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        ' Bottom under the whole box: full length from the box start, widened by
                        ' distanceBottom past both sides.
                        drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - distanceBottom, distanceleft, neuposy + DD_DistFrontBottom, _
                                    widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + distanceBottom + distanceBottom, _
                                    drawerDepthback + offsetVR, bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)  ''bottom

                        idDrawerBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        drawWoodenDrawerConnectionArea(neuposx, widthElement, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerFront).posYprop, drawerDepthback, neuposy, drawerHeightMore, idDrawerFront, middleLeft2, middleRight2, idFrontL)
                        drawWoodenDrawerConnectionArea(neuposx, widthElement, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBack).posYprop, drawerDepthback, neuposy, drawerHeightMore, idDrawerBack, middleLeft2, middleRight2, idFrontL)

                    ElseIf WoodenDrawerType = 3 Then

                        ' Type 3. Front drawers (type 1) use the area's front part itself as the
                        ' box front; other drawers get a front board that can be wider than the
                        ' box.
                        Dim offsetFrontSide As Double = 0
                        Dim offsetBackHeight As Double = 0
                        Dim drawerDepthBottom As Double
                        If drawerType = 1 Then
                            drawPart(neuposx, distanceleft, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerDepthback, drawerHeightS, 0, cabConstants.nameDrawerboxSideLeft, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            middleLeft2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            drawPart(neuposx + widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, distanceleft, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerDepthback, drawerHeightBack, 0, cabConstants.nameDrawerboxSideRight, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            middleRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            ' The front part is chosen by the same rule as idFrontL.
                            If Val(ID5front) >= cabAreaIn.idFrontprop.Count And cabAreaIn.idFrontprop.Count > 0 Then
                                idDrawerFront = cabAreaIn.idFrontprop(0)
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerFront).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerFront).lengthZprop < neuposy Then
                                    idDrawerFront = cabAreaIn.idFrontprop.Last
                                End If
                            ElseIf cabAreaIn.idFrontprop.Count > 0 Then
                                idDrawerFront = cabAreaIn.idFrontprop.Item(Val(ID5front))
                            End If
                            drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, distanceT, neuposy + DD_DistBackBottom, _
                                widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness,
                                drawerHeightMore - DD_DistBackBottom - DD_DistBackTop, 0, cabConstants.nameDrawerboxBack, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            idDrawerBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            ' Back starting above the bottom offset: the bottom gains the back
                            ' thickness less distanceBottom.
                            Dim offsetBackBottom As Double = 0
                            If DD_DistBackBottom > DD_DistFrontBottom Then '' 6.10.2019
                                offsetBackBottom = globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - distanceBottom
                            End If
                            ' Bottom from distanceBottom ahead of the box start to distanceBottom
                            ' past the back's inner face.
                            drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - distanceBottom, distanceleft - distanceBottom, neuposy + DD_DistFrontBottom, widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + distanceBottom + distanceBottom, drawerDepthback + offsetBackBottom - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness + distanceBottom + distanceBottom, bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0) '' 6.10.2019
                            idDrawerBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            ' Connection areas join each side to the front part over the height
                            ' between the interior front offsets; one more at the front follows
                            ' when distanceBottom is 0.
                            drawWoodenDrawerConnectionArea(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).partThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).posYprop,
                                                           neuposy + DD_DistFrontBottomInterior, drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior, middleLeft2, idDrawerFront, -1, idFrontL)
                            drawWoodenDrawerConnectionArea(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).partThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).posYprop,
                                                           neuposy + DD_DistFrontBottomInterior, drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior, middleRight2, idDrawerFront, -1, idFrontL)
                            If distanceBottom = 0 Then
                                drawWoodenDrawerConnectionArea(neuposx, widthElement, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerFront).posYprop, drawerDepthback, neuposy, drawerHeightMore, idDrawerFront, middleLeft2, middleRight2, idFrontL)
                            End If
                        Else
                            ' With interior wooden type 2 the bottom gains the back thickness less
                            ' distanceBottom, and the back rises by the bottom offset plus
                            ' thickness.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerTypeInterior = 2 Then
                                offsetFrontSide = globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - distanceBottom
                                offsetBackHeight = DD_DistFrontBottom + bottomThickness
                            End If
                            ' With the Specials/OffsetFrontNegative value "1" and a front thicker
                            ' than the sides, the sides and front move toward smaller Y by the
                            ' difference and the sides and bottom lengthen by it. Example: front
                            ' 19, side 16: 3.
                            Dim offsetFrontNegative As Double = 0
                            If globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness > globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness AndAlso INI.Lesen("Specials", "OffsetFrontNegative", globalVars.iniTelteDex) = "1" Then
                                offsetFrontNegative = globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness
                            End If
                            ' Subareas from 10 up start the sides at the box start; others start
                            ' them behind the front board.
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                drawPart(neuposx, distanceleft - offsetFrontNegative, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + offsetFrontNegative, drawerHeightS, 0, cabConstants.nameDrawerboxSideLeft, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                middleLeft2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                                drawPart(neuposx + widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, distanceleft - offsetFrontNegative, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + offsetFrontNegative, drawerHeightBack, 0, cabConstants.nameDrawerboxSideRight, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                middleRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            Else
                                drawPart(neuposx, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness - offsetFrontNegative, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + offsetFrontNegative, drawerHeightS, 0, cabConstants.nameDrawerboxSideLeft, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                middleLeft2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                                drawPart(neuposx + widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness - offsetFrontNegative, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + offsetFrontNegative, drawerHeightBack, 0, cabConstants.nameDrawerboxSideRight, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                middleRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            End If
                            ' Same handle-type rule as in type 1, for the front board only.
                            If drawerType = 2 AndAlso (globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontEnglishInterior > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontEnglishInterior <= 5) AndAlso checkVersionOK(202511) Then
                                globalVars.InnenSchubGriffTyp = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontEnglishInterior
                            End If
                            ' The front board spans the box width plus
                            ' cabDrawerDistFrontLeftInterior and cabDrawerDistFrontRightInterior,
                            ' between the interior front offsets.
                            drawPart(neuposx - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontLeftInterior, distanceTFront - offsetFrontNegative, neuposy + DD_DistFrontBottomInterior, widthElement + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontLeftInterior + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontRightInterior, globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness,
                                drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior, 0, cabConstants.nameDrawerboxFront, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            globalVars.InnenSchubGriffTyp = 0
                            idDrawerFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            ' The back is raised by offsetBackHeight on top of DD_DistBackBottom
                            ' and is shorter by the same amount.
                            drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, distanceT, neuposy + DD_DistBackBottom + offsetBackHeight, _
                                widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness,
                                drawerHeightMore - DD_DistBackBottom - DD_DistBackTop - offsetBackHeight, 0, cabConstants.nameDrawerboxBack, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            idDrawerBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            Dim offsetBackBottom_new As Double = 0
                            If DD_DistBackBottom > DD_DistFrontBottom Then '' 6.10.2019
                                offsetBackBottom_new = globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - distanceBottom
                            End If
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                ' Bottom from distanceBottom ahead of the front board's inner face
                                ' to distanceBottom past the back's inner face, lengthened by
                                ' offsetFrontSide and offsetFrontNegative; here it also starts
                                ' offsetBackBottom_new further toward smaller Y.
                                drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - distanceBottom, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness - distanceBottom - offsetFrontNegative - offsetBackBottom_new, neuposy + DD_DistFrontBottom, widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + distanceBottom + distanceBottom, drawerDepthback + offsetBackBottom_new - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + distanceBottom + distanceBottom + offsetFrontSide + offsetFrontNegative, bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            Else
                                drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - distanceBottom, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness - distanceBottom - offsetFrontNegative, neuposy + DD_DistFrontBottom, widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + distanceBottom + distanceBottom, drawerDepthback + offsetBackBottom_new - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + distanceBottom + distanceBottom + offsetFrontSide + offsetFrontNegative, bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            End If
                            idDrawerBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            ' The bottom contour is added once the bottom's index is known.
                            drawRWContourDrawerBottom(WoodenDrawerType, idDrawerBottom, drawerType)
                            drawWoodenDrawerConnectionArea(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).partThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).posYprop,
                                                       neuposy + DD_DistFrontBottomInterior, drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior, middleLeft2, idDrawerFront, -1, idFrontL)
                            drawWoodenDrawerConnectionArea(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).partThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).posYprop,
                                                       neuposy + DD_DistFrontBottomInterior, drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior, middleRight2, idDrawerFront, -1, idFrontL)
                        End If
                        ' Back panel height, cut when it would pass the left side's top: then the
                        ' side top less neuposy less offsetBackHeight. It sets the height of the
                        ' back connection area.
                        drawerDepthBottom = drawerHeightMore - DD_DistBackBottom - DD_DistBackTop  ''update 05.10.2021

                        If neuposy + drawerDepthBottom > _
                                                              globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).posZprop + _
                                                              globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).lengthZprop Then
                            drawerDepthBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).posZprop + _
                                                              globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).lengthZprop - neuposy - offsetBackHeight ''update 05.10.2021
                        End If

                        If distanceBottom = 0 Then
                            drawWoodenDrawerConnectionArea(neuposx, widthElement, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerFront).posYprop, drawerDepthback, neuposy, drawerHeightMore, idDrawerFront, middleLeft2, middleRight2, idFrontL)
                        End If
                        ' The back connection area starts at the back panel's raised bottom and
                        ' uses the height worked out above.
                        drawWoodenDrawerConnectionArea(neuposx, widthElement, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBack).posYprop, drawerDepthback, neuposy + DD_DistBackBottom + offsetBackHeight, drawerDepthBottom, idDrawerBack, middleLeft2, middleRight2, idFrontL)

                    ElseIf WoodenDrawerType = 4 Then

                        ' Type 4: panels placed as in type 1, with no connection areas.
                        drawPart(neuposx, distanceleft, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerDepthback, drawerHeightS, 0, cabConstants.nameDrawerboxSideLeft, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleLeft2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        drawPart(neuposx + widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, distanceleft, neuposy, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerDepthback, drawerHeightBack, 0, cabConstants.nameDrawerboxSideRight, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, distanceTFront, neuposy + DD_DistFrontBottomInterior, _
                               widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, _
                               drawerHeightMore - DD_DistFrontBottomInterior - DD_DistFrontTopInterior, 0, cabConstants.nameDrawerboxFront, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        idDrawerFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, distanceT, neuposy + DD_DistBackBottom, _
                              widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness, _
                              drawerHeightMore - DD_DistBackBottom - DD_DistBackTop, 0, cabConstants.nameDrawerboxBack, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        idDrawerBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        Dim offsetBackBottom4 As Double = 0
                        If DD_DistBackBottom >= DD_DistFrontBottom + bottomThickness Then
                            offsetBackBottom4 = globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - distanceBottom
                        End If
                        If drawerType = 2 Then
                            drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - distanceBottom, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness - distanceBottom, _
                       neuposy + DD_DistFrontBottom, widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + distanceBottom + distanceBottom, _
                            drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + distanceBottom + distanceBottom + offsetBackBottom4, _
                        bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        Else
                            drawPart(neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - distanceBottom, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness - distanceBottom, _
                       neuposy + DD_DistFrontBottom, widthElement - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + distanceBottom + distanceBottom, _
                            drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + distanceBottom + distanceBottom + offsetBackBottom4, _
                        bottomThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        End If
                        idDrawerBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                    End If
                    ' Grooves only when box sides exist. Stiffeners split the height between the
                    ' bottom's top face and the taller side top into equal parts. Example: 110 and
                    ' 290 with 2 stiffeners: steps of 60, at 170 and 230.
                    If middleLeft2 >= 0 Then
                        drawDrawerGroove(neuposx, widthElement, distanceleft, drawerDepthback, neuposy, drawerHeightMore, middleLeft2, middleRight2, idDrawerBack, idDrawerFront, idDrawerBottom)
                        If StiffenerNum > 0 Then
                            Dim zOberkanteBoden, zUnterkanteBoden As Double
                            zUnterkanteBoden = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop + _
                                               globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthZprop
                            zOberkanteBoden = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).posZprop + _
                                              globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleLeft2).lengthZprop
                            Dim zOberkanteBodenRM3 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).posZprop + _
                                              globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).lengthZprop


                            Dim zUnterkanteTop As Double = (maxWert(zOberkanteBoden, zOberkanteBodenRM3) - zUnterkanteBoden) / (StiffenerNum + 1)
                            ' Each stiffener spans from the left side's inner face to the right
                            ' side and from behind the front panel to the back panel, partType(4)
                            ' thick.
                            Dim actypPosX As Double = neuposx + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness
                            Dim actyPosY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerFront).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness
                            Dim actyWidth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(middleRight2).posXprop - actypPosX
                            Dim actyLength As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBack).posYprop - actyPosY
                            For stNum As Integer = 1 To StiffenerNum
                                drawPart(actypPosX, actyPosY, zUnterkanteBoden + stNum * zUnterkanteTop, actyWidth, actyLength, globalVars.cabParameterList(globalVars.cabParameterActive).partType(4).partTypeThickness, 0, cabConstants.nameFachBoden, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            Next
                        End If
                    End If
                    ' When partType(61)'s panel name starts with DIST, all four stored spacer ids
                    ' are cleared, so this drawer draws new spacers instead of stretching old
                    ' ones.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypePanel.panelName.ToUpper.StartsWith("DIST") Then
                        lastIDPanelDistLeft = -1
                        lastIDPanelDistRight = -1
                        lastIDPanelDistLeftM3 = -1
                        lastIDPanelDistRightM3 = -1
                    End If

                    ' Spacer offsets, where -1 means reach the area edge. Bottom -1 gives
                    ' -(neuposy - area bottom), so the spacer starts at the area bottom; back -1
                    ' makes it end at the area back; top -1 lets its top reach the area top.
                    ' Example: neuposy 126, area bottom 100: -26.
                    Dim offsetInteriorDrawerBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetBottom
                    Dim offsetInteriorDrawerBack As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetBack
                    Dim offsetInteriorDrawerTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetTop
                    Dim offsetInteriorDrawerFront As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetFront '' new 29.07.2021
                    If offsetInteriorDrawerBottom = -1 Then offsetInteriorDrawerBottom = -1 * (neuposy - cabAreaIn.posZprop) '' new 25.05.2021
                    If offsetInteriorDrawerBack = -1 Then offsetInteriorDrawerBack = 1 * ((distanceleft + drawerDepthback) - (cabAreaIn.posYprop + cabAreaIn.depthprop)) '' new 25.05.2021
                    If offsetInteriorDrawerTop = -1 Then offsetInteriorDrawerTop = 1 * ((neuposy + drawerHeightMore) - (cabAreaIn.posZprop + cabAreaIn.heightprop)) '' new 25.05.2021


                    Dim distanceleftM3 As Double = distanceleft

                    ' startPelraTo spacer: a fixed 30 x 485 x 50 part plus its hardware entry.
                    ' The collision height becomes 50.
                    If Width_inner_left > distfronttrim And startPelraTo Then  ''Dist left
                        Width_inner_left = 30
                        Dim heightDist As Double = 485
                        Dim depthDist As Double = 50
                        actual_CH2 = depthDist
                        ' Fixed-size spacer from the area's left edge, shifted by the front and
                        ' bottom offsets.
                        drawPart(cabAreaIn.posXprop, distanceleftM3 + offsetInteriorDrawerFront, neuposy + offsetInteriorDrawerBottom, _
                                   Width_inner_left, heightDist, depthDist, 0, cabConstants.nameDrawerDist, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleLeft1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        actual_CA_Left1 = middleLeft1

                        ' If the last part is named "PelraTo Distanz Innenschub", the area's left
                        ' part, or else the parent's, becomes the side reference instead of the
                        ' spacer and is also stored in lastIDPanelDistLeftM3.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partName = "PelraTo Distanz Innenschub" Then

                            If cabAreaIn.idLeftprop.Count > 0 Then
                                middleLeft1 = cabAreaIn.idLeftprop(0)
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop.Count > 0 Then
                                middleLeft1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop(0)
                            End If

                        End If
                        addHWtoPartList(globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypeMaterialName, "", "", 0, "DLM", True)
                        middleLeft2 = middleLeft1
                        lastIDPanelDistLeftM3 = middleLeft1
                    ElseIf Width_inner_left > distfronttrim And (lastIDPanelDistLeft = -1 Or drawerType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOnePart = False) Then
                        Dim heightDist As Double = drawerHeightMore - offsetInteriorDrawerBottom - offsetInteriorDrawerTop
                        If offsetInteriorDrawerTop > 1000 Then
                            heightDist = offsetInteriorDrawerTop - 1000
                        End If
                        ' The spacer stands at the area's left edge, the free width thick, over
                        ' the box length less the front and back offsets.
                        drawPart(cabAreaIn.posXprop, distanceleft + offsetInteriorDrawerFront, neuposy + offsetInteriorDrawerBottom, _
                                 Width_inner_left, drawerDepthback - offsetInteriorDrawerFront - offsetInteriorDrawerBack, heightDist, 0, cabConstants.nameDrawerDist, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleLeft1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        middleLeft2 = middleLeft1

                        actual_CA_Left1 = middleLeft1
                    ElseIf Width_inner_left > distfronttrim And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetTop <> -1 Then
                        Dim midHeightAdd As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partPolygonBottom(1).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partPolygonBottom(2).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partPolygonTop(1).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partPolygonTop(2).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).lengthZprop = neuposy + drawerHeightMore - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posZprop - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength = neuposy + drawerHeightMore - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posZprop - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partListArray(2) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partListArray(30) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partListArray(46) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength

                        My.Forms.TelteDex2017.Model1.Entities(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).idPartCAD).Scale(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posXprop, _
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posYprop, _
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posZprop), 1, 1, (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).lengthZprop / midHeightAdd))
                        middleLeft1 = lastIDPanelDistLeft
                        middleLeft2 = middleLeft1

                        actual_CA_Left1 = middleLeft1
                    ElseIf Width_inner_left > distfronttrim And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetTop = -1 Then
                        middleLeft2 = lastIDPanelDistLeft

                        actual_CA_Left1 = middleLeft1
                    End If

                    ' Right spacer: same rules as the left, flush with the area's right edge; the
                    ' startPelraTo case checks whether the last part's name contains DLM.
                    If Width_inner_right > distfronttrim And startPelraTo Then  ''Dist right
                        Width_inner_right = 30
                        Dim heightDist As Double = 485
                        Dim depthDist As Double = 50
                        actual_CH2 = depthDist
                        drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - Width_inner_right, distanceleft + offsetInteriorDrawerFront, neuposy + offsetInteriorDrawerBottom, _
                                 Width_inner_right, heightDist, depthDist, 0, cabConstants.nameDrawerDist, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleRight1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        actual_CA_right1 = middleRight1
                        addHWtoPartList(globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypeMaterialName, "", "", 0, "DLM", True)
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partName.Contains("DLM") Then
                            If cabAreaIn.idRightprop.Count > 0 Then
                                middleRight1 = cabAreaIn.idRightprop(0)
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop.Count > 0 Then
                                middleRight1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop(0)
                            End If
                        End If
                        middleRight2 = middleRight1
                        lastIDPanelDistRightM3 = middleRight1
                    ElseIf Width_inner_right > distfronttrim And (lastIDPanelDistRight = -1 Or drawerType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOnePart = False) Then
                        Dim heightDist As Double = drawerHeightMore - offsetInteriorDrawerBottom - offsetInteriorDrawerTop
                        If offsetInteriorDrawerTop > 1000 Then
                            heightDist = offsetInteriorDrawerTop - 1000
                        End If
                        drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - Width_inner_right, distanceleft + offsetInteriorDrawerFront, neuposy + offsetInteriorDrawerBottom, _
                                 Width_inner_right, drawerDepthback - offsetInteriorDrawerFront - offsetInteriorDrawerBack, heightDist, 0, cabConstants.nameDrawerDist, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleRight1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        middleRight2 = middleRight1

                        actual_CA_right1 = middleRight1
                    ElseIf Width_inner_right > distfronttrim And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetTop <> -1 Then
                        Dim midHeightAdd As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partPolygonBottom(1).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partPolygonBottom(2).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partPolygonTop(1).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partPolygonTop(2).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).lengthZprop = neuposy + drawerHeightMore - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posZprop - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength = neuposy + drawerHeightMore - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posZprop - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partListArray(2) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partListArray(30) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partListArray(46) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength
                        My.Forms.TelteDex2017.Model1.Entities(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).idPartCAD).Scale(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posXprop, _
                             globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posYprop, _
                             globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posZprop), 1, 1, (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).lengthZprop / midHeightAdd))
                        middleRight1 = lastIDPanelDistRight
                        middleRight2 = middleRight1

                        actual_CA_right1 = middleRight1
                    ElseIf Width_inner_right > distfronttrim And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetTop = -1 Then
                        middleRight2 = lastIDPanelDistRight
                        actual_CA_right1 = middleRight1
                    End If

                    ' The startPelraTo lift is taken off before the holes are placed.
                    neuposy = neuposy - sanfteinfahr
                    If Not (startPelraTo And drawerHeightMore < 55) Then
                        ' Holes for the box and spacers, skipped for a startPelraTo box under 55.
                        drawDrawerHolesMiddle(cabAreaIn, drawerListCNC1B(drawerListCNC1B.Count - 1), neuposx, neuposx, neuposx + cabAreaIn.widthprop, _
                                          neuposx + cabAreaIn.widthprop, distanceleft, neuposy, idDrawerBack, idDrawerFront, middleLeft2, middleRight2, _
                                          idDrawerBottom, idDrawerTop, ID5front, Width_inner_left, Width_inner_right, middleLeft1, middleRight1, widthElement, _
                                          drawerDepthback, drawerHeightMore, drawerListCNC1B(0).drawerFamilyName, drawerType)
                    End If

                ElseIf drawerListCNC1B(drawerListCNC1B.Count - 1).drawerMake = 2 Then  ''system drawer

                    ' System drawer: X positions from the entry's back and bottom side distances;
                    ' the bottom Z is the slot bottom plus safetyTop, without the wooden clamps.
                    neuposx = cabAreaIn.posXprop + Width_inner_left + drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToSideBackSystemDrawer
                    neuposxBack = cabAreaIn.posXprop + Width_inner_left + drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToSideBackSystemDrawer
                    neuposxBottom = cabAreaIn.posXprop + Width_inner_left + drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToSideBottomSystemDrawer
                    distanceleft = drawerdistInlay
                    If cabAreaIn.cabAreaParameters.cabIDCI <> 0 Or drawerType = 2 Then
                        distanceleft = drawerdistInlay
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 Then
                            distanceleft += globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront
                        End If
                    End If
                    neuposy = drawerPosZ + safetyTop
                    ' Example: area 600, side distance 20, free widths 21 and 0: 600 - 40 - 21 =
                    ' 539.
                    widthElement = cabAreaIn.widthprop - 2 * drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToSideBackSystemDrawer - Width_inner_left - Width_inner_right
                    widthElementBack = cabAreaIn.widthprop - 2 * drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToSideBackSystemDrawer - Width_inner_left - Width_inner_right
                    widthElementBottom = cabAreaIn.widthprop - 2 * drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToSideBottomSystemDrawer - Width_inner_left - Width_inner_right
                    ' Length is the entry's bottom length; height its minimum height, or its back
                    ' height when that is positive.
                    drawerDepthback = drawerListCNC1B(drawerListCNC1B.Count - 1).drawerLengthBottomSystemDrawer
                    drawerHeightMore = drawerListCNC1B(drawerListCNC1B.Count - 1).drawerMinHeight
                    If drawerListCNC1B(drawerListCNC1B.Count - 1).drawerHeightBackSystemDrawer > 0 Then
                        drawerHeightMore = drawerListCNC1B(drawerListCNC1B.Count - 1).drawerHeightBackSystemDrawer
                    End If
                    Dim distanceTFront As Double = distanceleft
                    Dim distanceT As Double = distanceleft + drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness
                    ' Subareas from 10 up align with the area's rear end, as in the wooden branch.
                    If cabAreaIn.idSubAreaprop >= 10 Then
                        distanceleft = cabAreaIn.posYprop + cabAreaIn.depthprop - drawerDepthback
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 Or cabAreaIn.cabAreaParameters.Fronttype = 2 Then
                            distanceleft = distanceleft - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                        End If
                        distanceTFront = cabAreaIn.posYprop + cabAreaIn.depthprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness '' update 13.03.2021
                        distanceT = distanceleft
                    End If

                    ' No wooden panels exist here, so the ids restart at -1 and the system parts
                    ' fill them.
                    idDrawerFront = -1
                    idDrawerBack = -1
                    middleLeft2 = -1
                    middleRight2 = -1
                    idDrawerBottom = -1
                    idDrawerTop = -1
                    actual_CH = neuposy   ''update 18.09.2019
                    actual_CH2 = drawerHeightMore ''update 18.09.2019
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType >= 0 Then
                        Dim distanceZargen As Double = 0
                        ' Reference part for the open-front shift: the last part, or the one four
                        ' before it when the last is named useLanguage.anschlagpuffer.
                        Dim idPartZargen As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count <> 0 Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partName = globalVars.useLanguage.anschlagpuffer Then
                                idPartZargen = idPartZargen - 4
                            End If
                        End If

                        ' With fronts shown open the sides shift by that part's open axis: Y at
                        ' rotation 0, minus X at 270, X otherwise.
                        If globalVars.openFront Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                distanceZargen = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen).partFrontOpenAxis.y
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                distanceZargen = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen).partFrontOpenAxis.x
                            Else
                                distanceZargen = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen).partFrontOpenAxis.x
                            End If
                        End If


                        ' With a back height, two 20-wide side parts named after the entry are
                        ' drawn at the shifted Y.
                        If drawerListCNC1B(drawerListCNC1B.Count - 1).drawerHeightBackSystemDrawer > 0 Then ''update 22.01.2020

                            drawPart(neuposx, distanceleft + distanceZargen, neuposy, 20, drawerDepthback, drawerListCNC1B(drawerListCNC1B.Count - 1).drawerMinHeight, 0, "ZargenSystemTC - " & drawerListCNC1B(drawerListCNC1B.Count - 1).DrawerName, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            drawPart(neuposx + widthElement - 20, distanceleft + distanceZargen, neuposy, 20, drawerDepthback, drawerListCNC1B(drawerListCNC1B.Count - 1).drawerMinHeight, 0, "ZargenSystemTC - " & drawerListCNC1B(drawerListCNC1B.Count - 1).DrawerName, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            ' For other than type 1, a front panel of partType(35) follows, and
                            ' both side entities (the two parts drawn just before it) are
                            ' translated in the model by its open axis, then the model is
                            ' refreshed.
                            If drawerType <> 1 Then
                                drawPart(neuposx, distanceTFront, neuposy, widthElementBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(35).partTypeThickness, drawerHeightMore, 0, cabConstants.nameSystemDrawerboxFront, "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                                idPartZargen = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                    distanceZargen = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen).partFrontOpenAxis.y
                                    Dim idCadZargen1 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen - 1).idPartCAD
                                    Dim idCadZargen2 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen - 2).idPartCAD
                                    My.Forms.TelteDex2017.Model1.Entities(idCadZargen1).Translate(New Vector3D(0, distanceZargen, 0))
                                    My.Forms.TelteDex2017.Model1.Entities(idCadZargen2).Translate(New Vector3D(0, distanceZargen, 0))
                                    My.Forms.TelteDex2017.Model1.Refresh()
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                    distanceZargen = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen).partFrontOpenAxis.x
                                    Dim idCadZargen1 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen - 1).idPartCAD
                                    Dim idCadZargen2 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen - 2).idPartCAD
                                    My.Forms.TelteDex2017.Model1.Entities(idCadZargen1).Translate(New Vector3D(distanceZargen, 0, 0))
                                    My.Forms.TelteDex2017.Model1.Entities(idCadZargen2).Translate(New Vector3D(distanceZargen, 0, 0))
                                    My.Forms.TelteDex2017.Model1.Refresh()
                                Else
                                    distanceZargen = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen).partFrontOpenAxis.x
                                    Dim idCadZargen1 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen - 1).idPartCAD
                                    Dim idCadZargen2 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartZargen - 2).idPartCAD
                                    My.Forms.TelteDex2017.Model1.Entities(idCadZargen1).Translate(New Vector3D(distanceZargen, 0, 0))
                                    My.Forms.TelteDex2017.Model1.Entities(idCadZargen2).Translate(New Vector3D(distanceZargen, 0, 0))
                                    My.Forms.TelteDex2017.Model1.Refresh()
                                End If
                            End If

                            ' Back panel of partType(38) at distanceT.
                            drawPart(neuposxBack, distanceT, neuposy, widthElementBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(38).partTypeThickness, drawerHeightMore, 0, cabConstants.nameSystemDrawerboxBack, _
                                     "XZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                            idDrawerBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        End If
                        ' Bottom of partType(39), raised by the entry's bottom distance.
                        Dim distBottom As Double = drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToBottomBottomSystemDrawer
                        drawPart(neuposxBottom, distanceleft, neuposy + distBottom, widthElementBottom, _
                                drawerDepthback, globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeThickness, 0, cabConstants.nameSystemDrawerboxBottom, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        idDrawerBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        ' With checkVersionOK(202428) and a front part for this index, the
                        ' bottom's corners are passed to rotatePartBackToWallMiddle, and a
                        ' connection area on the plane of its front edge links it to that front
                        ' part.
                        If checkVersionOK(202428) And cabAreaIn.idFrontprop.Count > ID5front Then
                            Dim bodID As Integer = idDrawerBottom
                            Dim frontID As Integer = cabAreaIn.idFrontprop(ID5front)
                            Dim body As Integer = bodID
                            Dim side1Body As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).posXprop
                            Dim side2Body As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).lengthXprop
                            Dim deltaYBody As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).posYprop
                            Dim deltaY2Body As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).lengthYprop
                            Dim deltaZBody As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).posZprop
                            Dim deltaZ2Body As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).lengthZprop
                            Dim rotateY As Double = 0
                            rotatePartBackToWallMiddle(side1Body, deltaYBody, deltaZBody, side2Body, deltaY2Body, deltaZ2Body, rotateY)

                            ' Count before adding, so only the area added below is rotated.
                            Dim conID As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1

                            ' An area is added only for ids above 0, a front partType up to 900,
                            ' and a bottom of type 39 with a positive Z extent.
                            If frontID > 0 And bodID > 0 Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(frontID).partType <= 900 Then


                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).partType = 39 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(bodID).posZprop < deltaZ2Body Then
                                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall >= 2 Then
                                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(
                                                side1Body,
                                                deltaYBody,
                                                deltaZBody,
                                                side2Body,
                                                deltaYBody,
                                                deltaZ2Body,
                                                body,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(body).partType).partTypeThickness,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(body).rotateYprop,
                                                frontID,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(frontID).partType).partTypeThickness,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(frontID).rotateYprop,
                                                1000,
                                                0,
                                                True,
                                                "XZ",
                                                side2Body - side1Body,
                                                deltaZ2Body - deltaZBody,
                                                0,
                                                0))
                                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 Then
                                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(
                                                side1Body,
                                                deltaYBody,
                                                deltaZBody,
                                                side2Body,
                                                deltaYBody,
                                                deltaZ2Body,
                                                body,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(body).partType).partTypeThickness,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(body).rotateYprop,
                                                frontID,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(frontID).partType).partTypeThickness,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(frontID).rotateYprop,
                                                1000,
                                                0,
                                                True,
                                                "XZ",
                                                side2Body - side1Body,
                                                deltaZ2Body - deltaZBody,
                                                0,
                                                0))
                                        Else
                                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(
                                                side1Body,
                                                deltaYBody,
                                                deltaZBody,
                                                side2Body,
                                                deltaYBody,
                                                deltaZ2Body,
                                                body,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(body).partType).partTypeThickness,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(body).rotateYprop,
                                                frontID,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(frontID).partType).partTypeThickness,
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(frontID).rotateYprop,
                                                1000,
                                                0,
                                                True,
                                                "XZ",
                                                side2Body - side1Body,
                                                deltaZ2Body - deltaZBody,
                                                0,
                                                0))
                                        End If
                                    End If
                                End If
                            End If
                            If conID < globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1 Then
                                rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
                            End If
                        End If

                        ' When the upper-cased family name contains the checked text, two rebates
                        ' 8 deep go into the bottom, 38 wide unless the CNC section of the INI
                        ' sets a width; 0 turns them off. At rotation 0 they sit at both X edges
                        ' over the bottom's Y length, at 90 and 270 at both Y edges over its X
                        ' length.
                        If UCase(drawerListCNC1B(drawerListCNC1B.Count - 1).drawerFamilyName).Contains("LEGRA") Then
                            Dim drawerVector As New vec3DTC(0, 0, 1, "")
                            Dim drawerBodiesTop As Double = 8
                            Dim drawerBodieRebateWidth As Double = 38
                            If INI.Lesen("CNC", "RebateLegrabox", globalVars.iniTelteDex) <> "" Then
                                drawerBodieRebateWidth = Val(INI.Lesen("CNC", "RebateLegrabox", globalVars.iniTelteDex))
                            End If
                            Dim rebateDepth As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthYprop
                            If drawerBodieRebateWidth <> 0 Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                    changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idDrawerBottom, New cabParts.Groove(
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop + drawerBodieRebateWidth,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthYprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         drawerBodiesTop,
                                         drawerBodieRebateWidth,
                                         rebateDepth,
                                         "rebate",
                                         drawerVector))
                                    changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idDrawerBottom, New cabParts.Groove(
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthXprop - drawerBodieRebateWidth,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthYprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         drawerBodiesTop,
                                         drawerBodieRebateWidth,
                                         rebateDepth,
                                         "rebate",
                                         drawerVector))
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                    rebateDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthXprop
                                    changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idDrawerBottom, New cabParts.Groove(
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthYprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthYprop - drawerBodieRebateWidth,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         drawerBodiesTop,
                                         drawerBodieRebateWidth,
                                         rebateDepth,
                                         "rebate",
                                         drawerVector))
                                    changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idDrawerBottom, New cabParts.Groove(
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop + drawerBodieRebateWidth,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         drawerBodiesTop,
                                         drawerBodieRebateWidth,
                                         rebateDepth,
                                         "rebate",
                                         drawerVector))
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                    rebateDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthXprop
                                    changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idDrawerBottom, New cabParts.Groove(
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop + drawerBodieRebateWidth,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         drawerBodiesTop,
                                         drawerBodieRebateWidth,
                                         rebateDepth,
                                         "rebate",
                                         drawerVector))
                                    changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idDrawerBottom, New cabParts.Groove(
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthYprop - drawerBodieRebateWidth,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posXprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).lengthYprop,
                                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDrawerBottom).posZprop,
                                         drawerBodiesTop,
                                         drawerBodieRebateWidth,
                                         rebateDepth,
                                         "rebate",
                                         drawerVector))
                                End If
                            End If
                        End If
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = 1 Then
                        drawPart(neuposx, distanceleft, neuposy, widthElement, drawerDepthback, drawerHeightMore, 0, cabConstants.nameDrawerBox, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = 2 Then
                        drawPart(neuposx, distanceleft, neuposy, widthElement, drawerDepthback, drawerHeightMore, 0, cabConstants.nameDrawerBox, "XY", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                    End If

                    ' Spacers for system drawers follow the wooden rules, except that there is no
                    ' case for reusing a stored spacer with a top offset of -1.
                    Dim offsetInteriorDrawerBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetBottom
                    Dim offsetInteriorDrawerBack As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetBack
                    Dim offsetInteriorDrawerTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetTop
                    Dim offsetInteriorDrawerFront As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetFront '' new 29.07.2021
                    If offsetInteriorDrawerBottom = -1 Then offsetInteriorDrawerBottom = -1 * (neuposy - cabAreaIn.posZprop) '' new 25.05.2021
                    If offsetInteriorDrawerBack = -1 Then offsetInteriorDrawerBack = 1 * ((distanceleft + drawerDepthback) - (cabAreaIn.posYprop + cabAreaIn.depthprop)) '' new 25.05.2021
                    If offsetInteriorDrawerTop = -1 Then offsetInteriorDrawerTop = 1 * ((neuposy + drawerHeightMore) - (cabAreaIn.posZprop + cabAreaIn.heightprop)) '' new 25.05.2021


                    If Width_inner_left > distfronttrim And startPelraTo Then
                        Width_inner_left = 30
                        Dim heightDist As Double = 485
                        Dim depthDist As Double = 50
                        actual_CH2 = depthDist
                        drawPart(cabAreaIn.posXprop, distanceleft + offsetInteriorDrawerFront, neuposy + offsetInteriorDrawerBottom, _
                               Width_inner_left, heightDist, depthDist, 0, cabConstants.nameDrawerDist, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleLeft1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        actual_CA_Left1 = middleLeft1
                        addHWtoPartList(globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypeMaterialName, "", "", 0, "DLM", True)
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partName = "PelraTo Distanz Innenschub" Then

                            If cabAreaIn.idLeftprop.Count > 0 Then
                                middleLeft1 = cabAreaIn.idLeftprop(0)
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop.Count > 0 Then
                                middleLeft1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop(0)
                            End If
                        End If
                        middleLeft2 = middleLeft1
                    ElseIf Width_inner_left > distfronttrim And (lastIDPanelDistLeft = -1 Or drawerType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOnePart = False) Then
                        Dim heightDist As Double = drawerHeightMore - offsetInteriorDrawerBottom - offsetInteriorDrawerTop
                        If offsetInteriorDrawerTop > 1000 Then
                            heightDist = offsetInteriorDrawerTop - 1000
                        End If
                        drawPart(cabAreaIn.posXprop, distanceleft + offsetInteriorDrawerFront, neuposy + offsetInteriorDrawerBottom, _
                                 Width_inner_left, drawerDepthback - offsetInteriorDrawerFront - offsetInteriorDrawerBack, heightDist, 0, cabConstants.nameDrawerDist, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleLeft1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        actual_CA_Left1 = middleLeft1

                    ElseIf Width_inner_left > distfronttrim And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetTop <> -1 Then
                        Dim midHeightAdd As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partPolygonBottom(1).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partPolygonBottom(2).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partPolygonTop(1).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partPolygonTop(2).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).lengthZprop = neuposy + drawerHeightMore - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posZprop - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength = neuposy + drawerHeightMore - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posZprop - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partListArray(2) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partListArray(30) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partListArray(46) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).partLength
                        My.Forms.TelteDex2017.Model1.Entities(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).idPartCAD).Scale(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posXprop, _
                             globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posYprop, _
                             globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).posZprop), 1, 1, (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistLeft).lengthZprop / midHeightAdd))
                        middleLeft1 = lastIDPanelDistLeft
                        actual_CA_Left1 = middleLeft1
                    End If


                    If Width_inner_right > distfronttrim And startPelraTo Then
                        Width_inner_right = 30
                        Dim heightDist As Double = 485
                        Dim depthDist As Double = 50
                        actual_CH2 = depthDist
                        drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - Width_inner_right, distanceleft + offsetInteriorDrawerFront, neuposy + offsetInteriorDrawerBottom, _
                                 Width_inner_right, heightDist, depthDist, 0, cabConstants.nameDrawerDist, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleRight1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        actual_CA_right1 = middleRight1
                        addHWtoPartList(globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypeMaterialName, "", "", 0, "DLM", True)
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partName.Contains("DLM") Then
                            If cabAreaIn.idRightprop.Count > 0 Then
                                middleRight1 = cabAreaIn.idRightprop(0)
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop.Count > 0 Then
                                middleRight1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop(0)
                            End If
                        End If
                    ElseIf Width_inner_right > distfronttrim And (lastIDPanelDistRight = -1 Or drawerType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOnePart = False) Then
                        Dim heightDist As Double = drawerHeightMore - offsetInteriorDrawerBottom - offsetInteriorDrawerTop
                        If offsetInteriorDrawerTop > 1000 Then
                            heightDist = offsetInteriorDrawerTop - 1000
                        End If
                        drawPart(cabAreaIn.posXprop + cabAreaIn.widthprop - Width_inner_right, distanceleft + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetFront, neuposy + offsetInteriorDrawerBottom, _
                                 Width_inner_right, drawerDepthback - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetFront - offsetInteriorDrawerBack, heightDist, 0, cabConstants.nameDrawerDist, "YZ", cabAreaIn.idCAprop, ID5front, 0, 0, 0, 0, 0, 0)
                        middleRight1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        actual_CA_right1 = middleRight1
                    ElseIf Width_inner_right > distfronttrim And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetTop <> -1 Then
                        Dim midHeightAdd As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partPolygonBottom(1).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partPolygonBottom(2).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partPolygonTop(1).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partPolygonTop(2).z = neuposy + drawerHeightMore - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).lengthZprop = neuposy + drawerHeightMore - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posZprop - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength = neuposy + drawerHeightMore - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posZprop - offsetInteriorDrawerTop
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partListArray(2) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partListArray(30) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partListArray(46) = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).partLength
                        My.Forms.TelteDex2017.Model1.Entities(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).idPartCAD).Scale(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posXprop, _
                             globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posYprop, _
                             globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).posZprop), 1, 1, (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(lastIDPanelDistRight).lengthZprop / midHeightAdd))
                        middleRight1 = lastIDPanelDistRight
                        actual_CA_right1 = middleRight1
                    End If

                    ' Holes for the system drawer, given the area edges and, on the right, the
                    ' edge less the back side distance.
                    drawDrawerHolesMiddle(cabAreaIn, drawerListCNC1B(drawerListCNC1B.Count - 1), cabAreaIn.posXprop, neuposx, cabAreaIn.posXprop + cabAreaIn.widthprop, _
                                          cabAreaIn.posXprop + cabAreaIn.widthprop - drawerListCNC1B(drawerListCNC1B.Count - 1).drawerDistToSideBackSystemDrawer, distanceleft, neuposy, idDrawerBack, idDrawerFront, middleLeft2, middleRight2, _
                                          idDrawerBottom, idDrawerTop, ID5front, Width_inner_left, Width_inner_right, middleLeft1, middleRight1, widthElement, _
                                          drawerDepthback, drawerHeightMore, drawerListCNC1B(0).drawerFamilyName, drawerType)

                End If
                ' The suffix is cleared once this drawer's parts exist.
                globalVars.partDividedStr = ""

                ' With checkVersionOK(202438) the collision box grows to cover the spacers: the
                ' left spacer sets its start, widths and lengths are added, and the right spacer
                ' sets the Z band last. Without spacers the band height is the entry's minimum
                ' height.
                If checkVersionOK(202438) Then
                    If actual_CA_Left1 > 0 Then
                        ' Example: left spacer at X 0, 21 wide, box at 34 and 539 wide: the
                        ' collision box starts at 0 and is 560 wide.
                        neuposx = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_Left1).posXprop
                        widthElement = widthElement + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_Left1).lengthXprop
                        distanceleft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_Left1).posYprop
                        drawerDepthback = drawerDepthback + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_Left1).lengthYprop
                        actual_CH = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_Left1).posZprop
                        actual_CH2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_Left1).lengthZprop

                        If actual_CA_right1 > 0 Then
                            widthElement = widthElement + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_right1).lengthXprop
                            drawerDepthback = drawerDepthback + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_right1).lengthYprop
                            actual_CH = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_right1).posZprop
                            actual_CH2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_right1).lengthZprop
                        End If
                    ElseIf actual_CA_right1 > 0 Then
                        widthElement = widthElement + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_right1).lengthXprop
                        drawerDepthback = drawerDepthback + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_right1).lengthYprop
                        actual_CH = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_right1).posZprop
                        actual_CH2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(actual_CA_right1).lengthZprop
                    ElseIf actual_CA_Left1 = -1 And actual_CA_right1 = -1 Then
                        actual_CH2 = drawerListCNC1B(drawerListCNC1B.Count - 1).drawerMinHeight
                    End If
                End If

                ' An area without fronts whose parent has fronts hands the check to the parent.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(ID_CA_Element).idFrontprop.Count = 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(ID_CA_Element).idParentCAprop).idFrontprop.Count > 0 Then
                    ID_CA_Element = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(ID_CA_Element).idParentCAprop
                End If

                ' For all but type 1, a front drilling strictly inside the Z band (extended 5
                ' upward), and not a handle or Hole_AP pattern, is flagged when it lies within the
                ' box width at rotation 0 or the box depth when rotated, or when its two Y (or X)
                ' positions are equal.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(ID_CA_Element).idFrontprop.Count > 0 Then '' drilling collision with the fronts
                    Dim distCollision As Integer = 5
                    For Each drawerID As Integer In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(ID_CA_Element).idFrontprop
                        If drawerType <> 1 Then '' 19.03.2021
                            For Each holeFront As cabParts.Drilling In globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(drawerID).partDrillings
                                If holeFront.drillPosZ > actual_CH And holeFront.drillPosZ < actual_CH + actual_CH2 + distCollision And _
                             Not (holeFront.drillPatternName.Contains(cabConstants.nameHandle)) And Not (holeFront.drillPatternName.Contains("Hole_AP")) Then
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                        If (holeFront.drillPosX > neuposx And holeFront.drillPosX < neuposx + widthElement) Or _
                                            holeFront.drillPosY = holeFront.drillPosY1 Then
                                            holeFront.drillCollision = True
                                        End If
                                    Else
                                        If (holeFront.drillPosY > distanceleft And holeFront.drillPosY < distanceleft + drawerDepthback) Or _
                                            holeFront.drillPosX = holeFront.drillPosX1 Then
                                            holeFront.drillCollision = True
                                        End If
                                    End If
                                    ' Inside the Z band, parts from the front's index on whose
                                    ' name starts with the pattern name minus its last three
                                    ' characters are flagged as too big, renamed and given an
                                    ' empty list length. Example: pattern "ABC_12" matches names
                                    ' starting with "ABC". Patterns of 3 characters or fewer are
                                    ' skipped.
                                    For drawerRiemen As Integer = drawerID To globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                                        If holeFront.drillPatternName.Length > 3 Then
                                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(drawerRiemen).partName.StartsWith(Mid(holeFront.drillPatternName, 1, Len(holeFront.drillPatternName) - 3)) Then
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(drawerRiemen).partIsTooBig = True
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(drawerRiemen).partNameFull = "Ungültig"
                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(drawerRiemen).partListArray(2) = ""
                                            End If
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If

                ' The spacer ids are kept for the next drawer, so one-part mode can stretch them;
                ' ids of 0 or less leave the stored value as it was.
                If middleLeft1 > 0 Then
                    lastIDPanelDistLeft = middleLeft1
                End If
                If middleRight1 > 0 Then
                    lastIDPanelDistRight = middleRight1
                End If
            End If
        End If
    End Sub

End Module
