' Draws the parts of one drawer inside a cabinet area for the right-hand orientation, where the
' drawer's length runs along X and its width spans the area's depth in Y. drawDrawerRight first
' clamps a usable height to the offered space, the front's settings and the area's bounds. It then
' picks one entry from cabCNCDrawersList by name, by height window, by largest minimum depth and
' by largest minimum height. It adds either wooden box panels or system drawer parts through
' drawPart, reading part thicknesses from the active cabParameterList entry. Finally it hands the
' chosen entry, the box origin and the panel indices read from cabPartList after each drawPart
' call to drawDrawerHolesRight, so the order of the drawPart calls matters.
Partial Module cabDrawingRight

    ''' <summary>
    ''' drawerHeight is the vertical space offered at drawerPosZ. drawerType 2 selects an interior
    ''' drawer, whose depth is reduced by drawerdistInlay. frontPartID is both a key into the area's
    ''' fronts and, through CDbl, a number used to look at the previous front, so it must hold a
    ''' numeric text. Nothing is drawn when no catalogue entry fits the computed height.
    ''' </summary>
    Public Sub drawDrawerRight(cabAreaIn As cabArea, drawerHeight As Double, drawerPosZ As Double, drawerType As Integer, frontPartID As String, drawerdistInlay As Double)

        Dim drawerDepthMin As Double
        Dim drawerHeightMax As Double
        Dim drawerDepth As Double
        ' The top and bottom safety gaps, the default drawer name and the wooden construction type
        ' come from the active parameter set; the name and the type may be overridden below.
        Dim safetyDistTop As Double = cabParameterList(cabParameterActive).cabDrawerSafetyDistTop
        Dim safetyDistBottom As Double = cabParameterList(cabParameterActive).cabDrawerSafetyDistBottom
        Dim drawerName As String = cabParameterList(cabParameterActive).cabDrawerName
        Dim currentDrawerwooden As List(Of cncDrawers)
        Dim drawerOK As List(Of cncDrawers)
        Dim drawerHeightOK As List(Of cncDrawers)
        Dim drawerOK2 As List(Of cncDrawers)
        Dim cornerBR As Integer
        Dim cornerF As Integer
        Dim cornerBL As Integer
        Dim cornerP As Integer
        Dim cornerB As Integer
        Dim cornerT As Integer
        Dim cabDrawerTypeIn As Integer = cabParameterList(cabParameterActive).cabWoodenDrawerType

        ' An empty area drawer name keeps the parameter set's default name.
        If cabAreaIn.cabAreaParameters.areaDrawerName <> "" Then
            drawerName = cabAreaIn.cabAreaParameters.areaDrawerName
        End If
        ' Start from the full offered height; in this orientation the area width serves as the
        ' drawer depth.
        drawerHeightMax = drawerHeight
        drawerDepth = cabAreaIn.widthprop
        ' Interior drawers use the interior catalogue name and always construction type 3; their
        ' front settings are not consulted.
        If drawerType = 2 Then
            drawerName = cabParameterList(cabParameterActive).cabDrawerInteriorName
            drawerDepth = cabAreaIn.widthprop - drawerdistInlay
            cabDrawerTypeIn = 3
        Else
            ' A positive height or depth stored on the front replaces the default; zero or a
            ' negative value keeps it.
            If cabAreaIn.cabAreaParameters.fronts(frontPartID).drawerHeight > 0 Then
                drawerHeightMax = cabAreaIn.cabAreaParameters.fronts(frontPartID).drawerHeight
            End If

            If cabAreaIn.cabAreaParameters.fronts(frontPartID).drawerDepth > 0 Then
                drawerDepth = cabAreaIn.cabAreaParameters.fronts(frontPartID).drawerDepth
            End If
        End If

        ' A front height larger than the offered space becomes the offered height minus the top
        ' safety gap, while a smaller one is kept unchanged. Example: offered 200, front 250, top
        ' gap 5 gives 195, but a front height of 150 stays 150.
        If drawerHeightMax > drawerHeight Then
            drawerHeightMax = drawerHeight - safetyDistTop
        End If

        ' If the drawer starts below the area's bottom, the overhang is cut from the height and
        ' the start moves up to the bottom. Example: area bottom 100, drawer at 80, height 195
        ' gives height 175 starting at 100.
        If drawerPosZ < cabAreaIn.posZprop Then
            drawerHeightMax = drawerHeightMax - (cabAreaIn.posZprop - drawerPosZ)
            drawerPosZ = cabAreaIn.posZprop
        End If

        ' If the drawer would reach past the area's top, it is shrunk to end the top safety gap
        ' below that top. Example: area 100 to 700, drawer at 550, height 175 reaches 725, so the
        ' height becomes 700 - 550 - 5 = 145.
        If (drawerPosZ + drawerHeightMax > cabAreaIn.posZprop + cabAreaIn.heightprop) Then
            drawerHeightMax = cabAreaIn.posZprop + cabAreaIn.heightprop - drawerPosZ - safetyDistTop
        End If


        ' The front before this one sits at index frontPartID - 1. When that front has typeID 6,
        ' the drawer is raised by half the thickness of part type 28. The height was fixed above,
        ' so this shift does not shrink it.
        If CDbl(frontPartID) > 0 And cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
            If cabAreaIn.cabAreaParameters.fronts(CDbl(frontPartID) - 1).typeID = 6 Then
                drawerPosZ = drawerPosZ + cabParameterList(cabParameterActive).partType(28).partTypeThickness / 2
            End If
        End If
        'SET MINIMUM DEPTH PROPERTIES***************************************************************************
        currentDrawerwooden = (From p In cabCNCDrawersList
                               Where p.drawerName = drawerName And p.drawerMinHeight <= drawerHeightMax And p.drawerSystemHeight >= drawerHeightMax
                               Select p).ToList
        ' This finds the largest minimum depth among the entries with this name whose window
        ' drawerMinHeight..drawerSystemHeight contains the usable height. The scan starts at 0, so
        ' an entry with a negative minimum depth is kept only if no entry has a positive one.
        drawerDepthMin = 0
        For Each currentDrawer In currentDrawerwooden
            If currentDrawer.drawerMinDepth > drawerDepthMin Then
                drawerDepthMin = currentDrawer.drawerMinDepth
            End If
        Next
        ' Only the candidates that share that largest minimum depth are kept.
        drawerOK = (From p In currentDrawerwooden
                    Where p.drawerMinDepth = drawerDepthMin
                    Select p).ToList

        ' An empty candidate list ends the method without drawing anything.
        If drawerOK.Count > 0 Then
            Dim drawerHeightMin As Double = 0

            ' The height window is applied again to the depth winners, and then only the largest
            ' minimum height among them is kept. Example: at height 150, entries A (80..200, depth
            ' 300), B (120..200, depth 300) and C (80..250, depth 270) all fit; the depth step
            ' keeps A and B, and the height step keeps B.
            drawerHeightOK = (From p In drawerOK
                              Where p.drawerMinHeight <= drawerHeightMax And p.drawerSystemHeight >= drawerHeightMax
                              Select p).ToList
            drawerHeightMin = 0
            For Each currentDrawerOK In drawerHeightOK
                If currentDrawerOK.drawerMinHeight > drawerHeightMin Then
                    drawerHeightMin = currentDrawerOK.drawerMinHeight
                End If
            Next
            drawerOK2 = (From p In drawerHeightOK
                         Where p.drawerMinHeight = drawerHeightMin
                         Select p).ToList

            ' When several entries tie on both criteria, the last one in list order is used
            ' everywhere below.
            If drawerOK2.Count > 0 Then
                Dim posYfr As Double
                Dim posYbr As Double
                Dim posYbo As Double
                Dim posXfr As Double
                Dim posZfr As Double
                Dim lengthfr As Double
                Dim widthfr As Double
                Dim heightfr As Double
                ' reduceL and reduceP are only set on the system drawer path.
                Dim reduceL As Double = 0
                Dim reduceP As Double = 0
                ' drawerMake 1 builds a wooden box from panels, and drawerMake 2 builds a system
                ' drawer; any other value draws nothing.
                If drawerOK2(drawerOK2.Count - 1).drawerMake = 1 Then
                    posXfr = cabAreaIn.posXprop
                    ' Inside a nested area (cabIDCI not 0), the box moves along X by the parent
                    ' area's interior offset, which is found through idParentCAprop.
                    If cabAreaIn.cabAreaParameters.cabIDCI <> 0 Then
                        posXfr = posXfr + cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.offsetInterior
                    End If
                    ' The box sits drawerDistToSideWoodenDrawer in from both Y edges of the area
                    ' and drawerDistToElementBelow above the drawer position. Example: depth 560
                    ' with a side distance of 12 gives a box width of 536.
                    posYfr = cabAreaIn.posYprop + drawerOK2(drawerOK2.Count - 1).drawerDistToSideWoodenDrawer
                    posZfr = drawerPosZ + drawerOK2(drawerOK2.Count - 1).drawerDistToElementBelow
                    lengthfr = drawerOK2(drawerOK2.Count - 1).drawerLengthWoodenDrawer
                    widthfr = cabAreaIn.depthprop - 2 * drawerOK2(drawerOK2.Count - 1).drawerDistToSideWoodenDrawer
                    ' Box height is the usable height minus both safety gaps and the gap below,
                    ' capped by cabDrawerMaxHeight. Example: usable 175, bottom gap 3, top gap 5,
                    ' gap below 10 gives 157, and a cap of 150 lowers it to 150.
                    heightfr = drawerHeightMax - safetyDistBottom - safetyDistTop - drawerOK2(drawerOK2.Count - 1).drawerDistToElementBelow
                    If cabParameterList(cabParameterActive).cabDrawerMaxHeight < heightfr Then
                        heightfr = cabParameterList(cabParameterActive).cabDrawerMaxHeight
                    End If

                    ' With front type 2, the box starts behind the inlay gap plus part type 14's
                    ' thickness and is shortened by the same amount, so its rear end stays where
                    ' it was. Example: start 0, length 500, gap 2, thickness 19 gives start 21,
                    ' length 479 and end 500.
                    If cabAreaIn.cabAreaParameters.Fronttype = 2 Then
                        posXfr = posXfr + cabParameterList(cabParameterActive).cabDistInlayFront + cabParameterList(cabParameterActive).partType(14).partTypeThickness
                        lengthfr = lengthfr - cabParameterList(cabParameterActive).cabDistInlayFront - cabParameterList(cabParameterActive).partType(14).partTypeThickness
                    End If

                    ' Construction type 0 draws the box as one solid part and sets the panel
                    ' indices to -1, because it has no separate panels.
                    If cabDrawerTypeIn = 0 Then
                        drawPart(posXfr, posYfr, posZfr, lengthfr, widthfr, heightfr, 0, cabConstants.nameDrawerBox, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerF = -1
                        cornerBR = -1
                        cornerBL = -1
                        cornerP = -1
                        cornerB = -1
                    ElseIf cabDrawerTypeIn = 1 Then

                        ' Type 1: both sides run the full box length at the Y edges, with the
                        ' thicknesses of part types 21 and 22. The front (type 20) and back (type
                        ' 23) fit between them, starting part type 21's thickness in from the Y
                        ' start. Example: a width of 500 with sides of 16 gives a front and back
                        ' 468 wide.
                        drawPart(posXfr, posYfr + widthfr - cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, lengthfr, cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxSideLeft, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        ' Each corner variable holds the last index of cabPartList taken right
                        ' after its drawPart call. The call order therefore decides which panel
                        ' each variable refers to when drawDrawerHolesRight uses it.
                        cornerBL = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        drawPart(posXfr, posYfr, posZfr, lengthfr, cabParameterList(cabParameterActive).partType(22).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxSideRight, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerP = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        drawPart(posXfr, posYfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, cabParameterList(cabParameterActive).partType(20).partTypeThickness, widthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxFront, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerF = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        drawPart(posXfr + lengthfr - cabParameterList(cabParameterActive).partType(23).partTypeThickness, posYfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, cabParameterList(cabParameterActive).partType(23).partTypeThickness, widthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerBR = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        ' The bottom is raised by cabDrawerDistBottom and has part type 26's
                        ' thickness, and its length is shortened by the front and back
                        ' thicknesses. For interior drawers it starts at the box's X start rather
                        ' than behind the front. Example: length 450 with a front and back of 16
                        ' gives a bottom 418 long.
                        If drawerType = 2 Then
                            drawPart(posXfr, posYfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr + cabParameterList(cabParameterActive).cabDrawerDistBottom, lengthfr - cabParameterList(cabParameterActive).partType(23).partTypeThickness - cabParameterList(cabParameterActive).partType(20).partTypeThickness, widthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, cabParameterList(cabParameterActive).partType(26).partTypeThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        Else
                            drawPart(posXfr + cabParameterList(cabParameterActive).partType(20).partTypeThickness, posYfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr + cabParameterList(cabParameterActive).cabDrawerDistBottom, lengthfr - cabParameterList(cabParameterActive).partType(23).partTypeThickness - cabParameterList(cabParameterActive).partType(20).partTypeThickness, widthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, cabParameterList(cabParameterActive).partType(26).partTypeThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        End If

                        cornerB = cabParameterList(cabParameterActive).cabPartList.Count - 1
                    ElseIf cabDrawerTypeIn = 2 Then

                        ' Type 2 draws the same sides, front and back as type 1; only the bottom
                        ' is sized differently.
                        drawPart(posXfr, posYfr + widthfr - cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, lengthfr, cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxSideLeft, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerBL = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        drawPart(posXfr, posYfr, posZfr, lengthfr, cabParameterList(cabParameterActive).partType(22).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxSideRight, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerP = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        drawPart(posXfr, posYfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, cabParameterList(cabParameterActive).partType(20).partTypeThickness, widthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxFront, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerF = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        drawPart(posXfr + lengthfr - cabParameterList(cabParameterActive).partType(23).partTypeThickness, posYfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, cabParameterList(cabParameterActive).partType(23).partTypeThickness, widthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerBR = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        ' Here the bottom starts part type 21's thickness in along X. It is
                        ' shortened along X by both side thicknesses and along Y by the back
                        ' thickness, and it starts at the box's Y start.
                        drawPart(posXfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posYfr, posZfr + cabParameterList(cabParameterActive).cabDrawerDistBottom, lengthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, widthfr - cabParameterList(cabParameterActive).partType(23).partTypeThickness, cabParameterList(cabParameterActive).partType(26).partTypeThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerB = cabParameterList(cabParameterActive).cabPartList.Count - 1
                    ElseIf cabDrawerTypeIn = 3 Then

                        ' Type 3, which is also used for every interior drawer: the front spans
                        ' the full box width at the X start, and the sides start behind the front,
                        ' shortened by its thickness. The back sits between the sides, and the
                        ' bottom spans the full width. Example: length 450 with a front of 16
                        ' gives sides 434 long.
                        If drawerType = 1 Then

                            drawPart(posXfr + cabParameterList(cabParameterActive).partType(20).partTypeThickness, posYfr + widthfr - cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, lengthfr - cabParameterList(cabParameterActive).partType(20).partTypeThickness, cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxSideLeft, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerBL = cabParameterList(cabParameterActive).cabPartList.Count - 1

                            drawPart(posXfr + cabParameterList(cabParameterActive).partType(20).partTypeThickness, posYfr, posZfr, lengthfr - cabParameterList(cabParameterActive).partType(20).partTypeThickness, cabParameterList(cabParameterActive).partType(22).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxSideRight, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerP = cabParameterList(cabParameterActive).cabPartList.Count - 1

                            drawPart(posXfr, posYfr, posZfr, cabParameterList(cabParameterActive).partType(20).partTypeThickness, widthfr, heightfr, 0, cabConstants.nameDrawerboxFront, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerF = cabParameterList(cabParameterActive).cabPartList.Count - 1

                            drawPart(posXfr + lengthfr - cabParameterList(cabParameterActive).partType(23).partTypeThickness, posYfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, cabParameterList(cabParameterActive).partType(23).partTypeThickness, widthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerBR = cabParameterList(cabParameterActive).cabPartList.Count - 1

                            drawPart(posXfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posYfr, posZfr + cabParameterList(cabParameterActive).cabDrawerDistBottom, lengthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, widthfr, cabParameterList(cabParameterActive).partType(26).partTypeThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerB = cabParameterList(cabParameterActive).cabPartList.Count - 1
                        Else
                            drawPart(posXfr + cabParameterList(cabParameterActive).partType(20).partTypeThickness, posYfr + widthfr - cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, lengthfr - cabParameterList(cabParameterActive).partType(20).partTypeThickness, cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxSideLeft, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerBL = cabParameterList(cabParameterActive).cabPartList.Count - 1

                            drawPart(posXfr + cabParameterList(cabParameterActive).partType(20).partTypeThickness, posYfr, posZfr, lengthfr - cabParameterList(cabParameterActive).partType(20).partTypeThickness, cabParameterList(cabParameterActive).partType(22).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxSideRight, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerP = cabParameterList(cabParameterActive).cabPartList.Count - 1

                            drawPart(posXfr, posYfr, posZfr, cabParameterList(cabParameterActive).partType(20).partTypeThickness, widthfr, heightfr, 0, cabConstants.nameDrawerboxFront, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerF = cabParameterList(cabParameterActive).cabPartList.Count - 1

                            drawPart(posXfr + lengthfr - cabParameterList(cabParameterActive).partType(23).partTypeThickness, posYfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posZfr, cabParameterList(cabParameterActive).partType(23).partTypeThickness, widthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, heightfr, 0, cabConstants.nameDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerBR = cabParameterList(cabParameterActive).cabPartList.Count - 1

                            drawPart(posXfr + cabParameterList(cabParameterActive).partType(21).partTypeThickness, posYfr, posZfr + cabParameterList(cabParameterActive).cabDrawerDistBottom, lengthfr - cabParameterList(cabParameterActive).partType(22).partTypeThickness - cabParameterList(cabParameterActive).partType(21).partTypeThickness, widthfr, cabParameterList(cabParameterActive).partType(26).partTypeThickness, 0, cabConstants.nameDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                            cornerB = cabParameterList(cabParameterActive).cabPartList.Count - 1
                        End If
                    End If
                    ' The X range passed runs from the box start to the box start plus the area
                    ' width, not plus the box length. It is passed together with the box's Y and Z
                    ' origin and the recorded panel indices.
                    drawDrawerHolesRight(cabAreaIn, drawerOK2(drawerOK2.Count - 1), posXfr, posXfr, posXfr + cabAreaIn.widthprop, posXfr + cabAreaIn.widthprop, posYfr, posZfr, cornerBR, cornerF, cornerBL, cornerP, cornerB, cornerT)

                ElseIf drawerOK2(drawerOK2.Count - 1).drawerMake = 2 Then
                    ' System drawer: the sides and back keep drawerDistToSideBackSystemDrawer from
                    ' each Y edge, and the bottom keeps drawerDistToSideBottomSystemDrawer. X
                    ' starts at the area start, with no interior offset or inlay shift. Example:
                    ' depth 560, back distance 15, bottom distance 20 gives widths of 530 and 520.
                    posYfr = cabAreaIn.posYprop + drawerOK2(drawerOK2.Count - 1).drawerDistToSideBackSystemDrawer
                    posYbr = cabAreaIn.posYprop + drawerOK2(drawerOK2.Count - 1).drawerDistToSideBackSystemDrawer
                    posYbo = cabAreaIn.posYprop + drawerOK2(drawerOK2.Count - 1).drawerDistToSideBottomSystemDrawer
                    posXfr = cabAreaIn.posXprop
                    posZfr = drawerPosZ + drawerOK2(drawerOK2.Count - 1).drawerDistToElementBelow
                    widthfr = cabAreaIn.depthprop - 2 * drawerOK2(drawerOK2.Count - 1).drawerDistToSideBackSystemDrawer
                    reduceL = cabAreaIn.depthprop - 2 * drawerOK2(drawerOK2.Count - 1).drawerDistToSideBackSystemDrawer
                    reduceP = cabAreaIn.depthprop - 2 * drawerOK2(drawerOK2.Count - 1).drawerDistToSideBottomSystemDrawer
                    lengthfr = drawerOK2(drawerOK2.Count - 1).drawerLengthBottomSystemDrawer
                    ' Height comes from the catalogue, not from the usable height:
                    ' drawerMinHeight, replaced by drawerHeightBackSystemDrawer when that value is
                    ' positive. The side frames of type 0 keep drawerMinHeight.
                    heightfr = drawerOK2(drawerOK2.Count - 1).drawerMinHeight
                    If drawerOK2(drawerOK2.Count - 1).drawerHeightBackSystemDrawer > 0 Then
                        heightfr = drawerOK2(drawerOK2.Count - 1).drawerHeightBackSystemDrawer
                    End If
                    ' All panel indices start at -1; only the back and bottom of type 0 receive
                    ' real indices.
                    cornerF = -1
                    cornerBR = -1
                    cornerBL = -1
                    cornerP = -1
                    cornerB = -1
                    cornerT = -1
                    ' Type 0 draws two side frames 20 wide at the Y edges of the box, named after
                    ' the catalogue entry. It then places the back beyond the far X end of the
                    ' bottom length, using part type 38's thickness, and draws the bottom with
                    ' part type 39's thickness.
                    If cabParameterList(cabParameterActive).cabSystemDrawerType = 0 Then
                        drawPart(posXfr, posYfr, posZfr, lengthfr, 20, drawerOK2(drawerOK2.Count - 1).drawerMinHeight, 0, "ZargenSystemTC - " + drawerOK2(drawerOK2.Count - 1).drawerName, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        drawPart(posXfr, posYfr + widthfr - 20, posZfr, lengthfr, 20, drawerOK2(drawerOK2.Count - 1).drawerMinHeight, 0, "ZargenSystemTC - " + drawerOK2(drawerOK2.Count - 1).drawerName, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        drawPart(posXfr + lengthfr, posYbr, posZfr, cabParameterList(cabParameterActive).partType(38).partTypeThickness, reduceL, heightfr, 0, cabConstants.nameSystemDrawerboxBack, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerBR = cabParameterList(cabParameterActive).cabPartList.Count - 1
                        drawPart(posXfr, posYbo, posZfr, lengthfr, reduceP, cabParameterList(cabParameterActive).partType(39).partTypeThickness, 0, cabConstants.nameSystemDrawerboxBottom, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                        cornerB = cabParameterList(cabParameterActive).cabPartList.Count - 1
                    ElseIf cabParameterList(cabParameterActive).cabSystemDrawerType = 1 Then
                        ' System types 1 and 2 each draw the whole drawer as a single box.
                        drawPart(posXfr, posYfr, posZfr, lengthfr, widthfr, heightfr, 0, cabConstants.nameDrawerBox, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                    ElseIf cabParameterList(cabParameterActive).cabSystemDrawerType = 2 Then
                        drawPart(posXfr, posYfr, posZfr, lengthfr, widthfr, heightfr, 0, cabConstants.nameDrawerBox, "XY", cabAreaIn.idCAprop, frontPartID, 0, 0, 0, 0, 0, 0)
                    End If
                    ' Holes follow the same X range rule as the wooden path, with -1 passed for
                    ' every panel that was not drawn separately.
                    drawDrawerHolesRight(cabAreaIn, drawerOK2(drawerOK2.Count - 1), posXfr, posXfr, posXfr + cabAreaIn.widthprop, posXfr + cabAreaIn.widthprop, posYfr, posZfr, cornerBR, cornerF, cornerBL, cornerP, cornerB, cornerT)
                End If
            End If
        End If

    End Sub

End Module
