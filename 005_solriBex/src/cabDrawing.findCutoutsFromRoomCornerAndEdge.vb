' Cuts notches into a panel's outline wherever a room obstacle meets it, and then draws the boards
' that frame each notch. The one method reads the room's obstacle list, plus an optional strip
' built from form input, and tests each obstacle against every edge of the panel's top outline. It
' edits the top and bottom vertex lists in place, making each change at the same index in both
' lists. Each geometric case leaves a code in hbh01, and after the edge pass that code selects
' which cover-up parts drawPart creates. All other inputs come from shared module state: the
' active cabinet in cabParameterList, the room size fields and controls on the TelteDex2017 form.
Partial Module cabDrawing

    ''' <summary>
    ''' Edits polygonTopList and polygonBottomList in place, so the caller's lists carry the notches
    ''' afterwards. Both lists must have the same length and matching vertex order, because each
    ''' change is made at the same index in both. posX..panelLZ give the panel's box,
    ''' partOrientation its plane, and panelAreaID an index into the active cabinet's cabAreaList.
    ''' Nothing is cut or drawn unless calcOrientation is "XYZ", since every cutting and drawing
    ''' test below requires it. The full-length pre-pass can leave the method early, and then later
    ''' obstacles are skipped.
    ''' </summary>
    Public Sub findCutoutsFromRoomCornerAndEdge(polygonTopList As List(Of vec3DTC), polygonBottomList As List(Of vec3DTC), partOrientation As String, posX As Double, posY As Double, posZ As Double, panelLX As Double, panelLY As Double, panelLZ As Double, panelName As String, panelAreaID As Integer, calcOrientation As String)
        Dim polyX1, polyX2, polyY1, polyY2, polyZ1, polyZ2 As Double
        Dim chimX1, chimX2, chimY1, chimY2, chimZ1, chimZ2 As Double
        Dim pID2, hbh01 As Integer
        Dim notchX1, notchX2, notchY2 As Double
        ' The clearance that widens notches starts as the thickness of partType(40) of the active
        ' cabinet. The same partThicknessCabTop value also sizes every cover-up board drawn at the
        ' end.
        Dim partThicknessCabTop = cabParameterList(cabParameterActive).partType(40).partTypeThickness
        Dim partThicknessCutout = partThicknessCabTop
        Dim pminX, pmaxX, pminY, pmaxY, pminZ, pmaxZ As Double
        Dim partOrientationTyp As String

        ' These panels leave the lists unchanged: those of a rotated cabinet (cabPosAngle above
        ' 0), nameCoverUp panels, parts whose name starts with strEinzelteilMarker, and the
        ' M3DingSK panel.
        If cabParameterList(cabParameterActive).cabPosAngle > 0 Then Exit Sub
        If panelName = cabConstants.nameCoverUp Or panelName.StartsWith(strEinzelteilMarker) Then Exit Sub 'bei den sticks auch keine Aussparung
        If panelName = "M3DingSK" Then
            Exit Sub
        End If

        ' partOrientationTyp maps a vertical panel's plane through the cabinet's Z rotation. At 0
        ' degrees the panel keeps its plane; at 90 or 270 degrees the YZ and XZ planes swap. For
        ' horizontal panels or any other angle it stays unassigned, so neither the YZ nor the XZ
        ' branch below matches.
        If partOrientation = "ZY" Or partOrientation = "YZ" Then
            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                partOrientationTyp = "YZ"
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                partOrientationTyp = "XZ"
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                partOrientationTyp = "XZ"
            End If
        ElseIf partOrientation = "ZX" Or partOrientation = "XZ" Then
            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                partOrientationTyp = "XZ"
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                partOrientationTyp = "YZ"
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                partOrientationTyp = "YZ"
            End If
        End If

        ' Obstacles are gathered in a fresh list, so the synthetic strip added below exists only
        ' for this call. The global chimneys list is not extended.
        Dim chimneyListTemp = New List(Of roomParameters.roomChimney)
        For i = 0 To chimneys.Count - 1
            chimneyListTemp.Add(chimneys(i))
        Next
        If TelteDex2017.CheckBoxItem45.Checked Then '2 cutouts from corners
            ' At 0 degrees the strip runs the full room width along Y = 0. It reaches back to
            ' -TextBoxItem91 in Y and rises TextBoxItem90 from Z = 0. Val returns 0 for text that
            ' does not start with a number, which yields a zero-sized strip.
            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                chimneyListTemp.Add(New roomParameters.roomChimney)
                chimneyListTemp.Last.chimneyDrawingDepth = 0
                chimneyListTemp.Last.chimneyID = 1
                chimneyListTemp.Last.chimneyLX = roomWidth
                chimneyListTemp.Last.chimneyLY = Val(TelteDex2017.TextBoxItem91.Text)
                chimneyListTemp.Last.chimneyLZ = Val(TelteDex2017.TextBoxItem90.Text)
                chimneyListTemp.Last.chimneyNoCutout = False
                chimneyListTemp.Last.chimneyPosX = 0
                chimneyListTemp.Last.chimneyPosY = -Val(TelteDex2017.TextBoxItem91.Text)
                chimneyListTemp.Last.chimneyPosZ = 0
                chimneyListTemp.Last.chimneyWallID = 2
            End If
            ' At 270 degrees the strip is TextBoxItem91 wide in X, starting at X = 0. In Y it
            ' covers the whole of roomDepth1, from -roomDepth1 up to 0.
            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                chimneyListTemp.Add(New roomParameters.roomChimney)
                chimneyListTemp.Last.chimneyDrawingDepth = 0
                chimneyListTemp.Last.chimneyID = 1
                chimneyListTemp.Last.chimneyLX = Val(TelteDex2017.TextBoxItem91.Text)
                chimneyListTemp.Last.chimneyLY = roomDepth1
                chimneyListTemp.Last.chimneyLZ = Val(TelteDex2017.TextBoxItem90.Text)
                chimneyListTemp.Last.chimneyNoCutout = False
                chimneyListTemp.Last.chimneyPosX = 0
                chimneyListTemp.Last.chimneyPosY = -roomDepth1
                chimneyListTemp.Last.chimneyPosZ = 0
                chimneyListTemp.Last.chimneyWallID = 1
            End If
            ' At 90 degrees the strip sits at the far end of the room, from roomWidth -
            ' TextBoxItem91 to roomWidth in X. Wall 3 makes the loop below read chimneyPosY as the
            ' upper Y bound, so posY 0 with depth roomDepth2 spans -roomDepth2 to 0.
            If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                chimneyListTemp.Add(New roomParameters.roomChimney)
                chimneyListTemp.Last.chimneyDrawingDepth = 0
                chimneyListTemp.Last.chimneyID = 1
                chimneyListTemp.Last.chimneyLX = Val(TelteDex2017.TextBoxItem91.Text)
                chimneyListTemp.Last.chimneyLY = roomDepth2
                chimneyListTemp.Last.chimneyLZ = Val(TelteDex2017.TextBoxItem90.Text)
                chimneyListTemp.Last.chimneyNoCutout = False
                chimneyListTemp.Last.chimneyPosX = roomWidth - Val(TelteDex2017.TextBoxItem91.Text)
                chimneyListTemp.Last.chimneyPosY = 0
                chimneyListTemp.Last.chimneyPosZ = 0
                chimneyListTemp.Last.chimneyWallID = 3
            End If
        End If

        ' Each obstacle starts with hbh01 at 0 and the clearance back at full thickness, so one
        ' obstacle's code or zero clearance cannot reach the next obstacle's cover-up parts. The
        ' vertex lists are not reset, so every earlier obstacle's notches are already in the
        ' outline when the next obstacle is tested.
        For i2 = 0 To chimneyListTemp.Count - 1
            hbh01 = 0
            partThicknessCutout = partThicknessCabTop
            chimX1 = chimneyListTemp(i2).chimneyPosX
            chimX2 = chimneyListTemp(i2).chimneyPosX + chimneyListTemp(i2).chimneyLX
            ' The obstacle box is turned into min/max corners. Obstacles on wall 3 store posY as
            ' their upper Y edge and grow toward negative Y; all others grow upward from posY. For
            ' example, posY 0 with LY 400 on wall 3 gives Y from -400 to 0.
            If chimneyListTemp(i2).chimneyWallID = 3 Then
                chimY1 = chimneyListTemp(i2).chimneyPosY - chimneyListTemp(i2).chimneyLY
                chimY2 = chimneyListTemp(i2).chimneyPosY
            Else
                chimY1 = chimneyListTemp(i2).chimneyPosY
                chimY2 = chimneyListTemp(i2).chimneyPosY + chimneyListTemp(i2).chimneyLY
            End If
            chimZ1 = chimneyListTemp(i2).chimneyPosZ
            chimZ2 = chimneyListTemp(i2).chimneyPosZ + chimneyListTemp(i2).chimneyLZ

            ' An obstacle whose far Y edge lies exactly on 0 is stretched to 1. Strict tests
            ' against panel edges at Y = 0, such as chimY2 > polyY2, then count it as reaching
            ' past them. All three synthetic strips end at Y = 0.
            If chimY2 = 0 Then chimY2 = 1
            ' Values are rounded to two decimals, and several edge tests below compare them
            ' against Math.Round(..., 2) panel coordinates. roomDepth1 is written back to the
            ' shared field, so it stays rounded for all later code.
            chimY1 = Math.Round(chimY1, 2)
            chimY2 = Math.Round(chimY2, 2)
            roomDepth1 = Math.Round(roomDepth1, 2)
            ' This decides whether boards are drawn around the obstacle. A chimneyCoverUp of 1
            ' forces yes, 2 forces no, and any other value defers to the form's CheckBoxItem15.
            ' When boards are off, the notches that would take clearance are cut tight instead.
            Dim displayCutouts = False
            If chimneyListTemp(i2).chimneyCoverUp = 1 Then
                displayCutouts = True
            ElseIf chimneyListTemp(i2).chimneyCoverUp = 2 Then
                displayCutouts = False
            Else
                displayCutouts = TelteDex2017.CheckBoxItem15.Checked
            End If

            ' This pre-pass handles a horizontal panel that the obstacle covers over its full
            ' height from posZ to posZ + panelLZ. If the obstacle spans one full side of the
            ' panel, the panel is shortened instead of notched. Wall panels and obstacles flagged
            ' chimneyNoCutout skip the pre-pass.
            If chimneyListTemp(i2).chimneyNoCutout = False And calcOrientation = "XYZ" And (partOrientation = "XY" Or partOrientation = "YX") And chimZ1 <= posZ And chimZ2 >= posZ + panelLZ And panelName <> cabConstants.nameWall Then
                '------------------------------------
                Dim px, pxp, py, pyp As Double
                px = posX
                pxp = panelLX
                py = posY
                pyp = panelLY
                ' At 270 degrees the panel footprint is moved into the room's frame and X and Y
                ' swap roles. The X start becomes posY + panelLY with length panelLY. The Y start
                ' becomes posX - roomDepth1 with length panelLX.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    px = py + pyp
                    pxp = panelLY
                    py = -roomDepth1 + posX
                    pyp = panelLX
                End If
                ' The four tests decide which side of the panel the obstacle covers across its
                ' full extent. The first and third leave the panel to the edge pass below. The
                ' second and fourth trim the panel and then end the method.
                If chimX1 <= px And chimX2 >= px + pxp And chimY1 <= py And chimY2 < py + pyp Then
                    '--------do nothing
                ElseIf chimX1 <= px And chimX2 >= px + pxp And chimY1 > py And chimY2 >= py + pyp Then
                    ' Here the obstacle spans the full panel width and starts inside its depth, so
                    ' every vertex with Y beyond chimY1 is pulled back to chimY1 in both lists.
                    ' For example, a panel from Y -500 to 0 and an obstacle from -200 to 1 leave a
                    ' panel from -500 to -200. Exit Sub then ends the whole call, so later
                    ' obstacles are neither cut nor framed.
                    For i = 0 To polygonTopList.Count - 1
                        If polygonTopList(i).y > chimY1 Then
                            polygonTopList(i).y = chimY1
                            polygonBottomList(i).y = chimY1
                        End If
                    Next
                    Exit Sub
                ElseIf chimX1 > px And chimX2 >= px + pxp And chimY1 <= py And chimY2 >= py + pyp Then
                    '--------do nothing
                ElseIf chimX1 <= px And chimX2 < px + pxp And chimY1 <= py And chimY2 >= py + pyp Then
                    ' Here the obstacle covers the panel's whole depth and its low-X side up to
                    ' chimX2. Every vertex with X below chimX2 is pushed to chimX2, which shortens
                    ' the panel from that side. Like the branch above, this leaves the method at
                    ' once, skipping any remaining obstacles.
                    For i = 0 To polygonTopList.Count - 1
                        If polygonTopList(i).x < chimX2 Then
                            polygonTopList(i).x = chimX2
                            polygonBottomList(i).x = chimX2
                        End If
                    Next
                    Exit Sub
                End If
            End If

            ' In the edge pass, vertex i and the next vertex form an edge, and the last vertex
            ' closes back to vertex 0; pID2 is the index of the edge's end vertex. A Visual Basic
            ' For loop fixes its bound when it starts. So vertices inserted for one edge are
            ' visited as the following edges, and vertices pushed past the original count are not
            ' reached for this obstacle.
            For i = 0 To polygonTopList.Count - 1
                pID2 = i + 1
                ' On the closing edge pID2 is 0, so any branch that moves pID2 moves vertex 0 in
                ' that case.
                If i = polygonTopList.Count - 1 Then
                    polyX1 = polygonTopList(i).x
                    polyY1 = polygonTopList(i).y
                    polyZ1 = polygonTopList(i).z
                    polyX2 = polygonTopList(0).x
                    polyY2 = polygonTopList(0).y
                    polyZ2 = polygonTopList(0).z
                    pID2 = 0
                Else
                    polyX1 = polygonTopList(i).x
                    polyY1 = polygonTopList(i).y
                    polyZ1 = polygonTopList(i).z
                    polyX2 = polygonTopList(i + 1).x
                    polyY2 = polygonTopList(i + 1).y
                    polyZ2 = polygonTopList(i + 1).z
                End If

                ' These edge bounds from minWert/maxWert are used where the tests ignore the
                ' edge's direction. Where direction matters, the tests use polyX1/polyX2 and the
                ' other raw coordinates instead.
                pminX = minWert(polyX1, polyX2)
                pmaxX = maxWert(polyX1, polyX2)
                pminY = minWert(polyY1, polyY2)
                pmaxY = maxWert(polyY1, polyY2)
                pminZ = minWert(polyZ1, polyZ2)
                pmaxZ = maxWert(polyZ1, polyZ2)
                If chimneyListTemp(i2).chimneyNoCutout = False Then

                    ' This branch handles horizontal panels. The obstacle must span the panel's
                    ' thickness, from the bottom list's first Z up to the top list's first Z, so
                    ' it cuts straight through. Wall panels and both Sockelfuss names are
                    ' excluded.
                    If calcOrientation = "XYZ" And (partOrientation = "XY" Or partOrientation = "YX") And chimZ1 <= polygonBottomList(0).z And chimZ2 >= polygonTopList(0).z And panelName <> cabConstants.nameWall And panelName <> cabConstants.nameSockelfuss And panelName <> "Sockelfuss" Then
                        ' Panels named nameBodenOben, nameBodenUnten, nameBenchtop or
                        ' nameDrawerboxBottom are notched tight, with no clearance. A
                        ' nameZwischenBoden panel is notched tight too when chimZ1 lies above the
                        ' edge's end Z or chimZ2 below its start Z.
                        If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or (panelName = cabConstants.nameZwischenBoden And (chimZ1 > polyZ2 Or chimZ2 < polyZ1)) Or panelName = cabConstants.nameBenchtop Or panelName = cabConstants.nameDrawerboxBottom Then
                            ' Once set to 0 here, the clearance stays 0 for every later edge
                            ' of this obstacle. It is set back to partThicknessCabTop when the
                            ' next obstacle starts; the sokelTemp branch below only undoes its
                            ' own change.
                            partThicknessCutout = 0
                        End If
                        ' When no cover-ups will be drawn for this obstacle, the clearance is
                        ' dropped as well, whatever the panel type.
                        If displayCutouts = False Then
                            partThicknessCutout = 0
                        End If

                        ' Here the obstacle sits strictly inside an edge running toward lower X
                        ' (the X tests force polyX1 > polyX2) and reaches past it in Y. A
                        ' four-vertex rectangular notch is inserted after vertex i, widened by the
                        ' clearance on both sides and at its depth. The closing edge is excluded
                        ' because i + 1 is read directly. Example: edge (600,0)→(0,0), obstacle X
                        ' 200..400, Y -100..1, clearance 19 gives (419,0), (419,-119), (181,-119),
                        ' (181,0).
                        If chimX1 > polyX2 And chimX2 < polyX1 And chimY1 < polyY1 And chimY2 >= polyY2 And i < polygonTopList.Count - 1 Then
                            Dim zpoly11, zpoly12 As Double
                            Dim zpoly21, zpoly22 As Double
                            ' The edge may slope in Z, so each notch corner takes its Z by linear
                            ' interpolation along X, separately for the top and bottom lists.
                            ' zpoly11 is the value at chimX2 and zpoly12 the value at chimX1. For
                            ' example, top Z of 20 at X 600 and 40 at X 0 give zpoly11 = 20 + 20 ×
                            ' (600 − 400) / 600 ≈ 26.67 for chimX2 = 400. For an obstacle of
                            ' non-negative width the divisor is never zero.
                            zpoly11 = polygonTopList(i).z + (polygonTopList(i + 1).z - polygonTopList(i).z) * ((polyX1 - chimX2) / (polyX1 - polyX2))
                            zpoly12 = polygonTopList(i).z + (polygonTopList(i + 1).z - polygonTopList(i).z) * ((polyX1 - chimX1) / (polyX1 - polyX2))
                            zpoly21 = polygonBottomList(i).z + (polygonBottomList(i + 1).z - polygonBottomList(i).z) * ((polyX1 - chimX2) / (polyX1 - polyX2))
                            zpoly22 = polygonBottomList(i).z + (polygonBottomList(i + 1).z - polygonBottomList(i).z) * ((polyX1 - chimX1) / (polyX1 - polyX2))

                            polygonTopList.Insert(i + 1, New vec3DTC(chimX2 + partThicknessCutout, polyY2, zpoly11, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 2, New vec3DTC(chimX2 + partThicknessCutout, chimY1 - partThicknessCutout, zpoly11, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 3, New vec3DTC(chimX1 - partThicknessCutout, chimY1 - partThicknessCutout, zpoly12, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 4, New vec3DTC(chimX1 - partThicknessCutout, polyY2, zpoly12, polygonTopList(i).edgePosition))

                            ' The bottom vertices mirror the top ones at the same indices. In this
                            ' branch every inserted vertex in both lists copies edgePosition from
                            ' the top list's vertex i, which the inserts after it leave in place.
                            polygonBottomList.Insert(i + 1, New vec3DTC(chimX2 + partThicknessCutout, polyY2, zpoly21, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 2, New vec3DTC(chimX2 + partThicknessCutout, chimY1 - partThicknessCutout, zpoly21, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 3, New vec3DTC(chimX1 - partThicknessCutout, chimY1 - partThicknessCutout, zpoly22, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 4, New vec3DTC(chimX1 - partThicknessCutout, polyY2, zpoly22, polygonTopList(i).edgePosition))
                            ' hbh01 = 1 selects the three-board frame further down. For
                            ' nameZwischenBoden it is set only when the obstacle starts at or
                            ' above the edge's start Z.
                            If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or (panelName = cabConstants.nameZwischenBoden And chimZ1 >= polyZ1) Then
                                hbh01 = 1
                            End If
                        ElseIf chimX1 > polyX2 And chimX1 < polyX1 And chimX2 >= polyX1 And chimY1 < polyY1 And chimY2 >= polyY2 And (polyY1 = posY + panelLY And cabParameterList(cabParameterActive).cabAngleZprop = 0 Or polyX1 = roomWidth + (posY + panelLY) And cabParameterList(cabParameterActive).cabAngleZprop = 90) Then
                            Dim sokelTemp = partThicknessCutout
                            ' In area 1 of a cabinet whose bottom is deleted, a nameZwischenBoden
                            ' panel takes this step with no clearance.
                            If panelName = cabConstants.nameZwischenBoden And panelAreaID = 1 And cabParameterList(cabParameterActive).bottomDeleted = True Then
                                partThicknessCutout = 0
                            End If
                            If displayCutouts = False Then
                                partThicknessCutout = 0
                            End If
                            polygonTopList(i).y = chimY1 - partThicknessCutout
                            polygonTopList.Insert(i + 1, New vec3DTC(chimX1 - partThicknessCutout, chimY1 - partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 2, New vec3DTC(chimX1 - partThicknessCutout, polyY2, polygonTopList(i).z, polygonTopList(i).edgePosition))

                            polygonBottomList(i).y = chimY1 - partThicknessCutout
                            polygonBottomList.Insert(i + 1, New vec3DTC(chimX1 - partThicknessCutout, chimY1 - partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 2, New vec3DTC(chimX1 - partThicknessCutout, polyY2, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            ' For these panels, hbh01 = 2 is set and the edge's start X and end Y
                            ' are kept in notchX1 and notchY2. The 90-degree cover-up branch for
                            ' code 2 sizes its boards from them.
                            If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or panelName = cabConstants.nameZwischenBoden Then
                                hbh01 = 2
                                notchX1 = polyX1
                                notchY2 = polyY2
                            End If
                            partThicknessCutout = sokelTemp
                            '------------panelnotleft cs---------------
                        ElseIf chimX1 <= pminX And chimX2 < pmaxX And chimX2 > pminX And chimY1 < pmaxY And chimY2 >= pminY And (polyY1 = posY + panelLY And cabParameterList(cabParameterActive).cabAngleZprop = 0 Or polyY1 = posX + panelLX - Math.Round(roomDepth1, 2) And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            ' pID2 is moved before the inserts. The inserts at i + 1 and i + 2
                            ' then shift that vertex two places on, except on the closing edge,
                            ' where it stays at index 0.
                            polygonTopList(pID2).y = chimY1 - partThicknessCutout
                            polygonTopList.Insert(i + 1, New vec3DTC(chimX2 + partThicknessCutout, polyY2, polygonTopList(i).z, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 2, New vec3DTC(chimX2 + partThicknessCutout, chimY1 - partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))

                            polygonBottomList(pID2).y = chimY1 - partThicknessCutout
                            polygonBottomList.Insert(i + 1, New vec3DTC(chimX2 + partThicknessCutout, polyY2, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 2, New vec3DTC(chimX2 + partThicknessCutout, chimY1 - partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or panelName = cabConstants.nameZwischenBoden Then
                                hbh01 = 3
                            End If
                        ElseIf chimX1 <= polyX1 And chimX2 > polyX2 And chimX2 > polyX1 And chimY1 <= polyY2 And chimY2 >= polyY2 And Math.Round(polyY1, 2) = Math.Round(posX + panelLX - roomDepth1, 2) And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            polygonTopList(pID2).y = chimY2 + partThicknessCutout
                            polygonTopList.Insert(pID2 + 1, New vec3DTC(chimX2 + partThicknessCutout, chimY2 + partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(pID2 + 2, New vec3DTC(chimX2 + partThicknessCutout, polyY2, polygonTopList(i).z, polygonTopList(i).edgePosition))

                            polygonBottomList(pID2).y = chimY2 + partThicknessCutout
                            polygonBottomList.Insert(pID2 + 1, New vec3DTC(chimX2 + partThicknessCutout, chimY2 + partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(pID2 + 2, New vec3DTC(chimX2 + partThicknessCutout, polyY2, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or panelName = cabConstants.nameZwischenBoden Then
                                hbh01 = 3
                            End If
                            '------------panel corner - left cs---------------
                        ElseIf chimX1 <= polyX1 And chimX2 > polyX2 And chimX2 > polyX1 And chimY1 > polyY2 And chimY2 > polyY1 And Math.Round(polyY1, 2) = Math.Round(posX + panelLX - roomDepth1, 2) And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            If polyY1 > polyY2 And chimY1 > polyY1 Then

                            Else
                                ' Vertex i moves to chimX2 plus the clearance. The two inserts
                                ' then drop to chimY1 less the clearance and return along that
                                ' line to polyX1.
                                polygonTopList(i).x = chimX2 + partThicknessCutout
                                polygonTopList.Insert(i + 1, New vec3DTC(chimX2 + partThicknessCutout, chimY1 - partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(polyX1, chimY1 - partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))

                                polygonBottomList(i).x = chimX2 + partThicknessCutout
                                polygonBottomList.Insert(i + 1, New vec3DTC(chimX2 + partThicknessCutout, chimY1 - partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(polyX1, chimY1 - partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or panelName = cabConstants.nameZwischenBoden Then
                                    hbh01 = 3
                                End If
                            End If
                        ElseIf chimY1 > polyY2 And chimY2 < polyY1 And chimX1 <= polyX1 And chimX2 > polyX2 And (polyX1 = posX And cabParameterList(cabParameterActive).cabAngleZprop = 0 Or polyX1 = -1 * (posY + panelLY) And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            ' With cabWall = 1, a nameFachBoden panel gets the pocket widened by
                            ' the clearance on every side. Every other panel gets the pocket at
                            ' the obstacle's exact size.
                            If cabParameterList(cabParameterActive).cabWall = 1 And panelName = cabConstants.nameFachBoden Then
                                '------------panel inner fach - left cs with wall---------------
                                polygonTopList(i).y = polygonTopList(i).y
                                polygonTopList.Insert(i + 1, New vec3DTC(polyX1, chimY2 + partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(chimX2 + partThicknessCutout, chimY2 + partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 3, New vec3DTC(chimX2 + partThicknessCutout, chimY1 - partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 4, New vec3DTC(polyX1, chimY1 - partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))

                                polygonBottomList.Insert(i + 1, New vec3DTC(polyX1, chimY2 + partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(chimX2 + partThicknessCutout, chimY2 + partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 3, New vec3DTC(chimX2 + partThicknessCutout, chimY1 - partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 4, New vec3DTC(polyX1, chimY1 - partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            Else
                                polygonTopList.Insert(i + 1, New vec3DTC(polyX1, chimY2, polygonTopList(i).z, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(chimX2, chimY2, polygonTopList(i).z, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 3, New vec3DTC(chimX2, chimY1, polygonTopList(i).z, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 4, New vec3DTC(polyX1, chimY1, polygonTopList(i).z, polygonTopList(i).edgePosition))

                                polygonBottomList.Insert(i + 1, New vec3DTC(polyX1, chimY2, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(chimX2, chimY2, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 3, New vec3DTC(chimX2, chimY1, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 4, New vec3DTC(polyX1, chimY1, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            End If
                            If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or panelName = cabConstants.nameZwischenBoden Then
                                hbh01 = 4
                            End If
                        ElseIf chimY1 <= polyY2 And chimY2 < pmaxY And chimY2 > pminY And chimX1 < polyX1 And chimX2 > polyX2 And (polyX1 = posX And cabParameterList(cabParameterActive).cabAngleZprop = 0 Or polyX1 = posY + panelLY And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            '------------panel not in wall front  - left cs---------------
                            polygonTopList(pID2).x = chimX2
                            polygonTopList.Insert(i + 1, New vec3DTC(polyX1, chimY2, polygonTopList(i).z, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 2, New vec3DTC(chimX2, chimY2, polygonTopList(i).z, polygonTopList(i).edgePosition))
                            polygonBottomList(pID2).x = chimX2
                            polygonBottomList.Insert(i + 1, New vec3DTC(polyX1, chimY2, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 2, New vec3DTC(chimX2, chimY2, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            ' After the two inserts, pID2 equal to Count − 3 means the moved
                            ' vertex was the list's last one. Vertex 0 then gets the same X, so
                            ' the closing edge back to vertex 0 runs at X = chimX2.
                            If pID2 = polygonTopList.Count - 3 Then
                                polygonTopList(0).x = chimX2
                                polygonBottomList(0).x = chimX2
                            End If
                            If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or panelName = cabConstants.nameZwischenBoden Then
                                hbh01 = 5
                            End If
                        ElseIf chimY1 > polyY1 And chimY2 < polyY2 And polyY1 < polyY2 And chimX1 < polyX1 And chimX2 >= polyX2 And (polyX1 = posX + panelLX Or cabParameterList(cabParameterActive).cabWall = 2 And polyX1 = roomWidth + (posY + panelLY)) Then
                            polygonTopList.Insert(i + 1, New vec3DTC(polyX1, chimY1 - partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 2, New vec3DTC(chimX1 - partThicknessCutout, chimY1 - partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 3, New vec3DTC(chimX1 - partThicknessCutout, chimY2 + partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 4, New vec3DTC(polyX1, chimY2 + partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))

                            polygonBottomList.Insert(i + 1, New vec3DTC(polyX1, chimY1 - partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 2, New vec3DTC(chimX1 - partThicknessCutout, chimY1 - partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 3, New vec3DTC(chimX1 - partThicknessCutout, chimY2 + partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 4, New vec3DTC(polyX1, chimY2 + partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or panelName = cabConstants.nameZwischenBoden Then
                                hbh01 = 7
                            End If
                        ElseIf chimY1 <= polyY1 And chimY2 > polyY1 And polyY1 < polyY2 And chimX1 < polyX1 And chimX2 >= polyX2 And (polyX1 = posX + panelLX Or cabParameterList(cabParameterActive).cabWall = 2 And polyX2 = roomWidth + (posY + panelLY)) Then
                            If cabParameterList(cabParameterActive).cabWall = 2 And panelName = cabConstants.nameFachBoden Then
                                polygonTopList(i).x = chimX1 - partThicknessCutout
                                polygonTopList.Insert(i + 1, New vec3DTC(chimX1 - partThicknessCutout, chimY2 + partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(polyX2, chimY2 + partThicknessCutout, polygonTopList(i).z, polygonTopList(i).edgePosition))

                                polygonBottomList(i).x = chimX1 - partThicknessCutout
                                polygonBottomList.Insert(i + 1, New vec3DTC(chimX1 - partThicknessCutout, chimY2 + partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(polyX2, chimY2 + partThicknessCutout, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            Else
                                polygonTopList(i).x = chimX1 - partThicknessCutout
                                polygonTopList.Insert(i + 1, New vec3DTC(chimX1 - partThicknessCutout, chimY2, polygonTopList(i).z, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(polyX2 - partThicknessCutout, chimY2, polygonTopList(i).z, polygonTopList(i).edgePosition))

                                polygonBottomList(i).x = chimX1 - partThicknessCutout
                                polygonBottomList.Insert(i + 1, New vec3DTC(chimX1 - partThicknessCutout, chimY2, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(polyX2 - partThicknessCutout, chimY2, polygonBottomList(i).z, polygonTopList(i).edgePosition))
                            End If
                            ' notchX2 keeps the edge's end X for the 90-degree board layout of
                            ' code 6.
                            If panelName = cabConstants.nameBodenOben Or panelName = cabConstants.nameBodenUnten Or panelName = cabConstants.nameZwischenBoden Then
                                hbh01 = 6
                                notchX2 = polyX2
                            End If
                        End If
                        '---partOrientationTyp <> partOrientation----
                    ElseIf calcOrientation = "XYZ" And partOrientationTyp = "YZ" And chimX1 <= polygonBottomList(0).x And chimX2 >= polygonTopList(0).x And panelName <> cabConstants.nameWall Then
                        ' Here the obstacle lies strictly inside the edge's Z span, covers the
                        ' edge in Y, and starts after posY. A pocket reaching back to chimY1 is
                        ' inserted. Example: edge at Y 0 from Z 2000 down to 0, obstacle Y
                        ' -300..1, Z 900..1200 gives (0,1200), (-300,1200), (-300,900), (0,900).
                        If chimZ1 > pminZ And chimZ2 < pmaxZ And chimY1 < pminY And chimY2 >= pmaxY And chimY1 > posY Then
                            polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, polyY2, chimZ2, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY1, chimZ2, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 3, New vec3DTC(polygonTopList(i).x, chimY1, chimZ1, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 4, New vec3DTC(polygonTopList(i).x, polyY2, chimZ1, polygonTopList(i).edgePosition))

                            polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, polyY2, chimZ2, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ2, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 3, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ1, polygonTopList(i).edgePosition))
                            polygonBottomList.Insert(i + 4, New vec3DTC(polygonBottomList(i).x, polyY2, chimZ1, polygonTopList(i).edgePosition))
                            If panelName = cabConstants.nameSeiteLinks Or panelName = cabConstants.nameSeiteRechts Or panelName = cabConstants.nameSichtseiteLinks Or panelName = cabConstants.nameSichtseiteRechts Then
                                hbh01 = 12
                            End If
                        ElseIf chimZ1 > pminZ And chimZ1 < pmaxZ And chimZ2 >= pmaxZ And chimY1 < pmaxY And chimY2 >= pmaxY And (polyY1 = posY + panelLY And cabParameterList(cabParameterActive).cabAngleZprop = 0 Or polyY1 = posX + panelLX - roomDepth1 And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                polygonTopList(i + 1).y = chimY1
                                polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, polyY2, chimZ1, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY1, chimZ1, polygonTopList(i).edgePosition))

                                polygonBottomList(i + 1).y = chimY1
                                polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, polyY2, chimZ1, polygonBottomList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ1, polygonBottomList(i).edgePosition))
                            Else
                                polygonTopList(i).y = chimY1
                                polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, chimY1, chimZ1, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, polyY2, chimZ1, polygonTopList(i).edgePosition))

                                polygonBottomList(i).y = chimY1
                                polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ1, polygonBottomList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, polyY2, chimZ1, polygonBottomList(i).edgePosition))
                            End If

                            If panelName = cabConstants.nameSeiteLinks Or panelName = cabConstants.nameSeiteRechts Or panelName = cabConstants.nameSichtseiteLinks Or panelName = cabConstants.nameSichtseiteRechts Then
                                hbh01 = 11
                            End If
                        ElseIf chimZ1 <= pminZ And chimZ2 < pmaxZ And chimZ2 > pminZ And chimZ1 < pmaxZ And chimY1 < pmaxY And chimY2 >= pminY And polyZ1 <> polyZ2 And (polyY1 = posY + panelLY And cabParameterList(cabParameterActive).cabAngleZprop = 0 Or polyY1 = posX + panelLX - roomDepth1 And panelName <> cabConstants.nameRW And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            polygonTopList(pID2).y = chimY1
                            polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, polyY2, chimZ2, polygonTopList(i).edgePosition))
                            polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY1, chimZ2, polygonTopList(i).edgePosition))

                            polygonBottomList(pID2).y = chimY1
                            polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, polyY2, chimZ2, polygonBottomList(i).edgePosition))
                            polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ2, polygonBottomList(i).edgePosition))

                            If panelName = cabConstants.nameSeiteLinks Or panelName = cabConstants.nameSeiteRechts Or panelName = cabConstants.nameSichtseiteLinks Or panelName = cabConstants.nameSichtseiteRechts Then
                                hbh01 = 10
                            End If
                        ElseIf chimY1 > polyY2 And chimY2 < polyY1 And chimX1 <= polyX1 And chimX2 > polyX2 And (polyX1 = posX And cabParameterList(cabParameterActive).cabAngleZprop = 0 Or polyX1 = posY + panelLY And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            '------do nothing
                        ElseIf chimY1 <= polyY2 And chimY2 > polyY2 And chimX1 < polyX1 And chimX2 > polyX2 And (polyX1 = posX And cabParameterList(cabParameterActive).cabAngleZprop = 0 Or polyX1 = posY + panelLY And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            '------do nothing
                        ElseIf chimZ1 <= pminZ And chimZ2 > pminZ And chimY1 > polyY1 And chimY2 < polyY2 And polyY1 < polyY2 And chimX1 <= polyX1 And chimX2 >= polyX2 And (polyX1 = posX + panelLX And cabParameterList(cabParameterActive).cabAngleZprop = 0) Then
                            '------------panel inner - right cs---------------
                            polygonTopList.Insert(i + 1, New vec3DTC(polyX1, chimY1, polygonTopList(i).z))
                            polygonTopList.Insert(i + 2, New vec3DTC(chimX1, chimY1, polygonTopList(i).z))
                            polygonTopList.Insert(i + 3, New vec3DTC(chimX1, chimY2, polygonTopList(i).z))
                            polygonTopList.Insert(i + 4, New vec3DTC(polyX1, chimY2, polygonTopList(i).z))
                            polygonBottomList.Insert(i + 1, New vec3DTC(polyX1, chimY1, polygonBottomList(i).z))
                            polygonBottomList.Insert(i + 2, New vec3DTC(chimX1, chimY1, polygonBottomList(i).z))
                            polygonBottomList.Insert(i + 3, New vec3DTC(chimX1, chimY2, polygonBottomList(i).z))
                            polygonBottomList.Insert(i + 4, New vec3DTC(polyX1, chimY2, polygonBottomList(i).z))
                        ElseIf chimY1 > polyY1 And chimY2 < polyY2 And polyY1 < polyY2 And chimX1 <= polyX1 And chimX2 >= polyX2 And (Math.Abs(polyX1) = Math.Abs(posY + panelLY) And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            If Not (chimZ1 > posZ + panelLZ) And Not (chimZ1 > posZ And chimZ2 < posZ + panelLZ) And Not (chimZ2 < posZ) Then
                                polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, chimY1, posZ))
                                polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY1, chimZ2))
                                polygonTopList.Insert(i + 3, New vec3DTC(polygonTopList(i).x, chimY2, chimZ2))
                                polygonTopList.Insert(i + 4, New vec3DTC(polygonTopList(i).x, chimY2, posZ))
                                polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, chimY1, posZ))
                                polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ2))
                                polygonBottomList.Insert(i + 3, New vec3DTC(polygonBottomList(i).x, chimY2, chimZ2))
                                polygonBottomList.Insert(i + 4, New vec3DTC(polygonBottomList(i).x, chimY2, posZ))
                            End If
                        ElseIf panelName = cabConstants.nameRW And chimY1 > polyY1 And chimY1 < polyY2 And chimY2 > polyY2 And polyY1 < polyY2 And chimX1 <= polyX1 And chimX2 >= polyX2 And (polyX1 = Math.Abs(posY + panelLY) And chimZ2 < Math.Abs(posZ + panelLZ) And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            polygonTopList(i + 1).y = chimY1
                            polygonBottomList(i + 1).y = chimY1
                            polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY1, chimZ2))
                            polygonTopList.Insert(i + 3, New vec3DTC(polygonTopList(i).x, polyY2, chimZ2))
                            polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ2))
                            polygonBottomList.Insert(i + 3, New vec3DTC(polygonBottomList(i).x, polyY2, chimZ2))
                            i = i + 3
                        ElseIf panelName = cabConstants.nameRW And chimY1 > polyY1 And chimY1 < polyY2 And chimY2 < polyY2 And polyY1 < polyY2 And chimX1 <= polyX1 And chimX2 >= polyX2 And (polyX1 = Math.Abs(posY + panelLY) And chimZ2 < Math.Abs(posZ + panelLZ) And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                            polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, chimY1, posZ))
                            polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY1, chimZ2))
                            polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, chimY1, posZ))
                            polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ2))
                            polygonTopList(i + 3).z = chimZ2
                            polygonBottomList(i + 3).z = chimZ2
                        ElseIf chimY1 < polyY1 And chimY2 > polyY2 And polyY1 > polyY2 And chimX1 <= polyX1 And chimX2 >= polyX2 And (polyX1 = roomWidth + (posY + panelLY) And cabParameterList(cabParameterActive).cabAngleZprop = 90) Then
                            If Not (chimZ1 > posZ + panelLZ) And Not (chimZ2 < posZ) Then
                                ' When the obstacle reaches past the edge's end, a rise at chimY2
                                ' is inserted. The end vertex, shifted to i + 3, is then lifted to
                                ' chimZ2.
                                If chimY1 <= polyY2 And polyY2 < polyY1 Then
                                    polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, chimY2, posZ))
                                    polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY2, chimZ2))
                                    polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, chimY2, posZ))
                                    polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY2, chimZ2))
                                    polygonTopList(i + 3).z = chimZ2
                                    polygonBottomList(i + 3).z = chimZ2
                                ElseIf chimY1 <= polyY1 And chimY2 >= polyY1 And polyY2 < polyY1 Then
                                    polygonTopList(i).z = chimZ2
                                    polygonBottomList(i).z = chimZ2
                                    polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, chimY1, chimZ2))
                                    polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY1, posZ))
                                    polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ2))
                                    polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY1, posZ))
                                Else
                                    ' When the obstacle lies inside the edge, a full pocket is
                                    ' inserted. It runs from chimY2 back to chimY1, in that order
                                    ' because the edge runs toward lower Y.
                                    polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, chimY2, posZ))
                                    polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY2, chimZ2))
                                    polygonTopList.Insert(i + 3, New vec3DTC(polygonTopList(i).x, chimY1, chimZ2))
                                    polygonTopList.Insert(i + 4, New vec3DTC(polygonTopList(i).x, chimY1, posZ))
                                    polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, chimY2, posZ))
                                    polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY2, chimZ2))
                                    polygonBottomList.Insert(i + 3, New vec3DTC(polygonBottomList(i).x, chimY1, chimZ2))
                                    polygonBottomList.Insert(i + 4, New vec3DTC(polygonBottomList(i).x, chimY1, posZ))
                                End If
                            End If
                        ElseIf chimY1 <= polyY1 And chimY2 > polyY1 And polyY1 < polyY2 And chimX1 < polyX1 And chimX2 >= polyX2 And chimZ2 > pmaxZ And polyX1 = Math.Abs(posY + panelLY) And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            polygonTopList(i).z = chimZ2
                            polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, chimY2, chimZ2))
                            polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x, chimY2, polyZ1))
                            polygonBottomList(i).z = chimZ2
                            polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, chimY2, chimZ2))
                            polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x, chimY2, polyZ1))
                        End If

                    ElseIf calcOrientation = "XYZ" And partOrientationTyp = "XZ" And chimY1 <= polygonBottomList(0).y And chimY2 >= polygonTopList(0).y And panelName <> cabConstants.nameWall Then
                        ' Panels built as YZ or ZY that become XZ at 90 degrees get their own
                        ' tests.
                        If (partOrientation = "ZY" Or partOrientation = "YZ") And partOrientationTyp = "XZ" And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            ' Here the obstacle lies strictly inside the edge's Z span and covers
                            ' its X from before pminX. A pocket is inserted from polyX2 toward
                            ' chimX1.
                            If chimZ1 > pminZ And chimZ2 < pmaxZ And chimX1 < pminX And chimX2 >= pmaxX Then
                                polygonTopList.Insert(i + 1, New vec3DTC(polyX2, polygonTopList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(chimX1, polygonTopList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 3, New vec3DTC(chimX1, polygonTopList(i).y, chimZ1, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 4, New vec3DTC(polyX2, polygonTopList(i).y, chimZ1, polygonTopList(i).edgePosition))

                                polygonBottomList.Insert(i + 1, New vec3DTC(polyX2, polygonBottomList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 3, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ1, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 4, New vec3DTC(polyX2, polygonBottomList(i).y, chimZ1, polygonTopList(i).edgePosition))
                            ElseIf chimZ1 > pminZ And chimZ1 < pmaxZ And chimZ2 >= pmaxZ And chimX1 <= pminX And chimX2 < pmaxX And chimX2 > pminX And polyZ1 = posZ + panelLZ Then
                                'hier keine Aktion erforderlich, da bereits genausolange wie die PolygonTop-Liste
                            ElseIf chimZ1 <= pminZ And chimZ2 > pmaxZ And chimZ2 > pminZ And chimX1 <= pminX And chimX2 >= pmaxX And chimX2 >= pminX And polyZ2 = posZ And i < polygonTopList.Count - 1 Then

                            ElseIf partOrientation = "YZ" And chimZ1 <= pminZ And chimZ1 < pmaxZ And chimZ2 > pminZ And chimY2 >= pminY And chimY1 <= pmaxY And chimX2 >= pmaxX And chimX1 > polygonTopList(0).x And polyZ2 = posZ And i = polygonTopList.Count - 1 Then
                                ' The outer test already requires chimX1 > vertex 0's X, so this
                                ' check reduces to chimX2 > vertex 1's X. When it holds, nothing
                                ' is cut.
                                If chimX1 > polygonTopList(0).x And chimX2 > polygonTopList(1).x Then

                                ElseIf chimZ1 < polygonTopList(0).z And chimZ2 > polygonTopList(1).z And chimX2 >= polygonTopList(2).x And chimX1 > polygonTopList(0).x Then
                                    ' Vertices 2 and 3 both move to X = chimX1 in both lists. The
                                    ' outline needs at least four vertices for these fixed
                                    ' indices.
                                    polygonTopList(2).x = chimX1
                                    polygonTopList(3).x = chimX1
                                    polygonBottomList(2).x = chimX1
                                    polygonBottomList(3).x = chimX1
                                Else
                                    ' Otherwise vertex i is lifted to chimZ2, and a drop at chimX1
                                    ' back to polyZ2 is added. Because i is last, the new vertices
                                    ' land at the end of the lists, just before the wrap to vertex
                                    ' 0.
                                    polygonTopList(i).z = chimZ2
                                    polygonTopList.Insert(i + 1, New vec3DTC(chimX1, polygonTopList(i).y, chimZ2))
                                    polygonTopList.Insert(i + 2, New vec3DTC(chimX1, polygonTopList(i).y, polyZ2))

                                    polygonBottomList(i).z = chimZ2
                                    polygonBottomList.Insert(i + 1, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ2))
                                    polygonBottomList.Insert(i + 2, New vec3DTC(chimX1, polygonBottomList(i).y, polyZ2))
                                End If
                            ElseIf partOrientation = "YZ" And chimZ1 <= pminZ And chimZ1 < pmaxZ And chimZ2 > pminZ And chimY2 >= pminY And chimY1 <= pmaxY And chimX2 >= pmaxX And chimX1 > polygonTopList(0).x And polyZ2 = posZ And i = polygonTopList.Count - 2 Then
                                If chimX1 > polygonTopList(1).x And chimX2 > polygonTopList(2).x Then

                                ElseIf chimZ1 < polygonTopList(0).z And chimZ2 > polygonTopList(1).z And chimX2 >= polygonTopList(2).x And chimX1 > polygonTopList(0).x Then
                                    polygonTopList(2).x = chimX1
                                    polygonTopList(3).x = chimX1
                                    polygonBottomList(2).x = chimX1
                                    polygonBottomList(3).x = chimX1
                                Else
                                    polygonTopList(i + 1).z = chimZ2
                                    polygonTopList.Insert(i + 2, New vec3DTC(chimX1, polygonTopList(i).y, chimZ2))
                                    polygonTopList.Insert(i + 3, New vec3DTC(chimX1, polygonTopList(i).y, polyZ2))

                                    polygonBottomList(i + 1).z = chimZ2
                                    polygonBottomList.Insert(i + 2, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ2))
                                    polygonBottomList.Insert(i + 3, New vec3DTC(chimX1, polygonBottomList(i).y, polyZ2))
                                    ' Only for the side panel names is code 10 kept, which selects
                                    ' the lid and front board drawn further down.
                                    If panelName = cabConstants.nameSeiteLinks Or panelName = cabConstants.nameSeiteRechts Or panelName = cabConstants.nameSichtseiteLinks Or panelName = cabConstants.nameSichtseiteRechts Then
                                        hbh01 = 10
                                    End If
                                End If
                            End If
                        Else
                            ' In this general XZ case the edge is vertical in X and rises in Z.
                            ' The obstacle lies strictly inside it in Z and spans it in X, so a
                            ' pocket back to chimX1 is inserted. Example: edge at X 600 from Z 0
                            ' to 2000, obstacle X 450..700, Z 900..1200 gives (600,900),
                            ' (450,900), (450,1200), (600,1200).
                            If chimZ1 > polyZ1 And chimZ2 < polyZ2 And chimX1 < polyX1 And chimX2 >= polyX2 And polyX1 = polyX2 Then
                                polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, polygonTopList(i).y, chimZ1))
                                polygonTopList.Insert(i + 2, New vec3DTC(chimX1, polygonTopList(i).y, chimZ1))
                                polygonTopList.Insert(i + 3, New vec3DTC(chimX1, polygonTopList(i).y, chimZ2))
                                polygonTopList.Insert(i + 4, New vec3DTC(polygonTopList(i).x, polygonTopList(i).y, chimZ2))
                                polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, polygonBottomList(i).y, chimZ1))
                                polygonBottomList.Insert(i + 2, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ1))
                                polygonBottomList.Insert(i + 3, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ2))
                                polygonBottomList.Insert(i + 4, New vec3DTC(polygonBottomList(i).x, polygonBottomList(i).y, chimZ2))
                            ElseIf chimZ1 > polyZ2 And chimZ2 < polyZ1 And chimX1 < polyX1 And chimX2 >= polyX2 And polyX1 = polyX2 Then
                                polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, polygonTopList(i).y, chimZ2))
                                polygonTopList.Insert(i + 2, New vec3DTC(chimX2, polygonTopList(i).y, chimZ2))
                                polygonTopList.Insert(i + 3, New vec3DTC(chimX2, polygonTopList(i).y, chimZ1))
                                polygonTopList.Insert(i + 4, New vec3DTC(polygonTopList(i).x, polygonTopList(i).y, chimZ1))
                                polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, polygonBottomList(i).y, chimZ2))
                                polygonBottomList.Insert(i + 2, New vec3DTC(chimX2, polygonBottomList(i).y, chimZ2))
                                polygonBottomList.Insert(i + 3, New vec3DTC(chimX2, polygonBottomList(i).y, chimZ1))
                                polygonBottomList.Insert(i + 4, New vec3DTC(polygonBottomList(i).x, polygonBottomList(i).y, chimZ1))
                            ElseIf chimZ1 > pminZ And chimZ1 < pmaxZ And chimZ2 >= pmaxZ And chimX1 <= pminX And chimX2 < pmaxX And chimX2 > pminX And polyZ1 = posZ + panelLZ Then
                                polygonTopList(i).x = chimX2
                                polygonTopList.Insert(i + 1, New vec3DTC(chimX2, polygonTopList(i).y, chimZ1, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(posX, polygonTopList(i).y, chimZ1, polygonTopList(i).edgePosition))
                                polygonBottomList(i).x = chimX2
                                polygonBottomList.Insert(i + 1, New vec3DTC(chimX2, polygonBottomList(i).y, chimZ1, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(posX, polygonBottomList(i).y, chimZ1, polygonTopList(i).edgePosition))
                            ElseIf polyZ1 > polyZ2 And chimZ1 > pminZ And chimZ1 < pmaxZ And chimZ2 >= pmaxZ And chimX1 <= pminX And chimX2 > pmaxX And chimX2 > pminX And polyZ1 = posZ + panelLZ And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                polygonTopList(i).x = chimX2
                                polygonTopList.Insert(i + 1, New vec3DTC(chimX2, polygonTopList(i).y, chimZ1, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(pminX, polygonTopList(i).y, chimZ1, polygonTopList(i).edgePosition))
                                polygonBottomList(i).x = chimX2
                                polygonBottomList.Insert(i + 1, New vec3DTC(chimX2, polygonBottomList(i).y, chimZ1, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(pminX, polygonBottomList(i).y, chimZ1, polygonTopList(i).edgePosition))
                            ElseIf chimZ1 <= pminZ And chimZ2 < pmaxZ And chimZ2 > pminZ And chimX1 <= pminX And chimX2 > pmaxX And chimX2 > pminX And polyZ2 = posZ And i < polygonTopList.Count - 1 Then
                                polygonTopList(i + 1).z = chimZ2
                                polygonTopList.Insert(i + 2, New vec3DTC(chimX2, polygonTopList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 3, New vec3DTC(chimX2, polygonTopList(i).y, maxWert(chimZ1, posZ), polygonTopList(i).edgePosition))
                                polygonBottomList(i + 1).z = chimZ2
                                polygonBottomList.Insert(i + 2, New vec3DTC(chimX2, polygonBottomList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 3, New vec3DTC(chimX2, polygonBottomList(i).y, maxWert(chimZ1, posZ), polygonTopList(i).edgePosition))
                            ElseIf partOrientation = "XZ" And chimZ1 <= pminZ And chimZ2 < pmaxZ And chimZ2 > pminZ And chimX1 <= pminX And chimX2 > pmaxX And chimX2 > pminX And polyX2 = polyX1 And chimX1 > polygonTopList(0).x And i < polygonTopList.Count - 1 Then
                                polygonTopList(i).x = chimX1
                                polygonTopList.Insert(i + 1, New vec3DTC(chimX1, polygonTopList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 2, New vec3DTC(polyX2, polygonTopList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonBottomList(i).x = chimX1
                                polygonBottomList.Insert(i + 1, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 2, New vec3DTC(polyX2, polygonBottomList(i).y, chimZ2, polygonTopList(i).edgePosition))
                            ElseIf partOrientation = "YZ" And chimZ1 <= pminZ And chimZ2 < pmaxZ And chimZ2 > pminZ And chimY2 >= pminY And chimY1 < pmaxY And chimX2 >= pmaxX And chimX1 > polygonTopList(0).x And chimX1 < polygonTopList(polygonTopList.Count - 1).x And polyZ2 = posZ And i < polygonTopList.Count - 1 Then
                                polygonTopList(i + 1).z = chimZ2
                                polygonTopList.Insert(i + 2, New vec3DTC(chimX1, polygonTopList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonTopList.Insert(i + 3, New vec3DTC(chimX1, polygonTopList(i).y, chimZ1, polygonTopList(i).edgePosition))
                                polygonBottomList(i + 1).z = chimZ2
                                polygonBottomList.Insert(i + 2, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ2, polygonTopList(i).edgePosition))
                                polygonBottomList.Insert(i + 3, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ1, polygonTopList(i).edgePosition))
                            ElseIf chimX1 <= posX And chimX1 <= posX + panelLX And chimX2 > posX And chimX2 < posX + panelLX And chimZ1 < polyZ2 And chimZ2 < polyZ1 And chimY1 < polyY1 And chimY2 >= polyY2 And polygonTopList.Count <= 4 And polyZ1 > polyZ2 Then
                                ' For the first two edges the step goes after vertex i + 1. On
                                ' later edges it goes after i, and only when chimZ2 rises above
                                ' the edge's end Z.
                                If i < 2 Then
                                    polygonTopList(0).x = polygonTopList(0).x + (chimX2 - posX)
                                    polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i + 1).x, polyY2, chimZ2))
                                    polygonTopList.Insert(i + 3, New vec3DTC(polygonTopList(i + 1).x + (chimX2 - posX), polyY2, chimZ2))
                                    polygonBottomList(0).x = polygonBottomList(0).x + (chimX2 - posX)
                                    polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i + 1).x, polygonBottomList(0).y, chimZ2))
                                    polygonBottomList.Insert(i + 3, New vec3DTC(polygonBottomList(i + 1).x + (chimX2 - posX), polygonBottomList(0).y, chimZ2))
                                ElseIf chimZ2 > polyZ2 Then
                                    polygonTopList(0).x = polygonTopList(0).x + (chimX2 - posX)
                                    polygonTopList.Insert(i + 1, New vec3DTC(polygonTopList(i).x, polyY2, chimZ2))
                                    polygonTopList.Insert(i + 2, New vec3DTC(polygonTopList(i).x + (chimX2 - posX), polyY2, chimZ2))
                                    polygonBottomList(0).x = polygonBottomList(0).x + (chimX2 - posX)
                                    polygonBottomList.Insert(i + 1, New vec3DTC(polygonBottomList(i).x, polygonBottomList(0).y, chimZ2))
                                    polygonBottomList.Insert(i + 2, New vec3DTC(polygonBottomList(i).x + (chimX2 - posX), polygonBottomList(0).y, chimZ2))
                                End If
                            ElseIf chimY1 < polyY2 And chimY2 > polyY1 And chimX1 > polyX2 And chimX2 < polyX1 And chimZ1 < polyZ1 And chimZ1 < polyZ2 And chimZ2 > polyZ2 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                polygonTopList.Insert(i + 1, New vec3DTC(chimX2, polygonTopList(i).y, polygonTopList(i).z))
                                polygonTopList.Insert(i + 2, New vec3DTC(chimX2, polygonTopList(i).y, chimZ1))
                                polygonTopList.Insert(i + 3, New vec3DTC(chimX1, polygonTopList(i).y, chimZ1))
                                polygonTopList.Insert(i + 4, New vec3DTC(chimX1, polygonTopList(i).y, polygonTopList(i).z))
                                polygonBottomList.Insert(i + 1, New vec3DTC(chimX2, polygonBottomList(i).y, polygonBottomList(i).z))
                                polygonBottomList.Insert(i + 2, New vec3DTC(chimX2, polygonBottomList(i).y, chimZ1))
                                polygonBottomList.Insert(i + 3, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ1))
                                polygonBottomList.Insert(i + 4, New vec3DTC(chimX1, polygonBottomList(i).y, polygonBottomList(i).z))
                            ElseIf chimY1 <= polyY2 And chimY2 > polyY2 And chimX1 < polyX1 And chimX2 > polyX2 And (polyX1 = posX And cabParameterList(cabParameterActive).cabAngleZprop = 0 Or polyX1 = posY + panelLY And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                                '------do nothing
                            ElseIf chimY1 < polyY1 And chimY2 >= polyY2 And polyY1 = polyY2 And chimX1 > polyX1 And chimX2 < polyX2 And polyZ1 = posZ And chimZ2 > posZ And chimZ1 <= posZ Then
                                polygonTopList.Insert(i + 1, New vec3DTC(chimX1, polygonTopList(i).y, polyZ1))
                                polygonTopList.Insert(i + 2, New vec3DTC(chimX1, polygonTopList(i).y, chimZ2))
                                polygonTopList.Insert(i + 3, New vec3DTC(chimX2, polygonTopList(i).y, chimZ2))
                                polygonTopList.Insert(i + 4, New vec3DTC(chimX2, polygonTopList(i).y, polyZ1))
                                polygonBottomList.Insert(i + 1, New vec3DTC(chimX1, polygonBottomList(i).y, polyZ1))
                                polygonBottomList.Insert(i + 2, New vec3DTC(chimX1, polygonBottomList(i).y, chimZ2))
                                polygonBottomList.Insert(i + 3, New vec3DTC(chimX2, polygonBottomList(i).y, chimZ2))
                                polygonBottomList.Insert(i + 4, New vec3DTC(chimX2, polygonBottomList(i).y, polyZ1))
                            End If
                        End If
                    End If
                End If
            Next i

            ' Cover-up boards are drawn only when displayCutouts is on and the obstacle measures
            ' more than the 50 in sockelFuss along each of X, Y and Z.
            Dim sockelFuss As Integer = 50

            'Käptinensperrholzplatte---------------------------
            If displayCutouts = True Then
                If chimX2 - chimX1 > sockelFuss AndAlso chimY2 - chimY1 > sockelFuss AndAlso chimZ2 - chimZ1 > sockelFuss Then
                    ' A further gate requires either that the active cabinet already holds parts,
                    ' or that a nameSeiteLinks panel was cut with a code of 10 or more. Every
                    ' branch below also needs an outline with more than four vertices.
                    If (cabParameterList(cabParameterActive).cabPartList.Count > 0 Or (hbh01 >= 10 And panelName = cabConstants.nameSeiteLinks)) Then
                        ' Code 1 is a notch inside an edge. Two side boards (YZ) flank the
                        ' obstacle at chimX1 − thickness and at chimX2. A front board (XZ) at
                        ' chimY1 − thickness closes the notch and is two thicknesses longer than
                        ' the obstacle is wide. Example: thickness 19, X 200..400, chimY1 −100,
                        ' far Y 0, no rear offset gives side boards at X 181 and 400, each 100
                        ' deep, and a front board from X 181 that is 238 long.
                        If calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 1 And panelName <> cabConstants.nameBodenOben Then
                            ' panelHeightTemp01 shortens the side boards by the gap between
                            ' cabDepth and the area's depthprop. It is set to 0 when the back is
                            ' deleted, when cabDetailBack is 3, or when the panel's far Y already
                            ' sits at minus that gap.
                            Dim panelHeightTemp01 = Math.Abs(cabDepth - cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop)

                            If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.backDelete = True Or cabParameterList(cabParameterActive).cabDetailBack = 3 Then
                                panelHeightTemp01 = 0
                            Else
                                If posY + panelLY = -1 * panelHeightTemp01 Then panelHeightTemp01 = 0
                            End If

                            ' The board height is the area's height. For a nameBodenUnten panel
                            ' with horizontal dividers, it becomes the height of a first-in-row
                            ' child of this area whose top is at or above chimZ2. The loop does
                            ' not stop at the first match, so the last matching child wins. The
                            ' same search repeats in several branches below.
                            Dim panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop
                            If panelName = cabConstants.nameBodenUnten AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.noHDivider > 0 Then
                                For i = panelAreaID + 1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                                    If cabParameterList(cabParameterActive).cabAreaList(i).firstInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = panelAreaID Then
                                        If chimZ2 <= cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop Then
                                            panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(i).heightprop
                                        End If
                                    End If
                                Next
                            End If
                            drawPart(chimX1 - partThicknessCabTop, chimY1, polygonTopList(0).z, partThicknessCabTop, posY + panelLY - chimY1 - panelHeightTemp01, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(chimX2, chimY1, polygonTopList(0).z, partThicknessCabTop, posY + panelLY - chimY1 - panelHeightTemp01, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            ' The last entry of cabPartList is relabelled "YZ-" right after the
                            ' board at chimX2 is drawn.
                            cabParameterList(cabParameterActive).cabPartList.Last.partOrientation = "YZ" & "-"
                            drawPart(chimX1 - partThicknessCabTop, chimY1 - partThicknessCabTop, polygonTopList(0).z, chimX2 - chimX1 + 2 * partThicknessCabTop, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)

                        ElseIf calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 2 And panelName <> cabConstants.nameBodenOben Then
                            '------------panel in wall - Einrückung cabinet---------------
                            If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                ' Code 2 is a step at an edge's start end. At 90 degrees the
                                ' boards are placed in the rotated frame, with X from -chimY1 and
                                ' Y from -(roomWidth − chimX1). The side board's length, notchX1 −
                                ' chimX1, uses the edge start saved during cutting.
                                Dim panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop
                                If panelName = cabConstants.nameBodenUnten AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.noHDivider > 0 Then
                                    For i = panelAreaID + 1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                                        If cabParameterList(cabParameterActive).cabAreaList(i).firstInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = panelAreaID Then
                                            If chimZ2 <= cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop Then
                                                panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(i).heightprop
                                            End If
                                        End If
                                    Next
                                End If
                                drawPart(-chimY1, -(roomWidth - chimX1), polygonTopList(0).z, partThicknessCabTop, notchX1 - chimX1, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(-notchY2, -(roomWidth - chimX1) - partThicknessCabTop, polygonTopList(0).z, -(posX + chimY1) + partThicknessCabTop, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            ElseIf polygonTopList(0).z + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop <= cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop Then
                                ' When the bottom is deleted in area 1, and the panel is
                                ' nameZwischenBoden or the obstacle reaches below the panel, the
                                ' boards run up to area 0's top instead of using the area height.
                                If (panelName = cabConstants.nameZwischenBoden Or chimZ1 < polygonBottomList(0).z) And cabParameterList(cabParameterActive).bottomDeleted = True And panelAreaID = 1 Then
                                    drawPart(chimX1 - partThicknessCabTop, chimY1, polygonTopList(0).z, partThicknessCabTop, posY + panelLY - chimY1, cabParameterList(cabParameterActive).cabAreaList(0).heightprop + cabParameterList(cabParameterActive).cabAreaList(0).posZprop - polygonTopList(0).z, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                    drawPart(chimX1 - partThicknessCabTop, chimY1 - partThicknessCabTop, polygonTopList(0).z, posX + panelLX - chimX1 + partThicknessCabTop, partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(0).heightprop + cabParameterList(cabParameterActive).cabAreaList(0).posZprop - polygonTopList(0).z, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                ElseIf (panelName = cabConstants.nameBodenUnten Or chimZ1 > polygonBottomList(0).z) Then
                                    ' hDiff is negative when posYprop + depthprop of the area
                                    ' stops short of the panel's far Y, and the side board is
                                    ' shortened by that amount. For example, a sum of −20 against
                                    ' a far Y of 0 gives hDiff = −20.
                                    Dim hDiff = 0.0
                                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posYprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop < posY + panelLY Then
                                        hDiff = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posYprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop - (posY + panelLY)
                                    End If
                                    Dim panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop
                                    If panelName = cabConstants.nameBodenUnten AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.noHDivider > 0 Then
                                        For i = panelAreaID + 1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                                            If cabParameterList(cabParameterActive).cabAreaList(i).firstInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = panelAreaID Then
                                                If chimZ2 <= cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop Then
                                                    panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(i).heightprop
                                                End If
                                            End If
                                        Next
                                    End If
                                    drawPart(chimX1 - partThicknessCabTop, chimY1, polygonTopList(0).z, partThicknessCabTop, posY + panelLY - chimY1 + hDiff, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                    drawPart(chimX1 - partThicknessCabTop, chimY1 - partThicknessCabTop, polygonTopList(0).z, posX + panelLX - chimX1 + partThicknessCabTop, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                End If
                            End If

                        ElseIf calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 3 And panelName <> cabConstants.nameBodenOben Then
                            ' Code 3 covers a step at an edge's low X end or at a corner.
                            Dim panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop
                            Dim addAreaNr As Integer
                            If panelName = cabConstants.nameBodenUnten AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.noHDivider > 0 Then
                                For i = panelAreaID + 1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                                    If cabParameterList(cabParameterActive).cabAreaList(i).firstInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = panelAreaID Then
                                        If chimZ2 <= cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop Then
                                            panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(i).heightprop
                                        End If
                                    End If
                                Next
                            End If
                            ' When the area's parent has the same posXprop as the area, the height
                            ' is set to 0 and no boards are drawn.
                            addAreaNr = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop
                            If addAreaNr > 0 And cabParameterList(cabParameterActive).cabAreaList(addAreaNr).posXprop = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posXprop Then
                                panelHeightTemp02 = 0
                            End If

                            '------------panel in wall - Einrückung cabinet---------------
                            If panelHeightTemp02 <> 0 Then
                                ' At 270 degrees the boards are placed in the rotated frame, with
                                ' Y taken from -chimX2. The two layouts differ by whether the
                                ' obstacle starts in Y before posX − roomDepth1.
                                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                    If chimY1 < posX - roomDepth1 Then
                                        drawPart(roomDepth1 + chimY2, -chimX2, polygonTopList(0).z, partThicknessCabTop, chimX2 - chimX1 + (posY + panelLY), panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                        drawPart(posX, -1 * (chimX2 - chimX1) - partThicknessCabTop, polygonTopList(0).z, roomDepth1 + chimY2 - posX + partThicknessCabTop, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                    Else
                                        drawPart(roomDepth1 + chimY1 - partThicknessCabTop, -chimX2, polygonTopList(0).z, partThicknessCabTop, chimX2 - chimX1 + (posY + panelLY), panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                        drawPart(roomDepth1 + chimY1 - partThicknessCabTop, posY + panelLY - (chimX2 - chimX1) - partThicknessCabTop - (posY + panelLY), polygonTopList(0).z, -1 * (roomDepth1 - (posX + panelLX)) - chimY1 + partThicknessCabTop, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                    End If
                                ElseIf polygonTopList(0).z + panelHeightTemp02 < cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabParaHeightprop Then
                                    Dim hDiff = 0.0
                                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posYprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop < posY + panelLY Then
                                        hDiff = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posYprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop - (posY + panelLY)
                                    End If
                                    drawPart(chimX2, chimY1, polygonTopList(0).z, partThicknessCabTop, posY + panelLY - chimY1 + hDiff, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                    cabParameterList(cabParameterActive).cabPartList.Last.partOrientation = "YZ" & "-"
                                    drawPart(posX, chimY1 - partThicknessCabTop, polygonTopList(0).z, chimX2 - posX + partThicknessCabTop, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                End If
                            End If
                        ElseIf calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 4 And panelName <> cabConstants.nameBodenOben And cabParameterList(cabParameterActive).cabWall <> 1 Then
                            '------------panel in wall - Einrückung cabinet---------------
                            drawPart(chimX2, chimY1 - partThicknessCabTop, polygonTopList(0).z, partThicknessCabTop, chimY2 - chimY1 + partThicknessCabTop + partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(posX, chimY1 - partThicknessCabTop, polygonTopList(0).z, chimX2 - posX + partThicknessCabTop, partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(posX, chimY2, polygonTopList(0).z, chimX2 - posX + partThicknessCabTop, partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                        ElseIf calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 4 And panelName <> cabConstants.nameBodenOben And cabParameterList(cabParameterActive).cabWall = 1 Then
                            ' Code 4 with cabWall = 1 uses the same height search and draws its
                            ' boards in the rotated frame based on roomDepth1.
                            Dim panelHeightTemp03 = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop
                            If panelName = cabConstants.nameBodenUnten AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.noHDivider > 0 Then
                                For i = panelAreaID + 1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                                    If cabParameterList(cabParameterActive).cabAreaList(i).firstInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = panelAreaID Then
                                        If chimZ2 <= cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop Then
                                            panelHeightTemp03 = cabParameterList(cabParameterActive).cabAreaList(i).heightprop
                                        End If
                                    End If
                                Next
                            End If
                            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then 'only case with cabinosticks has same z-position as cabwall
                                ' pDiff03, the side boards' length, starts as the obstacle width.
                                ' When chimX1 is less than −posYprop − depthprop of the area, that
                                ' value is subtracted. For example, width 400, posYprop −100 and
                                ' depthprop 50 give 50, so an obstacle with chimX1 below 50 gets a
                                ' length of 350.
                                Dim pDiff03 = chimX2 - chimX1
                                If chimX1 < cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posYprop * -1 - cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop Then
                                    pDiff03 -= (cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posYprop * -1 - cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop)
                                End If
                                drawPart(roomDepth1 + chimY1 - partThicknessCabTop, -chimX2 - partThicknessCabTop, polygonTopList(0).z, chimY2 - chimY1 + partThicknessCabTop + partThicknessCabTop, partThicknessCabTop, panelHeightTemp03, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(roomDepth1 + chimY1 - partThicknessCabTop, -chimX2, polygonTopList(0).z, partThicknessCabTop, pDiff03, panelHeightTemp03, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(roomDepth1 + chimY2, -chimX2, polygonTopList(0).z, partThicknessCabTop, pDiff03, panelHeightTemp03, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            Else
                                drawPart(roomDepth1 + chimY1 - partThicknessCabTop, -chimX2 - partThicknessCabTop, polygonTopList(0).z, chimY2 - chimY1 + partThicknessCabTop + partThicknessCabTop, partThicknessCabTop, panelHeightTemp03, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(roomDepth1 + chimY1 - partThicknessCabTop, -chimX2, polygonTopList(0).z, partThicknessCabTop, chimX2 - chimX1, panelHeightTemp03, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(roomDepth1 + chimY2, -chimX2, polygonTopList(0).z, partThicknessCabTop, chimX2 - chimX1, panelHeightTemp03, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            End If
                        ElseIf calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 5 And panelName <> cabConstants.nameBodenOben Then
                            '------------panel in wall - left and right cs---------------
                            drawPart(chimX2, polygonTopList(0).y, polygonTopList(0).z, partThicknessCabTop, chimY2 - polygonTopList(0).y + partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(posX, chimY2, polygonTopList(0).z, chimX2 - posX + partThicknessCabTop, partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                        ElseIf calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 15 And panelName <> cabConstants.nameBodenOben Then
                            Dim hwall03 = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posYprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop
                            Dim panelHeightTemp03 = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop
                            If panelName = cabConstants.nameBodenUnten AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.noHDivider > 0 Then
                                For i = panelAreaID + 1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                                    If cabParameterList(cabParameterActive).cabAreaList(i).firstInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = panelAreaID Then
                                        If chimZ2 <= cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop Then
                                            panelHeightTemp03 = cabParameterList(cabParameterActive).cabAreaList(i).heightprop
                                        End If
                                    End If
                                Next
                            End If
                            '------------panel in wall - left and right cs---------------
                            drawPart(chimY2 + roomDepth1, -1 * chimX2, polygonTopList(0).z, partThicknessCabTop, chimX2 - chimX1 + hwall03, panelHeightTemp03, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(polygonTopList(0).y + roomDepth1, -1 * chimX2 - partThicknessCabTop, polygonTopList(0).z, chimY2 - polygonTopList(0).y + partThicknessCabTop, partThicknessCabTop, panelHeightTemp03, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                        ElseIf calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 6 And panelName <> cabConstants.nameBodenOben Then
                            ' Code 6 is a step at the start of a far-X edge. At 90 degrees the
                            ' boards use the rotated frame and the notchX2 saved during cutting.
                            ' Otherwise a side board at chimX1 − thickness runs from posY to
                            ' chimY2, and a front board at chimY2 runs from chimX1 to the panel's
                            ' far X.
                            Dim panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop
                            If panelName = cabConstants.nameBodenUnten AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.noHDivider > 0 Then
                                For i = panelAreaID + 1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                                    If cabParameterList(cabParameterActive).cabAreaList(i).firstInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = panelAreaID Then
                                        If chimZ2 <= cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop Then
                                            panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(i).heightprop
                                        End If
                                    End If
                                Next
                            End If
                            If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                drawPart(-chimY2 - partThicknessCabTop, -(roomWidth - chimX1), polygonTopList(0).z, partThicknessCabTop, notchX2 - chimX1, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(-chimY2 - partThicknessCabTop, -(roomWidth - chimX1) - partThicknessCabTop, polygonTopList(0).z, posX + panelLX + chimY2 + partThicknessCabTop, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            Else
                                drawPart(chimX1 - partThicknessCabTop, posY, polygonTopList(0).z, partThicknessCabTop, chimY2 - posY, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(chimX1, chimY2, polygonTopList(0).z, posX + panelLX - chimX1, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            End If
                        ElseIf calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 7 And panelName <> cabConstants.nameBodenOben And cabParameterList(cabParameterActive).cabWall <> 2 Then
                            ' Code 7 without cabWall 2 frames a pocket on the far X side. A side
                            ' board at chimX1 − thickness spans the pocket plus a thickness at
                            ' each end. Front boards from chimX1 to the panel's far X close it at
                            ' chimY1 − thickness and at chimY2.
                            drawPart(chimX1 - partThicknessCabTop, chimY1 - partThicknessCabTop, polygonTopList(0).z, partThicknessCabTop, chimY2 - chimY1 + partThicknessCabTop + partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(chimX1, chimY1 - partThicknessCabTop, polygonTopList(0).z, posX + panelLX - chimX1, partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(chimX1, chimY2, polygonTopList(0).z, posX + panelLX - chimX1, partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                        ElseIf calcOrientation = "XYZ" And partOrientation = "XY" And polygonBottomList.Count > 4 And hbh01 = 7 And panelName <> cabConstants.nameBodenOben And cabParameterList(cabParameterActive).cabWall = 2 Then
                            Dim panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop
                            If panelName = cabConstants.nameBodenUnten AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.noHDivider > 0 Then
                                For i = panelAreaID + 1 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                                    If cabParameterList(cabParameterActive).cabAreaList(i).firstInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop = panelAreaID Then
                                        If chimZ2 <= cabParameterList(cabParameterActive).cabAreaList(i).posZprop + cabParameterList(cabParameterActive).cabAreaList(i).heightprop Then
                                            panelHeightTemp02 = cabParameterList(cabParameterActive).cabAreaList(i).heightprop
                                        End If
                                    End If
                                Next
                            End If
                            ' At 90 degrees the side boards' length pDiff02 is the obstacle width
                            ' minus one thickness; for example, width 400 and thickness 19 give
                            ' 381. When roomWidth − chimX2 is less than −posYprop − depthprop,
                            ' that value is subtracted and the thickness is added back.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                Dim pDiff02 = chimX2 - chimX1 - partThicknessCabTop
                                If (roomWidth - chimX2) < cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posYprop * -1 - cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop Then
                                    pDiff02 = pDiff02 - (cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posYprop * -1 - cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop) + partThicknessCabTop
                                End If

                                drawPart(-chimY2 - partThicknessCabTop, -(roomWidth - chimX1) - partThicknessCabTop, polygonTopList(0).z, chimY2 - chimY1 + partThicknessCabTop + partThicknessCabTop, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(-chimY2 - partThicknessCabTop, -(roomWidth - chimX1), polygonTopList(0).z, partThicknessCabTop, pDiff02, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(-chimY1, -(roomWidth - chimX1), polygonTopList(0).z, partThicknessCabTop, pDiff02, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            Else
                                drawPart(-chimY2 - partThicknessCabTop, -(roomWidth - chimX1) - partThicknessCabTop, polygonTopList(0).z, chimY2 - chimY1 + partThicknessCabTop + partThicknessCabTop, partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(-chimY2 - partThicknessCabTop, -(roomWidth - chimX1), polygonTopList(0).z, partThicknessCabTop, chimX2 - chimX1 - partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(-chimY1, -(roomWidth - chimX1), polygonTopList(0).z, partThicknessCabTop, chimX2 - chimX1 - partThicknessCabTop, panelHeightTemp02, panelAreaID, cabConstants.nameCoverUp, "YZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            End If
                        ElseIf calcOrientation = "XYZ" And partOrientation = "YZ" And polygonBottomList.Count > 4 And hbh01 = 10 And panelName <> cabConstants.nameSeiteRechts Then
                            ' Code 10 on a YZ panel takes its board length from the area's width.
                            ' For nameSeiteLinks in area 0 of a cabinet with vertical dividers, it
                            ' uses the next area's width instead.
                            Dim partLengthTemp As Double = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).widthprop
                            If panelName = cabConstants.nameSeiteLinks AndAlso (panelAreaID = 0 And cabParameterList(cabParameterActive).cabParaNoVDprop > 0) Then
                                partLengthTemp = cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).widthprop
                            End If
                            If (panelName = cabConstants.nameSeiteLinks And chimX2 - chimX1 < chimZ2 - chimZ1) And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                            ElseIf (panelName = cabConstants.nameSeiteLinks And chimX2 - chimX1 < chimZ2 - chimZ1) And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then

                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                ' At 90 degrees a front board and a lid (XY) at chimZ2 are drawn
                                ' beside the panel from posX + panelLX. Both are as wide as area
                                ' panelAreaID + 1.
                                drawPart(posX + panelLX, -(roomWidth - chimX1) - partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posZprop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).widthprop, partThicknessCabTop, chimZ2 - cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posZprop + partThicknessCabTop, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(posX + panelLX, -(roomWidth - chimX1), chimZ2, cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).widthprop, roomWidth - chimX1, partThicknessCabTop, panelAreaID, cabConstants.nameCoverUp, "XY", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            Else
                                ' Otherwise a front board at chimY1 − thickness rises from the
                                ' area's posZprop to chimZ2 plus one thickness. A lid at chimZ2
                                ' covers from chimY1 to the panel's far Y.
                                drawPart(polyX1, chimY1 - partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posZprop, partLengthTemp, partThicknessCabTop, chimZ2 - cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posZprop + partThicknessCabTop, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                                drawPart(polyX1, chimY1, chimZ2, partLengthTemp, posY + panelLY - chimY1, partThicknessCabTop, panelAreaID, cabConstants.nameCoverUp, "XY", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            End If
                        ElseIf calcOrientation = "XYZ" And partOrientation = "YZ" And polygonBottomList.Count > 4 And hbh01 = 11 And panelName <> cabConstants.nameSeiteRechts Then
                            ' Code 11 draws a front board from chimZ1 − thickness up to the panel
                            ' top and a floor board at chimZ1 − thickness. The height expression
                            ' reduces to posZ + panelLZ − chimZ1, because the two thickness terms
                            ' cancel.
                            drawPart(polyX1, chimY1 - partThicknessCabTop, chimZ1 - partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).widthprop, partThicknessCabTop, posZ + panelLZ + partThicknessCabTop - chimZ1 - partThicknessCabTop, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(polyX1, chimY1, chimZ1 - partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).widthprop, posY + panelLY - chimY1, partThicknessCabTop, panelAreaID, cabConstants.nameCoverUp, "XY", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                        ElseIf calcOrientation = "XYZ" And partOrientation = "YZ" And polygonBottomList.Count > 4 And hbh01 = 12 And panelName <> cabConstants.nameSeiteRechts Then
                            ' Code 12 frames a pocket inside a side panel. panelBottomRearDel01 is
                            ' the gap between cabDepth and the area depth, or 0 when the back is
                            ' deleted, and it shortens both horizontal boards. A front board spans
                            ' the obstacle's height plus a thickness at each end, with boards
                            ' below at chimZ1 − thickness and above at chimZ2.
                            Dim panelBottomRearDel01 = Math.Abs(cabDepth - cabParameterList(cabParameterActive).cabAreaList(panelAreaID).depthprop)
                            If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.backDelete Then panelBottomRearDel01 = 0
                            drawPart(polyX1, chimY1 - partThicknessCabTop, chimZ1 - partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).widthprop, partThicknessCabTop, chimZ2 - chimZ1 + partThicknessCabTop + partThicknessCabTop, panelAreaID, cabConstants.nameCoverUp, "XZ", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(polyX1, chimY1, chimZ1 - partThicknessCabTop, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).widthprop, posY + panelLY - chimY1 - panelBottomRearDel01, partThicknessCabTop, panelAreaID, cabConstants.nameCoverUp, "XY", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                            drawPart(polyX1, chimY1, chimZ2, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).widthprop, posY + panelLY - chimY1 - panelBottomRearDel01, partThicknessCabTop, panelAreaID, cabConstants.nameCoverUp, "XY", panelAreaID, "", 0, 0, 0, 0, 0, 0)
                        End If
                    End If
                End If
            End If
        Next i2
    End Sub

End Module
