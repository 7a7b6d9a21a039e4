' Reshapes the outline of a cabinet part so that its right-hand side follows a sloped boundary
' given by maxHeightatXRight and posXatHeightRight, then passes the result to drawPart3DMergeMesh.
' The one method takes two vertex lists, one per face of the part. It compares the slope heights
' heightX1right and heightX2right with the part's vertical span from posz to posz+panellz, and the
' first matching case does one of several things: it moves vertices onto the slope, slides vertex
' x values to the slope, inserts cut vertices, or splits the part into two meshes drawn
' separately. It reads the active entry of cabParameterList, and some cases write module-level
' values such as DtR, partDividedStr, rwTopLeft and rwTopRight. The two lists are edited in place,
' so the caller sees the changed vertices afterwards.
Partial Module cabDrawing


    ''' <summary>
    ''' Both lists must hold the same number of vertices in matching order, because every loop
    ''' indexes them with a single i. Vertex objects are changed through the lists, so those changes
    ''' reach the caller. ByVal scalars such as partOrientation, partThickness and
    ''' DistThicknessTopVerticalright are only rebound locally, and some of them feed the
    ''' drawPart3DMergeMesh calls. Most paths end in at least one draw call; the first case can
    ''' return without drawing when the part name is not supported.
    ''' </summary>
    Public Sub drawPartInSlopeRightTopBottomPolygon(ByVal polygonListTop As List(Of vec3DTC), ByVal polygonListBottom As List(Of vec3DTC), ByVal posx As Double, ByVal posy As Double, ByVal posz As Double, ByVal panellx As Double, ByVal panelly As Double, ByVal panellz As Double, ByVal panelname As String, ByVal partOrientation As String, ByVal heightX1right As Double, ByVal heightX2right As Double, ByVal posXatZ1right As Double, ByVal posXatZ2right As Double, ByVal DistThicknessTopVerticalright As Double, ByVal distMitreTopright As Double, ByVal partLength As Double, ByVal partWidth As Double, ByVal partThickness As Double, ByVal angleL As Double, ByVal angleR As Double, ByVal angleF As Double, ByVal angleB As Double, ByVal panelID As Integer, ByVal partTyp As Integer, ByVal partSubType As Integer, ByVal panelAreaID As Integer)
        Dim i As Integer
        Dim hi As Integer
        ' An empty top list means there is no outline to reshape, so nothing is drawn. The bottom
        ' list is not checked here and is expected to match the top list's count.
        If polygonListTop.Count = 0 Then Exit Sub
        ' Rounding to hundredths before the case tests keeps tiny floating-point residues from
        ' deciding a case. For example, 1199.996 becomes 1200 and then compares equal to a posz of
        ' 1200.
        heightX1right = Math.Round(heightX1right, 2)
        heightX2right = Math.Round(heightX2right, 2)
        posXatZ1right = Math.Round(posXatZ1right, 2)
        posXatZ2right = Math.Round(posXatZ2right, 2)
        ' For nameBlendeOben, a negative DtR lowers the right-hand height. For example,
        ' heightX2right 1500 with DtR -20 gives 1480, which can move the part into a different
        ' case below.
        If panelname = nameBlendeOben And DtR < 0 Then
            heightX2right = heightX2right + DtR
        End If
        ' Only the first true test in this chain runs; each test places the slope heights relative
        ' to the bottom posz and the top posz+panellz. Here the left height minus
        ' DistThicknessTopVerticalright does not rise above posz, so the vertex heights are
        ' replaced with slope heights rather than being cut.
        If heightX1right - DistThicknessTopVerticalright <= posz Then

            ' For horizontal top parts, each top vertex takes the slope height at its own x and y.
            ' Each bottom vertex takes that same height minus DistThicknessTopVerticalright, so
            ' the part follows the slope with that vertical thickness.
            If panelname = nameBodenOben Or panelname = nameCeiling Or panelname = nameBenchtop Or panelname = nameRail Or (panelname = nameBlendeOben And partOrientation = "XY") Then


                For i = 0 To polygonListTop.Count - 1
                    polygonListTop(i).z = maxHeightatXRight(polygonListTop(i).x, polygonListTop(i).x, polygonListTop(i).y, DtR, srSZ, srA)
                    polygonListBottom(i).z = maxHeightatXRight(polygonListBottom(i).x, polygonListBottom(i).x, polygonListBottom(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                Next


            ElseIf Not (panelname = nameBlendeOben Or panelname.StartsWith(nameFrame & "O")) Then
                ' In this case, any name other than nameBlendeOben, or one starting with nameFrame
                ' followed by "O", returns without being drawn.
                Exit Sub
            Else

                ' Each vertex of the trim or frame goes either onto the slope or onto the slope
                ' minus DistThicknessTopVerticalright. A vertex exactly at the cabinet top plus
                ' the top trim overlap goes onto the slope, and so does a frame vertex no lower
                ' than DtR below the cabinet top. With cabTrimFlushToFront, vertices 2 onward go
                ' onto the slope while 0 and 1 drop by the thickness; without it, every other
                ' vertex drops.
                For i = 0 To polygonListTop.Count - 1


                    ' This is an exact equality test on Double, so only a vertex whose z was
                    ' computed as precisely this sum takes this path.
                    If polygonListTop(i).z = cabHeight + cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabTrimTopOverlapTop Then
                        polygonListTop(i).z = maxHeightatXRight(polygonListTop(i).x, polygonListTop(i).x, polygonListTop(i).y, DtR, srSZ, srA)
                    ElseIf panelname.StartsWith(nameFrame & "O") And polygonListTop(i).z >= cabHeight + cabParameterList(cabParameterActive).cabPosZprop - DtR Then
                        ' Example: cabHeight 2000, cabPosZprop 100 and DtR 19 give a threshold of
                        ' 2081, so a frame vertex at z 2090 is moved onto the slope.
                        polygonListTop(i).z = maxHeightatXRight(polygonListTop(i).x, polygonListTop(i).x, polygonListTop(i).y, DtR, srSZ, srA)
                    Else
                        If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                            If i > 1 Then
                                polygonListTop(i).z = maxHeightatXRight(polygonListTop(i).x, polygonListTop(i).x, polygonListTop(i).y, DtR, srSZ, srA)
                            Else
                                polygonListTop(i).z = maxHeightatXRight(polygonListTop(i).x, polygonListTop(i).x, polygonListTop(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                            End If
                        Else
                            polygonListTop(i).z = maxHeightatXRight(polygonListTop(i).x, polygonListTop(i).x, polygonListTop(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                        End If
                    End If
                    ' The bottom list is tested against the same rules separately, because its
                    ' vertices can start at different heights from the top list's.
                    If polygonListBottom(i).z = cabHeight + cabParameterList(cabParameterActive).cabPosZprop + cabParameterList(cabParameterActive).cabTrimTopOverlapTop Then
                        polygonListBottom(i).z = maxHeightatXRight(polygonListBottom(i).x, polygonListBottom(i).x, polygonListBottom(i).y, DtR, srSZ, srA)
                    ElseIf panelname.StartsWith(nameFrame & "O") And polygonListBottom(i).z >= cabHeight + cabParameterList(cabParameterActive).cabPosZprop - DtR Then
                        polygonListBottom(i).z = maxHeightatXRight(polygonListBottom(i).x, polygonListBottom(i).x, polygonListBottom(i).y, DtR, srSZ, srA)
                    Else
                        If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                            If i > 1 Then
                                polygonListBottom(i).z = maxHeightatXRight(polygonListBottom(i).x, polygonListBottom(i).x, polygonListBottom(i).y, DtR, srSZ, srA)
                            Else
                                polygonListBottom(i).z = maxHeightatXRight(polygonListBottom(i).x, polygonListBottom(i).x, polygonListBottom(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                            End If
                        Else
                            polygonListBottom(i).z = maxHeightatXRight(polygonListBottom(i).x, polygonListBottom(i).x, polygonListBottom(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                        End If
                    End If
                Next
                ' On a steep slope (srA above 45) with right trim type 2, vertex 2 of both lists
                ' moves right to lx and up to the slope height there. lx is vertex 1's x plus
                ' cabTrimRightHeight, or the cabinet's right edge when flush to front. For
                ' example, vertex 1 at x 800 with cabTrimRightHeight 60 puts vertex 2 at x 860.
                If panelname = nameBlendeOben And srA > 45 And cabParameterList(cabParameterActive).cabTrimRightType = 2 And cabParameterList(cabParameterActive).cabTrimRightHeight > 0 Then
                    Dim lx As Double = polygonListBottom(1).x + cabParameterList(cabParameterActive).cabTrimRightHeight
                    If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                        lx = cabParameterList(cabParameterActive).cabPosXprop + cabWidth
                    End If
                    Dim lz As Double = maxHeightatXRight(lx, lx, polygonListBottom(1).y, DtR, srSZ, srA)
                    ' Both lists receive the same x and z, both derived from vertex 1 of the
                    ' bottom list, so the two faces match at this vertex.
                    polygonListBottom(2).x = lx
                    polygonListTop(2).x = lx
                    polygonListBottom(2).z = lz
                    polygonListTop(2).z = lz
                End If
            End If
        ElseIf heightX2right < posz And heightX1right < posz + panellz + DtR And panelname <> nameBodenOben Then


            ' Second case: the right height lies below posz and the left height below
            ' posz+panellz+DtR, so the slope cuts the part from the left bottom corner upward.
            ' Ceiling and benchtop parts are laid onto the slope the same way as in the first
            ' case.
            If panelname = nameBodenOben Or panelname = nameCeiling Or panelname = nameBenchtop Then
                For i = 0 To polygonListTop.Count - 1
                    polygonListTop(i).z = maxHeightatXRight(polygonListTop(i).x, polygonListTop(i).x, polygonListTop(i).y, DtR, srSZ, srA)
                    polygonListBottom(i).z = maxHeightatXRight(polygonListBottom(i).x, polygonListBottom(i).x, polygonListBottom(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                Next
            Else
                ' Vertical parts stored as YZ or ZY are rebuilt as an XZ rectangle. The bottom
                ' list forms the face at posy and the top list the face at posy+panelly. Vertices
                ' run bottom-left, bottom-right, top-right, top-left, tagged l, v, r, h, and
                ' partOrientation becomes XZ for the draw call.
                If partOrientation = "YZ" Or partOrientation = "ZY" Then
                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz, "v"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz + panellz, "h"))
                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz, "l"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz, "v"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz + panellz, "h"))
                    partOrientation = "XZ"
                End If
                ' The rectangle becomes a triangle: vertex 1 slides along the bottom to
                ' posXatZ1right, vertex 3 takes heightX1right, and vertex 2 is removed. For
                ' example, posx 0, posXatZ1right 400 and heightX1right 900 leave the corners (0,
                ' posz), (400, posz) and (0, 900). Each list needs at least four vertices here.
                polygonListTop(1).x = posXatZ1right
                polygonListTop(3).z = heightX1right
                polygonListTop.RemoveAt(2)
                polygonListBottom(1).x = posXatZ1right
                polygonListBottom(3).z = heightX1right
                polygonListBottom.RemoveAt(2)


            End If
        ElseIf heightX2right < posz And heightX1right > posz + panellz And (partOrientation = "XY" Or partOrientation = "YX" Or panelname = nameBlendeOben) Then

            ' Third case, for horizontal parts (XY/YX) and nameBlendeOben: the slope spans the
            ' whole height of the part. The outline is cut at cutx, with the vertices beyond cutx
            ' forming a sloped piece in polTop1/polBottom1 and the rest staying in
            ' polTop/polBottom.
            Dim polTop As New List(Of vec3DTC)
            Dim polTop1 As New List(Of vec3DTC)
            Dim polBottom As New List(Of vec3DTC)
            Dim polBottom1 As New List(Of vec3DTC)
            ' px and pxi will hold the list indices where the outline crosses cutx going out and
            ' coming back. A value of -1 means that crossing was not found.
            Dim cutx As Double = posXatZ2right
            Dim px, pxi As Integer
            Dim distZ As Double = 0
            px = -1
            pxi = -1

            ' With the cabinet turned to 90 degrees, the listed shelf-type parts are not split.
            ' Vertices 2 and 3 get the x at which the slope reaches their own height, both
            ' polygons are closed and drawn, and the method returns.
            If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                If (panelname = nameZwischenBoden Or panelname = nameBenchtop Or panelname = nameFachBoden Or panelname = nameRail Or panelname = nameBodenUnten Or panelname = nameSockelplatte) Then
                    ' DtR becomes 0 when the cabinet's top is deleted or its typeOfTop is not 1.
                    ' DtR is not a local or a parameter, so the zero stays in effect after this
                    ' call.
                    If cabParameterList(cabParameterActive).topDeleted Or Not cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.typeOfTop = 1 Then
                        DtR = 0
                    End If

                    polygonListBottom(2).x = posXatHeightRight(polygonListBottom(2).z, DtR, srSZ, srA)
                    polygonListBottom(3).x = posXatHeightRight(polygonListBottom(3).z, DtR, srSZ, srA)
                    polygonListTop(2).x = posXatHeightRight(polygonListTop(2).z, DtR, srSZ, srA)
                    polygonListTop(3).x = posXatHeightRight(polygonListTop(3).z, DtR, srSZ, srA)
                    ' Closing appends the same vertex object that sits at index 0, so a later
                    ' change to vertex 0 also moves the closing point.
                    polygonListBottom.Add(polygonListBottom(0))
                    polygonListTop.Add(polygonListTop(0))

                    drawPart3DMergeMesh(polygonListBottom, polygonListTop, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                    Exit Sub
                End If
            End If
            ' For nameBlendeOben outside XY, distZ records the x offset between vertices 0 and 4
            ' when a fifth vertex exists, and an outline of exactly five vertices loses vertex 3.
            ' The lists are then regrouped into two new faces: one from vertices 0 and 1 of both
            ' lists, the other from vertices 3 and 2. partThickness is set to panellz.
            If panelname = nameBlendeOben And partOrientation <> "XY" Then
                If polygonListBottom.Count >= 5 Then
                    distZ = polygonListBottom(0).x - polygonListBottom(4).x
                    If polygonListBottom.Count = 5 Then
                        polygonListBottom.RemoveAt(3)
                        polygonListTop.RemoveAt(3)
                    End If
                End If
                ' New vec3DTC copies are made so the regrouped faces do not share vertex objects
                ' with the source lists, which are cleared just below.
                polBottom.Add(New vec3DTC(polygonListBottom(0).x, polygonListBottom(0).y, polygonListBottom(0).z, polygonListBottom(0).edgePosition))
                polBottom.Add(New vec3DTC(polygonListBottom(1).x, polygonListBottom(1).y, polygonListBottom(1).z, polygonListBottom(1).edgePosition))
                polBottom.Add(New vec3DTC(polygonListTop(1).x, polygonListTop(1).y, polygonListTop(1).z, polygonListTop(1).edgePosition))
                polBottom.Add(New vec3DTC(polygonListTop(0).x, polygonListTop(0).y, polygonListTop(0).z, polygonListTop(0).edgePosition))
                polTop.Add(New vec3DTC(polygonListBottom(3).x, polygonListBottom(3).y, polygonListBottom(3).z, polygonListBottom(3).edgePosition))
                polTop.Add(New vec3DTC(polygonListBottom(2).x, polygonListBottom(2).y, polygonListBottom(2).z, polygonListBottom(2).edgePosition))
                polTop.Add(New vec3DTC(polygonListTop(2).x, polygonListTop(2).y, polygonListTop(2).z, polygonListTop(2).edgePosition))
                polTop.Add(New vec3DTC(polygonListTop(3).x, polygonListTop(3).y, polygonListTop(3).z, polygonListTop(3).edgePosition))
                polygonListBottom.Clear()
                polygonListTop.Clear()
                ' Both temporary lists hold four points here, so one index covers both.
                For hi = 0 To polBottom.Count - 1
                    polygonListBottom.Add(New vec3DTC(polBottom(hi).x, polBottom(hi).y, polBottom(hi).z, polBottom(hi).edgePosition))
                    polygonListTop.Add(New vec3DTC(polTop(hi).x, polTop(hi).y, polTop(hi).z, polTop(hi).edgePosition))
                Next
                polBottom.Clear()
                polTop.Clear()
                partThickness = panellz
            Else
                ' For these parts, distZ is the x offset between the first bottom vertex and the
                ' first top vertex. It is later added to the two end vertices of polBottom.
                If panelname = nameBodenOben Or panelname = nameBenchtop Or (panelname = nameBlendeOben And partOrientation = "XY") Then

                    distZ = polygonListBottom(0).x - polygonListTop(0).x
                End If
            End If
            If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                If panelname = nameZwischenBoden Or panelname = nameBenchtop Or panelname = nameFachBoden Or panelname = nameRail Then
                    Dim polpointStartTop As vec3DTC
                    Dim polpointStartBottom As vec3DTC
                    polpointStartTop = polygonListTop(0)
                    polpointStartBottom = polygonListBottom(0)
                    polygonListTop.RemoveAt(0)
                    polygonListBottom.RemoveAt(0)
                    polygonListTop.Add(polpointStartTop)
                    polygonListBottom.Add(polpointStartBottom)
                End If
            End If
            ' This loop scans each edge from i to i+1 for crossings of cutx. The For bound is
            ' fixed when the loop starts, so inserted vertices push later ones to higher indices
            ' and the final original edge is left to the block after the loop. Until the first
            ' crossing is found, only edges starting at x below cutx are examined.
            For i = 0 To polygonListTop.Count - 2
                If px = -1 Then
                    If polygonListTop(i).x < cutx Then
                        polygonListTop(i).z = polygonListTop(i).z

                        If polygonListTop(i + 1).x > cutx Then
                            ' The vertex beyond the cut takes its slope height before the
                            ' insertion shifts it to index i+2. The inserted vertex keeps the z of
                            ' vertex i.
                            polygonListTop(i + 1).z = maxHeightatXRight(polygonListTop(i + 1).x, polygonListTop(i + 1).x, polygonListTop(i + 1).y, DtR, srSZ, srA)
                            ' Example: for an edge from (x 0, y 0) to (x 200, y 100) and cutx 50,
                            ' the interpolated y is 0 + 100 * 50/200 = 25. The bottom copy sits
                            ' partThickness lower than the top vertex.
                            polygonListTop.Insert(i + 1, New vec3DTC(cutx, polygonListTop(i).y + (polygonListTop(i + 1).y - polygonListTop(i).y) * ((cutx - polygonListTop(i).x) / (polygonListTop(i + 1).x - polygonListTop(i).x)), polygonListTop(i + 0).z, polygonListTop(i + 0).edgePosition))
                            polygonListBottom.Insert(i + 1, New vec3DTC(cutx, polygonListTop(i).y + (polygonListTop(i + 1).y - polygonListTop(i).y) * ((cutx - polygonListTop(i).x) / (polygonListTop(i + 1).x - polygonListTop(i).x)), polygonListTop(i + 0).z - partThickness, polygonListTop(i + 0).edgePosition))
                            px = i + 1
                        ElseIf polygonListTop(i + 1).x = cutx Then
                            ' A vertex that lies exactly at cutx serves as the crossing itself,
                            ' and no vertex is inserted.
                            px = i + 1
                        End If
                    End If
                Else
                    ' Once the outline has crossed out, each vertex beyond cutx is placed on the
                    ' slope. The edge that returns below cutx gets an inserted cut vertex that
                    ' carries the height of the vertex after it, and pxi marks that vertex.
                    If polygonListTop(i).x > cutx Then
                        polygonListTop(i).z = polygonListTop(i).z
                        polygonListTop(i).z = maxHeightatXRight(polygonListTop(i).x, polygonListTop(i).x, polygonListTop(i).y, DtR, srSZ, srA)
                        If polygonListTop(i + 1).x < cutx Then
                            polygonListTop(i + 1).z = polygonListTop(i + 1).z
                            polygonListTop.Insert(i + 1, New vec3DTC(cutx, polygonListTop(i).y + (polygonListTop(i + 1).y - polygonListTop(i).y) * ((cutx - polygonListTop(i).x) / (polygonListTop(i + 1).x - polygonListTop(i).x)), polygonListTop(i + 1).z, polygonListTop(i + 1).edgePosition))
                            polygonListBottom.Insert(i + 1, New vec3DTC(cutx, polygonListTop(i).y + (polygonListTop(i + 1).y - polygonListTop(i).y) * ((cutx - polygonListTop(i).x) / (polygonListTop(i + 1).x - polygonListTop(i).x)), polygonListTop(i + 1).z - partThickness, polygonListTop(i + 1).edgePosition))
                            pxi = i + 1
                        ElseIf polygonListTop(i + 1).x = cutx Then
                            pxi = i + 1
                        End If
                    End If
                End If
            Next

            ' If the outline crossed out but the scan found no return crossing, the final edge is
            ' handled here. After the loop, i is one past its last value, so i and i+1 refer to
            ' the last vertices. Depending on where vertex i+1 lies, a cut vertex at vertex 0's
            ' height is appended or inserted, or i+1 itself becomes the return index.
            If pxi = -1 And px <> -1 Then
                If polygonListTop(i).x > cutx Then
                    polygonListTop(i).z = polygonListTop(i).z
                    polygonListTop(i).z = maxHeightatXRight(polygonListTop(i).x, polygonListTop(i).x, polygonListTop(i).y, DtR, srSZ, srA)
                    If polygonListTop(i + 1).x > cutx Then
                        polygonListTop(i + 1).z = maxHeightatXRight(polygonListTop(i + 1).x, polygonListTop(i + 1).x, polygonListTop(i + 1).y, DtR, srSZ, srA)
                        polygonListTop.Add(New vec3DTC(cutx, polygonListTop(i + 1).y, polygonListTop(0).z, polygonListTop(i + 1).edgePosition))
                        polygonListBottom.Add(New vec3DTC(cutx, polygonListTop(i + 1).y, polygonListTop(0).z - partThickness, polygonListTop(i + 1).edgePosition))
                        pxi = i + 2
                    ElseIf polygonListTop(i + 1).x = cutx Then
                        pxi = i + 1
                    ElseIf polygonListTop(i + 1).x < cutx Then
                        polygonListTop.Insert(i + 1, New vec3DTC(cutx, polygonListTop(i + 1).y, polygonListTop(0).z, polygonListTop(i + 1).edgePosition))
                        polygonListBottom.Insert(i + 1, New vec3DTC(cutx, polygonListTop(i + 1).y, polygonListTop(0).z - partThickness, polygonListTop(i + 1).edgePosition))
                        pxi = i + 1
                    End If
                End If
            End If

            ' For ceilings, both thicknesses are negated so the copies made with z minus thickness
            ' lie above the top vertices. For example, z 2400 with thickness 19 gives 2419.
            If panelname = nameCeiling Then
                partThickness = -1 * partThickness
                DistThicknessTopVerticalright = -1 * DistThicknessTopVerticalright
            End If
            ' Vertices outside px..pxi go to the piece before the cut, vertices inside go to the
            ' sloped piece, and the two cut vertices go to both. Bottom copies sit partThickness
            ' lower, the sloped piece's inner vertices sit DistThicknessTopVerticalright lower,
            ' and the cut vertices' bottom copies shift left by distMitreTopright. Nothing is
            ' built if neither crossing was found.
            If Not (pxi = -1 And px = -1) Then
                For i = 0 To polygonListTop.Count - 1
                    If i < px Or i > pxi Then
                        polTop.Add(polygonListTop(i))
                        polBottom.Add(New vec3DTC(polygonListTop(i).x, polygonListTop(i).y, polygonListTop(i).z - partThickness, polygonListTop(i).edgePosition))
                    Else
                        If i = px Or i = pxi Then
                            ' The same vertex object is added to both polTop and polTop1, so a
                            ' later change made through either list also appears in the other.
                            polTop.Add(polygonListTop(i))
                            polTop1.Add(polygonListTop(i))
                            polBottom.Add(New vec3DTC(polygonListTop(i).x - distMitreTopright, polygonListTop(i).y, polygonListTop(i).z - partThickness, polygonListTop(i).edgePosition))
                            polBottom1.Add(New vec3DTC(polygonListTop(i).x - distMitreTopright, polygonListTop(i).y, polygonListTop(i).z - partThickness, polygonListTop(i).edgePosition))
                        Else
                            polTop1.Add(polygonListTop(i))
                            polBottom1.Add(New vec3DTC(polygonListTop(i).x, polygonListTop(i).y, polygonListTop(i).z - DistThicknessTopVerticalright, polygonListTop(i).edgePosition))
                            ' Non-ceiling sloped-piece vertices below the first area's posZprop
                            ' are moved up to a base height. cabDetailBottomRightprop 1 uses the
                            ' cabinet's posZ for both faces, 2 uses the area's posZ for both, and
                            ' 3 uses the cabinet's posZ on top and the area's posZ on the bottom.
                            ' Each x is where the slope reaches that height, with the bottom face
                            ' offset by an extra partThickness. Because polTop1.Last is the object
                            ' from polygonListTop(i), that vertex changes as well.
                            If polygonListTop(i).z < cabParameterList(cabParameterActive).cabAreaList(0).posZprop And panelname <> nameCeiling Then
                                If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 Then
                                    polTop1.Last.z = cabParameterList(cabParameterActive).cabPosZprop
                                    polTop1.Last.x = posXatHeightRight(cabParameterList(cabParameterActive).cabPosZprop, DtR, srSZ, srA)
                                    polBottom1.Last.z = cabParameterList(cabParameterActive).cabPosZprop
                                    polBottom1.Last.x = posXatHeightRight(cabParameterList(cabParameterActive).cabPosZprop, DtR + partThickness, srSZ, srA)
                                ElseIf cabParameterList(cabParameterActive).cabDetailBottomRightprop = 2 Then
                                    polTop1.Last.z = cabParameterList(cabParameterActive).cabAreaList(0).posZprop
                                    polTop1.Last.x = posXatHeightRight(cabParameterList(cabParameterActive).cabAreaList(0).posZprop, DtR, srSZ, srA)
                                    polBottom1.Last.z = cabParameterList(cabParameterActive).cabAreaList(0).posZprop
                                    polBottom1.Last.x = posXatHeightRight(cabParameterList(cabParameterActive).cabAreaList(0).posZprop, DtR + partThickness, srSZ, srA)
                                ElseIf cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3 Then
                                    polTop1.Last.z = cabParameterList(cabParameterActive).cabPosZprop
                                    polTop1.Last.x = posXatHeightRight(cabParameterList(cabParameterActive).cabPosZprop, DtR, srSZ, srA)
                                    polBottom1.Last.z = cabParameterList(cabParameterActive).cabAreaList(0).posZprop
                                    polBottom1.Last.x = posXatHeightRight(cabParameterList(cabParameterActive).cabAreaList(0).posZprop, DtR + partThickness, srSZ, srA)
                                End If
                            End If
                        End If
                    End If
                Next
                ' distZ, which stays 0 unless it was set above, shifts the first and last bottom
                ' vertices along x for these names. This happens before the closing vertex is
                ' appended as a reference to index 0.
                If panelname = nameBlendeOben Then
                    polBottom(0).x = polBottom(0).x + distZ
                    polBottom.Last.x = polBottom.Last.x + distZ
                ElseIf panelname = nameBodenOben Or panelname = nameBenchtop Then
                    polBottom(0).x = polBottom(0).x + distZ
                    polBottom.Last.x = polBottom.Last.x + distZ
                End If
                ' Each built polygon is closed by repeating its first vertex. The sloped lists
                ' stay empty when no vertex lay beyond cutx, so they are not closed.
                polTop.Add(polTop(0))
                If polTop1.Count > 0 Then
                    polTop1.Add(polTop1(0))
                End If
                polBottom.Add(polBottom(0))
                If polBottom1.Count > 0 Then
                    polBottom1.Add(polBottom1(0))
                End If
            End If
            ' For the other part names whose posXatZ1right lies right of posx, both faces are
            ' replaced by horizontal rectangles. The top face at posz+panellz runs from posx to
            ' posXatZ2right and the bottom face at posz from posx to posXatZ1right. Each rectangle
            ' is closed with a fresh copy of its first point.
            If panelname <> nameBlendeOben And panelname <> nameBodenOben And panelname <> nameCeiling And panelname <> nameBenchtop And panelname <> nameFachBoden Then
                If posXatZ1right > posx Then
                    polTop.Clear()
                    polTop.Add(New vec3DTC(posx, posy, posz + panellz, "v"))
                    polTop.Add(New vec3DTC(posXatZ2right, posy, posz + panellz, "r"))
                    polTop.Add(New vec3DTC(posXatZ2right, posy + panelly, posz + panellz, "h"))
                    polTop.Add(New vec3DTC(posx, posy + panelly, posz + panellz, "l"))
                    polTop.Add(New vec3DTC(posx, posy, posz + panellz, "v"))
                    polBottom.Clear()
                    polBottom.Add(New vec3DTC(posx, posy, posz, "v"))
                    polBottom.Add(New vec3DTC(posXatZ1right, posy, posz, "r"))
                    polBottom.Add(New vec3DTC(posXatZ1right, posy + panelly, posz, "h"))
                    polBottom.Add(New vec3DTC(posx, posy + panelly, posz, "l"))
                    polBottom.Add(New vec3DTC(posx, posy, posz, "v"))
                    ' With cabDetailBottomLeftprop 3, the bottom face of nameBodenUnten extends
                    ' left by the total thickness of partType(5). The shift applies to vertices 0
                    ' and 3 and to the closing vertex 4.
                    If panelname = nameBodenUnten Then
                        If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3 Then
                            polBottom(0).x = polBottom(0).x - cabParameterList(cabParameterActive).partType(5).partTypeThicknessGes
                            polBottom(3).x = polBottom(3).x - cabParameterList(cabParameterActive).partType(5).partTypeThicknessGes
                            polBottom(4).x = polBottom(4).x - cabParameterList(cabParameterActive).partType(5).partTypeThicknessGes
                        End If
                    End If
                End If
            End If
            If (panelname = nameZwischenBoden Or panelname = nameBenchtop) And posXatZ1right > posx And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then

                polTop.Clear()
                polTop.Add(New vec3DTC(roomWidth + posy, -(posx + panellx), posz + panellz, "r"))
                polTop.Add(New vec3DTC(posXatZ2right, -(posx + panellx), posz + panellz, "h"))
                polTop.Add(New vec3DTC(posXatZ2right, -posx, posz + panellz, "l"))
                polTop.Add(New vec3DTC(roomWidth + posy, -posx, posz + panellz, "v"))
                polTop.Add(New vec3DTC(roomWidth + posy, -(posx + panellx), posz + panellz, "r"))
                polBottom.Clear()
                polBottom.Add(New vec3DTC(roomWidth + posy, -(posx + panellx), posz, "r"))
                polBottom.Add(New vec3DTC(posXatZ1right, -(posx + panellx), posz, "h"))
                polBottom.Add(New vec3DTC(posXatZ1right, -posx, posz, "l"))
                polBottom.Add(New vec3DTC(roomWidth + posy, -posx, posz, "v"))
                polBottom.Add(New vec3DTC(roomWidth + posy, -(posx + panellx), posz, "r"))
            End If

            ' tps is True when the part's right end lies within 5 of the first area's right edge
            ' and the cabinet angle is 0. For example, area posX 0 and width 1000 give a threshold
            ' of 995; a part at posx 400 with panellx 600 ends at 1000, so tps is True.
            Dim tps As Boolean
            tps = False
            If posx + panellx > cabParameterList(cabParameterActive).cabAreaList(0).posXprop + cabParameterList(cabParameterActive).cabAreaList(0).widthprop - 5 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                tps = True
            End If
            If panelname = nameBodenOben And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And tps Then

                ' For a nameBodenOben with top-right detail 3 that reaches the area's end,
                ' vertices 1 and 2 of the sloped bottom face move left by the partType(6)
                ' thickness. They also rise by that thickness times the tangent of srA; for
                ' example, thickness 19 at a tangent of 1 raises them by 19. polBottom1 needs at
                ' least three vertices here.
                polBottom1(1).x = polBottom1(1).x - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                polBottom1(1).z = polBottom1(1).z + cabParameterList(cabParameterActive).partType(6).partTypeThickness * Math.Tan(calcDegToRad(srA / 1))
                polBottom1(2).x = polBottom1(2).x - cabParameterList(cabParameterActive).partType(6).partTypeThickness
                polBottom1(2).z = polBottom1(2).z + cabParameterList(cabParameterActive).partType(6).partTypeThickness * Math.Tan(calcDegToRad(srA / 1))

            End If
            If panelname = nameBodenOben And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And tps Then

                ' The matching top-face vertices keep their x and are placed at the slope height
                ' there.
                polTop1(1).x = polTop1(1).x
                polTop1(1).z = maxHeightatXRight(polTop1(1).x, polTop1(1).x, polTop1(1).y, DtR, srSZ, srA)
                polTop1(2).x = polTop1(2).x
                polTop1(2).z = maxHeightatXRight(polTop1(2).x, polTop1(2).x, polTop1(2).y, DtR, srSZ, srA)

            ElseIf panelname = nameBodenOben And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabDetailMS = 2 And cabParameterList(cabParameterActive).cabDivideTop Then

                ' In the other case, with cabDetailMS 2 and a divided top, the sloped bottom
                ' vertices 1 and 2 move left by the partType(30) thickness. They then take the
                ' slope height computed with DtR increased by that thickness.
                polBottom1(1).x = polBottom1(1).x - cabParameterList(cabParameterActive).partType(30).partTypeThickness
                polBottom1(1).z = maxHeightatXRight(polBottom1(1).x, polBottom1(1).x, polBottom1(1).y, DtR + cabParameterList(cabParameterActive).partType(30).partTypeThickness, srSZ, srA)
                polBottom1(2).x = polBottom1(2).x - cabParameterList(cabParameterActive).partType(30).partTypeThickness
                polBottom1(2).z = maxHeightatXRight(polBottom1(2).x, polBottom1(2).x, polBottom1(2).y, DtR + cabParameterList(cabParameterActive).partType(30).partTypeThickness, srSZ, srA)
            End If
            ' For nameBodenUnten, vertices exactly at cutx move right by partThickness/sin(srA).
            ' For example, thickness 19 with srA at 30 degrees gives 19/0.5 = 38. Detail 2 moves
            ' both faces; detail 3 moves only the bottom face.
            If panelname = nameBodenUnten Then
                If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 2 Then
                    For i = 0 To polTop.Count - 1
                        If polTop(i).x = cutx Then
                            polTop(i).x = polTop(i).x + partThickness / Math.Sin(calcDegToRad(srA))
                            polBottom(i).x = polBottom(i).x + partThickness / Math.Sin(calcDegToRad(srA))
                        End If
                    Next
                ElseIf cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3 Then
                    For i = 0 To polTop.Count - 1
                        If polTop(i).x = cutx Then
                            polBottom(i).x = polBottom(i).x + partThickness / Math.Sin(calcDegToRad(srA))
                        End If
                    Next
                End If
            End If
            ' A closed five-point bottom face of nameBodenOben gets the edge tags r and h on
            ' vertices 1 and 2.
            If panelname = nameBodenOben And polBottom.Count = 5 Then
                polBottom(1).edgePosition = "r"
                polBottom(2).edgePosition = "h"
            End If
            ' For the four named part kinds with a split, the sloped piece is drawn first with
            ' partDividedStr "2r" and the remaining piece second with "1r". Both use
            ' DistThicknessTopVerticalright as the thickness. Other parts draw polBottom/polTop
            ' once.
            If polBottom.Count > 1 And polTop.Count > 1 Then
                If panelname = nameBlendeOben Or panelname = nameBodenOben Or panelname = nameBenchtop Or panelname = nameCeiling Then

                    If polBottom1.Count > 1 And polTop1.Count > 1 Then
                        partDividedStr = "2r"

                        ' When a six-point sloped outline has vertices 2 and 3 at the same x and
                        ' z, the duplicate is removed from both faces.
                        If polBottom1.Count = 6 And polBottom1(2).x = polBottom1(3).x And polBottom1(2).z = polBottom1(3).z Then
                            polBottom1.RemoveAt(3)
                            polTop1.RemoveAt(3)
                        ElseIf panelname = nameBlendeOben And srA > 45 And cabParameterList(cabParameterActive).cabTrimRightType = 2 And cabParameterList(cabParameterActive).cabTrimRightHeight > 0 Then
                            ' On a steep slope with right trim type 2 on nameBlendeOben,
                            ' sloped-top vertices 1 and 2 both move to lx and to the slope height
                            ' there. lx is vertex 1's x plus cabTrimRightHeight, or the cabinet's
                            ' right edge when flush to front.
                            Dim lx As Double = polTop1(1).x + cabParameterList(cabParameterActive).cabTrimRightHeight
                            If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                                lx = cabParameterList(cabParameterActive).cabPosXprop + cabWidth
                            End If
                            Dim lz As Double = maxHeightatXRight(lx, lx, polTop1(1).y, DtR, srSZ, srA)
                            polTop1(1).x = lx
                            polTop1(2).x = lx
                            polTop1(1).z = lz
                            polTop1(2).z = lz
                        End If
                        If panelname <> nameBenchtop Then
                            drawPart3DMergeMesh(polBottom1, polTop1, partOrientation, partLength, partWidth, DistThicknessTopVerticalright, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                        Else
                            ' A benchtop's sloped piece is drawn only when the part starts more
                            ' than 1000 from the cabinet's x position, or when the part is shorter
                            ' than 2800.
                            If Math.Abs(cabParameterList(cabParameterActive).cabPosXprop - (posx)) > 1000 Or panellx < 2800 Then
                                drawPart3DMergeMesh(polBottom1, polTop1, partOrientation, partLength, partWidth, DistThicknessTopVerticalright, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                            End If
                        End If
                        partDividedStr = "1r"

                        ' This path applies to a trim set to reach the ceiling whose top passes
                        ' roomHeight, when maxHeightatXLeft at the sloped piece's start exceeds
                        ' its vertex 1 height. The remaining piece is then rebuilt up to
                        ' roomHeight. One polygon comes from polBottom 0 and 1 with polTop 1, the
                        ' other from polBottom 3 and 2 with polTop 2, and each is closed on its
                        ' first point.
                        If panelname = nameBlendeOben And cabParameterList(cabParameterActive).cabTrimTopToCeiling And posz + panellz > roomHeight Then
                            If maxHeightatXLeft(polTop1(0).x, polTop1(1).x, 2, 0, slSZ, slA) > polTop1(1).z Then
                                Dim pl1Top As New List(Of vec3DTC)
                                Dim pl1Bottom As New List(Of vec3DTC)
                                pl1Top.Add(polBottom(0))
                                pl1Top.Add(polBottom(1))
                                pl1Top.Add(polTop(1))
                                ' Left of roomWidth-srSX, the outline runs level at roomHeight,
                                ' starting from the x that posXatHeightRight gives for roomHeight.
                                ' Otherwise a single point at the slope height above polTop(0).x
                                ' completes it.
                                If polBottom(0).x < roomWidth - srSX Then
                                    pl1Top.Add(New vec3DTC(posXatHeightRight(roomHeight, 0, srSZ, srA), polTop(1).y, roomHeight, polTop(1).edgePosition))
                                    pl1Top.Add(New vec3DTC(polTop(0).x, polTop(1).y, roomHeight, polTop(1).edgePosition))
                                Else
                                    pl1Top.Add(New vec3DTC(polTop(0).x, polTop(1).y, maxHeightatXRight(polTop(0).x, polTop(0).x, 2, 0, srSZ, srA), polTop(1).edgePosition))
                                End If
                                pl1Top.Add(polBottom(0))
                                pl1Bottom.Add(polBottom(3))
                                pl1Bottom.Add(polBottom(2))
                                pl1Bottom.Add(polTop(2))
                                If polBottom(0).x < roomWidth - srSX Then
                                    pl1Bottom.Add(New vec3DTC(posXatHeightRight(roomHeight, 0, srSZ, srA), polTop(2).y, roomHeight, polTop(2).edgePosition))
                                    pl1Bottom.Add(New vec3DTC(polTop(0).x, polTop(2).y, roomHeight, polTop(2).edgePosition))
                                Else
                                    pl1Bottom.Add(New vec3DTC(polTop(0).x, polTop(2).y, maxHeightatXRight(polTop(0).x, polTop(0).x, 2, 0, srSZ, srA), polTop(2).edgePosition))
                                End If
                                pl1Bottom.Add(polBottom(3))
                                drawPart3DMergeMesh(pl1Top, pl1Bottom, partOrientation, partLength, partWidth, DistThicknessTopVerticalright, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                            Else
                                drawPart3DMergeMesh(polBottom, polTop, partOrientation, partLength, partWidth, DistThicknessTopVerticalright, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                            End If
                        Else
                            drawPart3DMergeMesh(polBottom, polTop, partOrientation, partLength, partWidth, DistThicknessTopVerticalright, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                        End If
                    End If
                    ' partDividedStr is cleared on every path through this block, including when
                    ' there was no sloped piece to draw.
                    partDividedStr = ""
                    Exit Sub
                End If
                drawPart3DMergeMesh(polBottom, polTop, partOrientation, partLength, partWidth, DistThicknessTopVerticalright, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
            End If
            ' This case always returns here, so it never reaches the closing and final draw at the
            ' end of the method.
            Exit Sub

        ElseIf heightX2right < posz And heightX1right > posz + panellz Then

            ' Fourth case, covering the same heights as the third but the remaining orientations.
            ' Side panels of a cabinet turned to 90 degrees get vertices 2 and 3 moved to the
            ' slope x at their own heights and are drawn immediately.
            If cabParameterList(cabParameterActive).cabAngleZprop = 90 And (panelname = nameSeiteLinks Or panelname = nameSeiteRechts Or panelname = nameMittelSeite _
                                                                                                          Or panelname = nameSeiteInnenLinks Or panelname = nameSeiteInnenRechts) Then
                polygonListBottom(2).x = posXatHeightRight(polygonListBottom(2).z, DtR, srSZ, srA)
                polygonListBottom(3).x = posXatHeightRight(polygonListBottom(3).z, DtR, srSZ, srA)
                polygonListTop(2).x = posXatHeightRight(polygonListTop(2).z, DtR, srSZ, srA)
                polygonListTop(3).x = posXatHeightRight(polygonListTop(3).z, DtR, srSZ, srA)

                polygonListBottom.Add(polygonListBottom(0))
                polygonListTop.Add(polygonListTop(0))

                drawPart3DMergeMesh(polygonListBottom, polygonListTop, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
                Exit Sub

            ElseIf (partOrientation = "YZ" Or partOrientation = "ZY") And panelname <> nameSichtseiteRechts And panelname <> nameSichtseiteLinks And panelname <> nameMittelSeite Then
                ' Vertical YZ/ZY parts other than the listed side names are rebuilt as an XZ
                ' rectangle, ordered bottom-left, bottom-right, top-right, top-left. Here the top
                ' list forms the face at posy+panelly.
                polygonListTop.Clear()
                polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz, "l"))
                polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz, "v"))
                polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz + panellz, "r"))
                polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz + panellz, "h"))
                polygonListBottom.Clear()
                polygonListBottom.Add(New vec3DTC(posx, posy, posz, "l"))
                polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz, "v"))
                polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz + panellz, "r"))
                polygonListBottom.Add(New vec3DTC(posx, posy, posz + panellz, "h"))
                partOrientation = "XZ"
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 And Not panelname.Contains(nameWall) Then

                ' For a cabinet at 270 degrees, the rectangle is placed in room coordinates. x
                ' spans -posy-panelly to -posy, and the two faces lie at y = posx-roomDepth1 and y
                ' = posx+panellx-roomDepth1.
                polygonListTop.Clear()
                polygonListTop.Add(New vec3DTC(-posy - panelly, posx - roomDepth1, posz, "l"))
                polygonListTop.Add(New vec3DTC(-posy, posx - roomDepth1, posz, "v"))
                polygonListTop.Add(New vec3DTC(-posy, posx - roomDepth1, posz + panellz, "r"))
                polygonListTop.Add(New vec3DTC(-posy - panelly, posx - roomDepth1, posz + panellz, "h"))
                polygonListBottom.Clear()
                polygonListBottom.Add(New vec3DTC(-posy - panelly, posx + panellx - roomDepth1, posz, "l"))
                polygonListBottom.Add(New vec3DTC(-posy, posx + panellx - roomDepth1, posz, "v"))
                polygonListBottom.Add(New vec3DTC(-posy, posx + panellx - roomDepth1, posz + panellz, "r"))
                polygonListBottom.Add(New vec3DTC(-posy - panelly, posx + panellx - roomDepth1, posz + panellz, "h"))
                partOrientation = "XZ"

            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 And Not panelname.Contains(nameWall) Then

                ' For a cabinet at 90 degrees, x starts at roomWidth+posy and spans panelly, and
                ' the faces lie at y = -posx and y = -(posx+panellx). In this layout vertex 1 is
                ' tagged h rather than v.
                polygonListTop.Clear()
                polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy, -posx, posz, "l"))
                polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy + panelly, -posx, posz, "h"))
                polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy + panelly, -posx, posz + panellz, "r"))
                polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy, -posx, posz + panellz, "v"))

                polygonListBottom.Clear()
                polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy, -(posx + panellx), posz, "l"))
                polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy + panelly, -(posx + panellx), posz, "h"))
                polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy + panelly, -(posx + panellx), posz + panellz, "r"))
                polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy, -(posx + panellx), posz + panellz, "v"))

                partOrientation = "XZ"

            ElseIf panelname <> nameSeiteLinks Then

                ' Any remaining part except nameSeiteLinks is rebuilt in the unrotated XZ frame.
                ' nameSeiteLinks keeps its incoming lists, which still receive the x changes
                ' below.
                polygonListTop.Clear()
                polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz, "l"))
                polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz, "v"))
                polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz + panellz, "r"))
                polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz + panellz, "h"))
                polygonListBottom.Clear()
                polygonListBottom.Add(New vec3DTC(posx, posy, posz, "l"))
                polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz, "v"))
                polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz + panellz, "r"))
                polygonListBottom.Add(New vec3DTC(posx, posy, posz + panellz, "h"))
                partOrientation = "XZ"
            End If

            ' The right edge becomes the slope: vertex 1 (bottom-right) goes to posXatZ1right and
            ' vertex 2 (top-right) to posXatZ2right, turning the rectangle into a trapezoid. For
            ' example, 700 and 550 make the top edge 150 shorter than the bottom edge.
            polygonListBottom(1).x = posXatZ1right
            polygonListBottom(2).x = posXatZ2right
            polygonListTop(1).x = posXatZ1right
            polygonListTop(2).x = posXatZ2right

        ElseIf heightX2right > posz And heightX1right - toleranzDSRight > posz + panellz And heightX2right < posz + panellz Then
            ' Fifth case: the right height falls between posz and posz+panellz, and the left
            ' height clears the top by more than toleranzDSRight. Only the top-right corner is
            ' cut, at cutx.
            Dim cutx As Double = posXatZ2right
            ' rwTopRight is module-level, so clearing it for nameRW lasts beyond this call.
            If panelname = nameRW Then
                rwTopRight = ""
            End If
            If partOrientation = "YZ" Or partOrientation = "ZY" Then
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 And Not panelname.Contains(nameWall) Then

                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(-posy - panelly, posx - roomDepth1, posz, "l"))
                    polygonListTop.Add(New vec3DTC(-posy, posx - roomDepth1, posz, "v"))
                    polygonListTop.Add(New vec3DTC(-posy, posx - roomDepth1, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(-posy - panelly, posx - roomDepth1, posz + panellz, "h"))
                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(-posy - panelly, posx + panellx - roomDepth1, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(-posy, posx + panellx - roomDepth1, posz, "v"))
                    polygonListBottom.Add(New vec3DTC(-posy, posx + panellx - roomDepth1, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(-posy - panelly, posx + panellx - roomDepth1, posz + panellz, "h"))
                    partOrientation = "XZ"

                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 And Not panelname.Contains(nameWall) Then

                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy, -posx, posz, "v"))
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy + panelly, -posx, posz, "r"))
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy + panelly, -posx, posz + panellz, "h"))
                    polygonListTop.Add(New vec3DTC(roomWidth - -1 * posy, -posx, posz + panellz, "l"))
                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy, -(posx + panellx), posz, "v"))
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy + panelly, -(posx + panellx), posz, "r"))
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy + panelly, -(posx + panellx), posz + panellz, "h"))
                    polygonListBottom.Add(New vec3DTC(roomWidth - -1 * posy, -(posx + panellx), posz + panellz, "l"))
                    partOrientation = "XZ"
                    ' With top trim type 3, nameSichtseite parts set the module-level DtR to 0,
                    ' and the change persists. cutx is then recomputed as the slope x at the
                    ' part's top edge.
                    If cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                        If panelname = nameSichtseiteLinks Or panelname = nameSichtseiteRechts Then
                            DtR = 0
                        End If
                        cutx = posXatHeightRight(posz + panellz, DtR, srSZ, srA)
                    End If
                ElseIf panelname <> nameSeiteLinks Then

                    polygonListTop.Clear()
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz, "l"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz, "v"))
                    polygonListTop.Add(New vec3DTC(posx + panellx, posy + panelly, posz + panellz, "r"))
                    polygonListTop.Add(New vec3DTC(posx, posy + panelly, posz + panellz, "h"))
                    polygonListBottom.Clear()
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz, "l"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz, "v"))
                    polygonListBottom.Add(New vec3DTC(posx + panellx, posy, posz + panellz, "r"))
                    polygonListBottom.Add(New vec3DTC(posx, posy, posz + panellz, "h"))
                    partOrientation = "XZ"
                End If
            End If
            ' A new vertex at cutx with the top height is inserted at index 3, between top-right
            ' and top-left. The old vertex 2 drops to the slope height at its own x, giving five
            ' vertices. For example, a 600-wide rectangle with cutx 450 ends up with top points at
            ' x 450 (full height) and x 600 (slope height). nameMittelSeite keeps its corner
            ' unless the cabinet is at 90 degrees.
            If partOrientation <> "XY" And partOrientation <> "YX" Then

                If panelname <> nameMittelSeite Or (panelname = nameMittelSeite And cabParameterList(cabParameterActive).cabAngleZprop = 90) Then
                    polygonListBottom.Insert(3, New vec3DTC(cutx, polygonListBottom(2).y, polygonListBottom(2).z, polygonListBottom(2).edgePosition))
                    polygonListBottom(2).z = maxHeightatXRight(polygonListBottom(2).x, polygonListBottom(2).x, polygonListBottom(2).y, DtR, srSZ, srA)
                    polygonListTop.Insert(3, New vec3DTC(cutx, polygonListTop(2).y, polygonListTop(2).z, polygonListTop(2).edgePosition))
                    polygonListTop(2).z = maxHeightatXRight(polygonListTop(2).x, polygonListTop(2).x, polygonListTop(2).y, DtR, srSZ, srA)
                End If
            End If

            ' This applies to inner and middle sides that end less than 1 above the first area's
            ' top, when DtR differs from the partType(1) total thickness and the trim type is not
            ' 2. The cut is recomputed with the slope offset by DtR plus that thickness, and the
            ' top list copies the bottom list's values.
            If (panelname = nameMittelSeite Or panelname = nameSeiteInnenLinks Or panelname = nameSeiteInnenRechts) And posz + panellz < cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop + 1 _
                                And Not DtR = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes And Not cabParameterList(cabParameterActive).cabTrimTopType = 2 Then

                polygonListBottom(3).x = posXatHeightRight(posz + panellz, DtR + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes, srSZ, srA)
                polygonListBottom(2).z = maxHeightatXRight(polygonListBottom(2).x, polygonListBottom(2).x, polygonListBottom(2).y, DtR + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes, srSZ, srA)
                polygonListTop(3).x = polygonListBottom(3).x
                polygonListTop(2).z = polygonListBottom(2).z
            End If
            ' Away from 90 degrees, a nameMittelSeite has no inserted vertex, so vertex 3 is its
            ' top-left corner. If its x differs from vertex 0's x by more than 0.01, it is aligned
            ' so the left edge stays vertical.
            If panelname = nameMittelSeite And Not cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                If Math.Abs(polygonListBottom(3).x - polygonListBottom(0).x) > 0.01 Then
                    polygonListBottom(3).x = polygonListBottom(0).x
                    polygonListTop(3).x = polygonListTop(0).x
                End If
            End If
            ' For drawer box fronts and backs, the slope corner moves inward by the partType(22)
            ' total thickness. Vertex 2 drops by the thickness times tan(srA), and vertex 3 moves
            ' left by the thickness; for example, thickness 16 at a tangent of 0.5 lowers vertex 2
            ' by 8.
            If panelname = nameDrawerboxBack Or panelname = nameDrawerboxFront Then
                Dim distY As Double = Math.Tan(calcDegToRad(srA)) * cabParameterList(cabParameterActive).partType(22).partTypeThicknessGes
                Dim distX As Double = cabParameterList(cabParameterActive).partType(22).partTypeThicknessGes

                polygonListTop(2).z = polygonListTop(2).z - distY
                polygonListBottom(2).z = polygonListBottom(2).z - distY
                polygonListTop(3).x = polygonListTop(3).x - distX
                polygonListBottom(3).x = polygonListBottom(3).x - distX
            End If

        ElseIf heightX2right > posz And heightX1right - toleranzDSRight <= posz + panellz + DtR Then
            ' Sixth case: the right height lies above posz, and the left height less
            ' toleranzDSRight stays within posz+panellz+DtR. Only the top vertices are reset to
            ' follow the slope, and rwTopLeft and rwTopRight are cleared for nameRW.
            If panelname = nameRW Then
                rwTopLeft = ""
                rwTopRight = ""
            End If
            ' YZ/ZY parts keep their outline, and vertices 1 and 2 take the slope height with
            ' offset sideMS, which starts at DtR. For nameSeiteRechts with top-right detail 2, the
            ' partType(1) total thickness becomes sideMS when DtR is 0. With trim type 3 and a
            ' positive DtR, that thickness is added to sideMS instead.
            If partOrientation = "YZ" Or partOrientation = "ZY" Then
                Dim sideMS As Double = DtR

                If panelname = nameSeiteRechts And DtR = 0 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 Then
                    sideMS = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes

                ElseIf panelname = nameSeiteRechts And DtR > 0 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                    sideMS = sideMS + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                End If

                polygonListBottom(1).z = maxHeightatXRight(polygonListBottom(1).x, polygonListBottom(1).x, polygonListBottom(1).y, sideMS, srSZ, srA)
                polygonListBottom(2).z = maxHeightatXRight(polygonListBottom(2).x, polygonListBottom(2).x, polygonListBottom(2).y, sideMS, srSZ, srA)
                polygonListTop(1).z = maxHeightatXRight(polygonListTop(1).x, polygonListTop(1).x, polygonListTop(1).y, sideMS, srSZ, srA)
                polygonListTop(2).z = maxHeightatXRight(polygonListTop(2).x, polygonListTop(2).x, polygonListTop(2).y, sideMS, srSZ, srA)
                ' For a right side with top-right detail 3 and a positive DtR, trim type 3 first
                ' grows the module-level DtR by the partType(1) thickness and recomputes all four
                ' vertices. The top list is then recomputed with the offset set to DtR minus that
                ' thickness.
                If panelname = nameSeiteRechts And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And DtR > 0 Then
                    If cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                        sideMS = DtR + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                        DtR = DtR + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                        polygonListBottom(1).z = maxHeightatXRight(polygonListBottom(1).x, polygonListBottom(1).x, polygonListBottom(1).y, sideMS, srSZ, srA)
                        polygonListBottom(2).z = maxHeightatXRight(polygonListBottom(2).x, polygonListBottom(2).x, polygonListBottom(2).y, sideMS, srSZ, srA)
                        polygonListTop(1).z = maxHeightatXRight(polygonListTop(1).x, polygonListTop(1).x, polygonListTop(1).y, sideMS, srSZ, srA)
                        polygonListTop(2).z = maxHeightatXRight(polygonListTop(2).x, polygonListTop(2).x, polygonListTop(2).y, sideMS, srSZ, srA)
                    End If
                    sideMS = DtR - cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes


                    polygonListTop(1).z = maxHeightatXRight(polygonListTop(1).x, polygonListTop(1).x, polygonListTop(1).y, sideMS, srSZ, srA)
                    polygonListTop(2).z = maxHeightatXRight(polygonListTop(2).x, polygonListTop(2).x, polygonListTop(2).y, sideMS, srSZ, srA)
                    If sideMS < 1 And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                        ' With trim type 2 and sideMS below 1, the vertical drop of a trim of
                        ' height cabTrimTopHeight on a slope of srA degrees is height / cos(srA).
                        ' For example, 100 at 60 degrees gives 200, and all four vertices are
                        ' lowered by that amount. The result also replaces
                        ' DistThicknessTopVerticalright for the rest of the call.
                        DistThicknessTopVerticalright = cabParameterList(cabParameterActive).cabTrimTopHeight / Math.Cos(srA / 180 * Math.PI)
                        polygonListBottom(1).z = polygonListBottom(1).z - DistThicknessTopVerticalright
                        polygonListBottom(2).z = polygonListBottom(2).z - DistThicknessTopVerticalright
                        polygonListTop(1).z = polygonListTop(1).z - DistThicknessTopVerticalright
                        polygonListTop(2).z = polygonListTop(2).z - DistThicknessTopVerticalright
                    ElseIf sideMS < DtR And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                        sideMS = DtR + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                        polygonListBottom(1).z = maxHeightatXRight(polygonListBottom(1).x, polygonListBottom(1).x, polygonListBottom(1).y, sideMS, srSZ, srA)
                        polygonListBottom(2).z = maxHeightatXRight(polygonListBottom(1).x, polygonListBottom(1).x, polygonListBottom(1).y, sideMS, srSZ, srA)
                        polygonListTop(1).z = maxHeightatXRight(polygonListTop(1).x, polygonListTop(1).x, polygonListTop(1).y, DtR, srSZ, srA)
                        polygonListTop(2).z = maxHeightatXRight(polygonListTop(1).x, polygonListTop(1).x, polygonListTop(1).y, DtR, srSZ, srA)
                    End If
                ElseIf panelname = nameSeiteLinks And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And DtR > 0 Then
                    If cabParameterList(cabParameterActive).cabTrimTopType = 3 Then
                        sideMS = DtR + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                        DtR = DtR + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                        polygonListBottom(1).z = maxHeightatXRight(polygonListBottom(1).x, polygonListBottom(1).x, polygonListBottom(1).y, sideMS, srSZ, srA)
                        polygonListBottom(2).z = maxHeightatXRight(polygonListBottom(2).x, polygonListBottom(2).x, polygonListBottom(2).y, sideMS, srSZ, srA)
                        polygonListTop(1).z = maxHeightatXRight(polygonListTop(1).x, polygonListTop(1).x, polygonListTop(1).y, sideMS, srSZ, srA)
                        polygonListTop(2).z = maxHeightatXRight(polygonListTop(2).x, polygonListTop(2).x, polygonListTop(2).y, sideMS, srSZ, srA)
                    End If
                    sideMS = DtR - cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                    polygonListBottom(1).z = maxHeightatXRight(polygonListBottom(1).x, polygonListBottom(1).x, polygonListBottom(1).y, sideMS, srSZ, srA)
                    polygonListBottom(2).z = maxHeightatXRight(polygonListBottom(2).x, polygonListBottom(2).x, polygonListBottom(2).y, sideMS, srSZ, srA)

                ElseIf panelname = nameSeiteRechts And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And DtR = 0 Then
                    ' For a right side with detail 3 and DtR 0, only the bottom list is
                    ' recomputed, using the partType(1) thickness as the offset.
                    sideMS = cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
                    polygonListBottom(1).z = maxHeightatXRight(polygonListBottom(1).x, polygonListBottom(1).x, polygonListBottom(1).y, sideMS, srSZ, srA)
                    polygonListBottom(2).z = maxHeightatXRight(polygonListBottom(2).x, polygonListBottom(2).x, polygonListBottom(2).y, sideMS, srSZ, srA)
                End If

                ' For an inner right side with detail 3 and a divided top, the bottom list is
                ' lowered by DistThicknessTopVerticalright when sideMS is 0. Otherwise the top
                ' list is raised by that amount.
                If panelname = nameSeiteInnenRechts And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And cabParameterList(cabParameterActive).cabDivideTop Then
                    If sideMS = 0 Then
                        polygonListBottom(1).z = polygonListBottom(1).z - DistThicknessTopVerticalright
                        polygonListBottom(2).z = polygonListBottom(2).z - DistThicknessTopVerticalright
                    Else
                        polygonListTop(1).z = polygonListTop(1).z + DistThicknessTopVerticalright
                        polygonListTop(2).z = polygonListTop(2).z + DistThicknessTopVerticalright
                    End If
                ElseIf panelname = nameSeiteInnenLinks And cabParameterList(cabParameterActive).cabDetailTopLeftprop <> 3 And cabParameterList(cabParameterActive).cabDetailTopRightprop <> 3 _
                                                            And Not cabParameterList(cabParameterActive).cabDivideTop And panelAreaID > 0 Then

                    ' For an inner left side, if the preceding area (panelAreaID-1) has a divided
                    ' top, both lists rise by DistThicknessTopVerticalright. The panelAreaID > 0
                    ' test keeps that index from being -1.
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID - 1).cabAreaParameters.divideTop Then
                        polygonListBottom(1).z = polygonListBottom(1).z + DistThicknessTopVerticalright
                        polygonListBottom(2).z = polygonListBottom(2).z + DistThicknessTopVerticalright
                        polygonListTop(1).z = polygonListTop(1).z + DistThicknessTopVerticalright
                        polygonListTop(2).z = polygonListTop(2).z + DistThicknessTopVerticalright
                    End If
                End If
                ' A right drawer box side stays cabDrawerSafetyDistTop below the slope. The bottom
                ' list copies the lowered heights of the top list.
                If panelname = nameDrawerboxSideRight Then
                    polygonListTop(1).z = polygonListTop(1).z - cabParameterList(cabParameterActive).cabDrawerSafetyDistTop
                    polygonListTop(2).z = polygonListTop(2).z - cabParameterList(cabParameterActive).cabDrawerSafetyDistTop
                    polygonListBottom(1).z = polygonListTop(1).z
                    polygonListBottom(2).z = polygonListTop(2).z
                End If

            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 And (partOrientation = "XZ" Or partOrientation = "ZX") And Not (panelname = nameWall) Then
                polygonListBottom(3).z = heightX1right
                polygonListBottom(2).z = heightX1right
                polygonListTop(3).z = heightX2right
                polygonListTop(2).z = heightX2right

            ElseIf panelname = nameBlendeRechts And srA > 45 And cabParameterList(cabParameterActive).cabTrimTopType = 2 And cabParameterList(cabParameterActive).cabTrimTopHeight > 0 Then

                ' On a steep slope with top trim type 2 on nameBlendeRechts, vertex 3 takes the
                ' height that maxHeightatXRight gives at vertex 0's x with lHeight as the offset,
                ' and vertex 2 takes heightX2right. lHeight is cabTrimRightHeight, or the distance
                ' to the cabinet's right edge when flush to front.
                Dim lx As Double = polygonListBottom(0).x
                Dim lHeight As Double = cabParameterList(cabParameterActive).cabTrimRightHeight
                If cabParameterList(cabParameterActive).cabTrimFlushToFront Then
                    lHeight = cabParameterList(cabParameterActive).cabPosXprop + cabWidth - polygonListBottom(0).x
                End If
                Dim lz As Double = maxHeightatXRight(lx, lx, polygonListBottom(1).y, lHeight, srSZ, srA)
                polygonListBottom(3).z = lz
                polygonListBottom(2).z = heightX2right
                polygonListTop(3).z = lz
                polygonListTop(2).z = heightX2right
            Else
                ' By default, vertex 3 (top-left in the rebuilt rectangles) takes heightX1right
                ' and vertex 2 (top-right) takes heightX2right. The top edge then runs between the
                ' two slope heights.
                polygonListBottom(3).z = heightX1right
                polygonListBottom(2).z = heightX2right
                polygonListTop(3).z = heightX1right
                polygonListTop(2).z = heightX2right

            End If
        End If

        ' This runs after any case that falls through. A left trim in XZ gets its upper vertices
        ' at the slope heights plus cabTrimLeftOverlapTop, overriding any height set above.
        If panelname = nameBlendeLinks And partOrientation = "XZ" Then
            Dim overlapTopBlendeLinks As Double = cabParameterList(cabParameterActive).cabTrimLeftOverlapTop
            polygonListBottom(3).z = heightX1right + overlapTopBlendeLinks
            polygonListBottom(2).z = heightX2right + overlapTopBlendeLinks
            polygonListTop(3).z = heightX1right + overlapTopBlendeLinks
            polygonListTop(2).z = heightX2right + overlapTopBlendeLinks
        End If

        ' Each polygon is closed unless its last vertex already equals the first by coordinates,
        ' so an input that is already closed does not get a second closing vertex.
        If polygonListTop(0).x <> polygonListTop.Last.x Or polygonListTop(0).y <> polygonListTop.Last.y Or polygonListTop(0).z <> polygonListTop.Last.z Then
            polygonListTop.Add(polygonListTop(0))
        End If
        If polygonListBottom(0).x <> polygonListBottom.Last.x Or polygonListBottom(0).y <> polygonListBottom.Last.y Or polygonListBottom(0).z <> polygonListBottom.Last.z Then
            polygonListBottom.Add(polygonListBottom(0))
        End If
        ' This final draw uses partThickness, which no case that reaches this point has changed.
        drawPart3DMergeMesh(polygonListBottom, polygonListTop, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, partSubType, panelAreaID, 0, 0, 0, 0, "")
        Exit Sub

    End Sub


End Module
