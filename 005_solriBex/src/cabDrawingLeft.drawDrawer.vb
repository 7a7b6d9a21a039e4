' Works out the size and position of one drawer inside a cabinet area and draws its parts, using
' the active entry of globalVars.cabParameterList. First drawDrawerLeft settles the usable height
' and the usable length along X, which is held in drawerWidth. These come from the space passed
' in, from overrides on the area's front, from inlay deductions and, for interior drawers, from a
' hinge distance found in neighbouring areas. It then picks a model from
' globalVars.cabCNCDrawersList whose minimum height and lengths fit. It draws either a wooden box
' (drawerMake 1) or a system drawer (drawerMake 2) panel by panel through drawPart, then passes
' the recorded part indices to drawDrawerHolesLeft. Each index is read as cabPartList.Count - 1
' straight after its drawPart call, so the calls and the index reads must stay paired in that
' order.
Option Strict Off
Option Explicit On

Partial Module cabDrawingLeft

    ''' <summary>
    ''' drawerType 2 takes the interior-drawer path and any other value the normal path. frontPartID
    ''' is parsed with Val to index cabAreaParameters.fronts, and an ID ending in "i" skips the
    ''' per-front name lookup. drawerHeight and drawerPosZ are ByVal, so the clamping below changes
    ''' only local copies.
    ''' </summary>
    Public Sub drawDrawerLeft(ByVal cabAreaIn As cabArea, ByVal drawerHeight As Double, ByVal drawerPosZ As Double, ByVal drawerType As Integer, ByVal frontPartID As String, ByVal drawerdistInlay As Double)

        ' These hold the cabPartList index of each panel drawn, for the hole drilling at the end.
        ' Some branches set them to -1 where a panel of that kind is not drawn.
        Dim partIDback, partIDleft, partIDright, partIDfront, partIDbottom, partIDlast As Integer
        Dim drawerHeightTotal As Double
        Dim drawerOverlap As Double
        Dim drawerWidth As Double
        Dim drawerPosXr As Double
        Dim drawerPosYr As Double
        Dim drawerPosZr As Double
        Dim drawerType2 As Integer
        Dim drawerNameFromFront As String


        ' drawerOverlap is the top safety distance. It is taken off the height when the drawer is
        ' clamped to its space, and again when the box height drawerHeight1 is worked out.
        drawerOverlap = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerSafetyDistTop
        Dim drawerSafetyDistBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerSafetyDistBottom

        ' Index of the last part that exists before this drawer adds any, or -1 when the list is
        ' empty. It reaches drawDrawerHolesLeft unchanged, except in construction 0 where it is
        ' set to -1.
        partIDlast = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

        drawerNameFromFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName

        Dim drawerHingeDist As Double
        ' Val reads only the leading number, so "3i" gives 3 and a string with no leading digits
        ' gives 0. With Option Strict Off the Double is converted implicitly wherever it is used
        ' as a list index.
        Dim frontID As Double = Val(frontPartID)

        'name
        If Not frontPartID.EndsWith("i") AndAlso cabAreaIn.cabAreaParameters.fronts(frontID).drawerName <> "" Then
            ' AndAlso stops before fronts(frontID) is read for IDs ending in "i", so those keep
            ' the parameter default name. A non-empty drawerName on the front replaces that
            ' default.
            drawerNameFromFront = cabAreaIn.cabAreaParameters.fronts(frontID).drawerName
        End If

        ' Keeps the space as it was passed in, because drawerHeight may be raised by a GUI
        ' override and the check further down must compare against the original.
        drawerHeightTotal = drawerHeight
        ' widthprop is the area's X extent. The drawer runs along X (its X start is posX + width -
        ' length), so drawerWidth here is the room available for the drawer's length, and a GUI
        ' drawerDepth replaces it.
        drawerWidth = cabAreaIn.widthprop

        ' drawerType2 chooses the wooden construction handled later (0 to 3). Interior drawers
        ' override it with 3.
        drawerType2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType

        drawerHingeDist = 0

        ' An area with Fronttype 2 loses cabDistInlayFront from the available length, e.g. 500 -
        ' 20 = 480.
        If cabAreaIn.cabAreaParameters.Fronttype = 2 Then
            drawerWidth = drawerWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront
        End If

        If drawerType <> 2 Then 'select between top drawer and interior drawer

            'drawer height or depth defined in GUI
            If cabAreaIn.cabAreaParameters.fronts(frontID).drawerHeight > 0 Then
                ' Only positive GUI values override. A drawerDepth override replaces the
                ' inlay-reduced value outright, so the deduction above does not apply to it.
                drawerHeight = cabAreaIn.cabAreaParameters.fronts(frontID).drawerHeight
            End If
            If cabAreaIn.cabAreaParameters.fronts(frontID).drawerDepth > 0 Then
                drawerWidth = cabAreaIn.cabAreaParameters.fronts(frontID).drawerDepth
            End If

        ElseIf drawerType = 2 Then


            ' Interior drawers need an interior name in the parameter set. Without one the method
            ' returns before anything is drawn.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName Is Nothing Then

                Exit Sub

            End If

            ' Finds areas whose Z range strictly contains this area's bottom and whose top lies
            ' within 0.2 of this area's top. AndAlso binds tighter than OrElse, so either an idCI
            ' > 0 area with Fronttype 11 and no dividers matches, or an idCI > 1 area with a
            ' non-zero front type and a different idCI. Example: this area has posZ 100 and height
            ' 400 (top 500); an area with posZ 0 and height 500.1 has its top 0.1 away, so it
            ' matches.
            Dim areaList As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(area) cabAreaIn.posZprop > area.posZprop AndAlso cabAreaIn.posZprop < area.posZprop + area.heightprop AndAlso (area.idCI > 0 AndAlso area.cabAreaParameters.Fronttype = 11 AndAlso area.noDividersprop = 0 AndAlso Math.Abs(area.posZprop + area.heightprop - (cabAreaIn.posZprop + cabAreaIn.heightprop)) < 0.2 OrElse area.idCI > 1 AndAlso area.cabAreaParameters.Fronttype <> 0 AndAlso area.idCI <> cabAreaIn.idCI AndAlso Math.Abs(area.posZprop + area.heightprop - (cabAreaIn.posZprop + cabAreaIn.heightprop)) < 0.2)).ToList()

            If areaList.Count > 0 Then
                For Each areaItem In areaList

                    For Each frontItem In areaItem.cabAreaParameters.fronts
                        If frontItem.typeID = 1 Or frontItem.typeID = 3 Then 'door or door-drawer
                            ' Every matching door-type front overwrites the value, so the last one
                            ' visited across areaList and its fronts decides. With no match
                            ' drawerHingeDist stays 0.
                            drawerHingeDist = frontItem.doorHingeDistInternalDrawer
                        End If
                    Next
                Next
            End If
            'check for areas at the right
            Dim areaList2 As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(area) cabAreaIn.posZprop > area.posZprop AndAlso cabAreaIn.posZprop < area.posZprop + area.heightprop AndAlso (area.idCI > 0 AndAlso area.cabAreaParameters.Fronttype = 13 AndAlso area.noDividersprop = 0 AndAlso Math.Abs(area.posYprop - (cabAreaIn.posYprop + cabAreaIn.depthprop)) < 0.2 OrElse area.idCI > 1 AndAlso area.cabAreaParameters.Fronttype <> 0 AndAlso area.idCI <> cabAreaIn.idCI AndAlso Math.Abs(area.posYprop - (cabAreaIn.posYprop + cabAreaIn.depthprop)) < 0.2)).ToList()
            ' A second search uses the same Z containment but matches areas whose Y start lies
            ' within 0.2 of this area's Y end (posY + depth), with Fronttype 13 in the first
            ' alternative. Fronts of type 2 or 3 supply doorHingeDistInternalDrawerRight, and
            ' again the last match wins.
            Dim innerDrawerHingeDistRight As Double
            If areaList2.Count > 0 Then
                For Each areaItem In areaList2
                    For Each frontItem In areaItem.cabAreaParameters.fronts
                        If frontItem.typeID = 2 Or frontItem.typeID = 3 Then 'door or door-drawer
                            innerDrawerHingeDistRight = frontItem.doorHingeDistInternalDrawerRight
                        End If
                    Next
                Next
            End If

            'interior drawer


            drawerNameFromFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName


            ' This deduction uses the parent area's front type. If both this area and its parent
            ' have Fronttype 2, cabDistInlayFront is taken off twice, e.g. 500 - 20 - 20 = 460.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 Then

                drawerWidth = drawerWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront

            End If

            ' Interior drawers are always built with wooden construction 3, whatever
            ' cabWoodenDrawerType says.
            drawerType2 = 3
        End If

        ' When an override made the drawer taller than its space, the height falls back to the
        ' space minus the top overlap, e.g. total 300, GUI 320, overlap 5 gives 295. A height
        ' equal to the space is left unchanged.
        If drawerHeight > drawerHeightTotal Then
            drawerHeight = drawerHeightTotal - drawerOverlap
        End If
        'adjust height in case of base plinth
        If drawerPosZ < cabAreaIn.posZprop Then
            ' A drawer starting below the area (for example beside a plinth) is shortened by the
            ' part that lies below and moved up to the area bottom. Example: area at Z 100, drawer
            ' at Z 80 with height 300, giving height 280 at Z 100.
            drawerHeight = drawerHeight - (cabAreaIn.posZprop - drawerPosZ)
            drawerPosZ = cabAreaIn.posZprop
        End If

        ' Keeps the drawer under the area top less the overlap. Example: area Z 100, height 400
        ' (top 500), drawer at 300 with height 250 reaches 550, so the height becomes 500 - 300 -
        ' 5 = 195.
        If drawerPosZ + drawerHeight > cabAreaIn.posZprop + cabAreaIn.heightprop Then
            drawerHeight = cabAreaIn.posZprop + cabAreaIn.heightprop - drawerPosZ - drawerOverlap
        End If
        'adjust drawer pos z in case of groove material
        If frontID > 0 And cabAreaIn.cabAreaParameters.fronts.Count > 0 AndAlso cabAreaIn.cabAreaParameters.fronts(frontID - 1).typeID = 6 Then
            ' When the front before this one (index frontID - 1) has typeID 6, the drawer is
            ' raised by half of partType(28)'s thickness, e.g. 8 gives +4. frontID 0 has no
            ' earlier front, so the check stops there.
            drawerPosZ = drawerPosZ + globalVars.cabParameterList(globalVars.cabParameterActive).partType(28).partTypeThickness / 2
        End If

        Dim parentArea As cabArea = cabAreaIn
        ' Interior drawers (idCI > 0) take their side parts from the parent area found through
        ' idParentCAprop. Otherwise the area itself is used.
        If cabAreaIn.idCI > 0 Then 'if interior drawer
            parentArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop)
        End If

        Dim woodenDrawerWidth As Double = drawerWidth
        If parentArea.idLeftprop.Count > 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(parentArea.idLeftprop(0)).lengthYprop < drawerWidth Then

            Dim minValue As Double = drawerWidth
            Dim minValueleftEnd As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(parentArea.idLeftprop(0)).posYprop
            Dim minValueleftEndProductArea As Double = parentArea.posYprop

        End If

        If parentArea.idRightprop.Count > 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(parentArea.idRightprop(0)).lengthYprop < drawerWidth Then

            Dim minValue As Double = drawerWidth
            Dim minValueRightEnd As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(parentArea.idRightprop(0)).posYprop
            Dim minValueRightEndProductArea As Double = parentArea.posYprop

        End If

        'new algorithm: get drawer depth
        Dim cncDrawersList1 As List(Of cncDrawers) = globalVars.cabCNCDrawersList.Where(Function(drawer) (drawer.drawerMake = 2 OrElse drawer.drawerMake = 1 AndAlso (drawer.drawerType = 9 OrElse drawer.drawerType = 0)) AndAlso drawer.drawerMinHeight <= drawerHeight).ToList()

        Dim minDrawerDepth As Double = 0
        For Each item1 In cncDrawersList1
            If item1.drawerMinDepth > minDrawerDepth Then
                minDrawerDepth = item1.drawerMinDepth
            End If
        Next
        'new algorithm: get drawer depth
        Dim cncDrawersList2 As List(Of cncDrawers) = cncDrawersList1.Where(Function(drawer) drawer.drawerMinDepth <= drawerWidth AndAlso drawer.drawerLengthBottomSystemDrawer <= drawerWidth).ToList()

        ' List 2 keeps models that fit drawerWidth: drawerMinDepth and
        ' drawerLengthBottomSystemDrawer are both at most drawerWidth. The candidates hold wooden
        ' (drawerMake 1, SystemDrawerType 9 or 0) and system (drawerMake 2) models whose
        ' drawerMinHeight fits. If nothing fits, nothing is drawn and no message is given.
        If cncDrawersList2.Count > 0 Then

            Dim cncDrawersList3 As List(Of cncDrawers) = cncDrawersList2.Where(Function(drawer) drawer.drawerMinHeight <= drawerHeight).ToList()

            Dim minDrawerHeight As Double = 0
            For Each item2 In cncDrawersList3
                If item2.drawerMinHeight > minDrawerHeight Then
                    minDrawerHeight = item2.drawerMinHeight
                End If
            Next

            Dim cncDrawersList4 As List(Of cncDrawers) = cncDrawersList3.Where(Function(drawer) drawer.drawerMinHeight <= drawerHeight).ToList()

            ' The same height filter yields List 3 and List 4, so an empty result here means no
            ' model passed the height and length tests, and nothing is drawn.
            If cncDrawersList4.Count > 0 Then


                ' The model used is the last survivor in the order of
                ' globalVars.cabCNCDrawersList, not the largest or best fit, so reordering that
                ' list changes which drawer is built.
                Dim cncDrawer As cncDrawers = cncDrawersList4(cncDrawersList4.Count - 1)

                ' The bottom panel is widened by this amount on each edge it overlaps, and its
                ' start moves back by the same amount so that it reaches into both neighbours.
                Dim drawerOverlapBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerOverlapBottom

                If cncDrawer.drawerMake = 1 Then 'wooden drawer

                    ' The box is placed so that its front end meets the area's far X end. Example:
                    ' posX 0, width 560, length 500 gives X 60.
                    drawerPosXr = cabAreaIn.posXprop + cabAreaIn.widthprop - cncDrawer.drawerLengthWoodenDrawer

                    If cabAreaIn.cabAreaParameters.cabIDCI <> 0 Or drawerType = 2 Then
                        ' Interior drawers (cabIDCI set, or drawerType 2) are pulled back by the
                        ' parent's offsetInterior, and by cabDistInlayFront as well when the
                        ' parent has Fronttype 2.
                        drawerPosXr = drawerPosXr - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 Then
                            drawerPosXr = drawerPosXr - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront
                        End If

                    End If

                    ' The hinge distance is non-zero only when the interior search found one. It
                    ' shifts the box in Y but does not narrow drawerBoxWidth.
                    drawerPosYr = cabAreaIn.posYprop + drawerHingeDist + cncDrawer.drawerDistToSideWoodenDrawer

                    'define drawer connection (front pos z)
                    drawerPosZr = drawerPosZ + cncDrawer.drawerDistToElementBelow

                    'depth cheat
                    Dim drawerLength As Double = cncDrawer.drawerLengthWoodenDrawer
                    ' Box width across Y is the area depth less the side clearance on both sides,
                    ' e.g. 600 - 2 * 13 = 574.
                    Dim drawerBoxWidth As Double = cabAreaIn.depthprop - 2 * cncDrawer.drawerDistToSideWoodenDrawer
                    ' Box height is the available height less the bottom safety distance, the top
                    ' overlap and the gap to the element below, e.g. 300 - 10 - 5 - 3 = 282, then
                    ' capped at cabDrawerMaxHeight.
                    Dim drawerHeight1 As Double = drawerHeight - drawerSafetyDistBottom - drawerOverlap - cncDrawer.drawerDistToElementBelow
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerMaxHeight < drawerHeight1 Then
                        drawerHeight1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerMaxHeight
                    End If

                    ' With Fronttype 2 the box is shortened by the inlay and partType(14)'s
                    ' thickness. drawerPosXr was already set from the full length, so the front
                    ' end moves back by that amount unless the sub-area branch below recomputes X.
                    If cabAreaIn.cabAreaParameters.Fronttype = 2 Then
                        drawerLength = drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                    End If

                    Dim woodenDrawerThickness As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness

                    If cabAreaIn.idSubAreaprop >= 10 Then

                        ' Sub-areas with idSubAreaprop 10 or more place the box from the shortened
                        ' length, so it ends at the area's X end. This also drops the interior
                        ' offsets applied above.
                        drawerPosXr = cabAreaIn.posXprop + cabAreaIn.widthprop - drawerLength
                        Dim WoodenDrawerWidth1 As Double = cabAreaIn.posXprop + cabAreaIn.widthprop
                        Dim woodenDrawerThickness1 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness
                    End If


                    If drawerType2 = 0 Then
                        'drawer box
                        drawPart(drawerPosXr, drawerPosYr, drawerPosZr, drawerLength, drawerBoxWidth, drawerHeight1, 0, nameDrawerBox, "XY", cabAreaIn.idCAprop, frontPartID)
                        ' Construction 0 draws the box as one block, so no panel indices exist.
                        ' partIDlast is also set to -1 for the hole drilling.
                        partIDfront = -1
                        partIDback = -1
                        partIDleft = -1
                        partIDright = -1
                        partIDbottom = -1
                        partIDlast = -1
                    ElseIf drawerType2 = 1 Then

                        'drawer side left
                        drawPart(drawerPosXr, drawerPosYr, drawerPosZr, drawerLength, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerHeight1, 0, nameDrawerboxSideLeft, "XY", cabAreaIn.idCAprop, frontPartID)
                        ' Read straight after drawPart, while the newest part is still the one
                        ' just drawn.
                        partIDleft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        'drawer side right
                        drawPart(drawerPosXr, drawerPosYr + drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerPosZr, drawerLength, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerHeight1, 0, nameDrawerboxSideRight, "XY", cabAreaIn.idCAprop, frontPartID)
                        ' The right side sits at the box's Y end less partType(22)'s thickness, so
                        ' both sides lie inside drawerBoxWidth.
                        partIDright = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        'drawer front
                        drawPart(drawerPosXr + drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness,
                                 drawerPosYr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness,
                                 drawerPosZr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness,
                                 drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness,
                                 drawerHeight1, 0, nameDrawerboxFront, "XY", cabAreaIn.idCAprop, frontPartID)
                        ' The front just drawn lies at the box's X end, between the sides: its Y
                        ' starts after the left side and its width is the box width less both side
                        ' thicknesses.
                        partIDfront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        'drawer back
                        drawPart(drawerPosXr, drawerPosYr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness,
                                 drawerPosZr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness,
                                 drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness,
                                 drawerHeight1, 0, nameDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID)
                        ' The back sits at the box's X start with partType(23)'s thickness and the
                        ' same inner width as the front.
                        partIDback = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        'drawer bottom
                        If drawerType = 2 Then
                            ' For interior drawers the bottom starts at the box's X start without
                            ' the overlap and is not extended in X. It is widened in Y by
                            ' drawerOverlapBottom on both sides and lifted by cabDrawerDistBottom.
                            drawPart(drawerPosXr, drawerPosYr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - drawerOverlapBottom,
                                     drawerPosZr + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBottom,
                                     drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness,
                                     drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + drawerOverlapBottom + drawerOverlapBottom,
                                     globalVars.cabParameterList(globalVars.cabParameterActive).partType(26).partTypeThickness, 0, nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID)
                        Else
                            ' Otherwise the bottom spans the inner length between back and front
                            ' plus an overlap at each end. Example: length 500, back 12, front 12,
                            ' overlap 5 gives 486, starting at drawerPosXr + 7.
                            drawPart(drawerPosXr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - drawerOverlapBottom,
                                     drawerPosYr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness - drawerOverlapBottom, drawerPosZr + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBottom,
                                     drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness + drawerOverlapBottom + drawerOverlapBottom,
                                     drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness + drawerOverlapBottom + drawerOverlapBottom,
                                     globalVars.cabParameterList(globalVars.cabParameterActive).partType(26).partTypeThickness, 0, nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID)
                        End If
                        partIDbottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                    ElseIf drawerType2 = 2 Then

                        'drawer side left
                        drawPart(drawerPosXr, drawerPosYr, drawerPosZr, drawerLength, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerHeight1, 0, nameDrawerboxSideLeft, "XY", cabAreaIn.idCAprop, frontPartID)
                        ' Construction 2 draws sides, back and bottom only. No box front is drawn
                        ' in this branch.
                        partIDleft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        'drawer side right
                        drawPart(drawerPosXr, drawerPosYr + drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerPosZr, drawerLength, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerHeight1, 0, nameDrawerboxSideRight, "XY", cabAreaIn.idCAprop, frontPartID)
                        partIDright = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        'drawer back
                        drawPart(drawerPosXr, drawerPosYr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerPosZr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness, drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerHeight1, 0, nameDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID)
                        partIDback = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                        'drawer bottom
                        drawPart(drawerPosXr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerPosYr, drawerPosZr + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBottom, drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(26).partTypeThickness, 0, nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID)
                        partIDbottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                    ElseIf drawerType2 = 3 Then


                        ' Both branches draw the same five panels with sides shortened by the
                        ' front thickness, so the front spans the full box width. Only the else
                        ' branch adds the side-to-front connection areas.
                        If drawerType = 1 Then

                            'drawer side left
                            drawPart(drawerPosXr, drawerPosYr, drawerPosZr, drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerHeight1, 0, nameDrawerboxSideLeft, "XY", cabAreaIn.idCAprop, frontPartID)
                            partIDleft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            'drawer side right
                            drawPart(drawerPosXr, drawerPosYr + drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerPosZr, drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerHeight1, 0, nameDrawerboxSideRight, "XY", cabAreaIn.idCAprop, frontPartID)
                            partIDright = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                            'drawer front
                            drawPart(drawerPosXr + drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, drawerPosYr, drawerPosZr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, drawerBoxWidth, drawerHeight1, 0, nameDrawerboxFront, "XY", cabAreaIn.idCAprop, frontPartID)
                            ' Unlike constructions 1 and 2, this front starts at drawerPosYr and
                            ' covers the whole drawerBoxWidth, overlapping the side ends.
                            partIDfront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                            'drawer back
                            drawPart(drawerPosXr, drawerPosYr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerPosZr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness, drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerHeight1, 0, nameDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID)
                            partIDback = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                            'drawer bottom
                            drawPart(drawerPosXr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerPosYr, drawerPosZr + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBottom, drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerBoxWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(26).partTypeThickness, 0, nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID)
                            ' The bottom here spans the full box width in Y without overlap,
                            ' starts one side thickness in from the box's X start and is lifted by
                            ' cabDrawerDistBottom.
                            partIDbottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1


                        Else
                            'drawer side left
                            drawPart(drawerPosXr, drawerPosYr, drawerPosZr, drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerHeight1, 0, nameDrawerboxSideLeft, "XY", cabAreaIn.idCAprop, frontPartID)
                            partIDleft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                            'drawer side right
                            drawPart(drawerPosXr, drawerPosYr + drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerPosZr, drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness, drawerHeight1, 0, nameDrawerboxSideRight, "XY", cabAreaIn.idCAprop, frontPartID)
                            partIDright = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                            'drawer front
                            drawPart(drawerPosXr + drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, drawerPosYr, drawerPosZr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThickness, drawerBoxWidth, drawerHeight1, 0, nameDrawerboxFront, "XY", cabAreaIn.idCAprop, frontPartID)
                            partIDfront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                            'drawer back
                            drawPart(drawerPosXr, drawerPosYr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerPosZr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness, drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerHeight1, 0, nameDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID)
                            partIDback = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                            'drawer bottom
                            drawPart(drawerPosXr + globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerPosYr, drawerPosZr + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBottom, drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(22).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(21).partTypeThickness, drawerBoxWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(26).partTypeThickness, 0, nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID)
                            partIDbottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

                            'connection areas between the drawer sides and the drawer front
                            drawWoodenDrawerConnectionArea(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDleft).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDleft).partThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDleft).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDleft).posYprop, drawerPosZr + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontBottom, drawerHeight1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontTop, partIDleft, partIDfront, -1, -1)
                            drawWoodenDrawerConnectionArea(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDright).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDright).partThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDright).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDright).posYprop, drawerPosZr + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontBottom, drawerHeight1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontTop, partIDright, partIDfront, -1, -1)
                        End If

                        ' Every construction-3 drawer gets a back connection area linking the back
                        ' to both sides, inset in Z by cabDrawerDistBackBottom and
                        ' cabDrawerDistBackTop.
                        drawWoodenDrawerConnectionArea(drawerPosXr, drawerLength, drawerPosYr + drawerBoxWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(23).partTypeThickness, drawerBoxWidth, drawerPosZr + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBackBottom, drawerHeight1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBackBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistBackTop, partIDback, partIDleft, partIDright, -1)
                    End If
                    'drawer holes
                    drawDrawerHolesLeft(cabAreaIn, cncDrawer, drawerPosXr, drawerPosXr, drawerPosXr + cabAreaIn.widthprop, drawerPosXr + cabAreaIn.widthprop, drawerPosYr, drawerPosZr, partIDback, partIDfront, partIDleft, partIDright, partIDbottom, partIDlast)


                ElseIf cncDrawer.drawerMake = 2 Then 'system drawer

                    ' System drawers take their Y start from the model's back-side clearance. The
                    ' bottom uses a separate bottom clearance, so the back and the bottom can
                    ' differ in Y start and width.
                    drawerPosYr = cabAreaIn.posYprop + cncDrawer.drawerDistToSideBackSystemDrawer
                    Dim drawerPosYr2 As Double = cabAreaIn.posYprop + cncDrawer.drawerDistToSideBackSystemDrawer
                    Dim drawerPosYr3 As Double = cabAreaIn.posYprop + cncDrawer.drawerDistToSideBottomSystemDrawer

                    ' X is set so that the bottom's length ends at the area's far X end. Unlike
                    ' the wooden branch, no interior offsets are applied.
                    drawerPosXr = cabAreaIn.posXprop + cabAreaIn.widthprop - cncDrawer.drawerLengthBottomSystemDrawer

                    drawerPosZr = drawerPosZ + cncDrawer.drawerDistToElementBelow
                    ' Width is the area depth less the clearance on both sides, e.g. 600 - 2 * 20
                    ' = 560 for the back and front, and 600 - 2 * 25 = 550 for the bottom.
                    Dim drawerBoxWidth As Double = cabAreaIn.depthprop - 2 * cncDrawer.drawerDistToSideBackSystemDrawer
                    Dim drawerWidth2 As Double = cabAreaIn.depthprop - 2 * cncDrawer.drawerDistToSideBackSystemDrawer
                    Dim drawerWidth3 As Double = cabAreaIn.depthprop - 2 * cncDrawer.drawerDistToSideBottomSystemDrawer

                    Dim drawerLength As Double = cncDrawer.drawerLengthBottomSystemDrawer
                    ' Panel height is the model's minimum height unless a back height is given for
                    ' the system drawer.
                    Dim drawerHeight1 As Double = cncDrawer.drawerMinHeight
                    If cncDrawer.drawerHeightBackSystemDrawer > 0 Then
                        drawerHeight1 = cncDrawer.drawerHeightBackSystemDrawer
                    End If

                    ' Reset so that panels not drawn in the chosen variant pass -1 to the hole
                    ' drilling. The side panels below record no index, so partIDleft and
                    ' partIDright stay -1.
                    partIDfront = -1
                    partIDback = -1
                    partIDleft = -1
                    partIDright = -1
                    partIDbottom = -1

                    ' Type 0 draws separate sides (fixed thickness 20 and the model's minimum
                    ' height), an optional front on the XZ plane when drawerType is not 1, a back
                    ' and a bottom. Types 1 and 2 both draw a single nameDrawerBox block with the
                    ' same arguments and record no indices.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = 0 Then

                        'drawer side left
                        drawPart(drawerPosXr, drawerPosYr, drawerPosZr, drawerLength, 20, cncDrawer.drawerMinHeight, 0, "ZargenSystemTC - " + cncDrawer.drawerName, "XY", cabAreaIn.idCAprop, frontPartID)
                        'drawer side right
                        drawPart(drawerPosXr, drawerPosYr + drawerBoxWidth - 20, drawerPosZr, drawerLength, 20, cncDrawer.drawerMinHeight, 0, "ZargenSystemTC - " + cncDrawer.drawerName, "XY", cabAreaIn.idCAprop, frontPartID)

                        'drawer front
                        If drawerType <> 1 Then
                            drawPart(drawerPosXr + drawerLength - globalVars.cabParameterList(globalVars.cabParameterActive).partType(35).partTypeThickness, drawerPosYr, drawerPosZr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(35).partTypeThickness, drawerWidth2, drawerHeight1, 0, nameSystemDrawerboxFront, "XZ", cabAreaIn.idCAprop, frontPartID)
                            ' The front index is recorded only when the front is drawn. Otherwise
                            ' it stays at the -1 set above.
                            partIDfront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        End If
                        'drawer back
                        drawPart(drawerPosXr, drawerPosYr2, drawerPosZr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(38).partTypeThickness, drawerWidth2, drawerHeight1, 0, nameSystemDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID)
                        partIDback = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
                        'drawer bottom
                        drawPart(drawerPosXr, drawerPosYr3, drawerPosZr, drawerLength, drawerWidth3, globalVars.cabParameterList(globalVars.cabParameterActive).partType(39).partTypeThickness, 0, nameSystemDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID)
                        ' The bottom uses the bottom clearance for its Y start and width and
                        ' partType(39)'s thickness as its height, while the back uses the
                        ' back-side values.
                        partIDbottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1


                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = 1 Then

                        'drawer bottom only, bottom sided
                        drawPart(drawerPosXr, drawerPosYr, drawerPosZr, drawerLength, drawerBoxWidth, drawerHeight1, 0, nameDrawerBox, "XY", cabAreaIn.idCAprop, frontPartID)

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = 2 Then

                        'drawer bottom only, back sided
                        drawPart(drawerPosXr, drawerPosYr, drawerPosZr, drawerLength, drawerBoxWidth, drawerHeight1, 0, nameDrawerBox, "XY", cabAreaIn.idCAprop, frontPartID)

                    End If

                    'drawer holes
                    drawDrawerHolesLeft(cabAreaIn, cncDrawer, drawerPosXr, drawerPosXr, drawerPosXr + cabAreaIn.widthprop, drawerPosXr + cabAreaIn.widthprop, drawerPosYr, drawerPosZr, partIDback, partIDfront, partIDleft, partIDright, partIDbottom, partIDlast)

                End If

            End If

        End If

    End Sub

End Module
