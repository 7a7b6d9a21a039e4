' Builds the 3D model of the active cabinet, cabParameterList(cabParameterActive), and then picks
' and draws a connector name for each of its connection areas; drawEinzelteil adds the cabinet's
' single parts in a strip of their own. drawCabinet first checks a chain of special layouts: box
' mode, the TS24 counter, the partition, the bed and the counter polygon. All of them except TS24
' draw and return early. Otherwise it draws the middle areas, then the left and right extensions
' or rows of holes, searches connection areas per part, draws single parts and recalculates
' connector areas. It then runs a long first-match cascade that turns part-type pairs into a
' connector name. Shared state read or written includes entityIndexLast,
' firstPartLeft/firstPartRight, priceDV counters, partTypeIDEinzelteil and the active cabinet's
' part, area and connection lists.
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Trims
Imports devDept.Geometry

Partial Module cabDrawing

    ''' <summary>
    ''' Builds everything from the active entry of cabParameterList. The early-exit branches (box,
    ''' partition, bed, counter polygon) skip all the connection handling below. The normal path
    ''' keeps a fixed order: parts are drawn, then findConnectionAreaForPart and calcConnectorAreas
    ''' fill cabConnectionAreas, and only then does the loop pick connector names from it.
    ''' </summary>
    Public Sub drawCabinet()
        ' Reset before any entity of this build is added.
        entityIndexLast = -1
        ' A top-right detail of 4 is overwritten with 1 in the stored parameters whenever a
        ' counter polygon exists, so the change lasts beyond this call.
        If cabParameterList(cabParameterActive).cabDetailTopRightprop = 4 And cabParameterList(cabParameterActive).cabCounterPolygon.Count > 0 Then
            cabParameterList(cabParameterActive).cabDetailTopRightprop = 1
        End If
        ' Box mode draws the box parts and the single parts only; no extensions, connection areas
        ' or connectors are produced.
        If startBox = True Then
            drawPartsOfBox()
            drawEinzelteil()
            Exit Sub
        End If
        ' First match wins. The TS24 branch does not return, so left/right extensions, connections
        ' and the final cube still follow it. Depth codes 1515 and 2121 take effect only with
        ' isProVersion and return at once.
        If cabParameterList(cabParameterActive).cabDetailTopRightprop = 24 And cabParameterList(cabParameterActive).cabAlsaVia24String.Count > 0 Then
            drawAlsaVia24.drawTS24()
        ElseIf cabParameterList(cabParameterActive).cabParaDepthprop = 1515 And isProVersion = True Then
            drawTrennwand()
            Exit Sub
        ElseIf cabParameterList(cabParameterActive).cabParaDepthprop = 2121 And isProVersion = True Then
            drawBed()
            Exit Sub
        Else
            ' winkel and the two vertex lists belong to the counter-polygon path only; the
            ' connection loop below declares its own winkel.
            Dim winkel As Double
            Dim crosssect, profilec As List(Of vec3DTC)
            ' The counter path needs version check 202952 and a non-empty cabCounterPolygon;
            ' otherwise control falls through to the normal middle-area drawing.
            If cabMath.checkVersionOK(202952) = True Then
                If cabParameterList(cabParameterActive).cabCounterPolygon.Count > 0 Then
                    winkel = Math.PI / 2
                    crosssect = New List(Of vec3DTC)
                    profilec = New List(Of vec3DTC)
                    ' Only used as panelThick + 55, i.e. 155, in the last argument of
                    ' drawPartsOnLine.
                    Dim panelThick As Integer = 100
                    'draw all parts
                    If cabParameterList(cabParameterActive).cabCounterPolygon.Count = 0 Then
                        cabParameterList(cabParameterActive).cabCounterPolygon.Clear()
                        cabParameterList(cabParameterActive).cabCounterPolygon.Add(New vec3DTC(0, 0, 0, "P1"))
                        cabParameterList(cabParameterActive).cabCounterPolygon.Add(New vec3DTC(cabWidth, 0, 0, "P1"))
                        cabParameterList(cabParameterActive).cabCounterCrossections.Clear()
                        cabParameterList(cabParameterActive).cabCounterCrossections.Add(New vec3DTC(0, 0, 0))
                        cabParameterList(cabParameterActive).cabCounterCrossections.Add(New vec3DTC(20, 0, 0))
                        cabParameterList(cabParameterActive).cabCounterCrossections.Add(New vec3DTC(20, 1000, 0))
                        cabParameterList(cabParameterActive).cabCounterCrossections.Add(New vec3DTC(0, 1000, 0))
                    End If
                    If cabParameterList(cabParameterActive).cabCounterPolygon.Count > 0 Then
                        ' The sweep angle is the direction of the polygon's first edge plus a
                        ' quarter turn. For P0=(0,0) and P1=(1000,0): atan(0)+π/2 = π/2. For
                        ' P1=(1000,1000): atan(1)+π/2 = 3π/4. The polygon needs at least two
                        ' points, and only the first edge sets the angle.
                        winkel = Math.Atan((cabParameterList(cabParameterActive).cabCounterPolygon(1).y - cabParameterList(cabParameterActive).cabCounterPolygon(0).y) / (cabParameterList(cabParameterActive).cabCounterPolygon(1).x - cabParameterList(cabParameterActive).cabCounterPolygon(0).x)) + Math.PI / 2
                        ' cabCounterCrossections is read in groups of four points, and each group
                        ' is one cross-section drawn as its own counter piece. Its count must be a
                        ' multiple of four for i + j to stay in range.
                        For i As Integer = 0 To cabParameterList(cabParameterActive).cabCounterCrossections.Count - 1 Step 4
                            'draw one line
                            crosssect.Clear()
                            For j As Integer = 0 To 3
                                ' The 2D section point (x, y) is placed in the XZ plane: its y
                                ' becomes z, and the edgePosition tag is carried over.
                                crosssect.Add(New vec3DTC(cabParameterList(cabParameterActive).cabCounterCrossections(i + j).x, 0, cabParameterList(cabParameterActive).cabCounterCrossections(i + j).y, cabParameterList(cabParameterActive).cabCounterCrossections(i + j).edgePosition))
                                ' Mirrors x about the polygon's first point and shifts z down by
                                ' that point's y. Example with P0=(0,0): section point (20,1000)
                                ' becomes x=-20, z=1000.
                                crosssect(crosssect.Count - 1).x = -1 * (crosssect(crosssect.Count - 1).x - cabParameterList(cabParameterActive).cabCounterPolygon(0).x)
                                crosssect(crosssect.Count - 1).z = crosssect(crosssect.Count - 1).z - cabParameterList(cabParameterActive).cabCounterPolygon(0).y
                            Next
                            ' The profile is the counter polygon moved by the cabinet position. It
                            ' is rebuilt the same way for each section group.
                            profilec.Clear()
                            For Each vecP As vec3DTC In cabParameterList(cabParameterActive).cabCounterPolygon
                                profilec.Add(New vec3DTC(vecP.x + cabParameterList(cabParameterActive).cabPosXprop, vecP.y + cabParameterList(cabParameterActive).cabPosYprop, vecP.z + cabParameterList(cabParameterActive).cabPosZprop, vecP.edgePosition))
                            Next
                            ' Sweeps the four-point section along the profile. The entity name is
                            ' "COUNTER_" plus the edgePosition of the group's first section point,
                            ' so groups with different tags get different names.
                            drawPartsOnLine(crosssect, profilec, False, "COUNTER_" & cabParameterList(cabParameterActive).cabCounterCrossections(i).edgePosition, 0, 0, winkel, 0, 0, panelThick + 55)
                        Next
                    End If
                    ' The marker cube sits 150 to the left of and 150 in front of the last built
                    ' profile's first point, at the cabinet's Z. The return skips all connection
                    ' handling for counters.
                    TelteDex2017.drawCubeTCCabinet(profilec(0).x - 150, profilec(0).y - 150, cabParameterList(cabParameterActive).cabPosZprop, 150, 0, 0, 0, "cubeCabinet", -10)
                    Exit Sub
                End If
            End If
            drawcabAreasMiddle()    'draw cabinets with doors and drawers in the middle
        End If

        ' End code 5 means cabinets are attached on the left. firstPartLeft records the index of
        ' the last entity before they are drawn, so later entities can be told apart as the left
        ' group.
        If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
            firstPartLeft = TelteDex2017.getNoOfEntities() - 1
            DrawcabAreasLeft()   'draw all Cabinets left
            ' The left group is rotated by (angle − 90)·−1, so an angle of 120 gives −30 and 60
            ' gives 30; angles 0 and 90 leave it unrotated.
            If cabParameterList(cabParameterActive).cabEndLeftAngleprop <> 0 And cabParameterList(cabParameterActive).cabEndLeftAngleprop <> 90 Then
                TelteDex2017.rotateEntitiesOnLeft((cabParameterList(cabParameterActive).cabEndLeftAngleprop - 90) * -1)
            End If
        ElseIf cabParameterList(cabParameterActive).cabEndLeftprop = 6 Then
            Dim cabAreaR = cabParameterList(cabParameterActive).cabAreaList(0)
            ' Type 1 with lastAreaIDLeft ≥ 0 drills one row over the full height of area 0; the
            ' −1, −1 arguments leave the Z range open.
            If cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaR.cabAreaParameters.cabIDCI = 0 And cabParameterList(cabParameterActive).lastAreaIDLeft >= 0 Then
                drawRowOfHoles(cabAreaR, 1, -1, -1)
            ElseIf cabParameterList(cabParameterActive).lastAreaIDLeft = -1 And cabAreaR.cabAreaParameters.cabIDCI = 0 Then
                If cabParameterList(cabParameterActive).cabRowOfHolesType <> 0 Then
                    If cabParameterList(cabParameterActive).cabRowOfHolesType = 1 Or cabParameterList(cabParameterActive).cabParaNoHDprop = 0 Then
                        drawRowOfHoles(cabParameterList(cabParameterActive).cabAreaList(cabAreaR.idParentCAprop), 1, -1, -1)
                    ElseIf cabParameterList(cabParameterActive).cabRowOfHolesType = 2 Or cabParameterList(cabParameterActive).cabRowOfHolesType = 3 Then
                        For i As Integer = 1 To cabParameterList(cabParameterActive).cabParaNoHDprop + 1
                            drawRowOfHoles(cabParameterList(cabParameterActive).cabAreaList(cabAreaR.idParentCAprop), 1, cabParameterList(cabParameterActive).cabAreaList(i).posZprop, cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop)
                        Next
                    End If
                End If
            End If
        End If

        ' Right-hand counterpart of the left branch. It records firstPartRight but applies no
        ' rotation afterwards.
        If cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
            firstPartRight = TelteDex2017.getNoOfEntities() - 1
            DrawcabAreasRight()   'draw all Cabinets right
        ElseIf cabParameterList(cabParameterActive).cabEndRightprop = 6 Then
            ' Same row-of-holes rules as the left side, keyed on lastAreaIDRight.
            Dim cabAreaL = cabParameterList(cabParameterActive).cabAreaList(0)
            If cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabAreaL.cabAreaParameters.cabIDCI = 0 And cabParameterList(cabParameterActive).lastAreaIDRight >= 0 Then
                drawRowOfHoles(cabAreaL, 1, -1, -1)
            ElseIf cabParameterList(cabParameterActive).lastAreaIDRight = -1 And cabAreaL.cabAreaParameters.cabIDCI = 0 Then
                If cabParameterList(cabParameterActive).cabRowOfHolesType <> 0 Then
                    If cabParameterList(cabParameterActive).cabRowOfHolesType = 1 Or cabParameterList(cabParameterActive).cabParaNoHDprop = 0 Then
                        drawRowOfHoles(cabParameterList(cabParameterActive).cabAreaList(cabAreaL.idParentCAprop), 1, -1, -1)
                    ElseIf cabParameterList(cabParameterActive).cabRowOfHolesType = 2 Or cabParameterList(cabParameterActive).cabRowOfHolesType = 3 Then
                        For i As Integer = 1 To cabParameterList(cabParameterActive).cabParaNoHDprop + 1
                            drawRowOfHoles(cabParameterList(cabParameterActive).cabAreaList(cabAreaL.idParentCAprop), 1, cabParameterList(cabParameterActive).cabAreaList(i).posZprop, cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop)
                        Next
                    End If
                End If
            End If
        End If
        ' j2 tracks the index of cp in cabPartList and is passed to findConnectionAreaForPart. The
        ' search is gated by version check 202438.
        Dim j2 As Integer = 0
        If cabMath.checkVersionOK(202438) = True Then
            For Each cp As cabParts In cabParameterList(cabParameterActive).cabPartList
                ' A part named nameCoverUp gets "" as the third argument, and every other part
                ' gets nameCoverUp.
                If cp.partName = nameCoverUp Then
                    findConnectionAreaForPart(cp, j2, "")
                Else
                    findConnectionAreaForPart(cp, j2, nameCoverUp)
                End If
                j2 = j2 + 1
            Next
        End If

        ' In the normal path the single parts are drawn after the connection-area search and
        ' before the connector areas are recalculated.
        drawEinzelteil()
        ' Logs the whole seconds elapsed since timerstart0 with a label, so the UI time string
        ' shows how long each stage took.
        Dim timeDiff As Long = DateDiff("S", timerstart0, Now)
        changeVarsUI.addToTimeStr(timeDiff.ToString() & "  : CalcConnection")
        ' While the mouse is moving, the connector-area calculation is skipped and the existing
        ' cabConnectionAreas are used as they are. Part types 998 and above are never calculated.
        If movingMouse = False Then
            For Each cp As cabParts In cabParameterList(cabParameterActive).cabPartList
                If cp.partType < 998 Then
                    calcConnectorAreas(cp)
                End If
            Next
        End If
        ' cai is the area's position in cabConnectionAreas. It is incremented for every area, even
        ' one that gets no connector, so the index passed to drawTCConnectionArea and
        ' drawConnectors matches the list order.
        Dim cai As Integer = 0
        Dim areaFilters As ConnectionAreaFilter = Nothing
        For Each caItem As connectionAreas In cabParameterList(cabParameterActive).cabConnectionAreas
            ' Each pass builds a new filter from the previous one and gives it the current area.
            ' The delegates matchesFirstPartSettings and isOtherAreaOnFirstPart used further down
            ' work on this filter.
            areaFilters = New ConnectionAreaFilter(areaFilters)
            areaFilters.ca = caItem
            Dim winkel As Double = 0
            Dim winkel2 As Boolean = False
            ' Part 1 is looked up in the active cabinet in every check. Part 2 belongs to another
            ' cabinet when connectionAreaCabID2 > −1, so most part-2 checks index
            ' cabParameterList(cabParaID).
            Dim cabParaID = cabParameterActive
            If areaFilters.ca.connectionAreaCabID2 > -1 Then
                cabParaID = areaFilters.ca.connectionAreaCabID2
            End If

            ' winkel, in degrees and converted with calcDegToRad when the area is drawn, is the
            ' negative Y rotation of a rotated type-1 part. That part meets an XZ part, or a YZ
            ' part when the cabinet stands at 90 or 270. In the third case, part 2 is the rotated
            ' type-1 part and part 1 has type 9.
            If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).rotateYprop And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partOrientation = "XZ" Then
                winkel = -cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).rotateYprop
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).rotateYprop And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partOrientation = "YZ" And (cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90) Then
                winkel = -cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).rotateYprop
            ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).rotateYprop And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 9 Then
                winkel = -cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).rotateYprop
            End If

            ' The cabinet's default connection is the fallback. The ElseIf cascade below is
            ' first-match, so moving a branch changes which rule wins for the pairs it shares with
            ' later branches.
            Dim connNa As String = cabParameterList(cabParameterActive).cabConnection
            ' Types 8, 29, 30 and 7 use the vertical connection when one is set. A tilted area
            ' meeting type 1 then takes the DS connection if defined. Partners 9/51 take the back
            ' connection, 44 the blind one, and 10 in XY the trim connection.
            If (cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 8 Or
                cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 29 Or
                cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 30 Or
                cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 7) And
                    cabParameterList(cabParameterActive).cabConnectionVerticals <> "" Then
                connNa = cabParameterList(cabParameterActive).cabConnectionVerticals
                If cabParameterList(cabParameterActive).cabConnectionDS <> "" And
                    areaFilters.ca.connectionAreaTiltY <> 0 And
                    cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionDS
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 Or
                    cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 51 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBack
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBlind
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 10 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partOrientation = "XY" Then
                    connNa = cabParameterList(cabParameterActive).cabTrimConnection
                End If
            ElseIf (cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 8 Or
                cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 29 Or
                cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 30 Or
                cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 7) And
                    (cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 10 Or
                    cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partName = "Befestigung") And
                    cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partOrientation = "XY" Then
                connNa = cabParameterList(cabParameterActive).cabTrimConnection
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 3 And
                    cabParameterList(cabParameterActive).cabConnectionHorizontals <> "" Then
                connNa = cabParameterList(cabParameterActive).cabConnectionHorizontals
                If cabParameterList(cabParameterActive).cabConnectionDS <> "" And
                    areaFilters.ca.connectionAreaTiltY <> 0 And
                    cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionDS
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBack
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 51 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBack
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBlind
                End If
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 4 And
                cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 4 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionHorizontals
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 5 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).rotateYprop <> 0 Then
                If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParameterActive).cabConnectionDS <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionDS
                ElseIf cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBack
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBlind
                End If
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 6 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).rotateYprop <> 0 Then
                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParameterActive).cabConnectionDS <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionDS
                ElseIf cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBack
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBlind
                End If
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And (cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 8 Or
                                                                                                            cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 29 Or
                                                                                                            cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 30 Or
                                                                                                            cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 7) And
                    (cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).rotateYprop <> 0 Or
                    Math.Abs(areaFilters.ca.connectionAreaTiltY) = 45) Then
                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParameterActive).cabConnectionDS <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionDS
                ElseIf cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBack
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBlind
                End If
            ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 And (cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 8 Or
                                                                                                            cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 29 Or
                                                                                                            cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 30 Or
                                                                                                            cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 7 Or
                                                                                                            cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 3) And
                    cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).rotateYprop <> 0 Then
                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParameterActive).cabConnectionDS <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionDS
                ElseIf cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBack
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBlind
                End If
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 6 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).rotateYprop <> 0 Then
                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParameterActive).cabConnectionDS <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionDS
                ElseIf cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBack
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBlind
                End If
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 5 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).rotateYprop <> 0 Then
                If cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParameterActive).cabConnectionDS <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionDS
                ElseIf cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBack
                ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionBlind
                End If
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 4 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionAdjShelves
                priceDV(cabParameterActive).dv_bodentrg_stk_gerade.valueDV = priceDV(cabParameterActive).dv_bodentrg_stk_gerade.valueDV + 1
                Dim caa As cabArea = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).idParentAreaprop)
                If caa.cabAreaParameters.areaShelfconn <> "" Then
                    connNa = caa.cabAreaParameters.areaShelfconn
                ElseIf cabParameterList(cabParameterActive).cabAreaList(caa.idParentCAprop).cabAreaParameters.areaShelfconn <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabAreaList(caa.idParentCAprop).cabAreaParameters.areaShelfconn
                End If
            ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionBlind
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 44 And cabParameterList(cabParameterActive).cabConnectionBlind <> "" Then
                connNa = cabParameterList(cabParameterActive).cabConnectionBlind
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 9 And cabParameterList(cabParameterActive).cabConnectionBack <> "" Then
                connNa = cabParameterList(cabParameterActive).cabConnectionBack
            ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionBack
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 51 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionBack
            ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 51 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionBack
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 11 And cabParameterList(cabParameterActive).cabConnectionPlinth <> "" Then
                connNa = cabParameterList(cabParameterActive).cabConnectionPlinth
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 28 And cabParameterList(cabParameterActive).cabConnectionRail <> "" Then
                connNa = cabParameterList(cabParameterActive).cabConnectionRail
            ElseIf (cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 23 Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 20 Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 22 Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 21) And cabParameterList(cabParameterActive).cabConnectionDrawers <> "" Then
                connNa = cabParameterList(cabParameterActive).cabConnectionDrawers
                If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 26 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionDrawerBottom
                End If
                ' Inside this branch part 1 is 20–23, and And binds tighter than Or. The name is
                ' therefore cleared exactly when part 1 is 20 and part 2 is 14.
                If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 10 Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 14 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 20 Then
                    connNa = ""
                End If
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 26 Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 39 Then
                If cabParameterList(cabParameterActive).cabConnectionDrawerBottom = "komisch" Then
                    connNa = ""
                Else
                    connNa = cabParameterList(cabParameterActive).cabConnectionDrawerBottom
                End If
            ElseIf cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 26 Or cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 39 Then
                If cabParameterList(cabParameterActive).cabConnectionDrawerBottom = "komisch" Then
                    connNa = ""
                Else
                    connNa = cabParameterList(cabParameterActive).cabConnectionDrawerBottom
                End If
            ElseIf (cabParameterList(cabParameterActive).cabConnectionMitre <> "" Or cabParameterList(cabParameterActive).cabConnectionDS <> "") And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 Then
                If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).rotateYprop = 0 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).rotateYprop = 0 Then
                    connNa = connNa
                ElseIf cabParameterList(cabParameterActive).cabConnectionMitre <> "" Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                Else
                    connNa = cabParameterList(cabParameterActive).cabConnectionDS
                End If
                ' A Z-rotated type-1 pair then takes "AngularConnectionHorizontal" from section
                ' CNC of the iniTelteDex settings, replacing the mitre/DS choice.
                If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 And areaFilters.ca.connectionAreaRotateZ <> 0 Then
                    connNa = INI.Lesen("CNC", "AngularConnectionHorizontal", iniTelteDex)
                ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 2 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 2 And areaFilters.ca.connectionAreaRotateZ <> 0 Then
                    connNa = INI.Lesen("CNC", "AngularConnectionHorizontal", iniTelteDex)
                ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 3 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 3 And areaFilters.ca.connectionAreaRotateZ <> 0 Then
                    connNa = INI.Lesen("CNC", "AngularConnectionHorizontal", iniTelteDex)
                End If
            ElseIf cabParameterList(cabParameterActive).cabConnectionMitre <> "" And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 5 And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionMitre
            ElseIf cabParameterList(cabParameterActive).cabConnectionMitre <> "" And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 6 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionMitre
            ElseIf cabParameterList(cabParameterActive).cabConnectionMitre <> "" And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 2 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 5 And cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionMitre
            ElseIf cabParameterList(cabParameterActive).cabConnectionMitre <> "" And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 2 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 6 And cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionMitre
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 10 Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 45 Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 46 Then
                If cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 Or cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 6 Or cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 5 Or cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 28 Then
                    If cabParameterList(cabParameterActive).cabConnectionTrim = "" Then
                        connNa = cabParameterList(cabParameterActive).cabConnectionPlinth
                    Else
                        connNa = cabParameterList(cabParameterActive).cabConnectionTrim
                    End If
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 0 And (cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "XY" Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "YZ") Then
                    If cabParameterList(cabParameterActive).cabConnectionTrim <> "" Then
                        If cabParameterList(cabParameterActive).cabConnectionTrim = "--" Then
                            connNa = ""
                        Else
                            connNa = cabParameterList(cabParameterActive).cabConnectionTrim
                        End If
                    End If
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop <> 0 And (cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "XY" Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "YZ") Then
                    If cabParameterList(cabParameterActive).cabConnectionTrim <> "" Then
                        If cabParameterList(cabParameterActive).cabConnectionTrim = "--" Then
                            connNa = ""
                        Else
                            connNa = cabParameterList(cabParameterActive).cabConnectionTrim
                        End If
                    End If
                ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "XZ" And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID2).partOrientation = "XZ" Then
                    If cabParameterList(cabParameterActive).cabConnectionTrim <> "" Then
                        If cabParameterList(cabParameterActive).cabConnectionTrim = "--" Then
                            connNa = ""
                        Else
                            connNa = cabParameterList(cabParameterActive).cabConnectionTrim
                        End If
                    End If
                End If
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 5 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 45 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionTrim
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 6 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 46 Then
                connNa = cabParameterList(cabParameterActive).cabConnectionTrim
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And (cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 10 Or cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 46 Or cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 45) Then
                connNa = cabParameterList(cabParameterActive).cabConnectionTrim
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 1 And areaFilters.ca.connectionAreaRotateZ <> 0 Then
                connNa = INI.Lesen("CNC", "AngularConnectionHorizontal", iniTelteDex)
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 2 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 2 And areaFilters.ca.connectionAreaRotateZ <> 0 Then
                connNa = INI.Lesen("CNC", "AngularConnectionHorizontal", iniTelteDex)
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 3 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 3 And areaFilters.ca.connectionAreaRotateZ <> 0 Then
                connNa = INI.Lesen("CNC", "AngularConnectionHorizontal", iniTelteDex)
            End If
            'special connections
            If cabCNCConnectionP2PFamilyList.Count > 0 And cabParameterList(cabParameterActive).cabConnectionP2P <> "" And checkVersionOK(202428) = True Then
                For Each cnc As cncConnectionsP2PFamily In cabCNCConnectionP2PFamilyList
                    If cabParameterList(cabParameterActive).cabConnectionP2P = cnc.connectionP2PName Then
                        For Each cp As cncConnectionsP2P In cnc.connectionP2PPatterns
                            If cp.connectionP2P_P1 = cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType And cp.connectionP2P_P2 = cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID2).partType Then
                                connNa = cp.connectionP2P_ConnectionName
                            ElseIf cp.connectionP2P_P1 = cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType And cp.connectionP2P_P2 = 43 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 17 AndAlso checkVersionOK(202619) = True Then
                                connNa = cp.connectionP2P_ConnectionName
                            End If
                        Next
                    End If
                Next
            End If
            ' Backup part settings that match part 1. Only the first match is read, and winkel2
            ' comes from its newConnectorsRotated.
            Dim cabEBL As List(Of cabPartsParameter) = cabPartsBackupList.Where(AddressOf areaFilters.matchesFirstPartSettings).ToList()
            Dim cabEBLblindChecked As Boolean = False
            ' Bounds check, because PartID2 is indexed here in the active cabinet's list. A blind
            ' partner (44) turns off the rotation flag and the left-end override.
            If cabParameterList(cabParameterActive).cabPartList.Count - 1 >= areaFilters.ca.connectionAreaPartID2 Then
                If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 44 Then cabEBLblindChecked = True
            End If
            If cabEBL.Count > 0 And cabEBLblindChecked = False Then
                winkel2 = cabEBL(0).newConnectorsRotated

                ' A back part meeting side 6 in a cabinet at 270° has a stored area angle of 360
                ' changed to 270. This writes into the shared area object.
                If cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 6 And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    If areaFilters.ca.connectionAreaAngle = 360 Then
                        areaFilters.ca.connectionAreaAngle = 270
                    End If
                End If
            End If
            ' Distance within which an area counts as lying at a part's left end. It is 0.1
            ' normally and cabDistanceBack + 20 for a rotated cabinet with an inside back, so a
            ' back distance of 16 gives 36.
            Dim leftEndTolerance As Double = 0.1
            If cabParameterList(cabParameterActive).cabConnectionInsideBack = True And cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                leftEndTolerance = cabParameterList(cabParameterActive).cabDistanceBack + 20
            End If
            ' For XY/YX parts the area start is compared with the part's two ends along X.
            ' Example: posX 100, lengthX 500, PSX 600 gives xyEPSL 500 and xyEPSR 0, so the
            ' right-end override applies.
            If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "XY" Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "YX" Then
                Dim xyEPSL As Double = Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posXprop - areaFilters.ca.connectionAreaPSX)
                Dim xyEPSR As Double = Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posXprop + cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthXprop - areaFilters.ca.connectionAreaPSX)
                ' At 270° the ends are measured along Y. At 90° they are along Y with left and
                ' right swapped, because the part's low-Y end is then its right end.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    xyEPSL = Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posYprop - areaFilters.ca.connectionAreaPSY)
                    xyEPSR = Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posYprop + cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthYprop - areaFilters.ca.connectionAreaPSY)
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    xyEPSR = Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posYprop - areaFilters.ca.connectionAreaPSY)
                    xyEPSL = Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posYprop + cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthYprop - areaFilters.ca.connectionAreaPSY)
                End If
                ' Override rule used below as well: a non-empty name other than "---" replaces
                ' connNa, "---" removes the connector, and an empty or Nothing value keeps the
                ' cascade's choice.
                If cabEBL.Count > 0 And xyEPSL < leftEndTolerance And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType <> 9 And cabEBLblindChecked = False Then
                    If cabEBL(0).newConnectorsLeft IsNot Nothing And cabEBL(0).newConnectorsLeft <> "---" And cabEBL(0).newConnectorsLeft <> "" Then
                        connNa = cabEBL(0).newConnectorsLeft
                    ElseIf cabEBL(0).newConnectorsLeft = "---" Then
                        connNa = ""
                    End If
                End If

                ' The right-end test uses a fixed 0.01 tolerance and does not look at the blind
                ' flag.
                If cabEBL.Count > 0 And xyEPSR < 0.01 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType <> 9 Then
                    If cabEBL(0).newConnectorsRight IsNot Nothing And cabEBL(0).newConnectorsRight <> "---" And cabEBL(0).newConnectorsRight <> "" Then
                        connNa = cabEBL(0).newConnectorsRight
                    ElseIf cabEBL(0).newConnectorsRight = "---" Then
                        connNa = ""
                    End If
                End If

            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "ZY" Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "YZ" Then
                ' ZY/YZ parts compare Z. The start test needs exact equality, while the end test
                ' rounds both sides to two decimals and does not exclude back partners.
                If cabEBL.Count > 0 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posZprop = areaFilters.ca.connectionAreaPSZ And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType <> 9 Then
                    If cabEBL(0).newConnectorsLeft IsNot Nothing And cabEBL(0).newConnectorsLeft <> "---" And cabEBL(0).newConnectorsLeft <> "" Then
                        connNa = cabEBL(0).newConnectorsLeft
                    ElseIf cabEBL(0).newConnectorsLeft = "---" Then
                        connNa = ""
                    End If
                End If
                If cabEBL.Count > 0 And Math.Round(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posZprop + cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthZprop, 2) = Math.Round(areaFilters.ca.connectionAreaPSZ, 2) Then
                    If cabEBL(0).newConnectorsRight IsNot Nothing And cabEBL(0).newConnectorsRight <> "---" And cabEBL(0).newConnectorsRight <> "" Then
                        connNa = cabEBL(0).newConnectorsRight
                    ElseIf cabEBL(0).newConnectorsRight = "---" Then
                        connNa = ""
                    End If
                End If
            ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "ZX" Or cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partOrientation = "XZ" Then
                ' XZ/ZX parts in an unrotated cabinet: at the start, an area angle of 180 takes
                ' the right override and 0 the left one. Partners of type 14 are excluded.
                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                    If cabEBL.Count > 0 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posXprop = areaFilters.ca.connectionAreaPSX And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType <> 14 And (areaFilters.ca.connectionAreaAngle = 0 Or areaFilters.ca.connectionAreaAngle = 180) Then
                        If areaFilters.ca.connectionAreaAngle = 180 Then
                            If cabEBL(0).newConnectorsRight IsNot Nothing And cabEBL(0).newConnectorsRight <> "---" And cabEBL(0).newConnectorsRight <> "" Then
                                connNa = cabEBL(0).newConnectorsRight
                            ElseIf cabEBL(0).newConnectorsRight = "---" Then
                                connNa = ""
                            End If
                        Else
                            If cabEBL(0).newConnectorsLeft IsNot Nothing And cabEBL(0).newConnectorsLeft <> "---" And cabEBL(0).newConnectorsLeft <> "" Then
                                connNa = cabEBL(0).newConnectorsLeft
                            ElseIf cabEBL(0).newConnectorsLeft = "---" Then
                                connNa = ""
                            End If
                        End If
                    End If
                    ' At the far X end, an area angle of 180 takes the right override. Rail parts
                    ' (28) instead use the right override at 270 on the far end, or the left one
                    ' at 90 on the start.
                    If cabEBL.Count > 0 And Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posXprop + cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthXprop - areaFilters.ca.connectionAreaPSX) < 0.01 And cabParameterList(cabParaID).cabPartList(areaFilters.ca.connectionAreaPartID2).partType <> 14 And areaFilters.ca.connectionAreaAngle = 180 Then
                        If cabEBL(0).newConnectorsRight IsNot Nothing And cabEBL(0).newConnectorsRight <> "---" And cabEBL(0).newConnectorsRight <> "" Then
                            connNa = cabEBL(0).newConnectorsRight
                        ElseIf cabEBL(0).newConnectorsRight = "---" Then
                            connNa = ""
                        End If
                    ElseIf cabEBL.Count > 0 And Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posXprop + cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthXprop - areaFilters.ca.connectionAreaPSX) < 0.01 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 28 And areaFilters.ca.connectionAreaAngle = 270 Then
                        If cabEBL(0).newConnectorsRight IsNot Nothing And cabEBL(0).newConnectorsRight <> "---" And cabEBL(0).newConnectorsRight <> "" Then
                            connNa = cabEBL(0).newConnectorsRight
                        ElseIf cabEBL(0).newConnectorsRight = "---" Then
                            connNa = ""
                        End If
                    ElseIf cabEBL.Count > 0 And Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posXprop - areaFilters.ca.connectionAreaPSX) < 0.01 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 28 And areaFilters.ca.connectionAreaAngle = 90 Then
                        If cabEBL(0).newConnectorsLeft IsNot Nothing And cabEBL(0).newConnectorsLeft <> "---" And cabEBL(0).newConnectorsLeft <> "" Then
                            connNa = cabEBL(0).newConnectorsLeft
                        ElseIf cabEBL(0).newConnectorsLeft = "---" Then
                            connNa = ""
                        End If
                    End If
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    If cabEBL.Count > 0 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posYprop = areaFilters.ca.connectionAreaPSY And (areaFilters.ca.connectionAreaAngle = 0 Or areaFilters.ca.connectionAreaAngle = 180) Then
                        If cabEBL(0).newConnectorsLeft IsNot Nothing And cabEBL(0).newConnectorsLeft <> "---" And cabEBL(0).newConnectorsLeft <> "" Then
                            connNa = cabEBL(0).newConnectorsLeft
                        ElseIf cabEBL(0).newConnectorsLeft = "---" Then
                            connNa = ""
                        End If
                    End If
                    If cabEBL.Count > 0 And Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posYprop + cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthYprop - areaFilters.ca.connectionAreaPSY) < 0.01 And (areaFilters.ca.connectionAreaAngle = 0 Or areaFilters.ca.connectionAreaAngle = 180) Then
                        If cabEBL(0).newConnectorsRight IsNot Nothing And cabEBL(0).newConnectorsRight <> "---" And cabEBL(0).newConnectorsRight <> "" Then
                            connNa = cabEBL(0).newConnectorsRight
                        ElseIf cabEBL(0).newConnectorsRight = "---" Then
                            connNa = ""
                        End If
                    End If
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    If cabEBL.Count > 0 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posYprop = areaFilters.ca.connectionAreaPSY And (areaFilters.ca.connectionAreaAngle = 0 Or areaFilters.ca.connectionAreaAngle = 180) Then
                        If cabEBL(0).newConnectorsRight IsNot Nothing And cabEBL(0).newConnectorsRight <> "---" And cabEBL(0).newConnectorsRight <> "" Then
                            connNa = cabEBL(0).newConnectorsRight
                        ElseIf cabEBL(0).newConnectorsRight = "---" Then
                            connNa = ""
                        End If
                    End If
                    If cabEBL.Count > 0 And Math.Abs(cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).posYprop + cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthYprop - areaFilters.ca.connectionAreaPSY) < 0.01 And (areaFilters.ca.connectionAreaAngle = 0 Or areaFilters.ca.connectionAreaAngle = 180) Then
                        If cabEBL(0).newConnectorsLeft IsNot Nothing And cabEBL(0).newConnectorsLeft <> "---" And cabEBL(0).newConnectorsLeft <> "" Then
                            connNa = cabEBL(0).newConnectorsLeft
                        ElseIf cabEBL(0).newConnectorsLeft = "---" Then
                            connNa = ""
                        End If
                    End If
                End If
            End If

            ' The marker "komisch" can arrive through the drawer or other settings and is replaced
            ' here by the cabinet's default connection.
            If connNa = "komisch" Then
                connNa = cabParameterList(cabParameterActive).cabConnection
            End If
            ' The area itself is drawn whatever connector was chosen. Its Z rotation is negated,
            ' and the tilt and winkel are converted from degrees to radians.
            TelteDex2017.drawTCConnectionArea(areaFilters.ca.connectionAreaPSX, areaFilters.ca.connectionAreaPSY, areaFilters.ca.connectionAreaPSZ, areaFilters.ca.connectionAreaPEX, areaFilters.ca.connectionAreaPEY, areaFilters.ca.connectionAreaPEZ, -areaFilters.ca.connectionAreaRotateZ, 0, calcDegToRad(areaFilters.ca.connectionAreaTiltY), "connArea", cai, 0, areaFilters.ca.connectionAreaWidth, areaFilters.ca.connectionAreaLength, calcDegToRad(winkel))
            ' With startPelraTo, parts shorter than 115 along their length are checked for
            ' crowding.
            If startPelraTo = True Then
                Dim maxDepth As Double = 115
                If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partLength < maxDepth Then
                    Dim tooBig As Boolean = False
                    Dim intAngle As Integer = areaFilters.ca.connectionAreaAngle
                    ' Other areas on the same part are compared along the axis whose extent equals
                    ' partLength. A second area in the same length direction starting more than 0
                    ' and less than 115 away marks the part as too small. Example: lengthX 100,
                    ' PSX 10 and 80, distance 70.
                    Dim cecaList As List(Of connectionAreas) = cabParameterList(cabParameterActive).cabConnectionAreas.Where(AddressOf areaFilters.isOtherAreaOnFirstPart).ToList()
                    For Each ca3 As connectionAreas In cecaList
                        If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partLength = cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthXprop Then
                            If areaFilters.ca.connectionAreaLengthDirection = ca3.connectionAreaLengthDirection And Math.Abs(areaFilters.ca.connectionAreaPSX - ca3.connectionAreaPSX) > 0 And Math.Abs(areaFilters.ca.connectionAreaPSX - ca3.connectionAreaPSX) < maxDepth Then
                                tooBig = True
                            End If
                        ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partLength = cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthYprop Then
                            If areaFilters.ca.connectionAreaLengthDirection = ca3.connectionAreaLengthDirection And Math.Abs(areaFilters.ca.connectionAreaPSY - ca3.connectionAreaPSY) > 0 And Math.Abs(areaFilters.ca.connectionAreaPSY - ca3.connectionAreaPSY) < maxDepth Then
                                tooBig = True
                            End If
                        ElseIf cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partLength = cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).lengthZprop Then
                            If areaFilters.ca.connectionAreaLengthDirection = ca3.connectionAreaLengthDirection And Math.Abs(areaFilters.ca.connectionAreaPSZ - ca3.connectionAreaPSZ) > 0 And Math.Abs(areaFilters.ca.connectionAreaPSZ - ca3.connectionAreaPSZ) < maxDepth Then
                                tooBig = True
                            End If
                        End If

                    Next
                    ' A crowded part loses the connector for this area, and its flag and full name
                    ' are set so the part shows as too narrow.
                    If tooBig = True Then
                        connNa = ""
                        cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partIsTooBig = True
                        cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partNameFull = " Teil zu schmal"
                    End If
                End If
            End If
            ' Both part indexes are bounds-checked against the active list. A back part meeting a
            ' rotated type-1 part gets no connector.
            If cabParameterList(cabParameterActive).cabPartList.Count > areaFilters.ca.connectionAreaPartID2 And cabParameterList(cabParameterActive).cabPartList.Count > areaFilters.ca.connectionAreaPartID1 Then
                If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID2).partType = 9 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 Then
                    If cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).rotateYprop <> 0 Then
                        connNa = ""
                    End If
                End If
            End If
            If cabParameterList(cabParameterActive).cabPartList.Count > areaFilters.ca.connectionAreaPartID1 Then
                ' Exporting without textures at 270° drops connectors on type-1 parts whose first
                ' bottom-polygon point lies lower in Z than the second; the polygon needs at least
                ' two points.
                If export3DwithoutTextures = True And cabParameterList(cabParameterActive).cabAngleZprop = 270 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partType = 1 And cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partPolygonBottom(0).z < cabParameterList(cabParameterActive).cabPartList(areaFilters.ca.connectionAreaPartID1).partPolygonBottom(1).z Then
                    connNa = ""
                End If
            End If
            ' Comes last, so with startPelraTo a tilted area gets the mitre connection even after
            ' the clearing rules above.
            If startPelraTo = True Then
                If areaFilters.ca.connectionAreaTiltY <> 0 Then
                    connNa = cabParameterList(cabParameterActive).cabConnectionMitre
                End If
            End If
            ' drawConnectors also runs with an empty name when the area has depth, and winkel2 and
            ' cai pass the rotation flag and the area index on.
            If connNa <> "" Or areaFilters.ca.connectionAreaDepth > 0 Then
                Call drawConnectors(connNa, areaFilters.ca, winkel2, cai)
            End If
            cai = cai + 1
        Next
        timeDiff = DateDiff("S", timerstart0, Now)
        changeVarsUI.addToTimeStr(timeDiff.ToString() & "  : Cubes")
        ' The marker cube is placed at the cabinet position moved back by cabDepth in Y.
        TelteDex2017.drawCubeTCCabinet(cabParameterList(cabParameterActive).cabPosXprop, cabParameterList(cabParameterActive).cabPosYprop - cabDepth, cabParameterList(cabParameterActive).cabPosZprop, 150, 0, 0, 0, "cubeCabinet", -10)
    End Sub



    ''' <summary>
    ''' Draws the single parts (cabIndividualPartsList) of the active cabinet in their own strip,
    ''' one record after the other; the cabinet and the box build call it.
    ''' </summary>
    Public Sub drawEinzelteil()
        'draw Einzelteile
        If cabParameterList(cabParameterActive).cabIndividualPartsList.Count > 0 Then
            ' Running first coordinate for drawPart. It grows by width + 250 per record whose
            ' panel was found, so widths 600 and 400 place parts at 0 and 850. Records without a
            ' panel do not advance it.
            Dim ypositionBottom As Double = 0
            Dim singlePartFilters As IndividualPartFilter = Nothing
            For Each s In cabParameterList(cabParameterActive).cabIndividualPartsList
                ' singlePartFilters carries this record's names for the filter delegates used in the
                ' lookups below.
                singlePartFilters = New IndividualPartFilter(singlePartFilters)
                ' Record fields by index: 0 name suffix, 1 width, 2 height, 3 panel, 4–7 veneer
                ' and surface names, 8–11 edges, 16 copy count. A record needs at least 17 fields;
                ' Val turns non-numeric text into 0.
                Dim einzelInfos() As String = Split(s, ";")
                Dim strEinzelteil As String = strEinzelteilMarker & einzelInfos(0)
                Dim einzelWidth As Double = Val(einzelInfos(1))
                Dim einzelHeight As Double = Val(einzelInfos(2))
                ' With the swap flag set to "1", "_-_" is swapped for a placeholder while the
                ' panel name is cut, then restored in both the field and the name.
                If iniHHOSSwapDash = "1" Then
                    einzelInfos(3) = Replace(einzelInfos(3), "_-_", "$_$", 1, -1)
                End If
                ' The panel name is the text before the first " - ". "Oak - white" gives "Oak".
                ' The appended " - " makes InStr always find a match, so a field without a
                ' separator is kept whole.
                singlePartFilters.einzelName = Trim(Mid(einzelInfos(3), 1, InStr(einzelInfos(3) & " - ", " - ") - 1))
                If iniHHOSSwapDash = "1" Then
                    einzelInfos(3) = Replace(einzelInfos(3), "$_$", "_-_", 1, -1)
                    singlePartFilters.einzelName = Replace(singlePartFilters.einzelName, "$_$", "_-_", 1, -1)
                End If
                ' These fields are cut at the first plain "-", so "V1-abc" gives "V1" and a name
                ' that itself contains a hyphen loses its tail.
                Dim einzelPVL As String = Trim(Mid(einzelInfos(4), 1, InStr(einzelInfos(4) & " - ", "-") - 1))
                Dim einzelPVR As String = Trim(Mid(einzelInfos(5), 1, InStr(einzelInfos(5) & " - ", "-") - 1))
                Dim einzelPLO As String = Trim(Mid(einzelInfos(6), 1, InStr(einzelInfos(6) & " - ", "-") - 1))
                Dim einzelPLU As String = Trim(Mid(einzelInfos(7), 1, InStr(einzelInfos(7) & " - ", "-") - 1))
                singlePartFilters.einzelEdgeL = Trim(Mid(einzelInfos(8), 1, InStr(einzelInfos(8) & " - ", "-") - 1))
                singlePartFilters.einzelEdgeO = Trim(Mid(einzelInfos(9), 1, InStr(einzelInfos(9) & " - ", "-") - 1))
                singlePartFilters.einzelEdgeR = Trim(Mid(einzelInfos(10), 1, InStr(einzelInfos(10) & " - ", "-") - 1))
                singlePartFilters.einzelEdgeU = Trim(Mid(einzelInfos(11), 1, InStr(einzelInfos(11) & " - ", "-") - 1))
                ' Used as a loop count, not a size: each unit draws one more copy, 100 apart in
                ' the third coordinate, and 0 draws none.
                Dim einzelThick As Double = Val(einzelInfos(16))

                ' Only the first matching panel and the first matching edge per side are used.
                Dim einzelPanel As List(Of Panels) = cabPanelList.Where(AddressOf singlePartFilters.matchesPanel).ToList()

                Dim einzelEL As List(Of Edges) = cabEdgeList.Where(AddressOf singlePartFilters.matchesEdgeL).ToList()
                Dim einzelEO As List(Of Edges) = cabEdgeList.Where(AddressOf singlePartFilters.matchesEdgeO).ToList()
                Dim einzelER As List(Of Edges) = cabEdgeList.Where(AddressOf singlePartFilters.matchesEdgeR).ToList()
                Dim einzelEU As List(Of Edges) = cabEdgeList.Where(AddressOf singlePartFilters.matchesEdgeU).ToList()
                If einzelPanel.Count > 0 Then
                    Dim einzelMaterialName As String
                    Dim einzelColor As Color
                    ' A textured panel is named by its texture. An untextured one is named
                    ' "ARGB_a_r_g_b" from its colour, so A255 R200 G10 B0 gives
                    ' "ARGB_255_200_10_0".
                    If einzelPanel(0).panelTexture <> "" Then
                        einzelMaterialName = einzelPanel(0).panelTexture
                    Else
                        einzelColor = einzelPanel(0).panelRGB
                    End If
                    Dim einzelMaterialName2 As String

                    If einzelMaterialName = "" Then
                        einzelMaterialName2 = "ARGB_" & einzelColor.A & "_" & einzelColor.R & "_" & einzelColor.G & "_" & einzelColor.B
                    Else
                        einzelMaterialName2 = einzelMaterialName
                    End If
                    ' Part types are looked up by the panel name. A new entry gets partTypeID
                    ' equal to its list index, and the else branch relies on that when it uses
                    ' partTypeID as the index into partType.
                    Dim einzelPartTypeList As List(Of PartTypes) = cabParameterList(cabParameterActive).partType.Where(AddressOf singlePartFilters.matchesPartType).ToList()
                    Dim kpt As Integer
                    If einzelPartTypeList.Count = 0 Then
                        cabParameterList(cabParameterActive).partType.Add(New PartTypes(1, singlePartFilters.einzelName, einzelMaterialName, einzelPanel(0).panelThickness, 899))
                        kpt = cabParameterList(cabParameterActive).partType.Count - 1
                        cabParameterList(cabParameterActive).partType(kpt).partTypeID = kpt
                        ' An empty veneer or surface name gives that slot a new blank object
                        ' before the names are written into it below.
                        If einzelPVL = "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeVeneerInside = New Veneers("", 0, "", 0)
                        End If
                        If einzelPVR = "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeVeneerOutside = New Veneers("", 0, "", 0)
                        End If
                        If einzelPLO = "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeSurfaceInside = New Surfaces("", 0, "", 0)
                        End If
                        If einzelPLU = "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeSurfaceOutside = New Surfaces("", 0, "", 0)
                        End If
                    Else
                        kpt = einzelPartTypeList(0).partTypeID
                        If einzelPVL = "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeVeneerInside = New Veneers("", 0, "", 0)
                        End If
                        If einzelPVR = "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeVeneerOutside = New Veneers("", 0, "", 0)
                        End If
                        If einzelPLO = "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeSurfaceInside = New Surfaces("", 0, "", 0)
                        End If
                        If einzelPLU = "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeSurfaceOutside = New Surfaces("", 0, "", 0)
                        End If
                    End If
                    ' The chosen part-type index is left in a shared field.
                    partTypeIDEinzelteil = kpt
                    ' The cabinet angle is forced to 0 while the single parts are drawn and
                    ' restored afterwards, and cabWall is saved and restored around the loop as
                    ' well.
                    Dim zAngleOld As Double = cabParameterList(cabParameterActive).cabAngleZprop
                    Dim cabWallOld As Integer = cabParameterList(cabParameterActive).cabWall
                    cabParameterList(cabParameterActive).cabAngleZprop = 0
                    For i1 As Integer = 0 To einzelThick - 1
                        cabParameterList(cabParameterActive).partType(kpt).partTypePanel.panelName = singlePartFilters.einzelName
                        cabParameterList(cabParameterActive).partType(kpt).partTypePanel.panelRGB = einzelPanel(0).panelRGB
                        cabParameterList(cabParameterActive).partType(kpt).partTypePanel.panelTexture = einzelPanel(0).panelTexture
                        cabParameterList(cabParameterActive).partType(kpt).partTypeMaterialName = einzelMaterialName2
                        cabParameterList(cabParameterActive).partType(kpt).partTypeVeneerInside.veneerName = einzelPVL
                        cabParameterList(cabParameterActive).partType(kpt).partTypeVeneerOutside.veneerName = einzelPVR
                        cabParameterList(cabParameterActive).partType(kpt).partTypeSurfaceInside.surfaceName = einzelPLO
                        cabParameterList(cabParameterActive).partType(kpt).partTypeSurfaceOutside.surfaceName = einzelPLU
                        ' Edge letters map to sides as L→front, O→back, U→right, R→left. Thickness
                        ' comes from the first matching edge and is left unchanged when none
                        ' matches.
                        cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeFront.edgeName = singlePartFilters.einzelEdgeL
                        cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeBack.edgeName = singlePartFilters.einzelEdgeO
                        cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeRight.edgeName = singlePartFilters.einzelEdgeU
                        cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeLeft.edgeName = singlePartFilters.einzelEdgeR
                        If einzelEL.Count > 0 Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeFront.edgeThickness = einzelEL(0).edgeThickness
                        End If
                        If einzelEO.Count > 0 Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeBack.edgeThickness = einzelEO(0).edgeThickness
                        End If

                        If einzelER.Count > 0 Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeLeft.edgeThickness = einzelER(0).edgeThickness
                        End If

                        If einzelEU.Count > 0 Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeRight.edgeThickness = einzelEU(0).edgeThickness
                        End If

                        ' A texture is copied only when the edge name is non-empty and matched;
                        ' otherwise the side's texture is cleared.
                        If einzelEL.Count > 0 And singlePartFilters.einzelEdgeL <> "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeFront.edgeTexture = einzelEL(0).edgeTexture
                        Else
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeFront.edgeTexture = ""
                        End If
                        If einzelEO.Count > 0 And singlePartFilters.einzelEdgeO <> "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeBack.edgeTexture = einzelEO(0).edgeTexture
                        Else
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeBack.edgeTexture = ""
                        End If
                        If einzelEU.Count > 0 And singlePartFilters.einzelEdgeU <> "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeRight.edgeTexture = einzelEU(0).edgeTexture
                        Else
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeRight.edgeTexture = ""
                        End If
                        If einzelER.Count > 0 And singlePartFilters.einzelEdgeR <> "" Then
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeLeft.edgeTexture = einzelER(0).edgeTexture
                        Else
                            cabParameterList(cabParameterActive).partType(kpt).partTypeEdgeLeft.edgeTexture = ""
                        End If

                        ' Cabinets are separated by cabParameterActive·2000 in the second
                        ' coordinate (cabinet 2 gives 4000) and copies by 100·i1. The part type
                        ' index is passed twice, as kpt and as 10000 + kpt, e.g. 10003 for kpt 3.
                        drawPart(ypositionBottom, cabParameterActive * 2000, 100 * i1, einzelWidth, einzelHeight, einzelPanel(0).panelThickness, 1, strEinzelteil, "XY", 0, 0, kpt, 10000 + kpt)
                    Next
                    cabParameterList(cabParameterActive).cabWall = cabWallOld
                    cabParameterList(cabParameterActive).cabAngleZprop = zAngleOld
                    ypositionBottom = ypositionBottom + einzelWidth + 250
                End If
            Next
        End If
    End Sub
End Module
