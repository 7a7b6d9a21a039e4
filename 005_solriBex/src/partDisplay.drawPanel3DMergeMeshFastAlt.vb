' Builds the detail drawing of one cabinet part in the detail viewport. The part is placed on XY,
' and its bottom polygon becomes an outline, an inner offset outline and a ring of edge strips. A
' solid is then made, either from stacked layers that carry the row-of-hole patterns or by
' stitching bottom, side and top faces together, and single drillings and grooves are cut from it.
' Around it the method lays out edge views, a flipped bottom view, dimensions and labels. partCNC,
' psPartTop, psPartBottom, movePartX/movePartY and the partFinished sizes are form state shared
' with other members, and calcCuttingSize is called only after the finished sizes are set.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws nothing unless the placed part's bottom and top polygons have the same vertex count.
    ''' The method adds to the viewport's existing entities and never clears them.
    ''' </summary>
    Public Sub drawPanel3DMergeMeshFastAlt(ByVal partDefIN As cabParts)
        ' Entity count before this call; at the end only entities from this index onward are moved
        ' by movePartX/movePartY, so parts drawn earlier keep their place.
        Dim cntrEntities As Integer = ViewportLayout1Detail.Entities.Count

        ' The placed part is kept in the form field partCNC, and the code below reads all sizes,
        ' drillings and grooves from it rather than from partDefIN.
        partCNC = cabMath.placePartOnXY(partDefIN)
        ' Bottom and top vertices are paired by index: vertex j of the bottom lies under vertex j
        ' of the top when side faces are built.
        Dim polyTCBottomLocal As List(Of vec3DTC) = partCNC.partPolygonBottom
        Dim polyTCTopLocal As List(Of vec3DTC) = partCNC.partPolygonTop

        ' partPrel is the working solid: every drilling and groove is cut into it, and its
        ' bounding box drives the whole drawing layout.
        Dim partPrel As Solid
        Dim compositeC1 As CompositeCurve
        Dim region1 As Entities.Region
        Dim mesh1 As Mesh
        Dim mesh2 As Mesh

        ' Pairing by index needs equal counts; if the counts differ, the method does nothing after
        ' placing the part.
        If polyTCBottomLocal.Count = polyTCTopLocal.Count Then
            ' Sets the offset distance of each edge from its start vertex: 5 when edgePosition is
            ' "v", otherwise 20. The last vertex is not touched.
            For i As Integer = 0 To polyTCBottomLocal.Count - 2
                If polyTCBottomLocal(i).edgePosition = "v" Then
                    polyTCBottomLocal(i).edgeThickness = 5
                Else
                    polyTCBottomLocal(i).edgeThickness = 20
                End If
            Next
            ' If the last two bottom vertices coincide exactly in x, y and z, the last vertex is
            ' dropped from both lists, so [A,B,C,D,D] becomes [A,B,C,D] and the top list loses its
            ' last vertex too.
            If polyTCBottomLocal(polyTCBottomLocal.Count - 2).x = polyTCBottomLocal(polyTCBottomLocal.Count - 1).x And polyTCBottomLocal(polyTCBottomLocal.Count - 2).y = polyTCBottomLocal(polyTCBottomLocal.Count - 1).y And polyTCBottomLocal(polyTCBottomLocal.Count - 2).z = polyTCBottomLocal(polyTCBottomLocal.Count - 1).z Then
                polyTCBottomLocal.RemoveRange(polyTCBottomLocal.Count - 1, 1)
                polyTCTopLocal.RemoveRange(polyTCTopLocal.Count - 1, 1)
            End If

            ' crvList holds the outline curves in polygon order, and crvListPrevious holds the
            ' inner outline segments that join successive offset corners.
            Dim crvList As New List(Of ICurve)
            Dim crvListPrevious As New List(Of ICurve)
            Dim crvListCalc As New List(Of ICurve)
            Dim crvOffset, crvOffsetPrevious As ICurve
            ' crvInterPointPrevious3D is the corner of the edge before the current one;
            ' crvInterPoint3D0 keeps the first corner so the inner outline can be closed on the
            ' last edge.
            Dim crvInterPoint3D() As Point3D
            Dim crvInterPointPrevious3D() As Point3D
            Dim crvInterPoint3D0() As Point3D
            Dim sizeThickness As Double
            ' Set as soon as any arc edge appears; it later selects the plain extrusion path for
            ' the solid.
            Dim boolArc As Boolean = False
            Dim meshQuality As New Integer
            meshQuality = 1
            ' Parallel lists: listCodeP(i) is a connector code and listCodeC(i) is how many
            ' drillings carry it.
            Dim listCodeP As New List(Of String)
            Dim listCodeC As New List(Of Integer)
            ' Each pass builds the edge ending at vertex j+1. Type 0 gives a straight line; type 1
            ' gives an arc through j, j+1 and j+2 that uses up two vertices, so j is stepped once
            ' more inside the loop.
            For j As Integer = 0 To polyTCBottomLocal.Count - 2
                sizeThickness = 20
                If polyTCBottomLocal(j + 1).type = 0 Then
                    crvList.Add(New Line(polyTCBottomLocal(j).x, polyTCBottomLocal(j).y, polyTCBottomLocal(j).z, polyTCBottomLocal(j + 1).x, polyTCBottomLocal(j + 1).y, polyTCBottomLocal(j + 1).z))
                    ' The first edge has no earlier edge in crvList, so the closing edge from
                    ' vertex Count-2 to Count-1 stands in as its neighbour, which closes the inner
                    ' outline around the polygon.
                    If j = 0 Then
                        Dim crvOrig As New Line(polyTCBottomLocal(polyTCBottomLocal.Count - 2).x, polyTCBottomLocal(polyTCBottomLocal.Count - 2).y, polyTCBottomLocal(polyTCBottomLocal.Count - 2).z, polyTCBottomLocal(polyTCBottomLocal.Count - 2 + 1).x, polyTCBottomLocal(polyTCBottomLocal.Count - 2 + 1).y, polyTCBottomLocal(polyTCBottomLocal.Count - 2 + 1).z)
                        ' Offsets use the normal (0,0,-1) and the start vertex's edge thickness,
                        ' so each line moves sideways by 5 or 20 within its own plane.
                        crvOffset = crvList.Last.Offset(polyTCBottomLocal(j).edgeThickness, New Vector3D(0, 0, -1), 1, True)
                        crvOffsetPrevious = CType(crvOrig, ICurve).Offset(polyTCBottomLocal(polyTCBottomLocal.Count - 2).edgeThickness, New Vector3D(0, 0, -1), 1, True)
                        ' Each offset is lengthened by 2*sizeThickness = 40 at both ends along its
                        ' XY direction so neighbouring offsets still cross. For example, an offset
                        ' from (0,-20) to (100,-20) becomes (-40,-20) to (140,-20).
                        crvOffset.StartPoint.X -= 2 * sizeThickness * Math.Cos(crvOffset.StartTangent.AngleInXY)
                        crvOffset.StartPoint.Y -= 2 * sizeThickness * Math.Sin(crvOffset.StartTangent.AngleInXY)
                        crvOffset.EndPoint.X += 2 * sizeThickness * Math.Cos(crvOffset.EndTangent.AngleInXY)
                        crvOffset.EndPoint.Y += 2 * sizeThickness * Math.Sin(crvOffset.EndTangent.AngleInXY)
                        crvOffsetPrevious.StartPoint.X -= 2 * sizeThickness * Math.Cos(crvOffsetPrevious.StartTangent.AngleInXY)
                        crvOffsetPrevious.StartPoint.Y -= 2 * sizeThickness * Math.Sin(crvOffsetPrevious.StartTangent.AngleInXY)
                        crvOffsetPrevious.EndPoint.X += 2 * sizeThickness * Math.Cos(crvOffsetPrevious.EndTangent.AngleInXY)
                        crvOffsetPrevious.EndPoint.Y += 2 * sizeThickness * Math.Sin(crvOffsetPrevious.EndTangent.AngleInXY)
                        ' The crossing of the first edge's offset with the closing edge's offset
                        ' is the first inner corner. A copy is kept in crvInterPoint3D0 for
                        ' closing the loop later.
                        crvInterPointPrevious3D = crvOffset.IntersectWith(crvOffsetPrevious)
                        crvInterPoint3D0 = crvInterPointPrevious3D.Clone
                    Else
                        crvOffset = crvList.Last.Offset(polyTCBottomLocal(j).edgeThickness, New Vector3D(0, 0, -1), 1, True)
                        ' The neighbour is the curve just added before this one, offset by the
                        ' previous vertex's thickness, so corners join edges of different
                        ' thickness, such as 5 against 20.
                        crvOffsetPrevious = crvList(crvList.Count - 2).Offset(polyTCBottomLocal(j - 1).edgeThickness, New Vector3D(0, 0, -1), 1, True)
                        crvOffset.StartPoint.X -= 2 * sizeThickness * Math.Cos(crvOffset.StartTangent.AngleInXY)
                        crvOffset.StartPoint.Y -= 2 * sizeThickness * Math.Sin(crvOffset.StartTangent.AngleInXY)
                        crvOffset.EndPoint.X += 2 * sizeThickness * Math.Cos(crvOffset.EndTangent.AngleInXY)
                        crvOffset.EndPoint.Y += 2 * sizeThickness * Math.Sin(crvOffset.EndTangent.AngleInXY)
                        crvOffsetPrevious.StartPoint.X -= 2 * sizeThickness * Math.Cos(crvOffsetPrevious.StartTangent.AngleInXY)
                        crvOffsetPrevious.StartPoint.Y -= 2 * sizeThickness * Math.Sin(crvOffsetPrevious.StartTangent.AngleInXY)
                        crvOffsetPrevious.EndPoint.X += 2 * sizeThickness * Math.Cos(crvOffsetPrevious.EndTangent.AngleInXY)
                        crvOffsetPrevious.EndPoint.Y += 2 * sizeThickness * Math.Sin(crvOffsetPrevious.EndTangent.AngleInXY)
                        ' Two extended offsets with identical XY ends lie on one line and have no
                        ' single crossing, so that edge adds no inner segment.
                        If Not (crvOffset.StartPoint.X = crvOffsetPrevious.StartPoint.X And crvOffset.StartPoint.Y = crvOffsetPrevious.StartPoint.Y And crvOffset.EndPoint.X = crvOffsetPrevious.EndPoint.X And crvOffset.EndPoint.Y = crvOffsetPrevious.EndPoint.Y) Then
                            ' Only the first intersection point is used, so the two offsets must
                            ' cross at least once for this indexing to succeed.
                            crvInterPoint3D = crvOffset.IntersectWith(crvOffsetPrevious)
                            ' Inner segment from the previous corner to this edge's corner.
                            crvListPrevious.Add(New Line(crvInterPointPrevious3D(0).X, crvInterPointPrevious3D(0).Y, crvInterPointPrevious3D(0).Z, crvInterPoint3D(0).X, crvInterPoint3D(0).Y, crvInterPoint3D(0).Z))
                            ' On the last edge, the corner is not carried forward. Instead, a
                            ' closing segment runs from it back to the first corner, which closes
                            ' the inner loop.
                            If j < polyTCBottomLocal.Count - 2 Then
                                crvInterPointPrevious3D = crvInterPoint3D.Clone
                            Else
                                crvInterPointPrevious3D = crvInterPoint3D0.Clone
                                crvListPrevious.Add(New Line(crvInterPoint3D(0).X, crvInterPoint3D(0).Y, crvInterPoint3D(0).Z, crvInterPointPrevious3D(0).X, crvInterPointPrevious3D(0).Y, crvInterPointPrevious3D(0).Z))
                            End If
                        End If
                    End If
                ElseIf polyTCBottomLocal(j + 1).type = 1 Then
                    If j = polyTCBottomLocal.Count - 2 Then
                        ' On the last edge, the arc's third point wraps to vertex 0.
                        crvList.Add(New Arc(New Point3D(polyTCBottomLocal(j).x, polyTCBottomLocal(j).y, polyTCBottomLocal(j).z), New Point3D(polyTCBottomLocal(j + 1).x, polyTCBottomLocal(j + 1).y, polyTCBottomLocal(j + 1).z), New Point3D(polyTCBottomLocal(0).x, polyTCBottomLocal(0).y, polyTCBottomLocal(0).z), False))
                    Else
                        crvList.Add(New Arc(New Point3D(polyTCBottomLocal(j).x, polyTCBottomLocal(j).y, polyTCBottomLocal(j).z), New Point3D(polyTCBottomLocal(j + 1).x, polyTCBottomLocal(j + 1).y, polyTCBottomLocal(j + 1).z), New Point3D(polyTCBottomLocal(j + 2).x, polyTCBottomLocal(j + 2).y, polyTCBottomLocal(j + 2).z), False))
                    End If
                    j = j + 1
                    boolArc = True
                End If
            Next

            ' The inner offset outline is drawn as a curve, and one edge strip is built per inner
            ' segment.
            If CheckBoxX10.Checked = CheckBoxX10.Checked Then
                compositeC1 = New CompositeCurve(crvListPrevious)
                region1 = New Entities.Region(compositeC1)
                ViewportLayout1Detail.Entities.Add(compositeC1)
                Dim ListToCloseChamf As New List(Of ICurve)
                ' Strip a is a four-sided loop: inner segment a, a line to the end of outline
                ' curve a, outline curve a reversed, and a line back. This pairs crvListPrevious
                ' and crvList by index, so both lists must match one to one.
                For a As Integer = 0 To crvListPrevious.Count - 1
                    ListToCloseChamf.Clear()
                    ListToCloseChamf.Add(crvListPrevious(a))
                    ' These three lines take only X and Y, so they are built in the z = 0 plane.
                    ListToCloseChamf.Add(New Line(crvListPrevious(a).EndPoint.X, crvListPrevious(a).EndPoint.Y, crvList(a).EndPoint.X, crvList(a).EndPoint.Y))
                    ListToCloseChamf.Add(New Line(crvList(a).EndPoint.X, crvList(a).EndPoint.Y, crvList(a).StartPoint.X, crvList(a).StartPoint.Y))
                    ListToCloseChamf.Add(New Line(crvList(a).StartPoint.X, crvList(a).StartPoint.Y, crvListPrevious(a).StartPoint.X, crvListPrevious(a).StartPoint.Y))
                    Dim compositeC1ADD As New CompositeCurve(ListToCloseChamf)
                    Dim meshtemp As Mesh
                    ' Each strip is extruded from the XY plane up to the z of the first top
                    ' vertex, i.e. through the part's height.
                    meshtemp = (New Entities.Region(compositeC1ADD)).ExtrudeAsMesh(New Vector3D(0, 0, polyTCTopLocal(0).z), 1, Mesh.natureType.Plain)
                    ' The strip is scaled by 1.0001 about the point at half the part's lengths, so
                    ' it sits a hair outside the part's faces.
                    meshtemp.Scale(New Point3D(partCNC.lengthXprop / 2, partCNC.lengthYprop / 2, partCNC.lengthZprop / 2), 1.0001)
                    meshtemp.ApplyMaterial("MatKante")
                    ViewportLayout1Detail.Entities.Add(meshtemp, 0, Color.Red)
                    ' Strip visibility follows CheckBoxX10 at the time of drawing.
                    ViewportLayout1Detail.Entities.Last.Visible = CheckBoxX10.Checked
                Next
                ' compositeC1 and region1 are set back to the outer outline. The holed regions,
                ' the plain layers and the extrusion below all take them as the part boundary, so
                ' this must be the last assignment in this branch.
                compositeC1 = New CompositeCurve(crvList)
                region1 = New Entities.Region(compositeC1)
                ViewportLayout1Detail.Entities.Add(compositeC1)
            Else
                compositeC1 = New CompositeCurve(crvList)
                region1 = New Entities.Region(compositeC1)
                ViewportLayout1Detail.Entities.Add(compositeC1)
            End If
            ViewportLayout1Detail.Entities.Regen()
            ViewportLayout1Detail.Invalidate()
            ViewportLayout1Detail.ActionMode = actionType.SelectVisibleByPick
            ViewportLayout1Detail.SetView(viewType.Top)
            ViewportLayout1Detail.ZoomFit()
            Dim path As String = Nothing
            ' Writes the viewport's current entities and layers, in millimetres, through the
            ' Autodesk writer. DoWork runs it on the calling thread, before the solid is added.
            Dim wad As New WriteAutodeskParams(ViewportLayout1Detail.Entities, ViewportLayout1Detail.Layers, Nothing, Nothing, Nothing, Nothing, linearUnitsType.Millimeters, False, Nothing, False, 1, Nothing)
            wad.Version = 6
            Dim rs = New WriteAutodesk(wad, path)
            rs.DoWork()
            Dim regionToBuildD0, regionToBuildD1 As Entities.Region
            Dim partActualDrillingName0 As List(Of cabParts.Drilling)
            ' Row-of-hole patterns on face 1000. Adding up drillRepeatX sizes the circle array;
            ' rows of 5 and 3 holes give 8 circles.
            partActualDrillingName0 = partCNC.partDrillings.Where(Function(a) a.drillPatternName = "RowOfHole" And a.drillFace = 1000).ToList
            Dim drill0qty As New Integer
            If partActualDrillingName0.Count > 0 Then
                For Each dr In partActualDrillingName0
                    drill0qty += dr.drillRepeatX
                Next
                Dim circleOnlyWithHole0(drill0qty - 1) As ICurve
                Dim tempPosHoleCounter0 As New Integer
                For Each dr In partActualDrillingName0
                    For kr As Integer = 0 To dr.drillRepeatX - 1
                        ' Hole k of a row sits at drillPosX + k*drillRepeatDistX and drillPosY, at
                        ' the outline's z, with a radius of half the diameter. For example,
                        ' drillPosX 37 with a spacing of 32 puts the holes at 37, 69, 101 and so
                        ' on.
                        circleOnlyWithHole0(tempPosHoleCounter0) = New Circle(New Point3D((kr * dr.drillRepeatDistX) + dr.drillPosX, dr.drillPosY, crvList(0).StartPoint.Z), (dr.drillDiameter / 2))
                        ' Each circle is reversed before it joins the outer boundary as an inner
                        ' loop of the region.
                        circleOnlyWithHole0(tempPosHoleCounter0).Reverse()
                        tempPosHoleCounter0 = tempPosHoleCounter0 + 1
                    Next
                Next
                Dim regionListRegPstCirc0 As New List(Of ICurve) From {compositeC1}
                regionListRegPstCirc0.AddRange(circleOnlyWithHole0)
                ' The region is the outer outline with every hole of this face cut out, lying in
                ' the XY plane.
                regionToBuildD0 = New Entities.Region(regionListRegPstCirc0, Plane.XY, False)
            End If

            ' Same build for row holes on face 1001, giving regionToBuildD1.
            Dim partActualDrillingName1Pos0 = partCNC.partDrillings.Where(Function(a) a.drillPatternName = "RowOfHole" And a.drillFace = 1001).ToList
            Dim drill1qty As New Integer
            If partActualDrillingName1Pos0.Count > 0 Then
                For Each dr In partActualDrillingName1Pos0
                    drill1qty += dr.drillRepeatX
                Next
                Dim circleOnlyWithHole1(drill1qty - 1) As ICurve
                Dim tempPosHoleCounter1 As New Integer
                For Each dr In partActualDrillingName1Pos0
                    For kr As Integer = 0 To dr.drillRepeatX - 1
                        circleOnlyWithHole1(tempPosHoleCounter1) = New Circle(New Point3D((kr * dr.drillRepeatDistX) + dr.drillPosX, dr.drillPosY, crvList(0).StartPoint.Z), (dr.drillDiameter / 2))
                        circleOnlyWithHole1(tempPosHoleCounter1).Reverse()
                        tempPosHoleCounter1 = tempPosHoleCounter1 + 1
                    Next
                Next
                Dim regionListRegPstCirc1 As New List(Of ICurve) From {compositeC1}
                regionListRegPstCirc1.AddRange(circleOnlyWithHole1)
                regionToBuildD1 = New Entities.Region(regionListRegPstCirc1, Plane.XY, False)

            End If
            ' With rows on both faces, the solid is stacked from layers, each using the depth of
            ' that face's first row only. The face-1000 holed layer goes on top, a plain middle
            ' slab fills any gap, and the face-1001 holed layer sits at the bottom. Example:
            ' thickness 18 with depths 5 and 4 gives 13..18 holed, 4..13 plain and 0..4 holed.
            If drill0qty > 0 And drill1qty > 0 Then
                partPrel = regionToBuildD0.ExtrudeAsMesh(New Vector3D(0, 0, partActualDrillingName0(0).drilldepth), 0.1, Mesh.natureType.RichPlain).ConvertToSolid
                partPrel.Translate(0, 0, partCNC.lengthZprop - (partActualDrillingName0(0).drilldepth))
                ' The middle slab is added only when the two depths leave a gap; if they meet or
                ' overlap, the two holed layers alone make the solid.
                If partActualDrillingName0(0).drilldepth + partActualDrillingName1Pos0(0).drilldepth < partCNC.lengthZprop Then
                    Dim regListComp As New List(Of ICurve) From {compositeC1}
                    Dim regionVirtualPart As New Entities.Region(regListComp, Plane.XY, False)
                    regionVirtualPart.Translate(0, 0, partActualDrillingName1Pos0(0).drilldepth)
                    partPrel.ExtrudeAdd(regionVirtualPart, New Vector3D(0, 0, partCNC.lengthZprop - (partActualDrillingName0(0).drilldepth + partActualDrillingName1Pos0(0).drilldepth)), 0.1)
                End If
                partPrel.ExtrudeAdd(regionToBuildD1, New Vector3D(0, 0, partActualDrillingName1Pos0(0).drilldepth), 0.1)
            ElseIf drill0qty > 0 Then
                Dim regListComp As New List(Of ICurve) From {compositeC1}
                Dim regionVirtualPart As New Entities.Region(regListComp, Plane.XY, False)
                partPrel = (regionToBuildD0.ExtrudeAsMesh(New Vector3D(0, 0, partActualDrillingName0(0).drilldepth), 0.1, Mesh.natureType.RichPlain)).ConvertToSolid
                partPrel.Translate(0, 0, partCNC.lengthZprop - (partActualDrillingName0(0).drilldepth))
                partPrel.ExtrudeAdd(regionVirtualPart, New Vector3D(0, 0, partCNC.lengthZprop - (partActualDrillingName0(0).drilldepth)), 0.1)
            ElseIf drill1qty > 0 Then
                Dim regListComp As New List(Of ICurve) From {compositeC1}
                Dim regionVirtualPart As New Entities.Region(regListComp, Plane.XY, False)
                partPrel = (regionToBuildD1.ExtrudeAsMesh(New Vector3D(0, 0, partActualDrillingName1Pos0(0).drilldepth), 0.1, Mesh.natureType.RichPlain)).ConvertToSolid
                regionVirtualPart.Translate(0, 0, partActualDrillingName1Pos0(0).drilldepth)
                partPrel.ExtrudeAdd(regionVirtualPart, New Vector3D(0, 0, partCNC.lengthZprop - (partActualDrillingName1Pos0(0).drilldepth)), 0.1)
            End If
            ' When the outline contains an arc, partPrel is replaced by a straight extrusion of
            ' the outline, whatever the drilled-layer branch built above.
            If boolArc Then
                Dim verifyExtrudeDirDone As Boolean = False
                ' For XY and YX parts, the extrusion is made by a distance equal to the
                ' top-to-bottom z gap. If any vertex lands below the bottom level, the mesh is
                ' rebuilt with the opposite sign, so the result lies on or above the bottom
                ' polygon.
                If partCNC.partOrientation = "XY" Or partCNC.partOrientation = "YX" Then
                    mesh1 = region1.ExtrudeAsMesh(Math.Abs(polyTCTopLocal(0).z - polyTCBottomLocal(0).z), 1, meshQuality)
                    Dim extrudVertexArray As Point3D() = mesh1.Vertices
                    For zIndex As Integer = 0 To extrudVertexArray.Length - 1
                        If extrudVertexArray(zIndex).Z < polyTCBottomLocal(0).z Then
                            verifyExtrudeDirDone = True
                        End If
                    Next
                    If verifyExtrudeDirDone Then
                        mesh1.Dispose()
                        mesh1 = region1.ExtrudeAsMesh(-1 * Math.Abs(polyTCTopLocal(0).z - polyTCBottomLocal(0).z), 1, meshQuality)
                    End If
                Else
                    ' Other orientations extrude along +Z or -Z by the signed difference of the
                    ' first top and bottom z values.
                    mesh1 = region1.ExtrudeAsMesh(New Vector3D(0, 0, polyTCTopLocal(0).z - polyTCBottomLocal(0).z), 1, meshQuality)
                End If
                partPrel = mesh1.ConvertToSolid
            ElseIf drill0qty > 0 Or drill1qty > 0 Then
                ' The layered solid spans 0..thickness and is moved down by the thickness, so it
                ' spans -thickness..0.
                partPrel.Translate(0, 0, -partCNC.lengthZprop)
            Else
                ' Without arcs and without row holes, a closed mesh is stitched together: the
                ' bottom face first, then one side face per edge, then the top face.
                mesh1 = region1.ConvertToMesh(0.25, meshQuality)
                ' Each side face joins bottom j to j+1, rises to top j+1 and runs back along the
                ' top to j. Arc edges again use two vertices and skip one index.
                For j As Integer = 0 To polyTCTopLocal.Count - 2
                    crvList.Clear()
                    If polyTCBottomLocal(j + 1).type = 0 Then
                        crvList.Add(New Line(polyTCBottomLocal(j).x, polyTCBottomLocal(j).y, polyTCBottomLocal(j).z, polyTCBottomLocal(j + 1).x, polyTCBottomLocal(j + 1).y, polyTCBottomLocal(j + 1).z))
                        crvList.Add(New Line(polyTCBottomLocal(j + 1).x, polyTCBottomLocal(j + 1).y, polyTCBottomLocal(j + 1).z, polyTCTopLocal(j + 1).x, polyTCTopLocal(j + 1).y, polyTCTopLocal(j + 1).z))
                        crvList.Add(New Line(polyTCTopLocal(j + 1).x, polyTCTopLocal(j + 1).y, polyTCTopLocal(j + 1).z, polyTCTopLocal(j).x, polyTCTopLocal(j).y, polyTCTopLocal(j).z))
                        crvList.Add(New Line(polyTCTopLocal(j).x, polyTCTopLocal(j).y, polyTCTopLocal(j).z, polyTCBottomLocal(j).x, polyTCBottomLocal(j).y, polyTCBottomLocal(j).z))
                    Else
                        If j = polyTCBottomLocal.Count - 2 Then
                            crvList.Add(New Arc(New Point3D(polyTCBottomLocal(j).x, polyTCBottomLocal(j).y, polyTCBottomLocal(j).z), New Point3D(polyTCBottomLocal(j + 1).x, polyTCBottomLocal(j + 1).y, polyTCBottomLocal(j + 1).z), New Point3D(polyTCBottomLocal(0).x, polyTCBottomLocal(0).y, polyTCBottomLocal(0).z), False))
                            crvList.Add(New Line(polyTCBottomLocal(j + 1).x, polyTCBottomLocal(j + 1).y, polyTCBottomLocal(j + 1).z, polyTCTopLocal(j + 1).x, polyTCTopLocal(j + 1).y, polyTCTopLocal(j + 1).z))
                            ' The top arc is traced from the far end back to j, so the four curves
                            ' run in one direction around the side face.
                            crvList.Add(New Arc(New Point3D(polyTCTopLocal(0).x, polyTCTopLocal(0).y, polyTCTopLocal(0).z), New Point3D(polyTCTopLocal(j + 1).x, polyTCTopLocal(j + 1).y, polyTCTopLocal(j + 1).z), New Point3D(polyTCTopLocal(j).x, polyTCTopLocal(j).y, polyTCTopLocal(j).z), False))
                            crvList.Add(New Line(polyTCTopLocal(j).x, polyTCTopLocal(j).y, polyTCTopLocal(j).z, polyTCBottomLocal(j).x, polyTCBottomLocal(j).y, polyTCBottomLocal(j).z))
                        Else
                            crvList.Add(New Arc(New Point3D(polyTCBottomLocal(j).x, polyTCBottomLocal(j).y, polyTCBottomLocal(j).z), New Point3D(polyTCBottomLocal(j + 1).x, polyTCBottomLocal(j + 1).y, polyTCBottomLocal(j + 1).z), New Point3D(polyTCBottomLocal(j + 2).x, polyTCBottomLocal(j + 2).y, polyTCBottomLocal(j + 2).z), False))
                            crvList.Add(New Line(polyTCBottomLocal(j + 1).x, polyTCBottomLocal(j + 1).y, polyTCBottomLocal(j + 1).z, polyTCTopLocal(j + 1).x, polyTCTopLocal(j + 1).y, polyTCTopLocal(j + 1).z))
                            crvList.Add(New Arc(New Point3D(polyTCTopLocal(j + 2).x, polyTCTopLocal(j + 2).y, polyTCTopLocal(j + 2).z), New Point3D(polyTCTopLocal(j + 1).x, polyTCTopLocal(j + 1).y, polyTCTopLocal(j + 1).z), New Point3D(polyTCTopLocal(j).x, polyTCTopLocal(j).y, polyTCTopLocal(j).z), False))
                            crvList.Add(New Line(polyTCTopLocal(j).x, polyTCTopLocal(j).y, polyTCTopLocal(j).z, polyTCBottomLocal(j).x, polyTCBottomLocal(j).y, polyTCBottomLocal(j).z))
                        End If
                        j = j + 1
                    End If
                    ' If a side face cannot be turned into a region or mesh, the exception is
                    ' swallowed and that face is left out of the merge.
                    Try
                        compositeC1 = New CompositeCurve(crvList)
                        region1 = New Entities.Region(compositeC1)
                        mesh2 = region1.ConvertToMesh(0.25, meshQuality)
                        mesh1.MergeWith(mesh2, False)
                    Catch ex As Exception

                    End Try
                Next
                crvList.Clear()
                ' The top face outline is built with the same line and arc rules as the bottom
                ' outline.
                For j As Integer = 0 To polyTCTopLocal.Count - 2
                    If polyTCTopLocal(j + 1).type = 0 Then
                        crvList.Add(New Line(polyTCTopLocal(j).x, polyTCTopLocal(j).y, polyTCTopLocal(j).z, polyTCTopLocal(j + 1).x, polyTCTopLocal(j + 1).y, polyTCTopLocal(j + 1).z))
                    ElseIf polyTCTopLocal(j + 1).type = 1 Then
                        If j = polyTCTopLocal.Count - 2 Then
                            crvList.Add(New Arc(New Point3D(polyTCTopLocal(j).x, polyTCTopLocal(j).y, polyTCTopLocal(j).z), New Point3D(polyTCTopLocal(j + 1).x, polyTCTopLocal(j + 1).y, polyTCTopLocal(j + 1).z), New Point3D(polyTCTopLocal(0).x, polyTCTopLocal(0).y, polyTCTopLocal(0).z), False))
                        Else
                            crvList.Add(New Arc(New Point3D(polyTCTopLocal(j).x, polyTCTopLocal(j).y, polyTCTopLocal(j).z), New Point3D(polyTCTopLocal(j + 1).x, polyTCTopLocal(j + 1).y, polyTCTopLocal(j + 1).z), New Point3D(polyTCTopLocal(j + 2).x, polyTCTopLocal(j + 2).y, polyTCTopLocal(j + 2).z), False))
                        End If
                        j = j + 1
                    End If
                Next
                compositeC1 = New CompositeCurve(crvList)
                region1 = New Entities.Region(compositeC1)
                mesh2 = region1.ConvertToMesh(0.25, meshQuality)
                ' The top face is merged last with extra flags, and the whole merged mesh becomes
                ' the solid.
                mesh1.MergeWith(mesh2, True, True)
                partPrel = mesh1.ConvertToSolid

            End If
            ' Every drilling gets a point marker and a circle region at its start position. The
            ' circle starts in a plane parallel to XY and is turned below to suit its face.
            For Each dr As cabParts.Drilling In partCNC.partDrillings
                Dim p0 = New Point3D(dr.drillPosX, dr.drillPosY, dr.drillPosZ)
                ViewportLayout1Detail.Entities.Add(New Entities.Point(p0))
                Dim circleOnlyWithHole = New Circle(dr.drillPosX, dr.drillPosY, dr.drillPosZ, (dr.drillDiameter / 2))
                Dim regionToBuild = New Entities.Region(circleOnlyWithHole)

                ' Drilling patterns whose names end in "_0" are counted as connectors by their
                ' name minus those two characters. Two drillings named "K7_0" give listCodeP =
                ' ["K7"] and listCodeC = [2].
                If dr.drillPatternName.EndsWith("_0") Then
                    Dim partCodeTemp = Mid(dr.drillPatternName, 1, Len(dr.drillPatternName) - 2)
                    Dim partTempCheck As Integer = 0
                    Dim i As Integer = 0
                    For Each p In listCodeP
                        If p = partCodeTemp Then
                            partTempCheck = 1
                            listCodeC(i) = listCodeC(i) + 1
                        End If
                        i = i + 1
                    Next
                    If partTempCheck = 0 Then
                        listCodeP.Add(partCodeTemp)
                        listCodeC.Add(1)
                    End If
                End If
                ' Row-of-hole drillings are skipped here because they were built into the layered
                ' solid; every other drilling is cut one by one.
                If dr.drillPatternName <> "RowOfHole" Then



                    ' Each rotation is done about the hole centre: move it to the origin, rotate,
                    ' then move it back.
                    If dr.drillFace = 1000 Then 'Associated to face on Z negatif
                        regionToBuild.Translate(-dr.drillPosX, -dr.drillPosY, -dr.drillPosZ)
                        regionToBuild.Rotate(cabMath.calcDegToRad(-partCNC.rotateYprop), New Vector3D(0, 1, 0))
                        regionToBuild.Translate(dr.drillPosX, dr.drillPosY, dr.drillPosZ)
                    ElseIf dr.drillFace = 1001 Then 'Associated to face on Z positif
                        regionToBuild.Translate(-dr.drillPosX, -dr.drillPosY, -dr.drillPosZ)
                        regionToBuild.Rotate(cabMath.calcDegToRad(-partCNC.rotateYprop), New Vector3D(0, 1, 0))
                        regionToBuild.Translate(dr.drillPosX, dr.drillPosY, dr.drillPosZ)
                    Else
                        regionToBuild.Translate(-dr.drillPosX, -dr.drillPosY, -dr.drillPosZ)
                        regionToBuild.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                        regionToBuild.Rotate(dr.drillFace / 180 * Math.PI, New Vector3D(0, 0, 1))
                        regionToBuild.Translate(dr.drillPosX, dr.drillPosY, dr.drillPosZ)
                    End If
                    ' The cut runs along the vector from the drilling's start point to its end
                    ' point (X1, Y1, Z1), so that pair sets both depth and direction.
                    partPrel.ExtrudeRemove(regionToBuild, New Vector3D(dr.drillPosX1 - dr.drillPosX, dr.drillPosY1 - dr.drillPosY, dr.drillPosZ1 - dr.drillPosZ), 0.1, False)
                End If
            Next
            ' Only grooves with a positive width are cut. Each is a rectangle with corners
            ' (X,Y,Z), (X1,Y,Z1), (X1,Y1,Z1) and (X,Y1,Z).
            For Each gr As cabParts.Groove In partCNC.partGrooves
                If gr.grooveWidth > 0 Then
                    crvList.Clear()
                    crvList.Add(New Line(gr.groovePosX, gr.groovePosY, gr.groovePosZ, gr.groovePosX1, gr.groovePosY, gr.groovePosZ1))
                    crvList.Add(New Line(gr.groovePosX1, gr.groovePosY, gr.groovePosZ1, gr.groovePosX1, gr.groovePosY1, gr.groovePosZ1))
                    crvList.Add(New Line(gr.groovePosX1, gr.groovePosY1, gr.groovePosZ1, gr.groovePosX, gr.groovePosY1, gr.groovePosZ))
                    crvList.Add(New Line(gr.groovePosX, gr.groovePosY1, gr.groovePosZ, gr.groovePosX, gr.groovePosY, gr.groovePosZ))
                    ' A groove whose Z is within 0.01 of the part thickness is cut downward, and
                    ' any other upward. The direction is written back into the groove object, so
                    ' partCNC's groove data changes.
                    If Math.Abs(gr.groovePosZ - partCNC.partThickness) < 0.01 Then
                        gr.grooveDirection.x = 0 : gr.grooveDirection.y = 0 : gr.grooveDirection.z = -1
                    Else
                        gr.grooveDirection.x = 0 : gr.grooveDirection.y = 0 : gr.grooveDirection.z = 1
                    End If
                    compositeC1 = New CompositeCurve(crvList)
                    region1 = New Entities.Region(compositeC1)
                    partPrel.ExtrudeRemove(region1, New Vector3D(gr.grooveDirection.x * gr.grooveDepth, gr.grooveDirection.y * gr.grooveDepth, gr.grooveDirection.z * gr.grooveDepth), 0.1, False)
                End If
            Next
            ' Material is applied through another form's method, using the sizes and texture from
            ' partDefIN rather than the placed partCNC.
            My.Forms.TelteDex2017.pmApplyMaterial(partPrel, partDefIN.partOrientation, partDefIN.partName, partDefIN.lengthXprop, partDefIN.lengthYprop, partDefIN.lengthZprop, partDefIN.Texture, partDefIN.idParentAreaprop, partDefIN.partName, partDefIN.partGrainRotated, 1, 1)
            ViewportLayout1Detail.Entities.Add(partPrel, 0, System.Drawing.Color.LightGray)
            ' psPartTop keeps the finished top-view solid for other members of the form.
            psPartTop = partPrel

            ' Layout constants in drawing units: edge views sit 100 away from the part, stacked
            ' dimensions step out by 50, and texts are 30 high.
            Dim bottomMargin As Integer = 100
            Dim leftMargin As Integer = 100
            Dim offsetMargin As Integer = 50
            Dim factorIncrease As New Integer
            Dim dimSize As Integer = 30
            Dim dimDistance As Integer = 100
            factorIncrease = 1

            '----Edge front left top
            crvList.Clear()
            ' Left edge view: a rectangle as wide as the part thickness and as tall as the part's
            ' Y span, placed 100 left of the part and extruded by 1. With BoxMin.X 0 and thickness
            ' 18, it spans X from -118 to -100.
            crvList.Add(New Line(partPrel.BoxMin.X - leftMargin - partCNC.partThickness, partPrel.BoxMin.Y, 0, partPrel.BoxMin.X - leftMargin, partPrel.BoxMin.Y, 0))
            crvList.Add(New Line(partPrel.BoxMin.X - leftMargin, partPrel.BoxMin.Y, 0, partPrel.BoxMin.X - leftMargin, partPrel.BoxMax.Y, 0))
            crvList.Add(New Line(partPrel.BoxMin.X - leftMargin, partPrel.BoxMax.Y, 0, partPrel.BoxMin.X - leftMargin - partCNC.partThickness, partPrel.BoxMax.Y, 0))
            crvList.Add(New Line(partPrel.BoxMin.X - leftMargin - partCNC.partThickness, partPrel.BoxMax.Y, 0, partPrel.BoxMin.X - leftMargin - partCNC.partThickness, partPrel.BoxMin.Y, 0))
            Dim compositeC As New CompositeCurve(crvList)
            Dim regionEdge As New Entities.Region(compositeC)
            Dim meshEdge As Mesh
            meshEdge = regionEdge.ExtrudeAsMesh(New Vector3D(0, 0, 1), 0.1, Mesh.natureType.Plain)
            Dim partEdgeLeftTop As Solid
            partEdgeLeftTop = meshEdge.ConvertToSolid
            ' Drillings whose drillPosX is exactly 0 belong to the left edge. Each is cut through
            ' the strip at its depth (drillPosZ) measured from the strip's inner side, at its own
            ' Y.
            For Each dr As cabParts.Drilling In partCNC.partDrillings
                If dr.drillPosX = 0 Then
                    Dim circleOnlyWithHole = New Circle(partPrel.BoxMin.X - leftMargin - dr.drillPosZ, dr.drillPosY, 0, (dr.drillDiameter / 2))
                    Dim regionToBuild = New Entities.Region(circleOnlyWithHole)
                    partEdgeLeftTop.ExtrudeRemove(regionToBuild, New Vector3D(0, 0, 1), 0.1, False)
                    ' The Y-position dimension is built with X and Y swapped and then rotated 90°
                    ' about the origin. A point (y, x') ends up at (-x', y), so with BoxMin.X 0
                    ' the first dimension lands at x = -150, and factorIncrease steps each next
                    ' one 50 further out.
                    Dim linearDim3 As New LinearDim(Plane.XY, New Point2D(partPrel.BoxMin.Y, partPrel.BoxMin.X + leftMargin + factorIncrease * offsetMargin), New Point2D(dr.drillPosY, partPrel.BoxMin.X + leftMargin + factorIncrease * offsetMargin), New Point2D(dr.drillPosY / 2, dimDistance + leftMargin + factorIncrease * offsetMargin), dimSize)
                    linearDim3.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    ViewportLayout1Detail.Entities.Add(linearDim3, 0, Color.FromArgb(55, 55, 55))
                    ' A short dimension beside each hole shows its depth from the edge, at half
                    ' text height.
                    Dim linearDim3Sec As New LinearDim(Plane.XY, New Point2D(partPrel.BoxMin.X - leftMargin, dr.drillPosY), New Point2D(partPrel.BoxMin.X - leftMargin - dr.drillPosZ, dr.drillPosY), New Point2D(partPrel.BoxMin.X - leftMargin - dr.drillPosZ / 2, dr.drillPosY), dimSize / 2)
                    ViewportLayout1Detail.Entities.Add(linearDim3Sec, 0, Color.FromArgb(55, 55, 55))
                    factorIncrease = factorIncrease + 1
                End If
            Next
            ViewportLayout1Detail.Entities.Add(partEdgeLeftTop, 0, Color.Azure)

            '----Edge front left down
            factorIncrease = 1
            crvList.Clear()
            ' Right edge view: the same strip mirrored to the right of the part, from BoxMax.X+100
            ' outward by the thickness.
            crvList.Add(New Line(partPrel.BoxMax.X + leftMargin + partCNC.partThickness, partPrel.BoxMin.Y, 0, partPrel.BoxMax.X + leftMargin, partPrel.BoxMin.Y, 0))
            crvList.Add(New Line(partPrel.BoxMax.X + leftMargin, partPrel.BoxMin.Y, 0, partPrel.BoxMax.X + leftMargin, partPrel.BoxMax.Y, 0))
            crvList.Add(New Line(partPrel.BoxMax.X + leftMargin, partPrel.BoxMax.Y, 0, partPrel.BoxMax.X + leftMargin + partCNC.partThickness, partPrel.BoxMax.Y, 0))
            crvList.Add(New Line(partPrel.BoxMax.X + leftMargin + partCNC.partThickness, partPrel.BoxMax.Y, 0, partPrel.BoxMax.X + leftMargin + partCNC.partThickness, partPrel.BoxMin.Y, 0))
            compositeC = New CompositeCurve(crvList)
            regionEdge = New Entities.Region(compositeC)

            meshEdge = regionEdge.ExtrudeAsMesh(New Vector3D(0, 0, 1), 0.1, Mesh.natureType.Plain)
            Dim partEdgeLeftDown As Solid
            partEdgeLeftDown = meshEdge.ConvertToSolid
            For Each dr As cabParts.Drilling In partCNC.partDrillings
                ' Only drillings whose drillPosX equals BoxMax.X exactly are drawn on this edge.
                If dr.drillPosX = partPrel.BoxMax.X Then
                    Dim circleOnlyWithHole = New Circle(partPrel.BoxMax.X + leftMargin + dr.drillPosZ, dr.drillPosY, 0, (dr.drillDiameter / 2))
                    Dim regionToBuild = New Entities.Region(circleOnlyWithHole)
                    partEdgeLeftDown.ExtrudeRemove(regionToBuild, New Vector3D(0, 0, 1), 0.1, False)
                    ' Here the points are negated and rotated by -90°, which maps (-y, x') to (x',
                    ' y). The dimension therefore lands to the right of the part at x =
                    ' BoxMax.X+100+50k.
                    Dim linearDim3 As New LinearDim(Plane.XY, New Point2D(-dr.drillPosY, partPrel.BoxMax.X + leftMargin + factorIncrease * offsetMargin), New Point2D(-partPrel.BoxMin.Y, partPrel.BoxMax.X + leftMargin + factorIncrease * offsetMargin), New Point2D(-dr.drillPosY / 2, partPrel.BoxMax.X + dimDistance + leftMargin + factorIncrease * offsetMargin), dimSize)
                    linearDim3.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                    ViewportLayout1Detail.Entities.Add(linearDim3, 0, Color.FromArgb(55, 55, 55))
                    Dim linearDim3sec As New LinearDim(Plane.XY, New Point2D(partPrel.BoxMax.X + leftMargin, dr.drillPosY), New Point2D(partPrel.BoxMax.X + leftMargin + dr.drillPosZ, dr.drillPosY), New Point2D(partPrel.BoxMax.X + leftMargin + dr.drillPosZ / 2, dr.drillPosY), dimSize / 2)
                    ViewportLayout1Detail.Entities.Add(linearDim3sec, 0, Color.FromArgb(55, 55, 55))
                    factorIncrease = factorIncrease + 1
                End If
            Next
            ViewportLayout1Detail.Entities.Add(partEdgeLeftDown, 0, Color.Azure)
            ' Bottom view: a copy of the solid is flipped 180° about Y and then shifted so its X
            ' and Z minimums are 0 and it sits below the top view by twice its Y maximum.
            Dim partEdgeBottom As Solid = partPrel.Clone
            partEdgeBottom.Rotate(Math.PI, New Vector3D(0, 1, 0))
            partEdgeBottom.Translate(New Vector3D(-1 * partEdgeBottom.BoxMin.X, (-2 * partEdgeBottom.BoxMax.Y) - 0, -partEdgeBottom.BoxMin.Z))
            ViewportLayout1Detail.Entities.Add(partEdgeBottom, 0, Color.Gray)
            psPartBottom = partEdgeBottom

            ' Finished sizes come from the bounding box of the cut solid, not from the part
            ' definition, and must be set before calcCuttingSize runs.
            partFinishedLength = partPrel.BoxMax.X - partPrel.BoxMin.X
            partFinishedWidth = partPrel.BoxMax.Y - partPrel.BoxMin.Y
            partFinishedThickness = partPrel.BoxMax.Z - partPrel.BoxMin.Z
            LabelX8.Text = partFinishedLength & " x " & partFinishedWidth & " x " & partFinishedThickness
            calcCuttingSize()
            ' Overall length dimension drawn 100 below the part, then a width dimension made with
            ' the same swap-and-rotate approach as the edge dimensions.
            Dim linearDim33 As New LinearDim(Plane.XY, New Point2D(partPrel.BoxMin.X, partPrel.BoxMin.Y), New Point2D(partPrel.BoxMax.X, partPrel.BoxMin.Y), New Point2D(partPrel.BoxMax.X / 2, -dimDistance), dimSize)
            ViewportLayout1Detail.Entities.Add(linearDim33, 0, Color.FromArgb(55, 55, 55))
            Dim linearDim333 As New LinearDim(Plane.XY, New Point2D(partPrel.BoxMin.Y, partPrel.BoxMin.X + leftMargin), New Point2D(partPrel.BoxMax.Y, partPrel.BoxMin.X + leftMargin), New Point2D(partPrel.BoxMax.Y / 2, dimDistance - offsetMargin), dimSize)
            linearDim333.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
            ViewportLayout1Detail.Entities.Add(linearDim333, 0, Color.FromArgb(55, 55, 55))
            ' Header texts stacked above the part at bottomMargin plus 4, 2 and 0 text heights:
            ' part name, material, and the count of all drillings.
            Dim textL As New Entities.Text(New Point3D(partPrel.BoxMin.X, partPrel.BoxMax.Y + bottomMargin + 4 * dimSize, 0), partCNC.partName, dimSize)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            textL = New Entities.Text(New Point3D(partPrel.BoxMin.X, partPrel.BoxMax.Y + bottomMargin + 2 * dimSize, 0), partCNC.Materialprop, dimSize)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            textL = New Entities.Text(New Point3D(partPrel.BoxMin.X, partPrel.BoxMax.Y + bottomMargin + 0 * dimSize, 0), "Drillings : " & partCNC.partDrillings.Count, dimSize)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            Dim codeTRAN As String = ""
            Dim codeCounter As New Integer
            ' Builds the connector summary in first-seen order, for example " / 2x K7 / 1x M3".
            For Each p In listCodeP : codeTRAN = codeTRAN & " / " & listCodeC(codeCounter) & "x " & p : codeCounter = codeCounter + 1 : Next
            textL = New Entities.Text(New Point3D(partPrel.BoxMax.X / 2, partPrel.BoxMax.Y + bottomMargin + 0 * dimSize, 0), "Connectors : " & codeTRAN, dimSize)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            ' Each label is added first and then moved through the viewport's last entity. Its own
            ' box width centres it over the view, and BoxMax.Z+1 lifts it just above the solid.
            textL = New Entities.Text(New Point3D(partPrel.BoxMin.X, (partPrel.BoxMax.Y / 2), 0), "Top", dimSize)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D((partPrel.BoxMax.X / 2) - (textL.BoxMax.X / 2), 0, partPrel.BoxMax.Z + 1))
            textL = New Entities.Text(New Point3D(partEdgeBottom.BoxMin.X, (partPrel.BoxMax.Y / 2), 0), "Bottom", dimSize)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D((partEdgeBottom.BoxMax.X / 2) - (textL.BoxMax.X / 2), partEdgeBottom.BoxMin.Y, partPrel.BoxMax.Z + 1))
            ' Edge band labels at half text height: front below the part, back above it, and right
            ' and left rotated 90° and placed beside the part.
            textL = New Entities.Text(New Point3D(partPrel.BoxMin.X, 0, 0), partCNC.edgeFrontprop, dimSize / 2)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D((partPrel.BoxMax.X / 2) - (textL.BoxMax.X / 2), partPrel.BoxMin.Y - dimSize / 1, partPrel.BoxMax.Z + 1))
            textL = New Entities.Text(New Point3D(partPrel.BoxMin.X, 0, 0), partCNC.edgeBackprop, dimSize / 2)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D((partPrel.BoxMax.X / 2) - (textL.BoxMax.X / 2), partPrel.BoxMax.Y + dimSize / 2, partPrel.BoxMax.Z + 1))
            textL = New Entities.Text(New Point3D(partPrel.BoxMin.X, 0, 0), partCNC.edgeRightprop, dimSize / 2)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
            ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D(partPrel.BoxMax.X + dimSize / 1, (partPrel.BoxMax.Y / 2) - (textL.BoxMax.Y / 2), partPrel.BoxMax.Z + 1))
            textL = New Entities.Text(New Point3D(partPrel.BoxMin.X, 0, 0), partCNC.edgeLeftprop, dimSize / 2)
            ViewportLayout1Detail.Entities.Add(textL, 0, Color.FromArgb(55, 55, 55))
            ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
            ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D(partPrel.BoxMin.X - dimSize / 2, (partPrel.BoxMax.Y / 2) - (textL.BoxMax.Y / 2), partPrel.BoxMax.Z + 1))

            ' Shifts only the entities added during this call by the running offset, then advances
            ' movePartX by the part length plus 500. After a 600-long part, the next part starts
            ' 1100 further right.
            Dim tempQtyPart As Integer = cntrEntities

            For i5 As Integer = tempQtyPart To ViewportLayout1Detail.Entities.Count - 1
                ViewportLayout1Detail.Entities(i5).Translate(movePartX, movePartY, 0)
            Next
            movePartX += partFinishedLength + 500

            ' Final refresh, switched to top view and zoomed to fit everything now in the
            ' viewport.
            ViewportLayout1Detail.Entities.Regen()
            ViewportLayout1Detail.Invalidate()
            ViewportLayout1Detail.ActionMode = actionType.SelectVisibleByPick
            ViewportLayout1Detail.SetView(viewType.Top)
            ViewportLayout1Detail.ZoomFit()
        End If

    End Sub

End Class
