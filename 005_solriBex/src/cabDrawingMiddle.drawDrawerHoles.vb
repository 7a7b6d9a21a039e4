' Turns one drawer's hardware holes into drillings, grooves and a connection area on the parts of
' the active cabinet, globalVars.cabParameterList(globalVars.cabParameterActive), for one cabinet
' area. drawDrawerHolesMiddle first takes the side, front, bottom and top ids from the area or its
' parent area, and may return early. It then drills connector holes into dist parts, flags door
' drillings in the drawer's height window as collisions, and settles the drawer front. Under
' startPelraTo it names the drawer and runs the catalogue lookup; otherwise it lists createDrawer
' as hardware. Each hole in createDrawer.drawerHoles gets a reference box and a target panel in
' idPanelSecond (-1 means none yet), and reference IDs 20 and above are drilled again, mirrored
' from the right-hand reference. Front-fix dowel holes and a bottom-to-front connection area come
' last, so they use the ids the earlier steps settled.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports System.Math
Imports RestSharp
Imports solriBex.cabDrawing
Imports devDept.Eyeshot.Control
Imports ccNcadRemote
Partial Module cabDrawingMiddle

    'Schubkästen
    Public Sub drawDrawerHolesMiddle(ByVal cabAreaIn As cabArea, ByVal createDrawer As cncDrawers, ByVal referencePosXL1 As Double, ByVal referencePosXL2 As Double, _
                               ByVal referencePosXR1 As Double, ByVal referencePosXR2 As Double, ByVal referencePosY1 As Double, ByVal referencePosZ1 As Double, _
                               ByVal idPanelBack As Integer, ByVal idPanelFront As Integer, ByVal idPanelSideLeft As Integer, ByVal idPanelSideRight As Integer, _
                               ByVal idPanelBottom As Integer, ByVal idPanelDrawerFront As Integer, ByVal frontPartID As String, _
                               ByVal distInternalDrawerLeft As Double, ByVal distInternalDrawerRight As Double, ByVal idDistPartLeft As Integer, ByVal idDistPartRight As Integer, _
                               ByVal drawerWidth As Double, ByVal drawerDepth As Double, ByVal drawerHeight As Double, ByVal drawerName As String, ByVal drawerType As Integer)
        ' referencePosXL1, XR1, Y1 and Z1 seed the working references. The hole loop rewrites
        ' those per hole, while the parameters keep the start values. referencePosXL2 and
        ' referencePosXR2 are only passed on to the catalogue lookup, and referencePosZ1 is later
        ' reused as the upper front-fix height.
        Dim referencePosXL As Double = referencePosXL1
        Dim referencePosXR As Double = referencePosXR1
        Dim referencePosY As Double = referencePosY1
        Dim referencePosZ As Double = referencePosZ1
        ' idPanelOrg becomes the drawer front that takes front holes. It starts as the passed
        ' front and is replaced below from the area or its parent area. For idCI 1 areas, 0 is
        ' later read as "no drawer front".
        Dim idPanelOrg As Integer = idPanelDrawerFront
        ' -1 marks a panel that was not found; the reference branches in the hole loop test these
        ' ids for >= 0 before choosing them.
        Dim idPanelBottomUnten As Integer = -1
        Dim idPanelTop As Integer = -1
        Dim idPanelSecond As Integer = -1
        ' drilZ numbers the drillings of one drawer. It is appended to drawerName as drawerName_0,
        ' drawerName_1 and so on, and grows once per hole, also for holes that add nothing.
        Dim drilZ As Integer = 0
        ' Unassigned, these side ids stay 0, which is a valid part index; only the idCI branches
        ' below fill them from a side list.
        Dim idPanelSideLeftOrg As Integer
        Dim idPanelSideRightOrg As Integer
        ' drillActiveID is set to 1000, 1001 or 90 by the branch that adds a drilling. It is not
        ' reset between holes, so a branch that does not assign it, such as the first-pass
        ' drawer-front branch, passes on the value set last.
        Dim drillActiveID As Integer
        ' vertexRotateDegree holds a panel corner turned by cabMath.rotateVertexToMiddleWall. It
        ' is set at the start of each hole when a drawer front exists, and again by the back,
        ' drawer-front and bottom reference branches. Several mirrored-pass formulas read its x.
        Dim vertexRotateDegree As vec3DTC
        'check if drawer returns information
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop.Count > 0 And cabAreaIn.idRightprop.Count = 0 Then
            ' When this area has no right side of its own but its parent has one, the parent's
            ' first right id is copied into the area's list. The list is changed in place, so a
            ' later call finds Count > 0 and does not add it twice.
            cabAreaIn.idRightprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop(0))
        End If
        ' The same copy for the left side. Both copies run before the completeness test below, so
        ' an area that inherits both sides can pass it.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop.Count > 0 And cabAreaIn.idLeftprop.Count = 0 Then
            cabAreaIn.idLeftprop.Add(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop(0))
        End If
        ' An area with idCI 0 needs a left side, a right side and a front, except under
        ' startPelraTo.
        If (cabAreaIn.idLeftprop.Count = 0 Or cabAreaIn.idRightprop.Count = 0 Or cabAreaIn.idFrontprop.Count = 0) And cabAreaIn.idCI = 0 AndAlso Not globalVars.startPelraTo Then
            ' Returning here adds nothing to any part: no drilling, no collision flag, no hardware
            ' entry.
            Exit Sub
        End If
        ' idCI 0 takes every id from the area's own lists. The other branches use the parent
        ' area's sides and decide the drawer front from idPanelFront and drawerHeight.
        If cabAreaIn.idCI = 0 Then
            If cabAreaIn.idLeftprop.Count > 0 Then
                idPanelSideLeftOrg = cabAreaIn.idLeftprop(0)
            End If
            If cabAreaIn.idRightprop.Count > 0 Then
                idPanelSideRightOrg = cabAreaIn.idRightprop(0)
            End If
            ' The front is chosen by frontPartID read with Val. With no fronts, the passed drawer
            ' front is kept, and an index past the list falls back to the first front. Example:
            ' two fronts and frontPartID "2" give Val 2 >= 2, so idFrontprop(0); frontPartID "1"
            ' gives idFrontprop(1).
            If cabAreaIn.idFrontprop.Count = 0 Then
                idPanelOrg = idPanelDrawerFront
            ElseIf Val(frontPartID) >= cabAreaIn.idFrontprop.Count Then
                idPanelOrg = cabAreaIn.idFrontprop(0)
            Else
                idPanelOrg = cabAreaIn.idFrontprop(Val(frontPartID))
            End If
            ' The lower bottom is the first bottom id when that part is named nameBodenUnten,
            ' otherwise the last id. Example: bottoms [12, 15] with part 12 not so named give 15;
            ' a single bottom gives that id either way.
            If cabAreaIn.idBottomprop.Count > 0 Then
                idPanelBottomUnten = cabAreaIn.idBottomprop(0)
                If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottomUnten).partName = cabConstants.nameBodenUnten Then
                    idPanelBottomUnten = cabAreaIn.idBottomprop.Last
                End If
            End If
            ' Only the first top id is kept; it enables references 8 and 9 in the hole loop.
            If cabAreaIn.idTopprop.Count > 0 Then
                idPanelTop = cabAreaIn.idTopprop(0)
            End If
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop.Count = 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop.Count = 0 Then
            ' Under startPelraTo this case goes on with both side ids left at 0.
            If Not globalVars.startPelraTo Then
                ' Leaving here adds nothing. The area is not idCI 0, and its parent lacks a left
                ' or a right side.
                Exit Sub
            End If
        ElseIf cabAreaIn.idCI = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 And idPanelFront > 0 Then
            ' idCI 1 with a parent front and a positive idPanelFront: the parent's first front is
            ' the drawer front only if idPanelFront starts where it ends in Y.
            idPanelOrg = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop(0)
            ' The gap between idPanelFront's posY and the parent front's posY plus lengthY must be
            ' at most 1. Example: a parent front at posY 380 with lengthY 19 ends at 399;
            ' idPanelFront at 400 gives a gap of 1 and keeps it, at 401 a gap of 2 and sets
            ' idPanelOrg to 0.
            If Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posYprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).lengthYprop)) > 1 Then
                ' 0 is the "front gone" marker. For idCI 1 areas the front-hole code adds no
                ' drilling while idPanelOrg is 0, except on the back panel.
                idPanelOrg = 0
            End If
            ' The sides come from the parent area. The branch above returned or went on unless
            ' both parent lists are non-empty, so index 0 exists here.
            idPanelSideLeftOrg = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop(0)
            idPanelSideRightOrg = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop(0)
        ElseIf cabAreaIn.idCI = 1 And drawerHeight < 30 Then
            ' Flat drawers, under 30 in height, in an idCI 1 area take idPanelFront itself as the
            ' drawer front.
            idPanelSideLeftOrg = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop(0)
            idPanelSideRightOrg = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop(0)
            idPanelOrg = idPanelFront
        Else
            ' Every remaining case uses the parent's sides and no drawer front (0).
            idPanelSideLeftOrg = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop(0)
            idPanelSideRightOrg = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop(0)
            idPanelOrg = 0
        End If
        ' Snapshot of the side ids taken before the dist section may point idPanelSideLeftOrg and
        ' idPanelSideRightOrg at dist parts; the non-LR dist branch restores them from here first.
        Dim idSideLeftOrg As Integer = idPanelSideLeftOrg
        Dim idSideRightOrg As Integer = idPanelSideRightOrg
        ' Fallback connector values for when no distConnector pattern applies: depth 10, diameter
        ' 8, and Y and Z offsets of 50. The Right pair describes holes drilled toward -X.
        Dim drawerDistInternal As Integer = 10
        Dim drawerDiameter As Double = 8
        Dim drawerDistInternalRight As Integer = 10
        Dim drawerDiameterRight As Double = 8
        Dim distPosY As Double = 50
        Dim distPosZ As Double = 50
        ' INI.Lesen reads key distConnector of section CNC from iniTelteDex. The value names a
        ' pattern in cabCNCPatternList and also chooses the dist branch below: "LR", "0" or any
        ' other text.
        If INI.Lesen("CNC", "distConnector", iniTelteDex) <> "" Then
            ' The pattern is looked up by that same INI value, and only the first match counts.
            Dim cncDataList As List(Of cncPatterns) = cabCNCPatternList.Where(Function(a) a.patternName = INI.Lesen("CNC", "distConnector", iniTelteDex)).ToList
            ' The pattern needs at least two holes; otherwise the defaults above stand.
            If cncDataList.Count > 0 AndAlso cncDataList(0).patternHoles.Count > 1 Then
                ' Only the first two holes are read. holeDirection.x = 1 fills the left depth and
                ' diameter, -1 the right pair, and other directions are ignored. distPosY takes
                ' the value of the later matching hole, so when both match, the second hole's
                ' position wins.
                For countHole = 0 To 1
                    If cncDataList(0).patternHoles(countHole).holeDirection.x = 1 Then
                        drawerDistInternal = cncDataList(0).patternHoles(countHole).holeDepth
                        drawerDiameter = cncDataList(0).patternHoles(countHole).holeDiameter
                        distPosY = cncDataList(0).patternHoles(countHole).holePosY
                        distPosZ = cncDataList(0).patternHoles(countHole).holePosZ
                    ElseIf cncDataList(0).patternHoles(countHole).holeDirection.x = -1 Then
                        drawerDistInternalRight = cncDataList(0).patternHoles(countHole).holeDepth
                        drawerDiameterRight = cncDataList(0).patternHoles(countHole).holeDiameter
                        distPosY = cncDataList(0).patternHoles(countHole).holePosY
                        distPosZ = cncDataList(0).patternHoles(countHole).holePosZ
                    End If
                Next
            End If
        End If
        'check if we have a dist box to place the drawer
        Dim distInternalDrawerRightFallback As Double = distInternalDrawerRight
        ' A DIST-style partType(61) panel name (any case) or startPelraTo sets both internal side
        ' distances to 0. The runner references then fall on the area edges, and the dist-hole
        ' branches below are skipped. A part type without a panel (no material library) has no name.
        If If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypePanel?.panelName, "").ToUpper.StartsWith("DIST") Or globalVars.startPelraTo Then
            distInternalDrawerLeft = 0
            distInternalDrawerRight = 0
        ElseIf INI.Lesen("CNC", "distConnector", iniTelteDex) = "LR" And cabMath.checkVersionOK(202438) Then
            For drillNum = 0 To globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings.Count - 1
                ' Sentinels reset for each drilling: travelBack -9999 means "no row hole found"
                ' and blocks the Add below. travelRight starts at 9999 as the running smallest Z
                ' distance. travelLeft becomes the row's Y.
                Dim travelLeft As Double = -9999
                Dim travelRight As Double = 9999
                Dim travelBack As Double = -9999
                Dim posZfrontDist As Double = 0
                ' posZfrontDist is the height above referencePosZ where the dist hole should sit:
                ' half the left dist part's lengthZ, or half the right one's when there is no left
                ' one. When the part equals lastIDPanelDistLeft or lastIDPanelDistRight, which
                ' this method only reads, half of drawerHeight is used instead.
                If idDistPartLeft >= 0 Then
                    posZfrontDist = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthZprop / 2
                    If lastIDPanelDistLeft = idDistPartLeft Then
                        posZfrontDist = drawerHeight / 2
                    End If
                ElseIf idDistPartRight >= 0 Then
                    posZfrontDist = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthZprop / 2
                    If lastIDPanelDistRight = idDistPartRight Then
                        posZfrontDist = drawerHeight / 2
                    End If
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillPatternName = "RowOfHole" Then
                    ' travelLeft takes the row's Y. The row spans Z from drillPosZ to drillPosZ +
                    ' drillRepeatDistZ * drillRepeatZ. Example: drillPosZ 100, step 32 and 10
                    ' repeats cover 100 to 420.
                    travelLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillPosY
                    Dim travelBackTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillPosZ
                    Dim travelBackBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillPosZ + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillRepeatDistZ * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillRepeatZ
                    ' Target height for the dist hole. When it lies below the row's first hole and
                    ' a right dist part exists, it is raised by half that part's height, and
                    ' posZfrontDist grows by the same amount for the overlap test.
                    Dim drillOffsetDist As Double = referencePosZ + posZfrontDist
                    If drillOffsetDist < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillPosZ And idDistPartRight >= 0 Then
                        drillOffsetDist += globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthZprop / 2
                        posZfrontDist = posZfrontDist + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthZprop / 2
                    End If
                    ' Only rows that overlap the band from referencePosZ to referencePosZ +
                    ' posZfrontDist are used. Example: a band of 150 to 200 and a row from 100 to
                    ' 420 overlap, so travelBack is preset to the target height.
                    If travelBackTop < referencePosZ + posZfrontDist And travelBackBottom > referencePosZ Then
                        travelBack = drillOffsetDist
                        ' Snaps to the nearest row hole; stepZ runs 0 to drillRepeatZ inclusive,
                        ' so drillRepeatZ + 1 positions are tried. Example: target 180 with a row
                        ' at 100, step 32, gives 100, 132, 164, 196; 164 and 196 are both 16 away,
                        ' and the strict < keeps 164. The row's diameter replaces drawerDiameter.
                        For stepZ As Integer = 0 To globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillRepeatZ
                            If Math.Abs(drillOffsetDist - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillPosZ + stepZ * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillRepeatDistZ)) < travelRight Then
                                travelRight = Math.Abs(drillOffsetDist - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillPosZ + stepZ * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillRepeatDistZ))
                                travelBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillPosZ + stepZ * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillRepeatDistZ
                                drawerDiameter = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeftOrg).partDrillings(drillNum).drillDiameter
                            End If
                        Next
                    End If
                End If
                ' A found row hole adds one hole per existing dist part, at travelLeft in Y and
                ' travelBack in Z. Several RowOfHole drillings on the left side each add their own
                ' holes, since the sentinels restart for each drilling.
                If travelBack <> -9999 Then
                    'geht fast bei der Anordnung der Dübellöcher
                    If idDistPartLeft >= 0 Then
                        ' Left dist hole: starts at the area's left edge and goes toward +X by
                        ' drawerDistInternal. The 0, 90 and 270 branches pass the same values, and
                        ' any other cabAngleZprop adds nothing.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idDistPartLeft, New cabParts.Drilling(cabAreaIn.posXprop, travelLeft, travelBack, cabAreaIn.posXprop + drawerDistInternal, travelLeft, travelBack, drawerDiameter, drawerDistInternal, "DrawerDist_" & 4, 1000))
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idDistPartLeft, New cabParts.Drilling(cabAreaIn.posXprop, travelLeft, travelBack, cabAreaIn.posXprop + drawerDistInternal, travelLeft, travelBack, drawerDiameter, drawerDistInternal, "DrawerDist_" & 4, 1000))
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idDistPartLeft, New cabParts.Drilling(cabAreaIn.posXprop, travelLeft, travelBack, cabAreaIn.posXprop + drawerDistInternal, travelLeft, travelBack, drawerDiameter, drawerDistInternal, "DrawerDist_" & 4, 1000))
                        End If
                    End If
                    If idDistPartRight >= 0 Then
                        ' Right dist hole: starts at the area's right edge (posX + width) and goes
                        ' toward -X by drawerDistInternal, named DrawerDist_2.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idDistPartRight, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, travelLeft, travelBack, cabAreaIn.posXprop + cabAreaIn.widthprop - drawerDistInternal, travelLeft, travelBack, drawerDiameter, drawerDistInternal, "DrawerDist_" & 2, 1000))
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idDistPartRight, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, travelLeft, travelBack, cabAreaIn.posXprop + cabAreaIn.widthprop - drawerDistInternal, travelLeft, travelBack, drawerDiameter, drawerDistInternal, "DrawerDist_" & 2, 1000))
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idDistPartRight, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, travelLeft, travelBack, cabAreaIn.posXprop + cabAreaIn.widthprop - drawerDistInternal, travelLeft, travelBack, drawerDiameter, drawerDistInternal, "DrawerDist_" & 2, 1000))
                        End If
                    End If
                End If
            Next
        ElseIf INI.Lesen("CNC", "distConnector", iniTelteDex) <> "0" Then
            'change the values for the holes
            idPanelSideLeftOrg = idSideLeftOrg
            idPanelSideRightOrg = idSideRightOrg
            ' Front Y of the dist holes, shifted by the cabinet's cabDrawerDistInteriorOffsetFront
            ' before distPosY is added.
            Dim posYdistHoleHandleSide As Double = referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistInteriorOffsetFront

            'check if we have also a dist interior
            Dim posZfrontDist As Double = 0 'errechnen, mit oder ohne Schubkasteninnenfront macht nen Unterschied bei kleinen Höhen bei Schubkasteninnengrafik
            ' Same height rule as in the LR branch. With no dist part at all, it stays 0 and no
            ' dist hole is added.
            If idDistPartLeft >= 0 Then
                posZfrontDist = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthZprop / 2
                If lastIDPanelDistLeft = idDistPartLeft Then
                    posZfrontDist = drawerHeight / 2
                End If
            ElseIf idDistPartRight >= 0 Then
                posZfrontDist = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthZprop / 2
                If lastIDPanelDistRight = idDistPartRight Then
                    posZfrontDist = drawerHeight / 2
                End If
            End If
            If idDistPartLeft >= 0 Then
                ' At 0 degrees each side gets holes at two Y positions: front =
                ' posYdistHoleHandleSide + distPosY, back = referencePosY + the left dist part's
                ' lengthY - distPosY, both at referencePosZ + posZfrontDist. Example:
                ' referencePosY 20, offset 0, distPosY 50 and lengthY 500 give 70 and 470. The
                ' first two go into the side panel toward -X with the right-hand depth and
                ' diameter.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    'linke Holes
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop - drawerDistInternalRight, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 1, 1000))
                    ' The back hole counts from referencePosY, not from posYdistHoleHandleSide, so
                    ' cabDrawerDistInteriorOffsetFront moves only the front hole.
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthYprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop - drawerDistInternalRight, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthYprop - distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 2, 1000))
                    'linke Holes für rechte Seite Dist
                    idPanelSideLeftOrg = idDistPartLeft
                    ' From here idPanelSideLeftOrg points at the left dist part. Holes 3 and 4 and
                    ' any later default left-side hole in the loop land on that part. These go
                    ' toward +X with the left-hand depth and diameter, from the same start X.
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + drawerDistInternal, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 3, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthYprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + drawerDistInternal, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthYprop - distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 4, 1000))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    'linke Holes
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop - drawerDistInternalRight, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 1, 1000))
                    ' At 90 degrees, and likewise at 270, the back hole uses the dist part's
                    ' lengthXprop in place of lengthYprop; the four holes are otherwise the same.
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthXprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop - drawerDistInternalRight, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthXprop - distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 2, 1000))
                    'linke Holes für rechte Seite Dist
                    idPanelSideLeftOrg = idDistPartLeft
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + drawerDistInternal, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 3, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthXprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + drawerDistInternal, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthXprop - distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 4, 1000))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    'linke Holes
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop - drawerDistInternalRight, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 1, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthXprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop - drawerDistInternalRight, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthXprop - distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 2, 1000))
                    'linke Holes für rechte Seite Dist
                    idPanelSideLeftOrg = idDistPartLeft
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + drawerDistInternal, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 3, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideLeftOrg, New cabParts.Drilling(cabAreaIn.posXprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthXprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + drawerDistInternal, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartLeft).lengthXprop - distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 4, 1000))
                End If
            ElseIf lastIDPanelDistLeft > 0 Then 'only add a right hole if a left dist part is found
                ' Without a left dist part for this drawer, the last recorded left dist part, when
                ' its id is above 0, becomes the left target, so default left holes in the loop go
                ' there.
                idPanelSideLeftOrg = lastIDPanelDistLeft
            End If
            ' Mirror of the left block. Side holes start at the area's right edge and go toward +X
            ' with the right-hand values. Then idPanelSideRightOrg switches to the right dist part
            ' for two holes toward -X with the left-hand values. Both pairs reuse the names
            ' DrawerDist_1 and DrawerDist_2.
            If idDistPartRight >= 0 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    'rechte Holes
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop + drawerDistInternalRight, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 1, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthYprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop + drawerDistInternalRight, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthYprop - distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 2, 1000))
                    'rechte Holes für linke Seite Dist
                    idPanelSideRightOrg = idDistPartRight
                    ' After this switch, default right-side holes of the mirrored pass target the
                    ' right dist part.
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop - drawerDistInternal, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 1, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthYprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop - drawerDistInternal, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthYprop - distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 2, 1000))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    'rechte Holes
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop + drawerDistInternalRight, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 1, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthXprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop + drawerDistInternalRight, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthXprop - distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 2, 1000))
                    'rechte Holes für linke Seite Dist
                    idPanelSideRightOrg = idDistPartRight
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop - drawerDistInternal, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 1, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthXprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop - drawerDistInternal, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthXprop - distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 2, 1000))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    'rechte Holes
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop + drawerDistInternalRight, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 1, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthXprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop + drawerDistInternalRight, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthXprop - distPosY, referencePosZ + posZfrontDist, drawerDiameterRight, drawerDistInternalRight, "DrawerDist_" & 2, 1000))
                    'rechte Holes für linke Seite Dist
                    idPanelSideRightOrg = idDistPartRight
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop - drawerDistInternal, posYdistHoleHandleSide + distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 1, 1000))
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSideRightOrg, New cabParts.Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthXprop - distPosY, referencePosZ + posZfrontDist, cabAreaIn.posXprop + cabAreaIn.widthprop - drawerDistInternal, referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistPartRight).lengthXprop - distPosY, referencePosZ + posZfrontDist, drawerDiameter, drawerDistInternal, "DrawerDist_" & 2, 1000))
                End If
            ElseIf lastIDPanelDistRight > 0 Then
                ' Same fallback as on the left, using lastIDPanelDistRight.
                idPanelSideRightOrg = lastIDPanelDistRight
            End If
        End If

        'find the drawer front
        If cabAreaIn.idFrontprop.Count > 1 Then
            ' With several fronts, the drawer front is the last nameDrawerFront part whose Z
            ' range, rounded to 2 decimals, holds referencePosZ1, with the lower end included and
            ' the upper end excluded. Example: a front at posZ 100 with lengthZ 200 matches 100
            ' and 250 but not 300.
            For Each idPart In cabAreaIn.idFrontprop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).partName = cabConstants.nameDrawerFront And Math.Round(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).posZprop, 2) <= Math.Round(referencePosZ1, 2) And Math.Round(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPart).lengthZprop, 2) > Math.Round(referencePosZ1, 2) Then
                    idPanelOrg = idPart
                End If
            Next
        End If

        'find the dist top
        Dim idOffsetItem As Integer = -1
        ' The dist part that bounds the drawer's height window is the left one, or the right one
        ' when the left id is 0 or less.
        Dim idDistItem As Integer = idDistPartLeft
        If idDistItem <= 0 Then
            idDistItem = idDistPartRight
        End If
        ' Under startPelraTo the search starts at the last part in the list. If that part is not
        ' named nameDrawerDist, the search walks back to the nearest part named pelratoSchubDist and
        ' stops at index 0.
        If globalVars.startPelraTo And idDistItem > 0 Then
            'if we have only one trim, we have only idDistPartLeft filled
            idDistItem = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1
            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistItem).partName = cabConstants.nameDrawerDist Then
                'go back 1 to 2 parts UP, else not working with multiple drawers with dist profile
                Do Until globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistItem).partName = cabConstants.pelratoSchubDist Or idDistItem = 0
                    idDistItem = idDistItem - 1
                Loop
            End If
        End If
        ' Door drillings from 30 below the dist part's bottom to 30 above its top count as
        ' colliding. Example: posZ 200 and lengthZ 100 give the window 170 to 330.
        Dim checkDistHoleOffset As Double = 30
        Dim drawerTopOpenDepth As Double = 0
        Dim drawerBottomOpenDepth As Double = 0
        ' The window is taken only when idDistItem is 0 or more. Otherwise it stays 0 to 0, and
        ' the strict tests below then match no drilling.
        If idDistItem >= 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count <= idDistItem Then
            drawerTopOpenDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistItem).posZprop - checkDistHoleOffset
            drawerBottomOpenDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistItem).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idDistItem).lengthZprop + checkDistHoleOffset
        End If
        ' Door drillings are looked up on the parent area's fronts. That happens when the area has
        ' fronts of its own or, in the second branch, when it has none but a left dist part
        ' exists.
        If cabAreaIn.idFrontprop.Count > 0 Then
            For Each idPartID In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartID).partName = cabConstants.nameDoorLeft Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartID).partName = cabConstants.nameDoorRight Then
                    For Each drill As cabParts.Drilling In globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartID).partDrillings
                        ' A drilling is flagged only if its start and end Z are equal, it lies
                        ' strictly inside the window, and its pattern name contains neither
                        ' Hole_AP nor nameHandle. This method sets the flag and never clears it.
                        If drill.drillPosZ = drill.drillPosZ1 And drill.drillPosZ > drawerTopOpenDepth And drill.drillPosZ < drawerBottomOpenDepth And Not drill.drillPatternName.Contains("Hole_AP") And Not drill.drillPatternName.Contains(cabConstants.nameHandle) Then
                            drill.drillCollision = True
                        End If
                    Next
                End If
            Next
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop.Count > 0 And idDistPartLeft >= 0 Then
            For Each idPartID In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idFrontprop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartID).partName = cabConstants.nameDoorLeft Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartID).partName = cabConstants.nameDoorRight Then
                    For Each drill As cabParts.Drilling In globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPartID).partDrillings
                        If drill.drillPosZ = drill.drillPosZ1 And drill.drillPosZ > drawerTopOpenDepth And drill.drillPosZ < drawerBottomOpenDepth And Not drill.drillPatternName.Contains("Hole_AP") And Not drill.drillPatternName.Contains(cabConstants.nameHandle) Then
                            drill.drillCollision = True
                        End If
                    Next
                End If
            Next
        End If
        ' When idPanelOrg names an anschlagpuffer part, the drawer front is searched backwards in
        ' the part list. The first loop stops at the nearest part with an idPartStr, the second at
        ' one whose idPartStr contains "_front"; both expect such a part at a lower index.
        If idPanelOrg >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).partName = useLanguage.anschlagpuffer Then
            'werte Anschlagpuffer ab, bei Rundholzpuffer müssen wir in der Schublade rumsuchen
            'bugfix (idPartStr fehlt)
            Do Until Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).idPartStr Is Nothing
                idPanelOrg -= 1
            Loop
            Do Until globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).idPartStr.Contains("_front")
                idPanelOrg -= 1
            Loop
        End If
        ' From here the parameter idPanelDrawerFront holds the resolved drawer front. The hole
        ' loop's rotated front corner and reference 4 read it.
        idPanelDrawerFront = idPanelOrg

        'hier die daten der zarge und schublade einlesen
        'hier noch überlegen für "schmale" zargen, da brauchen wir auch mal eine 2 oder 3 punkte technik
        'check if we have a dist box to place the drawer
        If If(globalVars.cabParameterList(globalVars.cabParameterActive).partType(61).partTypePanel?.panelName, "").ToUpper.StartsWith("DIST") Or globalVars.startPelraTo Then
            distInternalDrawerLeft = 0
            distInternalDrawerRight = 0
        Else
            'der inside fall
            If idPanelSideLeft >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeft).partName = cabConstants.nameDrawerDist Then
                ' The inside case: a passed side panel named nameDrawerDist replaces the side
                ' target, so default side holes in the loop go to that dist panel.
                idPanelSideLeftOrg = idPanelSideLeft
            End If
            If idPanelSideRight >= 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).partName = cabConstants.nameDrawerDist Then
                idPanelSideRightOrg = idPanelSideRight
            End If
        End If

        'import drawer from webservice
        If globalVars.startPelraTo Then
            Dim help1 As String = Replace(Replace(globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName, "Zargen", ""), "Holzschubkasten", "")
            ' Drawer names may hold "description$name". Split on "$" gives the description at
            ' index 0 and the catalogue name at index 1. Example: "Desc$Name" gives "Desc" and
            ' "Name"; a name without "$" keeps the whole string and an empty description.
            Dim string1() As String = Split(globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName, "$")
            Dim string10() As String = Split(globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName, "$")
            ' The per-front name is split only when the area has a front at index frontPartID.
            ' frontPartID, a string, is converted to a number for this comparison.
            Dim string11() As String = {"", ""}
            If cabAreaIn.cabAreaParameters.fronts.Count > frontPartID Then
                string11 = Split(cabAreaIn.cabAreaParameters.fronts(frontPartID).drawerName, "$")
            End If
            ' Name order, lowest first: cabDrawerName, then cabDrawerInteriorName for drawerType
            ' 2, then a non-empty drawerName on the area's front at frontPartID. Each level
            ' replaces the description only when its string contains "$".
            Dim name_shubkastenfront As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerName
            Dim name_description As String = ""
            If string1.Length > 1 Then
                name_description = string1(0)
                name_shubkastenfront = string1(1)
            End If
            If drawerType = 2 Then
                name_shubkastenfront = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerInteriorName
                If string10.Length > 1 Then
                    name_description = string10(0)
                    name_shubkastenfront = string10(1)
                End If
            End If
            If cabAreaIn.cabAreaParameters.fronts.Count > frontPartID AndAlso cabAreaIn.cabAreaParameters.fronts(frontPartID).drawerName <> "" Then
                name_shubkastenfront = cabAreaIn.cabAreaParameters.fronts(frontPartID).drawerName
                If string11.Length > 1 Then
                    name_description = string11(0)
                    name_shubkastenfront = string11(1)
                End If
            End If

            ' A catalogue name containing ZARGEN in any case gives drawerMake 2, and any other
            ' name gives 1. drawerMake 1 is needed later for the wooden interior Y shift, for
            ' drillingsPosZ to become False, and for the front-fix holes.
            If name_shubkastenfront.ToUpper.Contains("ZARGEN") Then
                createDrawer.drawerMake = 2
            Else
                createDrawer.drawerMake = 1
            End If
            createDrawer.drawerDescription = name_description

            ' The catalogue lookup runs only while globalVars.movingMouse is off, and only if the
            ' switch is on or PelraTo/ShowVolume is "1". Otherwise createDrawer keeps the holes it
            ' came with. The right reference subtracts the saved right distance, because
            ' distInternalDrawerRight was set to 0 above.
            If Not globalVars.movingMouse And (TelteDex2017.SwitchButtonItem1.Value Or INI.Lesen("PelraTo", "ShowVolume", iniTelteDex) = "1") Then
                ' The lookup gets the area width, the drawer's minimum height and depth, the
                ' resolved name, createDrawer and the reference box. The right reference is
                ' reduced by the saved right distance.
                Call PelraTo.findDrawersPelraTo(cabAreaIn.widthprop, createDrawer.drawerMinHeight, createDrawer.drawerMinDepth, name_shubkastenfront, createDrawer, cabAreaIn.idCAprop, drawerWidth, drawerDepth, drawerHeight, referencePosZ, referencePosXL1, referencePosXL2, referencePosXR1 - distInternalDrawerRightFallback, referencePosXR2, referencePosY1)
                ' An empty drawerHoles list after the lookup marks the drawer front as too big and
                ' writes a notice into its partNameFull; the hole loop then has nothing to drill.
                If createDrawer.drawerHoles.Count = 0 Then
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).partIsTooBig = True
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).partNameFull = " Kein passender Auszug!"
                End If
            End If
        Else
            ' Outside startPelraTo the drawer is only listed as hardware; its holes are the ones
            ' passed in.
            addHWtoPartList(createDrawer.drawerName, createDrawer.drawerPrice, createDrawer.drawerDescription, 0, "", False)
        End If
        ' Type 2 drawers of make 1 with cabWoodenDrawerTypeInterior 1 or 3 add partType(20)'s
        ' total thickness to the Y base. This happens before the base is saved for the loop.
        If createDrawer.drawerType = 2 And createDrawer.drawerMake = 1 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerTypeInterior = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerTypeInterior = 3) Then
            referencePosY = referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThicknessGes
        End If

        'now check if we have trimmung and so on
        Dim referencePosYOrg As Double = referencePosY
        ' referencePosYOrg and referencePosZOrg are the bases the loop returns to. References 0
        ' and 20 reset both; references 4 and 6 and 270-degree front holes read them again.
        Dim referencePosZOrg As Double = referencePosZ

        'guices Schubkasten Aussparungen True, sonst False
        Dim drillingsPosZ As Boolean = True
        ' drillingsPosZ is False only for drawerMake 1, drawerType 1 and cabWoodenDrawerType 0.
        ' Only the back-hole suppression in the hole loop reads it.
        If createDrawer.drawerMake = 1 And drawerType = 1 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = 0 Then
            drillingsPosZ = False
        End If

        ' For each hole, the reference branch picks referencePosXL, XR, Y and Z and may set
        ' idPanelSecond. The first pass then drills from referencePosXL + holePosX by direction.
        ' IDs 20 and above get a second, mirrored pass from referencePosXR - holePosX; IDs below
        ' 20 are drilled once.
        For Each drill As cncHoles In createDrawer.drawerHoles
            'Frontposition ermitteln
            If idPanelDrawerFront >= 0 Then
                ' The drawer front corner is rotated at the start of each hole so later branches
                ' can read vertexRotateDegree. At 90 degrees its Y is moved by the front's
                ' partWidth before rotating.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    'drehen
                    vertexRotateDegree = cabMath.rotateVertexToMiddleWall(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).partWidth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posZprop))
                Else
                    vertexRotateDegree = cabMath.rotateVertexToMiddleWall(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posZprop))
                End If
            End If
            ' When no branch matches, the reference values from the previous hole stay and
            ' idPanelSecond stays -1, so the direction code picks its default target. References 0
            ' and 20 take the area's X edges inset by the internal drawer distances. Example: posX
            ' 0, width 600 and distances of 13 give 13 and 587.
            If drill.holeReferenceID = 0 Or drill.holeReferenceID = 20 Then
                referencePosXL = cabAreaIn.posXprop + distInternalDrawerLeft
                referencePosXR = cabAreaIn.posXprop + cabAreaIn.widthprop - distInternalDrawerRight
                referencePosY = referencePosYOrg
                referencePosZ = referencePosZOrg
                'hier die position vorne neu zuordnen
                If cabAreaIn.idSubAreaprop >= 10 Then
                    ' For sub areas numbered 10 or more, Y starts at posY + depthprop. An inlay
                    ' front (Fronttype 2) on the area or its parent subtracts cabDistInlayFront
                    ' and partType(14)'s thickness. Example: posY 0, depth 560, inlay 2 and
                    ' thickness 19 give 539.
                    referencePosY = cabAreaIn.posYprop + cabAreaIn.depthprop
                    If cabAreaIn.cabAreaParameters.Fronttype = 2 And cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
                        referencePosY = referencePosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.fronts.Count > 0 Then
                        referencePosY = referencePosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                    End If
                End If
            ElseIf (drill.holeReferenceID = 1 Or drill.holeReferenceID = 21) And idPanelFront >= 0 Then
                'hier mehrere center wenn nötig
                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posXprop + distInternalDrawerLeft
                ' References 1 and 21: the X range of idPanelFront inset by the internal
                ' distances, Y at its posY plus thickness, and Z at its posZ. The hole goes to
                ' idPanelFront unless the direction code redirects it.
                referencePosXR = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partWidth - distInternalDrawerRight
                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partThickness
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop
                'hole is on front
                idPanelSecond = idPanelFront
            ElseIf (drill.holeReferenceID = 2 Or drill.holeReferenceID = 22) And idPanelFront >= 0 Then
                ' References 2 and 22: as 1 and 21, but across the front's full width without
                ' inset.
                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posXprop
                referencePosXR = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partWidth
                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partThickness
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop
                'hole is on front
                idPanelSecond = idPanelFront
            ElseIf (drill.holeReferenceID = 3 Or drill.holeReferenceID = 23) And idPanelBack >= 0 Then
                'hier mehrere center wenn nötig
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    'drehen
                    vertexRotateDegree = cabMath.rotateVertexToMiddleWall(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partWidth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posZprop))
                Else
                    'drehen
                    vertexRotateDegree = cabMath.rotateVertexToMiddleWall(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posZprop))
                End If
                ' References 3 and 23 use the rotated back corner: X from it across the back's
                ' partWidth, Y from it plus the back's thickness at 90 degrees, and Z at the
                ' back's posZ.
                referencePosXL = vertexRotateDegree.x
                referencePosXR = vertexRotateDegree.x + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partWidth
                referencePosY = vertexRotateDegree.y
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    referencePosY = vertexRotateDegree.y + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partThickness
                End If
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).posZprop
                'hole is on back, but in gui we want it on the right
                idPanelSecond = idPanelBack
            ElseIf (drill.holeReferenceID = 4 Or drill.holeReferenceID = 24) And idPanelDrawerFront >= 0 Then
                ' References 4 and 24 measure from the resolved drawer front's rotated corner,
                ' taken at posY + partWidth at 90 degrees.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    'drehen
                    vertexRotateDegree = cabMath.rotateVertexToMiddleWall(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).partWidth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posZprop))
                Else
                    'drehen
                    vertexRotateDegree = cabMath.rotateVertexToMiddleWall(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).posZprop))
                End If
                'hier mehrere center wenn nötig
                If drill.holePosXEval.Contains("0.5") Then
                    ' A holePosXEval containing 0.5 is cleared. The next test then depends on
                    ' holePosX = 0.5 alone, and later formula evaluation sees an empty string.
                    drill.holePosXEval = ""
                End If
                If drill.holePosXEval.Contains("0.5") Or drill.holePosX = 0.5 Then
                    ' holePosX 0.5 puts the reference at the front's corner, and the X code below
                    ' reads 0.5 as a fraction of the area width, placing the hole mid-area. Any
                    ' other holePosX is an offset from the front's centre. Example: partWidth 600
                    ' and holePosX 32 give corner + 300 + 32.
                    referencePosXL = vertexRotateDegree.x
                    referencePosXR = vertexRotateDegree.x 'front band holes at center of front?
                Else
                    referencePosXL = vertexRotateDegree.x + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).partWidth / 2
                    referencePosXR = vertexRotateDegree.x + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).partWidth / 2
                End If
                ' Y is the rotated corner minus the front's partFrontOpenAxis.y. Z goes back to
                ' the saved base, not to the front's posZ.
                referencePosY = vertexRotateDegree.y - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelDrawerFront).partFrontOpenAxis.y
                referencePosZ = referencePosZOrg
                'hole is on front
                idPanelSecond = idPanelDrawerFront
                'hier die position vorne neu zuordnen
                If cabAreaIn.idSubAreaprop >= 10 Then
                    ' Same sub-area Y rule as for reference 0.
                    referencePosY = cabAreaIn.posYprop + cabAreaIn.depthprop
                    If cabAreaIn.cabAreaParameters.Fronttype = 2 And cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
                        referencePosY = referencePosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.fronts.Count > 0 Then
                        referencePosY = referencePosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                    End If
                End If
            ElseIf (drill.holeReferenceID = 5 Or drill.holeReferenceID = 25) And idPanelSideLeft >= 0 Then
                ' References 5 and 25 use the left side's box. A hole pointing -X starts at the
                ' side's far X end, posX + lengthX, instead of at its posX.
                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeft).posXprop
                referencePosXR = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeft).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeft).lengthXprop
                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeft).posYprop
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeft).posZprop
                If drill.holeDirection.x = -1 Then
                    referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeft).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideLeft).lengthXprop
                End If
                'hole is on back
                idPanelSecond = idPanelSideLeft
            ElseIf (drill.holeReferenceID = 6 Or drill.holeReferenceID = 26) And idPanelBottom >= 0 Or (drill.holeReferenceID = 5 Or drill.holeReferenceID = 25) And idPanelSideLeft < 0 And idPanelBottom >= 0 Then
                ' References 6 and 26 work on the bottom, as do 5 and 25 when there is no left
                ' side but a bottom exists. The bottom's corner is rotated, from posY + lengthY at
                ' 90 degrees.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    'drehen
                    vertexRotateDegree = cabMath.rotateVertexToMiddleWall(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).lengthYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posZprop))
                Else
                    'drehen
                    vertexRotateDegree = cabMath.rotateVertexToMiddleWall(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posZprop))
                End If
                ' The default box is the area's width with the saved Y base and the bottom's posZ.
                referencePosXL = cabAreaIn.posXprop
                referencePosXR = cabAreaIn.posXprop + cabAreaIn.widthprop
                referencePosY = referencePosYOrg
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posZprop
                ' Y- or Z-pointing holes span the bottom itself instead: from the rotated corner
                ' across lengthYprop when the cabinet is turned, otherwise across the bottom's own
                ' X range.
                If Abs(drill.holeDirection.z) = 1 Or Abs(drill.holeDirection.y) = 1 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 0 Then
                        referencePosXL = vertexRotateDegree.x
                        referencePosXR = vertexRotateDegree.x + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).lengthYprop
                    Else
                        referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posXprop
                        referencePosXR = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).lengthXprop
                    End If
                End If
                'hole is on back
                idPanelSecond = idPanelBottom
            ElseIf (drill.holeReferenceID = 7 Or drill.holeReferenceID = 27) And idPanelBottomUnten >= 0 Then
                ' References 7 and 27: the lower bottom, with the area's corner as reference and Z
                ' at the area's posZ.
                referencePosXL = cabAreaIn.posXprop
                referencePosXR = cabAreaIn.posXprop + cabAreaIn.widthprop
                referencePosY = cabAreaIn.posYprop
                referencePosZ = cabAreaIn.posZprop
                'hole is on back
                idPanelSecond = idPanelBottomUnten
            ElseIf (drill.holeReferenceID = 8 Or drill.holeReferenceID = 28) And idPanelTop >= 0 Then
                ' References 8 and 28: the top, with Z at the area's top, posZ + heightprop.
                referencePosXL = cabAreaIn.posXprop
                referencePosXR = cabAreaIn.posXprop + cabAreaIn.widthprop
                referencePosY = cabAreaIn.posYprop
                referencePosZ = cabAreaIn.posZprop + cabAreaIn.heightprop
                'hole is on back
                idPanelSecond = idPanelTop
            ElseIf (drill.holeReferenceID = 9 Or drill.holeReferenceID = 29) And idPanelTop >= 0 Then
                ' References 9 and 29 need a top to exist, but they use the area's posZ and target
                ' idPanelFront.
                referencePosXL = cabAreaIn.posXprop
                referencePosXR = cabAreaIn.posXprop + cabAreaIn.widthprop
                referencePosY = cabAreaIn.posYprop
                referencePosZ = cabAreaIn.posZprop
                'hole is on back
                idPanelSecond = idPanelFront
            End If
            ' This is added after the reference branch, so for every hole of a type 2 drawer under
            ' startPelraTo the 13 lands on whichever Y was chosen.
            If globalVars.startPelraTo And drawerType = 2 Then
                referencePosY = referencePosY + 13
            End If

            ' A hole without a direction adds nothing in either pass but still advances drilZ.
            If Not drill.holeDirection Is Nothing Then
                'for handle and dist
                If Math.Abs(drill.holeDirection.x) = 1 Then
                    If drill.holeDirection.x = -1 Then
                        drillActiveID = 1001
                        If idPanelSecond = -1 Then
                            'nur für Schubkasten Langloch
                            idPanelSecond = idPanelSideLeftOrg
                            ' The left dist part takes the hole only when the left internal
                            ' distance is above 0, which is never the case under startPelraTo or a
                            ' DIST panel name.
                            If idDistPartLeft >= 0 And distInternalDrawerLeft > 0 Then
                                idPanelSecond = idDistPartLeft
                            End If
                        End If
                        ' For sub areas 10 and up, the Y offset is negated to match the Y base
                        ' taken from posY + depthprop. Example: base 539 and holePosY 37 give 502.
                        Dim posYeval As Double = drill.holePosY
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            posYeval = -1 * posYeval
                        End If
                        ' The hole starts at referencePosXL + holePosX and ends holeDepth along
                        ' holeDirection.x. Example: XL 13, holePosX 0, depth 12 and direction -1
                        ' run from 13 to 1.
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(referencePosXL + drill.holePosX, referencePosY + posYeval, referencePosZ + drill.holePosZ, referencePosXL + drill.holePosX + drill.holeDirection.x * drill.holeDepth, referencePosY + posYeval, referencePosZ + drill.holePosZ, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                        idPanelSecond = -1
                    Else
                        ' +X holes are drilled only when a reference branch set a target; this
                        ' pass has no default panel for them.
                        If idPanelSecond >= 0 Then
                            drillActiveID = 1000
                            Dim posYeval As Double = drill.holePosY
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                posYeval = -1 * posYeval
                            End If
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(referencePosXL + drill.holePosX, referencePosY + posYeval, referencePosZ + drill.holePosZ, referencePosXL + drill.holePosX + drill.holeDirection.x * drill.holeDepth, referencePosY + posYeval, referencePosZ + drill.holePosZ, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                            idPanelSecond = -1
                        End If
                    End If
                ElseIf Math.Abs(drill.holeDirection.y) = 1 Then
                    ' First pass, the front-facing case: Y-pointing holes at holePosY 0 pointing
                    ' -Y. Without a reference target they go to idPanelOrg with 1000; with a
                    ' target they keep it and use 1001.
                    If drill.holeDirection.y = -1 And drill.holePosY = 0 Then
                        'change to front
                        drillActiveID = 1001
                        Dim posDrillY As Double = drill.holeDirection.y
                        If idPanelSecond = -1 Then
                            idPanelSecond = idPanelOrg
                            drillActiveID = 1000
                        End If
                        'test for zarge
                        If (drill.holeReferenceID = 6 Or drill.holeReferenceID = 26) And drill.holePosY = 0 And idPanelOrg >= 0 Then
                            ' For references 6 and 26, the drawer front idPanelOrg takes the hole
                            ' when it exists, and in sub areas 10 and up Y restarts at that
                            ' panel's posY.
                            idPanelSecond = idPanelOrg
                            If drill.holeDirection.y = 1 And drill.holePosZ > 40 Then 'nicht bei unten links oder rechts bei Schubkasten Anschlaglöcher bzw dist Löcher
                                idPanelSecond = idPanelFront
                            End If
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).posYprop
                            End If
                            drillActiveID = 1000
                        End If
                        ' A back hole on the back panel at 0 degrees, outside sub areas, moves Y
                        ' by the back's thickness.
                        If (drill.holeReferenceID = 3 Or drill.holeReferenceID = 23) And drill.holePosY = 0 And idPanelSecond = idPanelBack And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 AndAlso cabAreaIn.idSubAreaprop < 10 Then
                            referencePosY = referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBack).partThickness
                        End If
                        ' Front holes on idPanelOrg add its thickness to Y. At 270 degrees Y
                        ' returns to the saved base, and sub areas recompute Y from posY +
                        ' depthprop with the inlay rule.
                        If (drill.holeReferenceID = 4 Or drill.holeReferenceID = 24) And drill.holePosY = 0 And idPanelSecond = idPanelOrg Then
                            referencePosY = referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).partThickness
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                referencePosY = referencePosYOrg
                            End If
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                referencePosY = cabAreaIn.posYprop + cabAreaIn.depthprop
                                If cabAreaIn.cabAreaParameters.Fronttype = 2 And cabAreaIn.cabAreaParameters.fronts.Count > 0 Then
                                    referencePosY = referencePosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.Fronttype = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).cabAreaParameters.fronts.Count > 0 Then
                                    referencePosY = referencePosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(14).partTypeThickness
                                End If
                            End If
                        End If
                        ' X is an offset from referencePosXL or, for 0 < holePosX <= 1, a fraction
                        ' of the area width. Example: width 800 and holePosX 0.25 give XL + 200;
                        ' holePosX 1 gives XL + 800.
                        Dim posXdrill As Double = referencePosXL + drill.holePosX
                        If drill.holePosX <= 1 And drill.holePosX > 0 Then
                            posXdrill = referencePosXL + cabAreaIn.widthprop * drill.holePosX
                        End If
                        ' A holePosXEval, resolved by cabMath.replaceVarInString, that starts with
                        ' "=" is solved and overrides X. Commas in the result become dots before
                        ' Val, which stops at a comma: "12,5" would read as 12, and "12.5" reads
                        ' as 12.5.
                        Dim drillPosXEval As String = cabMath.replaceVarInString(drill.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelBack)
                        If Not drillPosXEval Is Nothing AndAlso drillPosXEval.StartsWith("=") Then
                            posXdrill = referencePosXL + Val(Replace(cabMath.solveEquation(drillPosXEval).ToString, ",", "."))
                        End If

                        'change to auszug plate /front
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            ' Sub areas flip the drilling direction in Y as well as the offset.
                            posDrillY = -1 * posDrillY
                        End If
                        'change offset for open drawer
                        Dim posOpenFront As Double = 0
                        ' With openFront set, Y moves by the target panel's open offset:
                        ' partFrontOpenAxis.y at 0 degrees, -x at 270, x at 90. Other angles keep
                        ' 0.
                        If openFront Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                posOpenFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).partFrontOpenAxis.y
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                posOpenFront = -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).partFrontOpenAxis.x
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                posOpenFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).partFrontOpenAxis.x
                            End If
                        End If
                        ' Three cases end with idPanelSecond 0 and no hole. The first is a
                        ' back-referenced hole that landed on the drawer front while there is no
                        ' back panel and drillingsPosZ is false. The second is a 24/26 hole outside
                        ' its panel's X range, tested at 0 degrees only: rotated cabinets hold the
                        ' hole X in the wall frame, not in the part's.
                        If idPanelSecond = idPanelOrg And (drill.holeReferenceID = 23 Or drill.holeReferenceID = 3) And idPanelBack = -1 And Not drillingsPosZ Then
                            idPanelSecond = 0 'kein drilling erstellen
                        ElseIf idPanelSecond >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And (drill.holeReferenceID = 24 Or drill.holeReferenceID = 26) And (posXdrill > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).lengthXprop Or posXdrill < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).posXprop) Then
                            idPanelSecond = 0 'kein drilling erstellen
                        ElseIf cabAreaIn.idCI = 1 And idPanelOrg = 0 And Not idPanelSecond = idPanelBack Then
                            'wenn die schubkastenfront weg ist
                            idPanelSecond = 0 'kein drilling erstellen
                        Else
                            ' The drilling runs from referencePosY + holePosY + the open offset
                            ' along posDrillY times holeDepth, at fixed X and Z. Example: Y 539,
                            ' holePosY 0, depth 10 and posDrillY +1 after the sub-area flip run
                            ' from 539 to 549.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(posXdrill, referencePosY + drill.holePosY + posOpenFront, referencePosZ + drill.holePosZ, posXdrill, referencePosY + drill.holePosY + posOpenFront + posDrillY * drill.holeDepth, referencePosZ + drill.holePosZ, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                        End If
                        ' Reset for the mirrored pass, which picks its own target for IDs 20 and
                        ' up.
                        idPanelSecond = -1
                    ElseIf idPanelSecond = idPanelBottom Then
                        'unterseite Boden
                        'change to boden
                        drillActiveID = 90
                        ' Y-pointing holes on the bottom outside the front-facing case use
                        ' drillActiveID 90. X follows the offset-or-fraction rule, with formulas
                        ' resolved against the back panel, or against the bottom for references 6
                        ' and 26.
                        Dim posXdrill As Double = referencePosXL + drill.holePosX
                        If drill.holePosX <= 1 And drill.holePosX > 0 Then
                            posXdrill = referencePosXL + cabAreaIn.widthprop * drill.holePosX
                        End If
                        Dim drillPosXEval As String = cabMath.replaceVarInString(drill.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelBack)
                        If (drill.holeReferenceID = 26 Or drill.holeReferenceID = 6) And idPanelBottom >= 0 Then
                            drillPosXEval = cabMath.replaceVarInString(drill.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelBottom)
                        End If
                        If Not drillPosXEval Is Nothing AndAlso drillPosXEval.StartsWith("=") Then
                            posXdrill = referencePosXL + Val(Replace(cabMath.solveEquation(drillPosXEval).ToString, ",", "."))
                        End If
                        Dim posDrillY As Double = drill.holeDirection.y
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            posDrillY = -1 * posDrillY
                        End If
                        'die höhe bei Zarge berücksichtigen
                        If cabAreaIn.cabAreaParameters.Fronttype = 2 Then
                            ' An inlay front area adds the thickness of its first front to Y, so
                            ' such an area needs at least one front id here.
                            referencePosY = referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partThickness
                        End If
                        'test for zarge
                        If (drill.holeReferenceID = 26 Or drill.holeReferenceID = 6) And drill.holePosY = 0 And idPanelFront >= 0 Then
                            ' For references 6 and 26 at holePosY 0, a +Y hole above Z 24 moves to
                            ' idPanelFront. All holes in this check take 1000, and sub areas
                            ' restart Y at the target's posY plus the front's thickness.
                            If drill.holeDirection.y = 1 And drill.holePosZ > 24 Then 'nicht bei unten links oder rechts bei Schubkasten Anschlaglöcher bzw dist Löcher
                                idPanelSecond = idPanelFront
                            End If
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partThickness
                            End If
                            drillActiveID = 1000
                        End If
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(posXdrill, referencePosY + drill.holePosY, referencePosZ + drill.holePosZ, posXdrill, referencePosY + drill.holePosY + posDrillY * drill.holeDepth, referencePosZ + drill.holePosZ, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                        ' Only IDs below 20 reset the target. For 20 and up the bottom stays the
                        ' target into the mirrored pass, which then drills its Y branch for the
                        ' bottom or front.
                        If drill.holeReferenceID < 20 Then
                            idPanelSecond = -1
                        End If
                    ElseIf idPanelSecond = idPanelSideLeft Then
                        ' On the left side, a Y-pointing hole becomes a groove, not a drilling.
                        ' Its Z band is centred on the hole, from referencePosZ + holePosZ -
                        ' diameter/2 up by one diameter. Example: Z 100, holePosZ 50 and diameter
                        ' 16 give 142 to 158.
                        Dim drillOffset As Double = referencePosZ + drill.holePosZ - drill.holeDiameter / 2
                        Dim drillPosZeval As String = cabMath.replaceVarInString(drill.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelSideLeft)
                        If Not drillPosZeval Is Nothing AndAlso drillPosZeval.StartsWith("=") Then
                            ' A holePosZEval formula replaces holePosZ in the band; the solved
                            ' value is stored back into the string variable before Val reads it.
                            drillPosZeval = Val(Replace(cabMath.solveEquation(drillPosZeval).ToString, ",", "."))
                            drillOffset = referencePosZ + Val(drillPosZeval) - drill.holeDiameter / 2
                        End If
                        ' The groove runs from referencePosY over holeDepth in Y, has normal +X,
                        ' and takes holePosX as its own argument. idPanelSecond is not reset here,
                        ' so a 20+ hole reaches the mirrored pass with the left side set and gets
                        ' the matching right-side groove there.
                        changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idPanelSideLeft, New cabParts.Groove(referencePosXL, referencePosY, drillOffset, referencePosXL, referencePosY + drill.holeDepth, drillOffset + drill.holeDiameter, drill.holePosX, drill.holeDiameter, drill.holeDepth, "grooveSLD", New vec3DTC(1, 0, 0)))
                    ElseIf idPanelSecond = idPanelDrawerFront Then
                        'change to front
                        idPanelSecond = idPanelFront
                        ' The drawer-front case moves the drilling to idPanelFront. Except at 270
                        ' degrees, Y grows by the thickness of the area's first front, so the area
                        ' needs a front id.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop <> 270 Then
                            referencePosY = referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partThickness
                        End If
                        ' X is centred on the hole by subtracting the radius, except for
                        ' references 4 and 24 at holePosY 0, which use holePosX directly.
                        Dim drillXoffset As Double = referencePosXL + drill.holePosX - drill.holeDiameter / 2
                        If (drill.holeReferenceID = 24 Or drill.holeReferenceID = 4) And drill.holePosY = 0 Then
                            drillXoffset = referencePosXL + drill.holePosX
                        End If
                        ' Z is referencePosZ + holePosZ, or referencePosZ plus the solved
                        ' holePosZEval formula, resolved against the left side.
                        Dim drillZoffset As Double = referencePosZ + drill.holePosZ
                        Dim drillYoffset As Double = drill.holeDiameter / 2
                        Dim drillPosZeval As String = cabMath.replaceVarInString(drill.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelSideLeft)
                        Dim posDrillY As Double = drill.holeDirection.y
                        If Not drillPosZeval Is Nothing AndAlso drillPosZeval.StartsWith("=") Then
                            drillPosZeval = Val(Replace(cabMath.solveEquation(drillPosZeval).ToString, ",", "."))
                            drillZoffset = referencePosZ + Val(drillPosZeval)
                            drillYoffset = drill.holeDiameter / 2
                        End If
                        ' idPanelSecond is not reset here, so a 20+ hole reaches the mirrored pass
                        ' with idPanelFront as its target.
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(drillXoffset, referencePosY + drill.holePosY, drillZoffset, drillXoffset, referencePosY + drill.holePosY + posDrillY * drill.holeDepth, drillZoffset, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                    End If
                ElseIf Math.Abs(drill.holeDirection.z) = 1 Then
                    'Top oder bottom flat
                    Dim posXdrill As Double = referencePosXL + drill.holePosX
                    ' First pass, Z-pointing holes for top or bottom faces: X as an offset or
                    ' width fraction, with formulas resolved against the current target.
                    If drill.holePosX <= 1 And drill.holePosX > 0 Then
                        posXdrill = referencePosXL + cabAreaIn.widthprop * drill.holePosX
                    End If
                    Dim drillPosXEval As String = cabMath.replaceVarInString(drill.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelSecond)
                    If Not drillPosXEval Is Nothing AndAlso drillPosXEval.StartsWith("=") Then
                        posXdrill = referencePosXL + Val(Replace(cabMath.solveEquation(drillPosXEval).ToString, ",", "."))
                    End If
                    'die höhe bei Zarge berücksichtigen
                    If cabAreaIn.cabAreaParameters.Fronttype = 2 And Not idPanelSecond = idPanelBottom Then
                        referencePosY = referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partThickness
                    End If
                    ' Y is an offset or, for 0 < holePosY <= 1, a fraction of the area depth.
                    ' Example: depth 500 and holePosY 0.5 give referencePosY + 250.
                    Dim posYdrill As Double = referencePosY + drill.holePosY
                    If drill.holePosY <= 1 And drill.holePosY > 0 Then
                        posYdrill = referencePosY + cabAreaIn.depthprop * drill.holePosY
                    End If
                    Dim drillPosYeval As String = cabMath.replaceVarInString(drill.holePosYEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelSecond)
                    If Not drillPosYeval Is Nothing AndAlso drillPosYeval.StartsWith("=") Then
                        posYdrill = referencePosY + Val(Replace(cabMath.solveEquation(drillPosYeval).ToString, ",", "."))
                    End If

                    ' +Z holes default to the bottom with 1001. Holes on the bottom re-solve
                    ' holePosYEval against the bottom panel, which overrides the Y just found.
                    If drill.holeDirection.z = 1 Then 'top
                        drillActiveID = 1001
                        If idPanelSecond = -1 Then
                            idPanelSecond = idPanelBottom
                        End If
                        If idPanelSecond = idPanelBottom Then
                            'auch bei boden die offset werte für anschlaglöcher überprüfen
                            Dim drillPosYevalBoden As String = cabMath.replaceVarInString(drill.holePosYEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelBottom)
                            If Not drillPosYevalBoden Is Nothing AndAlso drillPosYevalBoden.StartsWith("=") Then
                                posYdrill = referencePosY + Val(Replace(cabMath.solveEquation(drillPosYevalBoden).ToString, ",", "."))
                            End If
                        End If
                        ' The drilling runs up from Z = referencePosZ + holePosZ by holeDepth.
                        ' Example: bottom posZ 100, holePosZ 16 and depth 10 run from 116 to 126.
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(posXdrill, posYdrill, referencePosZ + drill.holePosZ, posXdrill, posYdrill, referencePosZ + drill.holePosZ + drill.holeDirection.z * drill.holeDepth, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                        idPanelSecond = -1
                    ElseIf drill.holeDirection.z = -1 Then 'bottom
                        ' -Z holes default to the lower bottom taken from the area's bottom list,
                        ' with 1000.
                        drillActiveID = 1000
                        If idPanelSecond = -1 Then
                            idPanelSecond = idPanelBottomUnten
                        End If
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(posXdrill, posYdrill, referencePosZ + drill.holePosZ, posXdrill, posYdrill, referencePosZ + drill.holePosZ + drill.holeDirection.z * drill.holeDepth, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                        idPanelSecond = -1
                    End If
                End If
            End If
            ' Mirrored pass for IDs 20 and up, measured from referencePosXR - holePosX. It starts
            ' from the target the first pass left in idPanelSecond, which is -1 unless a branch
            ' above kept its panel.
            If drill.holeReferenceID >= 20 AndAlso Not drill.holeDirection Is Nothing Then
                ' In this pass -X holes go to the right side with 1000 and +X holes to the bottom
                ' with 1001. In the first pass -X went to the left side and +X had no default.
                If Math.Abs(drill.holeDirection.x) = 1 Then
                    'nur für handle und dist
                    If drill.holeDirection.x = -1 Then
                        'change to front
                        drillActiveID = 1000
                        ' Without a target the right side takes the hole. That is
                        ' idPanelSideRightOrg, or the passed right side for reference 25, with XR
                        ' moved to its posX. The right dist part takes it instead when the right
                        ' internal distance is above 0.
                        If idPanelSecond = -1 Then
                            idPanelSecond = idPanelSideRightOrg
                            'test for zarge
                            If drill.holeReferenceID = 25 And idPanelSideRight >= 0 Then
                                idPanelSecond = idPanelSideRight
                                If drill.holeDirection.x = -1 Then
                                    referencePosXR = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).posXprop
                                End If
                            End If
                            If idDistPartRight >= 0 And distInternalDrawerRight > 0 Then
                                idPanelSecond = idDistPartRight
                            End If
                        End If
                        Dim posYeval As Double = drill.holePosY
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            posYeval = -1 * posYeval
                        End If
                        ' The mirrored hole starts at referencePosXR - holePosX and runs the
                        ' opposite way in X. Example: XR 587, holePosX 0, depth 12 and direction
                        ' -1 run from 587 to 599.
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(referencePosXR - drill.holePosX, referencePosY + posYeval, referencePosZ + drill.holePosZ, referencePosXR - drill.holePosX - drill.holeDirection.x * drill.holeDepth, referencePosY + posYeval, referencePosZ + drill.holePosZ, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                        idPanelSecond = -1
                    Else
                        'change to back
                        'boden
                        drillActiveID = 1001
                        ' +X mirrored holes default to the bottom. The start X is the target's far
                        ' X end, posX + lengthX, without holePosX, and the hole runs toward -X by
                        ' holeDepth.
                        If idPanelSecond = -1 Then
                            idPanelSecond = idPanelBottom
                        End If
                        Dim posYeval As Double = drill.holePosY
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            posYeval = -1 * posYeval
                        End If
                        If idPanelSecond > -1 Then
                            referencePosXR = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).lengthXprop
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(referencePosXR, referencePosY + posYeval, referencePosZ + drill.holePosZ, referencePosXR - drill.holeDirection.x * drill.holeDepth, referencePosY + posYeval, referencePosZ + drill.holePosZ, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                            idPanelSecond = -1
                        End If
                    End If
                ElseIf Math.Abs(drill.holeDirection.y) = 1 Then
                    ' Y-pointing mirrored holes default to idPanelOrg with 1000; a target still -1
                    ' here, with no drawer front, drills nothing.
                    If idPanelSecond = -1 Then
                        idPanelSecond = idPanelOrg
                        drillActiveID = 1000
                    End If
                    If idPanelSecond >= 0 Then
                        ' The mirrored front-facing case uses the same target rules as the first
                        ' pass, plus a back-panel retarget.
                        If drill.holeDirection.y = -1 And drill.holePosY = 0 Then
                            'change to front
                            drillActiveID = 1001
                            Dim posDrillY As Double = drill.holeDirection.y
                            If idPanelSecond = -1 Then
                                idPanelSecond = idPanelOrg
                                drillActiveID = 1000
                            End If
                            'test for zarge
                            If (drill.holeReferenceID = 6 Or drill.holeReferenceID = 26) And drill.holePosY = 0 And idPanelOrg >= 0 Then
                                idPanelSecond = idPanelOrg
                                If drill.holeDirection.y = 1 And drill.holePosZ > 40 Then 'nicht bei unten links oder rechts bei Schubkasten Anschlaglöcher bzw dist Löcher
                                    idPanelSecond = idPanelFront
                                End If
                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).posYprop
                                End If
                                drillActiveID = 1000
                            End If
                            ' References 3 and 23 go to the back panel. When the part four places
                            ' before it in cabPartList is a nameDrawerboxBack starting right of
                            ' XR, that part takes the hole and XR moves to its far X end. The test
                            ' depends on that order in the part list.
                            If (drill.holeReferenceID = 3 Or drill.holeReferenceID = 23) And idPanelBack >= 0 Then
                                idPanelSecond = idPanelBack
                                If idPanelSecond >= 4 AndAlso (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond - 4).partName = cabConstants.nameDrawerboxBack And referencePosXR < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond - 4).posXprop) Then
                                    'wenn wir eine schubkastenzarge haben
                                    referencePosXR = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond - 4).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond - 4).lengthXprop
                                    idPanelSecond = idPanelSecond - 4
                                End If
                            End If
                            ' X is mirrored from referencePosXR, with the same width-fraction
                            ' rule.
                            Dim posXdrill As Double = referencePosXR - drill.holePosX
                            If drill.holePosX <= 1 And drill.holePosX > 0 Then
                                posXdrill = referencePosXR - cabAreaIn.widthprop * drill.holePosX
                            End If
                            ' A formula, resolved against the bottom, measures from a new XR:
                            ' vertexRotateDegree.x plus the bottom's lengthX at 0 degrees, or its
                            ' lengthY when turned. vertexRotateDegree is the last corner rotated
                            ' for this hole, or an earlier one if none was.
                            Dim drillPosXEval As String = cabMath.replaceVarInString(drill.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelBottom)
                            If Not drillPosXEval Is Nothing AndAlso drillPosXEval.StartsWith("=") Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                    referencePosXR = vertexRotateDegree.x + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).lengthXprop
                                Else
                                    referencePosXR = vertexRotateDegree.x + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).lengthYprop
                                End If
                                posXdrill = referencePosXR - Val(Replace(cabMath.solveEquation(drillPosXEval).ToString, ",", "."))
                            End If
                            'change to auszug plate /front
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                posDrillY = -1 * posDrillY
                            End If
                            'change offset for open drawer
                            Dim posOpenFront As Double = 0
                            If openFront Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                    posOpenFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).partFrontOpenAxis.y
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                    posOpenFront = -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).partFrontOpenAxis.x
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                    posOpenFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).partFrontOpenAxis.x
                                End If
                            End If
                            ' The same three no-drilling cases as in the first pass.
                            If idPanelSecond = idPanelOrg And (drill.holeReferenceID = 23 Or drill.holeReferenceID = 3) And idPanelBack = -1 And Not drillingsPosZ Then
                                idPanelSecond = 0 'kein drilling erstellen
                            ElseIf idPanelSecond >= 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And (drill.holeReferenceID = 24 Or drill.holeReferenceID = 26) And (posXdrill > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).lengthXprop Or posXdrill < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).posXprop) Then
                                idPanelSecond = 0 'kein drilling erstellen
                            ElseIf cabAreaIn.idCI = 1 And idPanelOrg = 0 And Not idPanelSecond = idPanelBack Then
                                'wenn die schubkastenfront weg ist
                                idPanelSecond = 0 'kein drilling erstellen
                            Else
                                ' Drilled like the first-pass front hole, at the mirrored X.
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(posXdrill, referencePosY + drill.holePosY + posOpenFront, referencePosZ + drill.holePosZ, posXdrill, referencePosY + drill.holePosY + posOpenFront + posDrillY * drill.holeDepth, referencePosZ + drill.holePosZ, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                            End If
                            idPanelSecond = -1
                        ElseIf idPanelSecond = idPanelBottom Or idPanelSecond = idPanelFront Then
                            'change to boden
                            drillActiveID = 90
                            ' Bottom or front target, drillActiveID 90: the far end is
                            ' vertexRotateDegree.x plus the bottom's partLength. The hole's X,
                            ' held in posYdrill, is measured back from that end.
                            referencePosXR = vertexRotateDegree.x + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).partLength
                            Dim posDrillY As Double = drill.holeDirection.y
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                posDrillY = -1 * posDrillY
                            End If
                            Dim posYdrill As Double = referencePosXR - drill.holePosX
                            If drill.holePosX <= 1 And drill.holePosX > 0 Then
                                posYdrill = referencePosXR - cabAreaIn.widthprop * drill.holePosX
                            End If
                            Dim drillPosYeval As String = cabMath.replaceVarInString(drill.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelBottom)
                            If Not drillPosYeval Is Nothing AndAlso drillPosYeval.StartsWith("=") Then
                                posYdrill = referencePosXR - Val(Replace(cabMath.solveEquation(drillPosYeval).ToString, ",", "."))
                            End If
                            'test for zarge
                            If (drill.holeReferenceID = 26 Or drill.holeReferenceID = 6) And drill.holePosY = 0 And idPanelFront >= 0 Then
                                If drill.holeDirection.y = 1 And drill.holePosZ > 24 Then 'nicht bei unten links oder rechts bei Schubkasten Anschlaglöcher bzw dist Löcher
                                    idPanelSecond = idPanelFront
                                End If
                                drillActiveID = 1000
                                If cabAreaIn.idSubAreaprop >= 10 Then
                                    referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partThickness
                                End If
                            ElseIf (drill.holeReferenceID = 4 Or drill.holeReferenceID = 24) And drill.holePosY = 0 Then
                                posYdrill = referencePosXL - drill.holePosX
                            End If
                            ' The drilling runs in Y from referencePosY + holePosY along posDrillY
                            ' times holeDepth.
                            changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(posYdrill, referencePosY + drill.holePosY, referencePosZ + drill.holePosZ, posYdrill, referencePosY + drill.holePosY + posDrillY * drill.holeDepth, referencePosZ + drill.holePosZ, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                            idPanelSecond = -1
                        ElseIf idPanelSecond = idPanelSideLeft Then
                            'only for grooves, used in cabgroovefunctions
                            referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).posXprop
                            ' The right groove uses idPanelSideRight's X range and starts at that
                            ' part's far X end with normal -X. The Z band and formula are the same
                            ' as for the left groove, and a valid idPanelSideRight is expected
                            ' here.
                            referencePosXR = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).lengthXprop
                            Dim drillOffset As Double = referencePosZ + drill.holePosZ - drill.holeDiameter / 2
                            Dim drillPosZeval As String = cabMath.replaceVarInString(drill.holePosZEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelSideLeft)
                            If Not drillPosZeval Is Nothing AndAlso drillPosZeval.StartsWith("=") Then
                                drillPosZeval = Val(Replace(cabMath.solveEquation(drillPosZeval).ToString, ",", "."))
                                drillOffset = referencePosZ + Val(drillPosZeval) - drill.holeDiameter / 2
                            End If
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(globalVars.cabParameterActive, idPanelSideRight, New cabParts.Groove(referencePosXR, referencePosY, drillOffset, referencePosXR, referencePosY + drill.holeDepth, drillOffset + drill.holeDiameter, drill.holePosX, drill.holeDiameter, drill.holeDepth, "grooveSLD", New vec3DTC(-1, 0, 0)))
                        End If
                    End If
                    ' Every Y-pointing mirrored hole ends with the target reset, whichever branch
                    ' ran.
                    idPanelSecond = -1
                ElseIf Math.Abs(drill.holeDirection.z) = 1 Then
                    'Top oder bottom
                    Dim posXdrill As Double = referencePosXR - drill.holePosX
                    ' Mirrored Z-pointing holes: X is measured back from referencePosXR, and
                    ' formulas resolve with panel id -1, or against the bottom for references 6
                    ' and 26.
                    If drill.holePosX <= 1 And drill.holePosX > 0 Then
                        posXdrill = referencePosXR - cabAreaIn.widthprop * drill.holePosX
                    End If
                    Dim drillPosXEval As String = cabMath.replaceVarInString(drill.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, -1)
                    If (drill.holeReferenceID = 6 Or drill.holeReferenceID = 26) And idPanelBottom >= 0 Then
                        drillPosXEval = cabMath.replaceVarInString(drill.holePosXEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelBottom)
                    End If
                    If Not drillPosXEval Is Nothing AndAlso drillPosXEval.StartsWith("=") Then
                        posXdrill = referencePosXR - Val(Replace(cabMath.solveEquation(drillPosXEval).ToString, ",", "."))
                    End If

                    ' Y as in the first pass: an offset or a fraction of the area depth.
                    Dim posYdrill As Double = referencePosY + drill.holePosY
                    If drill.holePosY <= 1 And drill.holePosY > 0 Then
                        posYdrill = referencePosY + cabAreaIn.depthprop * drill.holePosY
                    End If
                    Dim drillPosYeval As String = cabMath.replaceVarInString(drill.holePosYEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, -1)
                    If Not drillPosYeval Is Nothing AndAlso drillPosYeval.StartsWith("=") Then
                        posYdrill = referencePosY + Val(Replace(cabMath.solveEquation(drillPosYeval).ToString, ",", "."))
                    End If
                    ' +Z mirrored holes default to the bottom with 1001. A right side with id
                    ' above 0 takes the hole instead, except for reference 26. The references then
                    ' switch to that side's box, and X is recomputed from its far X end without
                    ' the formula.
                    If drill.holeDirection.z = 1 Then 'top
                        drillActiveID = 1001
                        If idPanelSecond = -1 Then
                            idPanelSecond = idPanelBottom
                            If idPanelSideRight > 0 And Not drill.holeReferenceID = 26 Then
                                referencePosXL = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).posXprop
                                referencePosXR = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).lengthXprop
                                referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).posYprop
                                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSideRight).posZprop
                                idPanelSecond = idPanelSideRight
                                posXdrill = referencePosXR - drill.holePosX
                                If drill.holePosX <= 1 And drill.holePosX > 0 Then
                                    posXdrill = referencePosXR - cabAreaIn.widthprop * drill.holePosX
                                End If
                            End If
                        End If
                        ' Holes still targeting the bottom re-solve holePosYEval against it.
                        If idPanelSecond = idPanelBottom Then
                            'if we have boden inside, fix the z-Position of the boden
                            Dim drillPosYevalBoden As String = cabMath.replaceVarInString(drill.holePosYEval, cabAreaIn.idCAprop, globalVars.cabParameterActive, idPanelBottom)
                            If Not drillPosYevalBoden Is Nothing AndAlso drillPosYevalBoden.StartsWith("=") Then
                                posYdrill = referencePosY + Val(Replace(cabMath.solveEquation(drillPosYevalBoden).ToString, ",", "."))
                            End If
                        End If
                        ' Drilled like the first-pass top hole.
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(posXdrill, posYdrill, referencePosZ + drill.holePosZ, posXdrill, posYdrill, referencePosZ + drill.holePosZ + drill.holeDirection.z * drill.holeDepth, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                        idPanelSecond = -1
                    ElseIf drill.holeDirection.z = -1 Then 'bottom
                        ' -Z mirrored holes default to the lower bottom, as in the first pass.
                        drillActiveID = 1000
                        If idPanelSecond = -1 Then
                            idPanelSecond = idPanelBottomUnten
                        End If
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelSecond, New cabParts.Drilling(posXdrill, posYdrill, referencePosZ + drill.holePosZ, posXdrill, posYdrill, referencePosZ + drill.holePosZ + drill.holeDirection.z * drill.holeDepth, drill.holeDiameter, drill.holeDepth, createDrawer.drawerName & "_" & drilZ, drillActiveID))
                        idPanelSecond = -1
                    End If
                End If
            End If
            ' drilZ grows once per hole, so both passes of a 20+ hole share one name suffix.
            drilZ = drilZ + 1
        Next

        'Push Abdeckung bearbeiten
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = 0 And Not globalVars.startPelraTo And drawerType = 1 Then
            'rausfinden, in welcher höhe dieser part ist, Blende oder schublade
            idPanelFront = idPanelOrg + 1
            ' For wooden type 0, type 1 drawers outside startPelraTo, idPanelFront moves to the
            ' first nameDrawerBox part after the drawer front, so the FrontFix below drills that
            ' part. The search stops at the end of the part list; without a match idPanelFront
            ' becomes -1 and the FrontFix is skipped.
            If idPanelFront < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count AndAlso Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partName = cabConstants.nameDrawerBox Then
                Do Until globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partName = cabConstants.nameDrawerBox
                    idPanelFront = idPanelFront + 1
                    If cabParameterList(globalVars.cabParameterActive).cabPartList.Count <= idPanelFront Then
                        Exit Do
                    End If
                Loop
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count <= idPanelFront Then
                idPanelFront = -1
            End If
        End If

        'Fix auf Blende SET, hier Sicherstellen das die Auszugsfixationen nur bei echten Auszügen kommen!
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerAmountFrontFix > 0 And drawerType = 1 And idPanelFront > 0 And idPanelOrg > 0 And createDrawer.drawerMake = 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = 3 Then
            'dübel von vorne bohren für frontfix

            Dim distBack As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthBoxFrontFix
            ' distBack is the depth of the box holes. cabDrawerDepthBoxFrontFix 0 or 1 means one
            ' full thickness of partType(20), and a value between -1 and 1 means a share of it.
            ' Below -1 the value gives the depth directly, and above 1 it is kept. Example with
            ' thickness 16: 0.5 or -0.5 give 8, -1 gives 16, -20 gives 20.
            If distBack = 0 Or distBack = 1 Then
                distBack = globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThicknessGes
            ElseIf distBack < 1 And distBack > 0 Then
                distBack = distBack * globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThicknessGes
            ElseIf distBack < 0 And distBack >= -1 Then
                distBack = distBack * -1 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(20).partTypeThicknessGes
            ElseIf distBack < 0 Then
                'negative Werte werden direkt übergeben
                distBack = distBack * -1
            End If
            ' A negative cabDrawerDistFrontFix places the two fix columns that far in from the
            ' area's edges; a positive one places them that far either side of its centre.
            ' Example: posX 0 and width 600 give 50 and 550 for -50, and 100 and 500 for 200.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontFix < 0 Then
                referencePosXL = cabAreaIn.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontFix
                referencePosXR = cabAreaIn.posXprop + cabAreaIn.widthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontFix
            Else
                referencePosXL = cabAreaIn.posXprop + cabAreaIn.widthprop / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontFix
                referencePosXR = cabAreaIn.posXprop + cabAreaIn.widthprop / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDistFrontFix
            End If
            ' The default fix heights are 1/5 and 4/5 of the box part's height, with the parameter
            ' referencePosZ1 reused for the upper one. Example: posZ 100 and lengthZ 250 give 150
            ' and 300.
            referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop + 1 * (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).lengthZprop / 5)
            referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop + 4 * (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).lengthZprop / 5)
            referencePosY = referencePosYOrg
            ' INI values from section Design override the heights, and 0 keeps the defaults. A
            ' positive bottom value measures up from the box part's bottom, a negative one down
            ' from its top. A positive top value measures down from its top, a negative one up
            ' from its bottom. Example with posZ 100, lengthZ 250: bottom 30 gives 130, -30 gives
            ' 320; top 40 gives 310, -40 gives 140.
            Dim fixAxisBottom As Integer = Val(INI.Lesen("Design", "DistDrawerFixationBottom", iniTelteDex))
            Dim fixAxisTop As Integer = Val(INI.Lesen("Design", "DistDrawerFixationTop", iniTelteDex))
            If fixAxisBottom > 0 Then
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop + fixAxisBottom
            End If
            If fixAxisBottom < 0 Then
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).lengthZprop + fixAxisBottom
            End If
            If fixAxisTop > 0 Then
                referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).lengthZprop - fixAxisTop
            End If
            If fixAxisTop < 0 Then
                referencePosZ1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop - fixAxisTop
            End If
            ' With openFront set, Y moves by the box part's open offset: y, or x at 90 degrees.
            ' When idPanelSecond still names a panel from the loop, that panel's offset replaces
            ' it, using the angle rule for front holes.
            Dim posOpenFront As Double = 0
            If openFront Then
                'change offset for open drawer
                posOpenFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partFrontOpenAxis.y
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    posOpenFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partFrontOpenAxis.x
                End If
                If idPanelSecond >= 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        posOpenFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).partFrontOpenAxis.y
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                        posOpenFront = -globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).partFrontOpenAxis.x
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                        posOpenFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelSecond).partFrontOpenAxis.x
                    End If
                End If
                referencePosY = referencePosY + posOpenFront
            End If
            ' distFix is passed as the diameter of the holes in the drawer front. It is
            ' cabDrawerRadiusFrontFix unless cabDrawerRadiusFrontFixFront is 0 or more; the box
            ' holes always use cabDrawerRadiusFrontFix.
            Dim distFix As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRadiusFrontFix
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRadiusFrontFixFront >= 0 Then
                distFix = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRadiusFrontFixFront
            End If
            ' Box parts lower than heightMinFixBox get a single fix row. The limit is 150, or
            ' cabDrawerMinHeight4FrontFix when cabMath.checkVersionOK(202305) passes.
            Dim heightMinFixBox As Integer = 150
            If cabMath.checkVersionOK(202305) Then
                heightMinFixBox = globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerMinHeight4FrontFix
            End If
            Dim drillActiveID2 As Integer = 1000
            ' drillHoleDepth1 and 2 are the rounded start and end Y of the box holes: by default
            ' from referencePosY over distBack. A negative cabDrawerDepthBoxFrontFix switches to
            ' 1001 and starts at Y plus the box thickness. The hole then runs back by distBack for
            ' -1 to 0, or by the setting itself below -1. Example: Y 20 and thickness 16 give 36
            ' to 28 for -0.5 with distBack 8, and 36 to 16 for -20.
            Dim drillHoleDepth1 As Integer = Math.Round(referencePosY)
            Dim drillHoleDepth2 As Integer = Math.Round(referencePosY + distBack)
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthBoxFrontFix < 0 Then
                drillActiveID2 = 1001
                drillHoleDepth1 = Math.Round(referencePosY + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partThickness)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthBoxFrontFix < 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthBoxFrontFix >= -1 Then
                    drillHoleDepth2 = Math.Round(drillHoleDepth1 - distBack)
                Else
                    drillHoleDepth2 = Math.Round(drillHoleDepth1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthBoxFrontFix)
                End If
            End If
            Dim idOpenFix As Integer = 1
            ' Sub areas 10 and up take Y from the box part's posY plus thickness at 0 degrees, or
            ' -(posX + thickness) at 270; other angles keep Y. The box holes then run from Y -
            ' thickness over distBack, and idOpenFix -1 flips the direction of the drawer-front
            ' holes.
            If cabAreaIn.idSubAreaprop >= 10 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                    referencePosY = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partThickness
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    referencePosY = -1 * (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partThickness)
                End If
                drillHoleDepth1 = Math.Round(referencePosY - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).partThickness)
                drillHoleDepth2 = drillHoleDepth1 + distBack
                idOpenFix = -1
            End If
            ' There is a single row of fix holes when cabDrawerAmountFrontFix is 2 or the box part
            ' is lower than heightMinFixBox. The row sits at half its height unless the INI bottom
            ' value moves it. Example: lengthZ 120, below 150, at posZ 100 gives Z 160.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerAmountFrontFix = 2 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).lengthZprop < heightMinFixBox Then
                referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop + 2.5 * (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).lengthZprop / 5)
                If fixAxisBottom > 0 Then
                    referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop + fixAxisBottom
                End If
                If fixAxisBottom < 0 Then
                    referencePosZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelFront).lengthZprop + fixAxisBottom
                End If
                ' Front holes go into the drawer front idPanelOrg only when cabDrawerDepthFrontFix
                ' is above 0. They run from Y toward -idOpenFix by that depth. The matching box
                ' holes below always go into idPanelFront with drillActiveID2.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix > 0 Then
                    'vorfrontfix
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelOrg, New cabParts.Drilling(referencePosXL, referencePosY, referencePosZ, referencePosXL, referencePosY - idOpenFix * globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, referencePosZ, distFix, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, createDrawer.drawerName & "_Fix", drillActiveID2))
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix > 0 Then
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelOrg, New cabParts.Drilling(referencePosXR, referencePosY, referencePosZ, referencePosXR, referencePosY - idOpenFix * globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, referencePosZ, distFix, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, createDrawer.drawerName & "_Fix", drillActiveID2))
                End If
                ' Box holes at the same X and Z run in Y from drillHoleDepth1 to drillHoleDepth2
                ' with depth distBack.
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelFront, New cabParts.Drilling(referencePosXL, drillHoleDepth1, referencePosZ, referencePosXL, drillHoleDepth2, referencePosZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRadiusFrontFix, distBack, createDrawer.drawerName & "_Fix", drillActiveID2))
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelFront, New cabParts.Drilling(referencePosXR, drillHoleDepth1, referencePosZ, referencePosXR, drillHoleDepth2, referencePosZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRadiusFrontFix, distBack, createDrawer.drawerName & "_Fix", drillActiveID2))
            Else
                'Löcher oben und unten
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix > 0 Then
                    'vorfrontfix unten
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelOrg, New cabParts.Drilling(referencePosXL, referencePosY, referencePosZ, referencePosXL, referencePosY - idOpenFix * globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, referencePosZ, distFix, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, createDrawer.drawerName & "_Fix", 1000))
                End If
                ' There are four front holes, left and right at the lower and upper height, each
                ' only with a positive cabDrawerDepthFrontFix. All use drillActiveID 1000, even
                ' when drillActiveID2 is 1001.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix > 0 Then
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelOrg, New cabParts.Drilling(referencePosXR, referencePosY, referencePosZ, referencePosXR, referencePosY - idOpenFix * globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, referencePosZ, distFix, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, createDrawer.drawerName & "_Fix", 1000))
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix > 0 Then
                    'vorfrontfix oben
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelOrg, New cabParts.Drilling(referencePosXL, referencePosY, referencePosZ1, referencePosXL, referencePosY - idOpenFix * globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, referencePosZ1, distFix, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, createDrawer.drawerName & "_Fix", 1000))
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix > 0 Then
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelOrg, New cabParts.Drilling(referencePosXR, referencePosY, referencePosZ1, referencePosXR, referencePosY - idOpenFix * globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, referencePosZ1, distFix, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerDepthFrontFix, createDrawer.drawerName & "_Fix", 1000))
                End If
                'front boden
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelFront, New cabParts.Drilling(referencePosXL, drillHoleDepth1, referencePosZ, referencePosXL, drillHoleDepth2, referencePosZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRadiusFrontFix, distBack, createDrawer.drawerName & "_Fix", 1000))
                ' Four box holes match the front holes at both heights, always with 1000.
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelFront, New cabParts.Drilling(referencePosXR, drillHoleDepth1, referencePosZ, referencePosXR, drillHoleDepth2, referencePosZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRadiusFrontFix, distBack, createDrawer.drawerName & "_Fix", 1000))
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelFront, New cabParts.Drilling(referencePosXL, drillHoleDepth1, referencePosZ1, referencePosXL, drillHoleDepth2, referencePosZ1, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRadiusFrontFix, distBack, createDrawer.drawerName & "_Fix", 1000))
                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(globalVars.cabParameterActive, idPanelFront, New cabParts.Drilling(referencePosXR, drillHoleDepth1, referencePosZ1, referencePosXR, drillHoleDepth2, referencePosZ1, globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerRadiusFrontFix, distBack, createDrawer.drawerName & "_Fix", 1000))
            End If

        End If

        'Fix auf Boden von Schubkasten
        If idPanelBottom >= 0 And idPanelOrg >= 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDrawerBottom = "" And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionDrawerBottom = "komisch" Then
            ' The connection area is added only when the bottom starts exactly where the drawer
            ' front ends. At 0 degrees, bottom posY must equal front posY + lengthY as exact
            ' doubles. Example: front posY 0 with lengthY 19 needs bottom posY 19.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posYprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).lengthYprop Then
                Dim boden As Integer = idPanelBottom
                Dim boxFront As Integer = idPanelOrg
                Dim posXboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posXprop
                Dim posYboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posYprop
                Dim posZboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posZprop
                Dim endXboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).lengthXprop
                Dim endYboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).lengthYprop
                Dim endZboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).lengthZprop
                Dim posXbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posXprop
                Dim posYbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posYprop
                Dim posZbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posZprop
                Dim endXbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).lengthXprop
                Dim endYbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).lengthYprop
                Dim endZbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).lengthZprop
                ' The area spans the bottom's X range at its posY, from its posZ up by its part
                ' type's thickness. It takes both parts' ids, type thicknesses and rotateY values,
                ' angle 180, and plane XY.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(posXboden, posYboden, posZboden, endXboden, posYboden, posZboden + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).partType).partTypeThickness, boden, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).rotateYprop, boxFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).rotateYprop, 180, 0, False, "XY", endXboden - posXboden, endZboden - posZboden, 0, 0))
                ' Count - 1 is the area just added, since the Add appends to cabConnectionAreas.
                rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posXprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).lengthXprop Then
                ' At 90 degrees the bottom must start in X where the front ends. The box and
                ' bottom coordinates are passed to rotatePartBackToWallMiddle with rotateY
                ' starting at 0, and the area is built in plane YZ.
                Dim boden As Integer = idPanelBottom
                Dim boxFront As Integer = idPanelOrg
                Dim posXboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posXprop
                Dim posYboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posYprop
                Dim posZboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posZprop
                Dim endXboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).lengthXprop
                Dim endYboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).lengthYprop
                Dim endZboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).lengthZprop
                Dim posXbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posXprop
                Dim posYbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posYprop
                Dim posZbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posZprop
                Dim endXbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).lengthXprop
                Dim endYbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).lengthYprop
                Dim endZbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).lengthZprop
                Dim rotateY As Double = 0
                rotatePartBackToWallMiddle(posXbox, posYbox, posZbox, endXbox, endYbox, endZbox, rotateY)
                rotatePartBackToWallMiddle(posXboden, posYboden, posZboden, endXboden, endYboden, endZboden, rotateY)
                ' The area takes the bottom variables and rotateY as they stand after the rotation
                ' calls.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(posXboden, posYboden, posZboden, endXboden, posYboden, posZboden + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).partType).partTypeThickness, boden, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).rotateYprop, boxFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).rotateYprop, rotateY, 0, False, "YZ", endXboden - posXboden, endZboden - posZboden, 0, 0))
                rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelBottom).lengthXprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idPanelOrg).posXprop Then
                ' At 270 degrees the bottom's far X end must meet the front's posX. The same
                ' rotation calls run, with rotateY starting at 180.
                Dim boden As Integer = idPanelBottom
                Dim boxFront As Integer = idPanelOrg
                Dim posXboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posXprop
                Dim posYboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posYprop
                Dim posZboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posZprop
                Dim endXboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).lengthXprop
                Dim endYboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).lengthYprop
                Dim endZboden As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).lengthZprop
                Dim posXbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posXprop
                Dim posYbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posYprop
                Dim posZbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posZprop
                Dim endXbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).lengthXprop
                Dim endYbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).lengthYprop
                Dim endZbox As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).lengthZprop
                Dim rotateY As Double = 180
                rotatePartBackToWallMiddle(posXbox, posYbox, posZbox, endXbox, endYbox, endZbox, rotateY)
                rotatePartBackToWallMiddle(posXboden, posYboden, posZboden, endXboden, endYboden, endZboden, rotateY)
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(globalVars.cabParameterActive, New connectionAreas(posXboden, posYboden, posZboden, endXboden, posYboden, posZboden + globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).partType).partTypeThickness, boden, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boden).rotateYprop, boxFront, globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).partType).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(boxFront).rotateYprop, rotateY, 0, False, "YZ", endXboden - posXboden, endZboden - posZboden, 0, 0))
                rotateConnectionAreaToWall(globalVars.cabParameterList(globalVars.cabParameterActive).cabConnectionAreas.Count - 1)
            End If
        End If

    End Sub

End Module
