' Builds the 3D solid of one cabinet part in the detail viewport and cuts its machining into it.
' The part's top and bottom polygons become an outline, which is turned into a mesh or an extruded
' solid. Cluster drillings, cutouts, grooves and single drillings are then subtracted from that
' solid with ExtrudeRemove. A copy flipped about Y is placed below it as the bottom view, and both
' solids get the part texture. Every entity added during the call is shifted by movePartX and
' movePartY, and movePartX then grows, so successive calls lay parts side by side. The method
' reads and writes form state (partCNC, partActiveIDs, movePartX, movePartY, idTopView,
' idBottomView, psPartTop, psPartBottom) and globalVars lists, and it changes the part's polygons
' and drillings in place.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Partial Public Class partDisplay
    Inherits Form

    ''' <summary>
    ''' partDefIN is the part to draw. With redrawPart False, the part is first placed on XY by
    ''' cabMath.placePartOnXY and the result is stored in partCNC. With redrawPart True, partDefIN
    ''' is used as it is, while the cutout, drilling and texture steps still read partCNC, so an
    ''' earlier call must have set it. Nothing is drawn while partActiveIDs is "NewPart". If meshing
    ''' the outline fails, the method returns without adding a solid; only the layer and the outline
    ''' curve drawn before that point remain.
    ''' </summary>
    Public Sub drawPanel3DMergeMeshSolid(partDefIN As cabParts, redrawPart As Boolean)

        Dim partDef As cabParts = partDefIN
        Dim startEntitiesPart As Integer
        ' Entity count on entry. The placement loop at the end translates every entity from this
        ' index onward, so the outline curve, the drill point markers and both solids added by
        ' this call move together and earlier parts stay where they are.
        startEntitiesPart = ViewportLayout1Detail.Entities.Count
        Dim dirName As String = Application.StartupPath
        Dim drillingExist As Boolean = False
        Dim partCNCNew As cabParts
        Dim polyTop As List(Of vec3DTC)
        Dim polyBottom As List(Of vec3DTC)
        Dim cutoList As New List(Of String)
        Dim cutoId As New List(Of Integer)
        Dim cutoutComp As CompositeCurve
        Dim cutoutReg As Region
        ' The layer name is the part name with special characters removed. Both solids are added
        ' on this layer, and the layer is created in white only when it does not exist yet, so
        ' redrawing the same part reuses it.
        Dim partCNClayer As String = cabMath.removeSpecialCharacters(partDef.partName)
        Dim cutoutReg3D As Region
        Dim cutoutReg3DBottom As Region
        Dim newPt As devDept.Eyeshot.Entities.Point
        Dim cirClampex As Circle
        Dim reg As Region


        If Not (ViewportLayout1Detail.Layers.Contains(partCNClayer)) Then
            ViewportLayout1Detail.Layers.Add(partCNClayer, System.Drawing.Color.White)
        End If
        If partActiveIDs <> "NewPart" Then
            If Not redrawPart Then
                ' The placed copy becomes partCNC, which the cluster drilling, cutout, drilling
                ' and material steps below read instead of partDef.
                partCNCNew = cabMath.placePartOnXY(partDef)
                partCNC = partCNCNew
            Else
                partCNCNew = partDef
            End If
            ' Connector settings are restored from the first backup entry whose partIDStr matches
            ' this part. When no entry matches, both combo boxes are emptied and the rotated check
            ' box is cleared, so values from the previously shown part are not carried over.
            Dim resultListBak As List(Of cabPartsParameter) = globalVars.cabPartsBackupList.Where(Function(j) j.partIDStr = partDef.idPartStr).ToList
            If resultListBak.Count > 0 Then
                ComboBoxEx12.Text = resultListBak(0).newConnectorsLeft
                ComboBoxEx13.Text = resultListBak(0).newConnectorsRight
                CheckBoxX19.Checked = resultListBak(0).newConnectorsRotated
            Else
                ComboBoxEx12.Text = ""
                ComboBoxEx13.Text = ""
                CheckBoxX19.Checked = False
            End If
            ' The z of each ring's first vertex is captured before the YZ/ZY loop overwrites those
            ' same vertices. Reading them inside the loop would pick up values that were already
            ' swapped.
            Dim zPosPolyTop As Double = partCNCNew.partPolygonTop(0).z
            Dim zPosPolyBottom As Double = partCNCNew.partPolygonBottom(0).z
            ' For YZ and ZY parts, every top vertex takes the bottom ring's z and every bottom
            ' vertex takes the top ring's z, which exchanges the planes the two rings lie on. The
            ' loop indexes polyBottom with polyTop's count, so both rings must have the same
            ' length.
            If partDef.partOrientation = "YZ" Or partDef.partOrientation = "ZY" Then
                polyTop = partCNCNew.partPolygonTop
                polyBottom = partCNCNew.partPolygonBottom

                For idxPoly As Integer = 0 To polyTop.Count - 1
                    polyTop(idxPoly).z = zPosPolyBottom
                    polyBottom(idxPoly).z = zPosPolyTop
                Next
            Else
                ' Wall parts take their outline from globalVars.cabWallPolygon rather than from
                ' their own polygons. Both rings are rebuilt from its x and y values.
                If partCNCNew.idPartStr.Contains("part_" & cabConstants.nameWall) Then
                    Dim cntCabWallPoly As Integer
                    cntCabWallPoly = 1
                    If globalVars.cabWallPolygon IsNot Nothing Then
                        cntCabWallPoly = globalVars.cabWallPolygon.Count
                    End If
                    ' With one point or fewer, a four-point outline is written into the global
                    ' polygon: (0, -roomDepth1), (0, 0), (roomWidth, 0) and (roomWidth,
                    ' -roomDepth2), all at z 0. Because the global list itself is filled, later
                    ' calls reuse this outline.
                    If cntCabWallPoly <= 1 Then
                        If globalVars.cabWallPolygon Is Nothing Then globalVars.cabWallPolygon = New List(Of vec3DTC)
                        globalVars.cabWallPolygon.Clear()
                        globalVars.cabWallPolygon.Add(New vec3DTC(0, -cabDimensions.roomDepth1, 0))
                        globalVars.cabWallPolygon.Add(New vec3DTC(0, 0, 0))
                        globalVars.cabWallPolygon.Add(New vec3DTC(cabDimensions.roomWidth, 0, 0))
                        globalVars.cabWallPolygon.Add(New vec3DTC(cabDimensions.roomWidth, -cabDimensions.roomDepth2, 0))
                    End If
                    ' Both rings are rebuilt from the wall polygon, bottom at z 0 and top at z 1.
                    ' They are then assigned crosswise, so polyTop is the z 0 ring.
                    partCNCNew.partPolygonBottom.Clear()
                    partCNCNew.partPolygonTop.Clear()
                    For idxWall As Integer = 0 To globalVars.cabWallPolygon.Count - 1
                        partCNCNew.partPolygonBottom.Add(New vec3DTC(globalVars.cabWallPolygon(idxWall).x, globalVars.cabWallPolygon(idxWall).y, 0))
                        partCNCNew.partPolygonTop.Add(New vec3DTC(globalVars.cabWallPolygon(idxWall).x, globalVars.cabWallPolygon(idxWall).y, 1))
                    Next
                    polyTop = partCNCNew.partPolygonBottom
                    polyBottom = partCNCNew.partPolygonTop
                Else
                    ' For every other orientation, polyTop takes the part's bottom polygon and
                    ' polyBottom its top polygon. From here on the names refer to these variables,
                    ' not to the part's list names.
                    polyTop = partCNCNew.partPolygonBottom
                    polyBottom = partCNCNew.partPolygonTop

                End If
            End If
            Dim extrudeMesh As Mesh
            Dim meshModel As Mesh
            Dim solidModel As Solid
            Dim cutoutCurve As New List(Of ICurve)
            Dim cutoutCurveTop As New List(Of ICurve)
            Dim boolPolyArc As Boolean = False
            ' meshtype 1 is passed as the mesh nature to every ConvertToMesh and ExtrudeAsMesh
            ' call for the outline.
            Dim meshtype As Integer = 1
            Dim i As Integer
            Dim concaveLayers As New List(Of String)
            Dim idConLayer As New List(Of Integer)
            Dim meshTop As Mesh
            Dim meshBot As Mesh

            '*** If part has rounded corners
            '***-----------------------------
            If polyTop.Count = polyBottom.Count Then
                If partCNCNew.partCutouts.Count > 0 Then
                    checkForCutouts(polyTop, partCNCNew.partCutouts)
                    checkForCutouts(polyBottom, partCNCNew.partCutouts)
                End If
                ' Sets edgeThickness to 0 on every vertex except the last one.
                For i = 0 To polyTop.Count - 2
                    If polyTop(i).edgePosition = "v" Then
                        polyTop(i).edgeThickness = 0
                    Else
                        polyTop(i).edgeThickness = 0
                    End If
                Next
                ' When the last two top vertices coincide, the last vertex is removed from both
                ' rings so that no zero-length edge is built. For example, A,B,C,D,D becomes
                ' A,B,C,D. The test looks only at polyTop, and polyBottom is trimmed to match.
                If polyTop(polyTop.Count - 2).x = polyTop(polyTop.Count - 1).x And polyTop(polyTop.Count - 2).y = polyTop(polyTop.Count - 1).y And polyTop(polyTop.Count - 2).z = polyTop(polyTop.Count - 1).z Then
                    polyTop.RemoveRange(polyTop.Count - 1, 1)
                    polyBottom.RemoveRange(polyBottom.Count - 1, 1)
                End If
                ' Builds the outline from polyTop. A vertex of type 0 closes a straight edge from
                ' the previous vertex. A vertex of type 1 is the middle point of a three-point arc
                ' from the previous vertex to the next one, wrapping to vertex 0 at the end, and i
                ' is advanced once more because the arc uses up the next vertex. For example, with
                ' P0, P1 of type 1, P2 and P3 of type 0, i=0 gives Arc(P0,P1,P2) and i=2 gives
                ' Line(P2,P3). Straight edges never run from the last vertex back to vertex 0, so
                ' a closed outline depends on the ring repeating its start point.
                Dim countPartPoly As Integer = 0
                ''' Rounded corner or drawing with arc
                For i = 0 To polyTop.Count - 2
                    If polyTop(i - countPartPoly + 1).type = 0 Then
                        '*** Part with straight lines
                        '*** Go around with lines around the polygone
                        cutoutCurve.Add(New Line(polyTop(i - countPartPoly).x, polyTop(i - countPartPoly).y, polyTop(i - countPartPoly).z, polyTop(i - countPartPoly + 1).x, polyTop(i - countPartPoly + 1).y, polyTop(i - countPartPoly + 1).z))
                    ElseIf polyTop(i - countPartPoly + 1).type = 1 Then
                        '*** Rounded corner or drawing with arc
                        If i - countPartPoly = polyTop.Count - 2 Then
                            cutoutCurve.Add(New Arc(New Point3D(polyTop(i - countPartPoly).x, polyTop(i - countPartPoly).y, polyTop(i - countPartPoly).z), New Point3D(polyTop(i - countPartPoly + 1).x, polyTop(i - countPartPoly + 1).y, polyTop(i - countPartPoly + 1).z), New Point3D(polyTop(0).x, polyTop(0).y, polyTop(0).z)))
                        Else
                            cutoutCurve.Add(New Arc(New Point3D(polyTop(i - countPartPoly).x, polyTop(i - countPartPoly).y, polyTop(i - countPartPoly).z), New Point3D(polyTop(i - countPartPoly + 1).x, polyTop(i - countPartPoly + 1).y, polyTop(i - countPartPoly + 1).z), New Point3D(polyTop(i - countPartPoly + 2).x, polyTop(i - countPartPoly + 2).y, polyTop(i - countPartPoly + 2).z)))
                        End If
                        i = i + 1
                        countPartPoly = 0
                        boolPolyArc = True
                    End If
                Next

                If CheckBoxX10.Checked <> Not CheckBoxX10.Checked Then
                    If cutoutCurve.Count > 0 Then
                        ' The outline composite is drawn as its own entity. Its region is the one
                        ' extruded when the outline has arcs, and the same composite is the outer
                        ' loop of both cluster drilling regions.
                        cutoutComp = New CompositeCurve(cutoutCurve)
                        cutoutReg = New Region(cutoutComp)
                        ViewportLayout1Detail.Entities.Add(cutoutComp)
                    End If

                End If
                ' Refreshes the viewport and shows the outline from the top before the solid is
                ' built.
                ViewportLayout1Detail.Entities.Regen()
                ViewportLayout1Detail.Invalidate()
                ViewportLayout1Detail.ActionMode = devDept.Eyeshot.actionType.SelectVisibleByPick
                ViewportLayout1Detail.SetView(devDept.Eyeshot.viewType.Top)
                ViewportLayout1Detail.ZoomFit()

                ' Cluster drilling is modelled only for YZ/ZY parts whose left and right angles
                ' are both 0. In that case solidModel is built here from regions that already
                ' contain the holes, and drillingExist keeps the face-built solid below from being
                ' made.
                If (partDef.partOrientation = "YZ" Or partDef.partOrientation = "ZY") And partDef.angleLeftprop = 0 And partDef.angleRightprop = 0 Then
                    '*** Cluster Drilling -----------------------------------------
                    Dim resultLstCluster As List(Of cabParts.Drilling) = partCNC.partDrillings.Where(Function(a) a.drillPatternName = "RowOfHole" And a.drillFace = 1000 And a.drillDiameter > 0).ToList
                    Dim idClusterDrill As Integer = 0
                    If resultLstCluster.Count > 0 Then
                        drillingExist = True
                        ' countRepeatGroup is seeded from the first drilling here, but the loop
                        ' below recomputes it for every drilling before it is used.
                        Dim countRepeatGroup As Integer = resultLstCluster(idClusterDrill).drillRepeatX
                        If resultLstCluster(idClusterDrill).drillRepeatX <> 0 And resultLstCluster(idClusterDrill).drillRepeatY <> 0 Then
                            resultLstCluster(idClusterDrill).drillRepeatY = 0
                        End If
                        If resultLstCluster(idClusterDrill).drillRepeatY > 0 Then
                            countRepeatGroup = resultLstCluster(idClusterDrill).drillRepeatY
                        End If
                        ' Counts how many circles are needed. A drilling that has both repeat
                        ' counts set loses its Y count, and this change is written to the drilling
                        ' itself. For example, drillings with (repeatX 5, repeatY 0) and (repeatX
                        ' 3, repeatY 4) give 5 + 3 = 8 circles.
                        For Each item As cabParts.Drilling In resultLstCluster
                            If item.drillRepeatX <> 0 And item.drillRepeatY <> 0 Then
                                item.drillRepeatY = 0
                            End If
                            idClusterDrill = idClusterDrill + (item.drillRepeatX + item.drillRepeatY)
                        Next
                        Dim cirDrillRowOfHole(idClusterDrill - 1) As ICurve
                        Dim id As Integer = 0
                        ' Holes repeat along X when drillRepeatDistX is non-zero and drillRepeatX
                        ' is positive. Otherwise they use drillRepeatY, and fall back to
                        ' drillRepeatX when the Y count is 0. When the Y count is used,
                        ' drillRepeatDistX is set to 0 so the row steps only in Y.
                        For Each itemAdd As cabParts.Drilling In resultLstCluster
                            If itemAdd.drillRepeatDistX <> 0 And itemAdd.drillRepeatX > 0 Then
                                countRepeatGroup = itemAdd.drillRepeatX
                            Else
                                countRepeatGroup = itemAdd.drillRepeatY
                                If countRepeatGroup = 0 And itemAdd.drillRepeatX <> 0 Then
                                    countRepeatGroup = itemAdd.drillRepeatX
                                Else
                                    itemAdd.drillRepeatDistX = 0
                                End If
                            End If
                            For i3 As Integer = 0 To countRepeatGroup - 1
                                If itemAdd.drillDiameter > 0 Then
                                    ' Hole i3 sits at drillPos plus i3 times the repeat distances,
                                    ' on the outline's z. For example, posX 37, distX 32 and three
                                    ' holes give x values of 37, 69 and 101.
                                    cirDrillRowOfHole(id) = New Circle(New Point3D(i3 * itemAdd.drillRepeatDistX + itemAdd.drillPosX, i3 * itemAdd.drillRepeatDistY + itemAdd.drillPosY, cutoutCurve(0).StartPoint.Z), itemAdd.drillDiameter / 2)
                                    ' Each circle is reversed, so it runs the opposite way to a
                                    ' default circle, before it joins the outline in one region.
                                    cirDrillRowOfHole(id).Reverse()
                                    id = id + 1
                                End If
                            Next
                            ' cutoList collects one "diameter/depth" key per distinct pair, such
                            ' as "5/13". A second drilling with the same diameter and depth adds
                            ' nothing.
                            If Not cutoList.Contains(CStr(itemAdd.drillDiameter) & "/" & CStr(itemAdd.drilldepth)) Then
                                cutoList.Add(CStr(itemAdd.drillDiameter) & "/" & CStr(itemAdd.drilldepth))
                            End If
                        Next
                        ' The region with holes is only built when at least one circle was
                        ' created. It combines the outline with all circles on Plane.XY.
                        If id > 0 Then
                            Dim curveRowOfHole As New List(Of ICurve) From {cutoutComp}
                            curveRowOfHole.AddRange(cirDrillRowOfHole)
                            cutoutReg3D = New Region(curveRowOfHole, Plane.XY, False)
                        End If
                    End If
                    '*** Cluster Drilling at bottom
                    Dim resultLstCluster2 As List(Of cabParts.Drilling) = partCNC.partDrillings.Where(Function(a) a.drillPatternName = "RowOfHole" And a.drillFace = 1001 And a.drillDiameter > 0).ToList
                    Dim idClusterDrill2 As Integer = 0
                    If resultLstCluster2.Count > 0 Then
                        drillingExist = True
                        Dim countRepeatGroup As Integer = resultLstCluster2(idClusterDrill2).drillRepeatX
                        If resultLstCluster2(idClusterDrill2).drillRepeatX <> 0 And resultLstCluster2(idClusterDrill2).drillRepeatY <> 0 Then
                            resultLstCluster2(idClusterDrill2).drillRepeatY = 0
                        End If
                        If resultLstCluster2(idClusterDrill2).drillRepeatY > 0 And countRepeatGroup = 0 Then
                            countRepeatGroup = resultLstCluster2(idClusterDrill2).drillRepeatY
                        End If
                        For Each item As cabParts.Drilling In resultLstCluster2
                            If item.drillRepeatX <> 0 And item.drillRepeatY <> 0 Then
                                item.drillRepeatY = 0
                            End If
                            idClusterDrill2 = idClusterDrill2 + (item.drillRepeatX + item.drillRepeatY)
                        Next
                        Dim cirDrillRowOfHole2(idClusterDrill2 - 1) As ICurve
                        Dim id As Integer = 0
                        ' Unlike the top set, drillRepeatX is chosen whenever drillRepeatDistX is
                        ' non-zero, even if that count is 0. Only when the count is still 0 and
                        ' drillRepeatY is positive is the Y count used and drillRepeatDistX set to
                        ' 0.
                        For Each itemAdd As cabParts.Drilling In resultLstCluster2
                            If itemAdd.drillRepeatDistX <> 0 Then
                                countRepeatGroup = itemAdd.drillRepeatX
                            Else
                                countRepeatGroup = itemAdd.drillRepeatY
                                If countRepeatGroup = 0 And itemAdd.drillRepeatX <> 0 Then
                                    countRepeatGroup = itemAdd.drillRepeatX
                                End If
                            End If
                            If itemAdd.drillRepeatY > 0 And countRepeatGroup = 0 Then
                                countRepeatGroup = itemAdd.drillRepeatY
                                itemAdd.drillRepeatDistX = 0

                            End If
                            For i4 As Integer = 0 To countRepeatGroup - 1
                                If itemAdd.drillDiameter > 0 Then
                                    cirDrillRowOfHole2(id) = New Circle(New Point3D(i4 * itemAdd.drillRepeatDistX + itemAdd.drillPosX, i4 * itemAdd.drillRepeatDistY + itemAdd.drillPosY, cutoutCurve(0).StartPoint.Z), itemAdd.drillDiameter / 2)
                                    cirDrillRowOfHole2(id).Reverse()
                                    id = id + 1
                                End If
                            Next
                            If Not cutoList.Contains(CStr(itemAdd.drillDiameter) & "/" & CStr(itemAdd.drilldepth)) Then
                                cutoList.Add(CStr(itemAdd.drillDiameter) & "/" & CStr(itemAdd.drilldepth))
                            End If
                        Next
                        If id > 0 Then
                            Dim curveRowOfHole2 As New List(Of ICurve) From {cutoutComp}
                            curveRowOfHole2.AddRange(cirDrillRowOfHole2)
                            cutoutReg3DBottom = New Region(curveRowOfHole2, Plane.XY, False)
                        End If
                    End If
                    ' With holes on both faces, the part is stacked from three bands. For example,
                    ' with thickness 19, top depth 12 and bottom depth 5, the holed top band is
                    ' extruded 12 and lifted to 7..19. Because 12 + 5 < 19, a plain outline band
                    ' is added from z 5 with height 2. Finally the holed bottom region adds 0..5.
                    ' When the two depths reach the full thickness, the middle band is left out.
                    If idClusterDrill > 0 And idClusterDrill2 > 0 Then
                        meshModel = cutoutReg3D.ExtrudeAsMesh(New Vector3D(0, 0, resultLstCluster(0).drilldepth), 0.1, CType(8, devDept.Eyeshot.Entities.Mesh.natureType))
                        solidModel = meshModel.ConvertToSolid()
                        solidModel.Translate(0, 0, partCNC.lengthZprop - resultLstCluster(0).drilldepth)
                        If resultLstCluster(0).drilldepth + resultLstCluster2(0).drilldepth < partCNC.lengthZprop Then
                            Dim curveRowOfHole As New List(Of ICurve) From {cutoutComp}
                            Dim regRowOfHole As New Region(curveRowOfHole, Plane.XY, False)
                            regRowOfHole.Translate(0, 0, resultLstCluster2(0).drilldepth)
                            solidModel.ExtrudeAdd(regRowOfHole, New Vector3D(0, 0, partCNC.lengthZprop - (resultLstCluster(0).drilldepth + resultLstCluster2(0).drilldepth)), 0.1)
                        End If
                        solidModel.ExtrudeAdd(cutoutReg3DBottom, New Vector3D(0, 0, resultLstCluster2(0).drilldepth), 0.1)
                    ElseIf idClusterDrill > 0 Then ''*** Bohrung oben
                        Dim curveRowOfHole As New List(Of ICurve) From {cutoutComp}
                        Dim regRowOfHole As New Region(curveRowOfHole, Plane.XY, False)
                        meshModel = cutoutReg3D.ExtrudeAsMesh(New Vector3D(0, 0, resultLstCluster(0).drilldepth), 0.1, CType(8, devDept.Eyeshot.Entities.Mesh.natureType))
                        solidModel = meshModel.ConvertToSolid()
                        solidModel.Translate(0, 0, partCNC.lengthZprop - resultLstCluster(0).drilldepth)
                        solidModel.ExtrudeAdd(regRowOfHole, New Vector3D(0, 0, partCNC.lengthZprop - resultLstCluster(0).drilldepth), 0.1)
                    ElseIf idClusterDrill2 > 0 Then ''*** Bohrung unten
                        Dim curveRowOfHole2 As New List(Of ICurve) From {cutoutComp}
                        Dim regRowOfHole2 As New Region(curveRowOfHole2, Plane.XY, False)
                        Dim extMeshs As Mesh = cutoutReg3DBottom.ExtrudeAsMesh(New Vector3D(0, 0, resultLstCluster2(0).drilldepth), 0.1, CType(8, devDept.Eyeshot.Entities.Mesh.natureType))
                        solidModel = extMeshs.ConvertToSolid()
                        regRowOfHole2.Translate(0, 0, resultLstCluster2(0).drilldepth)
                        solidModel.ExtrudeAdd(regRowOfHole2, New Vector3D(0, 0, partCNC.lengthZprop - resultLstCluster2(0).drilldepth), 0.1)
                    End If
                End If
                ' Outlines that contain arcs are extruded as one mesh by the distance between the
                ' two rings' first z values. If any vertex of the result lies below polyTop's z,
                ' the mesh is thrown away and extruded the opposite way. For example, rings at z 0
                ' and 19 first extrude +19, and if that produces vertices below 0 the extrusion is
                ' redone with -19.
                If boolPolyArc Then
                    Dim withHoleInPoly As Boolean = False
                    extrudeMesh = cutoutReg.ExtrudeAsMesh(Math.Abs(polyBottom(0).z - polyTop(0).z), 1, meshtype)
                    For Each vtxPoint As Point3D In extrudeMesh.Vertices
                        If vtxPoint.Z < polyTop(0).z Then
                            withHoleInPoly = True
                        End If
                    Next
                    If withHoleInPoly = True Then
                        extrudeMesh.Dispose()
                        extrudeMesh = cutoutReg.ExtrudeAsMesh(-1 * Math.Abs(polyBottom(0).z - polyTop(0).z), 1, meshtype)
                    End If
                    If extrudeMesh IsNot Nothing Then
                        solidModel = extrudeMesh.ConvertToSolid()
                    Else
                        ' A failed extrusion ends the method here, so no solid and no bottom view
                        ' are added.
                        Exit Sub
                    End If
                Else
                    ' Straight-edged outlines without cluster drilling are assembled face by face.
                    ' The flat outline mesh is the start, each edge adds a side face, and the
                    ' bottom ring closes the shell before it is converted to a solid. When cluster
                    ' drilling exists, this block is skipped and the solid built from the holed
                    ' regions above is used.
                    If drillingExist = False Then
                        Try
                            extrudeMesh = cutoutReg.ConvertToMesh(0.25, meshtype)
                        Catch ex As Exception
                            Exit Sub
                        End Try

                        ' Each side face is a loop from top vertex i to top i+1, down to bottom
                        ' i+1, back to bottom i and up again. Arc vertices use arcs through the
                        ' same three points on both rings and advance i past the arc's middle
                        ' vertex.
                        For i = 0 To polyBottom.Count - 2
                            cutoutCurve.Clear()
                            If polyTop(i + 1).type = 0 Then
                                cutoutCurve.Add(New Line(polyTop(i).x, polyTop(i).y, polyTop(i).z, polyTop(i + 1).x, polyTop(i + 1).y, polyTop(i + 1).z))
                                cutoutCurve.Add(New Line(polyTop(i + 1).x, polyTop(i + 1).y, polyTop(i + 1).z, polyBottom(i + 1).x, polyBottom(i + 1).y, polyBottom(i + 1).z))
                                cutoutCurve.Add(New Line(polyBottom(i + 1).x, polyBottom(i + 1).y, polyBottom(i + 1).z, polyBottom(i).x, polyBottom(i).y, polyBottom(i).z))
                                cutoutCurve.Add(New Line(polyBottom(i).x, polyBottom(i).y, polyBottom(i).z, polyTop(i).x, polyTop(i).y, polyTop(i).z))
                            Else
                                If i = polyTop.Count - 2 Then
                                    cutoutCurve.Add(New Arc(New Point3D(polyTop(i).x, polyTop(i).y, polyTop(i).z), New Point3D(polyTop(i + 1).x, polyTop(i + 1).y, polyTop(i + 1).z), New Point3D(polyTop(0).x, polyTop(0).y, polyTop(0).z)))
                                    cutoutCurve.Add(New Line(polyTop(i + 1).x, polyTop(i + 1).y, polyTop(i + 1).z, polyBottom(i + 1).x, polyBottom(i + 1).y, polyBottom(i + 1).z))
                                    cutoutCurve.Add(New Arc(New Point3D(polyBottom(0).x, polyBottom(0).y, polyBottom(0).z), New Point3D(polyBottom(i + 1).x, polyBottom(i + 1).y, polyBottom(i + 1).z), New Point3D(polyBottom(i).x, polyBottom(i).y, polyBottom(i).z)))
                                    cutoutCurve.Add(New Line(polyBottom(i).x, polyBottom(i).y, polyBottom(i).z, polyTop(i).x, polyTop(i).y, polyTop(i).z))
                                Else
                                    cutoutCurve.Add(New Arc(New Point3D(polyTop(i).x, polyTop(i).y, polyTop(i).z), New Point3D(polyTop(i + 1).x, polyTop(i + 1).y, polyTop(i + 1).z), New Point3D(polyTop(i + 2).x, polyTop(i + 2).y, polyTop(i + 2).z)))
                                    cutoutCurve.Add(New Line(polyTop(i + 1).x, polyTop(i + 1).y, polyTop(i + 1).z, polyBottom(i + 1).x, polyBottom(i + 1).y, polyBottom(i + 1).z))
                                    cutoutCurve.Add(New Arc(New Point3D(polyBottom(i + 2).x, polyBottom(i + 2).y, polyBottom(i + 2).z), New Point3D(polyBottom(i + 1).x, polyBottom(i + 1).y, polyBottom(i + 1).z), New Point3D(polyBottom(i).x, polyBottom(i).y, polyBottom(i).z)))
                                    cutoutCurve.Add(New Line(polyBottom(i).x, polyBottom(i).y, polyBottom(i).z, polyTop(i).x, polyTop(i).y, polyTop(i).z))
                                End If
                                i = i + 1
                            End If

                            ' A side face that fails to build or merge is skipped, so the rest of
                            ' the shell is still assembled without it.
                            Try
                                cutoutComp = New CompositeCurve(cutoutCurve)
                                cutoutReg = New Region(cutoutComp)
                                meshTop = cutoutReg.ConvertToMesh(0.25, meshtype)
                                extrudeMesh.MergeWith(meshTop, False, False)
                            Catch exMesh As Exception

                            End Try
                        Next
                        cutoutCurve.Clear()
                        ' The bottom face is traced with the same straight and arc rules as the
                        ' top outline, then merged in before the conversion to a solid.
                        For i = 0 To polyBottom.Count - 2
                            If polyBottom(i + 1).type = 0 Then
                                cutoutCurve.Add(New Line(polyBottom(i).x, polyBottom(i).y, polyBottom(i).z, polyBottom(i + 1).x, polyBottom(i + 1).y, polyBottom(i + 1).z))
                            ElseIf polyBottom(i + 1).type = 1 Then
                                If i = polyBottom.Count - 2 Then
                                    cutoutCurve.Add(New Arc(New Point3D(polyBottom(i).x, polyBottom(i).y, polyBottom(i).z), New Point3D(polyBottom(i + 1).x, polyBottom(i + 1).y, polyBottom(i + 1).z), New Point3D(polyBottom(0).x, polyBottom(0).y, polyBottom(0).z)))

                                Else
                                    cutoutCurve.Add(New Arc(New Point3D(polyBottom(i).x, polyBottom(i).y, polyBottom(i).z), New Point3D(polyBottom(i + 1).x, polyBottom(i + 1).y, polyBottom(i + 1).z), New Point3D(polyBottom(i + 2).x, polyBottom(i + 2).y, polyBottom(i + 2).z)))
                                End If
                                i = i + 1
                            End If
                        Next
                        cutoutComp = New CompositeCurve(cutoutCurve)
                        cutoutReg = New Region(cutoutComp)
                        meshBot = cutoutReg.ConvertToMesh(0.25, meshtype)
                        extrudeMesh.MergeWith(meshBot, True, True)
                        solidModel = extrudeMesh.ConvertToSolid
                    End If
                End If
                Dim minXMeshs As Double = solidModel.BoxMin.X
                Dim minYmesh As Double = solidModel.BoxMin.Y
                '*** Remove Twinfix insert and Cutout Bohrung

                ListViewEx1.Clear()
                For Each itemCutouts As cabParts.Cutout In partCNC.partCutouts
                    ' The cutout string is split into fields after its first "-". Mid starts two
                    ' characters after the dash, which skips the dash and the character after it.
                    ' For example, "Cutout - 100 / 50" gives the fields "100" and "50". Without a
                    ' dash, InStr returns 0 and only the first character is dropped.
                    Dim lineCut() As String = Split(Mid(itemCutouts.cutoutString, InStr(itemCutouts.cutoutString, "-") + 2), " / ")

                    ' Round cutouts (types 1 and 101) need at least two fields, which give the
                    ' circle centre. Each field is an expression whose variables are replaced for
                    ' the part's area and the active parameter set before it is solved.
                    If (itemCutouts.cutoutType = 1 Or itemCutouts.cutoutType = 101) And lineCut.Length > 1 Then ''*** Cutout Rectangle / Cutout drill
                        Dim diameterCutout As Double
                        diameterCutout = cabMath.solveEquation(cabMath.replaceVarInString(lineCut(0), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        Dim diameterCutout1 As Double
                        diameterCutout1 = cabMath.solveEquation(cabMath.replaceVarInString(lineCut(1), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        ' The circle lies at the z of the first cutout vertex, and its radius is
                        ' the cutout's corner radius.
                        Dim positionCutoutX As Double = itemCutouts.cutoutVertices(0).z
                        Dim cornerRadius As Double = itemCutouts.cutoutCornerRadius
                        Dim depthCutout As Double = itemCutouts.cutoutDepth

                        ' When the cutout string begins with the localized drilling word, the
                        ' stored value is halved and used as the radius.
                        If itemCutouts.cutoutString.ToUpper.StartsWith(globalVars.useLanguage.PartDisplayBohrungLanguage.ToUpper) Then
                            cornerRadius = cornerRadius / 2

                        End If
                        ' Negative values are measured back from the far edge, and values in (0,
                        ' 1] are fractions of the edge. For example, with a part length of 800,
                        ' -50 gives 750 and 0.5 gives 400. For rails that are shorter than they
                        ' are wide, the first value is resolved against the width and the second
                        ' against the length; all other parts use the reverse.
                        If partCNC.partName = cabConstants.nameRail And partCNC.partLength < partCNC.partWidth Then
                            If diameterCutout < 0 Then
                                diameterCutout = partCNC.partWidth + diameterCutout
                            ElseIf diameterCutout <= 1 And diameterCutout > 0 Then
                                diameterCutout = partCNC.partWidth * diameterCutout
                            End If
                            If diameterCutout1 < 0 Then
                                diameterCutout1 = partCNC.partLength + diameterCutout1
                            ElseIf diameterCutout1 <= 1 And diameterCutout1 > 0 Then
                                diameterCutout1 = partCNC.partLength * diameterCutout1
                            End If
                        Else
                            If diameterCutout < 0 Then
                                diameterCutout = partCNC.partLength + diameterCutout
                            ElseIf diameterCutout <= 1 And diameterCutout > 0 Then
                                diameterCutout = partCNC.partLength * diameterCutout
                            End If
                            If diameterCutout1 < 0 Then
                                diameterCutout1 = partCNC.partWidth + diameterCutout1
                            ElseIf diameterCutout1 <= 1 And diameterCutout1 > 0 Then
                                diameterCutout1 = partCNC.partWidth * diameterCutout1
                            End If
                        End If
                        ' Parts rotated on the CNC swap axes: the new X is the old Y, and the new
                        ' Y is the part length minus the old X. For example, with a length of 800,
                        ' (100, 50) becomes (50, 700).
                        If partCNC.rotateOnCNC = 1 Then
                            Dim cutoutYpos As Double = diameterCutout1
                            diameterCutout1 = partCNC.partLength - diameterCutout
                            diameterCutout = cutoutYpos
                        End If
                        cutoutCurve.Clear()
                        cutoutCurve.Add(New Circle(diameterCutout, diameterCutout1, positionCutoutX, cornerRadius))
                        cutoutComp = New CompositeCurve(cutoutCurve)
                        cutoutReg = New Region(cutoutComp)
                        ' Depth rules for the round cutout. A negative depth cuts upward from the
                        ' plane below the circle, with depths from -1 up to 0 treated as a
                        ' fraction of the thickness. Zero cuts through the whole part from the top
                        ' face. A value in (0, 1] is a fraction of the thickness, and anything
                        ' larger is in mm. For example, with a thickness of 18, 0.5 removes 9 from
                        ' the top, 12 removes 12, and -0.5 removes 9 going upward.
                        If depthCutout < 0 Then ''' 'Zero Sensitive Bohrungen einstellen+- Angabe der Tiefe
                            Dim cutoutZ As Double = depthCutout
                            cutoutReg.Translate(0, 0, -positionCutoutX)
                            If depthCutout >= -1 Then
                                cutoutZ = partCNC.partThickness * depthCutout
                            End If
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(0, 0, -cutoutZ), 0.1)

                        ElseIf depthCutout = 0 Then ''' 'Cutout Durchbruch 
                            cutoutReg.Translate(0, 0, partCNC.partThickness)
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(0, 0, -1 * partCNC.partThickness), 0.1)
                        ElseIf depthCutout <= 1 Then ''' 'Bezug auf Materialdicke in %
                            cutoutReg.Translate(0, 0, partCNC.partThickness)
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(0, 0, -depthCutout * partCNC.partThickness), 0.1)

                        Else ''' Tiefe wird in mm angegeben 
                            cutoutReg.Translate(0, 0, partCNC.partThickness)
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(0, 0, -1 * depthCutout), 0.1)
                        End If

                        If itemCutouts.cutoutType = 1 Then
                            ListViewEx1.Items.Add(itemCutouts.cutoutString)
                        End If
                    ElseIf (itemCutouts.cutoutType = 2 Or itemCutouts.cutoutType = 102) And lineCut.Length > 3 Then  '*** Cutout polygone
                        Dim posCutHorizontal As Double = cabMath.solveEquation(cabMath.replaceVarInString(itemCutouts.cutoutVertices(0).x, partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        Dim posCutVertical As Double = cabMath.solveEquation(cabMath.replaceVarInString(itemCutouts.cutoutVertices(0).y, partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        ' The unresolved start values are kept, because every later vertex is
                        ' resolved by checking the sign and range of these originals, not of its
                        ' own value.
                        Dim posCutHorizontalOri As Double = posCutHorizontal
                        Dim posCutVerticalOri As Double = posCutVertical

                        Dim posCutDepth As Double = itemCutouts.cutoutVertices(0).z
                        Dim CutLength As Double = cabMath.solveEquation(cabMath.replaceVarInString(lineCut(2), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        Dim cutWidth As Double = cabMath.solveEquation(cabMath.replaceVarInString(lineCut(3), partCNC.idParentAreaprop, globalVars.cabParameterActive, partCNC.idPartprop))
                        Dim cutHeight As Double = itemCutouts.cutoutVertices(2).z
                        Dim cutDepth As Double = itemCutouts.cutoutVertices(0).z

                        ' A negative start is measured from the far edge minus the cutout size,
                        ' and a start in (0, 1] is a fraction of the part with the cutout centred
                        ' on it. For example, with a length of 800 and a CutLength of 100, -20
                        ' gives 680 and 0.5 gives 350.
                        If posCutHorizontal < 0 Then
                            posCutHorizontal = partCNC.partLength + posCutHorizontal - CutLength
                        ElseIf posCutHorizontal <= 1 And posCutHorizontal > 0 Then
                            posCutHorizontal = (partCNC.partLength * posCutHorizontal) - (CutLength / 2)
                        End If
                        If posCutVertical < 0 Then
                            posCutVertical = partCNC.partWidth + posCutVertical - cutWidth
                        ElseIf posCutVertical <= 1 And posCutVertical > 0 Then
                            posCutVertical = (partCNC.partWidth * posCutVertical) - (cutWidth / 2)
                        End If
                        ' For parts rotated on the CNC, the start is taken again from the raw
                        ' vertex with x and y swapped, then resolved with the same rules, still
                        ' chosen by the original signs.
                        If partCNC.rotateOnCNC = 1 Then
                            posCutHorizontal = itemCutouts.cutoutVertices(0).y
                            posCutVertical = itemCutouts.cutoutVertices(0).x
                            If posCutHorizontalOri < 0 Then
                                posCutHorizontal = partCNC.partLength + posCutHorizontal - CutLength
                            ElseIf posCutHorizontalOri <= 1 And posCutHorizontalOri > 0 Then
                                posCutHorizontal = (partCNC.partLength * posCutHorizontal) - (CutLength / 2)
                            End If
                            If posCutVerticalOri < 0 Then
                                posCutVertical = partCNC.partWidth + posCutVertical - cutWidth
                            ElseIf posCutVerticalOri <= 1 And posCutVerticalOri > 0 Then
                                posCutVertical = (partCNC.partWidth * posCutVertical) - (cutWidth / 2)
                            End If
                        End If
                        Dim diameterCutoutHor As Double
                        Dim diameterCutoutVer As Double
                        Dim cutoutHeight As Double = itemCutouts.cutoutDepth
                        ' The cutout is drawn at the first vertex's z. When vertex 1 differs from
                        ' vertex 0 in z but matches vertex 2, vertex 1's z is used instead.
                        Dim cutoutPosZ As Double = itemCutouts.cutoutVertices(0).z
                        If itemCutouts.cutoutVertices(1).z <> itemCutouts.cutoutVertices(0).z Then
                            If itemCutouts.cutoutVertices(2).z = itemCutouts.cutoutVertices(1).z Then
                                cutoutPosZ = itemCutouts.cutoutVertices(1).z
                            End If
                        End If
                        cutoutCurve.Clear()
                        ' Edges run from each vertex to the next for vertices 1 to 3. For a
                        ' fractional vertical start, a vertex keeps its offset from that start.
                        ' For example, with a width of 600, a start of 0.5, a cutWidth of 100 and
                        ' a vertex y of 100.5, the result is 300 - 50 + 100 = 350. Horizontal
                        ' fractions scale the vertex's own x instead. All y coordinates are
                        ' truncated with Int.
                        For i2 As Integer = 1 To 3
                            diameterCutoutHor = itemCutouts.cutoutVertices(i2).x
                            diameterCutoutVer = itemCutouts.cutoutVertices(i2).y
                            Dim posVertexZ As Double = itemCutouts.cutoutVertices(i2).z
                            If posCutHorizontalOri < 0 Then
                                diameterCutoutHor = partCNC.partLength + diameterCutoutHor - CutLength
                            ElseIf posCutHorizontalOri <= 1 And posCutHorizontalOri > 0 Then
                                diameterCutoutHor = (partCNC.partLength * diameterCutoutHor) - (CutLength / 2)
                            End If

                            If posCutVerticalOri < 0 Then
                                diameterCutoutVer = partCNC.partWidth + diameterCutoutVer - cutWidth
                            ElseIf posCutVerticalOri <= 1 And posCutVerticalOri > 0 Then
                                diameterCutoutVer = (partCNC.partWidth * posCutVerticalOri) - (cutWidth / 2) + (diameterCutoutVer - posCutVerticalOri)
                            End If
                            If partCNC.rotateOnCNC = 1 Then
                                diameterCutoutHor = itemCutouts.cutoutVertices(i2).y
                                diameterCutoutVer = itemCutouts.cutoutVertices(i2).x
                                If posCutHorizontalOri < 0 Then
                                    diameterCutoutHor = partCNC.partLength + diameterCutoutHor - CutLength
                                ElseIf posCutHorizontalOri <= 1 And posCutHorizontalOri > 0 Then
                                    diameterCutoutHor = (partCNC.partLength * diameterCutoutHor) - (CutLength / 2)
                                End If

                                If posCutVerticalOri < 0 Then
                                    diameterCutoutVer = partCNC.partWidth + diameterCutoutVer - cutWidth
                                ElseIf posCutVerticalOri <= 1 And posCutVerticalOri > 0 Then
                                    diameterCutoutVer = (partCNC.partWidth * posCutVerticalOri) - (cutWidth / 2) + (diameterCutoutVer - posCutVerticalOri)
                                End If
                            End If

                            cutoutCurve.Add(New Line(posCutHorizontal, Int(posCutVertical), cutoutPosZ, diameterCutoutHor, Int(diameterCutoutVer), cutoutPosZ))
                            posCutHorizontal = diameterCutoutHor
                            posCutVertical = diameterCutoutVer

                        Next
                        ' Vertex 0 is resolved by the same rules and used as the end of the last
                        ' edge. The closing line always runs back to the first edge's start point
                        ' so the loop is closed.
                        diameterCutoutHor = itemCutouts.cutoutVertices(0).x
                        diameterCutoutVer = itemCutouts.cutoutVertices(0).y
                        posCutDepth = itemCutouts.cutoutVertices(0).z
                        If posCutHorizontalOri < 0 Then
                            diameterCutoutHor = partCNC.partLength + diameterCutoutHor - CutLength
                        ElseIf posCutHorizontalOri <= 1 And posCutHorizontalOri > 0 Then
                            diameterCutoutHor = (partCNC.partLength * diameterCutoutHor) - (CutLength / 2)
                        End If
                        If posCutVerticalOri < 0 Then
                            diameterCutoutVer = partCNC.partWidth + diameterCutoutVer - cutWidth
                        ElseIf posCutVerticalOri <= 1 And posCutVerticalOri > 0 Then
                            diameterCutoutVer = (partCNC.partWidth * posCutVerticalOri) - (cutWidth / 2) + (diameterCutoutVer - posCutVerticalOri)
                        End If
                        If partCNC.rotateOnCNC = 1 Then
                            diameterCutoutHor = itemCutouts.cutoutVertices(0).y
                            diameterCutoutVer = itemCutouts.cutoutVertices(0).x
                            If posCutHorizontalOri < 0 Then
                                diameterCutoutHor = partCNC.partLength + diameterCutoutHor - CutLength
                            ElseIf posCutHorizontalOri <= 1 And posCutHorizontalOri > 0 Then
                                diameterCutoutHor = (partCNC.partLength * diameterCutoutHor) - (CutLength / 2)
                            End If
                            If posCutVerticalOri < 0 Then
                                diameterCutoutVer = partCNC.partWidth + diameterCutoutVer - cutWidth
                            ElseIf posCutVerticalOri <= 1 And posCutVerticalOri > 0 Then
                                diameterCutoutVer = (partCNC.partWidth * posCutVerticalOri) - (cutWidth / 2) + (diameterCutoutVer - posCutVerticalOri)
                            End If
                        End If
                        cutoutCurve.Add(New Line(posCutHorizontal, Int(posCutVertical), cutoutPosZ, cutoutCurve(0).StartPoint.X, cutoutCurve(0).StartPoint.Y, cutoutPosZ))

                        cutoutComp = New CompositeCurve(cutoutCurve)
                        cutoutReg = New Region(cutoutComp)
                        If partCNC.rotateOnCNC = 1 Then

                            ' Rotated parts are mirrored along Y across half the part length. For
                            ' example, with a length of 800, a start y of 100 and a CutLength of
                            ' 200, moveCutout is 800 - 600 = 200 and the region moves up by 400,
                            ' so the span 100..300 becomes 500..700.
                            Dim moveCutout As Double = partCNC.partLength - 2 * diameterCutoutHor - (cutoutCurve(0).EndPoint.Y - cutoutCurve(0).StartPoint.Y)
                            moveCutout = partCNC.partLength - (2 * (cutoutCurve(0).StartPoint.Y + CutLength))
                            cutoutReg.Translate(0, moveCutout + CutLength, 0)
                        End If
                        If cutoutHeight = 0 And itemCutouts.cutoutType = 0 Then
                            cutoutHeight = itemCutouts.cutoutVertices(0).z + 100
                        End If
                        ' Negative heights cut upward from the cutout plane, and values between -1
                        ' and 0 are a fraction of the thickness. For example, with a thickness of
                        ' 18, -0.5 gives a cutoutZ of -9 and a cut of +9.
                        If cutoutHeight < 0 Then
                            Dim cutoutZ As Double = cutoutHeight
                            If cutoutHeight > -1 Then
                                cutoutZ = partCNC.partThickness * cutoutHeight
                            End If
                            ' Doors, and front parts once checkVersionOK(202410) passes, are
                            ' flipped when FormatDoorFirst in the CNC section reads TRUE. The
                            ' region is lifted to the top face and the sign of cutoutZ is
                            ' reversed, so the cut goes down from above. When field 0 is negative,
                            ' the region also shifts in X by minus the resolved x and minus that
                            ' field's value.
                            If (partCNC.partName = cabConstants.nameDoorLeft Or partCNC.partName = cabConstants.nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", globalVars.iniTelteDex)) = "TRUE" Then
                                If cabMath.valFromString(lineCut(0)) < 0 Then
                                    cutoutReg.Translate(-diameterCutoutHor - cabMath.valFromString(lineCut(0)), 0, partCNC.partThickness)
                                Else
                                    cutoutReg.Translate(0, 0, partCNC.partThickness)
                                End If
                                cutoutZ = -1 * cutoutZ
                            ElseIf cabMath.checkVersionOK(202410) And cabMath.checkPartIsFront(partCNC) And UCase(INI.Lesen("CNC", "FormatDoorFirst", globalVars.iniTelteDex)) = "TRUE" Then
                                If cabMath.valFromString(lineCut(0)) < 0 Then
                                    cutoutReg.Translate(-diameterCutoutHor - cabMath.valFromString(lineCut(0)), 0, partCNC.partThickness)
                                Else
                                    cutoutReg.Translate(0, 0, partCNC.partThickness)
                                End If
                                cutoutZ = -1 * cutoutZ
                            End If
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(0, 0, -cutoutZ), 0.1)


                        ElseIf cutoutHeight = 0 Then
                            cutoutReg.Translate(0, 0, partCNC.partThickness)
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(0, 0, -1 * partCNC.partThickness), 0.1)
                        ElseIf cutoutHeight <= 1 Then
                            cutoutReg.Translate(0, 0, partCNC.partThickness)
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(0, 0, -cutoutHeight * partCNC.partThickness), 0.1)
                        Else
                            cutoutReg.Translate(0, 0, partCNC.partThickness)
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(0, 0, -1 * cutoutHeight), 0.1)

                        End If

                        If itemCutouts.cutoutType = 2 Then
                            ListViewEx1.Items.Add(itemCutouts.cutoutString)
                        End If
                    End If
                Next
                '*** Remove Groove
                For Each itemGroove As cabParts.Groove In partCNCNew.partGrooves
                    If itemGroove.grooveWidth > 0 And itemGroove.grooveLength > 0 And itemGroove.groovePosY <> itemGroove.groovePosY1 Then
                        cutoutCurve.Clear()
                        ' When the active cabinet's Z angle is 270, the groove rectangle is flat
                        ' at groovePosZ. Otherwise its X1 edge uses groovePosZ1, so the rectangle
                        ' can tilt between the two heights.
                        If globalVars.cabParameterList(partCNCNew.partCabinetActive).cabAngleZprop = 270 Then
                            cutoutCurve.Add(New Line(itemGroove.groovePosX, itemGroove.groovePosY, itemGroove.groovePosZ, itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ, itemGroove.groovePosX1, itemGroove.groovePosY1, itemGroove.groovePosZ))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX1, itemGroove.groovePosY1, itemGroove.groovePosZ, itemGroove.groovePosX, itemGroove.groovePosY1, itemGroove.groovePosZ))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX, itemGroove.groovePosY1, itemGroove.groovePosZ, itemGroove.groovePosX, itemGroove.groovePosY, itemGroove.groovePosZ))
                        Else
                            cutoutCurve.Add(New Line(itemGroove.groovePosX, itemGroove.groovePosY, itemGroove.groovePosZ, itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ1))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ1, itemGroove.groovePosX1, itemGroove.groovePosY1, itemGroove.groovePosZ1))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX1, itemGroove.groovePosY1, itemGroove.groovePosZ1, itemGroove.groovePosX, itemGroove.groovePosY1, itemGroove.groovePosZ))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX, itemGroove.groovePosY1, itemGroove.groovePosZ, itemGroove.groovePosX, itemGroove.groovePosY, itemGroove.groovePosZ))
                        End If
                        ' A groove that lies at or above the top face (within 0.01 of the
                        ' thickness) is cut downward. Any other groove is cut upward from where it
                        ' lies. The direction is written into the groove itself.
                        If Math.Abs(itemGroove.groovePosZ - partCNCNew.partThickness) < 0.01 Or itemGroove.groovePosZ > partCNCNew.partThickness Then
                            itemGroove.grooveDirection.x = 0
                            itemGroove.grooveDirection.y = 0
                            itemGroove.grooveDirection.z = -1
                        Else
                            itemGroove.grooveDirection.x = 0
                            itemGroove.grooveDirection.y = 0
                            itemGroove.grooveDirection.z = 1
                        End If
                        cutoutComp = New CompositeCurve(cutoutCurve)
                        cutoutReg = New Region(cutoutComp)
                        Dim grooveTextStart As String
                        Dim grooveTextEnd As String
                        Dim grooveStartX As Double
                        Dim grooveEndX As Double
                        Dim grooveStartY As Double
                        Dim grooveEndY As Double
                        Dim partSizeX As Double
                        Dim partSizeY As Double
                        Dim offsetGroove As String
                        Dim triggerDistance As String
                        ' A groove that cannot be subtracted leaves the solid as it was, and the
                        ' remaining grooves and drillings are still cut.
                        Try
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(itemGroove.grooveDirection.x * itemGroove.grooveDepth, itemGroove.grooveDirection.y * itemGroove.grooveDepth, itemGroove.grooveDirection.z * itemGroove.grooveDepth), 0.1)
                        Catch exGroove As Exception
                        End Try
                        grooveTextStart = ""
                        grooveTextEnd = ""
                        grooveStartX = itemGroove.groovePosX
                        grooveEndX = itemGroove.groovePosX1
                        grooveStartY = itemGroove.groovePosY
                        grooveEndY = itemGroove.groovePosY1
                        partSizeX = partCNCNew.lengthXprop
                        partSizeY = partCNCNew.lengthYprop
                        ' Offset, trigger and saw values are read as strings from the CNC section
                        ' of the settings file for each groove.
                        offsetGroove = INI.Lesen("CNC", "OffsetGroove", globalVars.iniTelteDex)
                        triggerDistance = INI.Lesen("CNC", "TriggerDistanceGroove", globalVars.iniTelteDex)
                        Dim offsetSaw As String = INI.Lesen("CNC", "OffsetForDiameterSaw", globalVars.iniTelteDex)
                        ' When checkVersionOK(202305) passes, groove ends near the part edges are
                        ' pushed outward along the groove's main axis. For example, with a trigger
                        ' of 5, an offset of 10 and a part X size of 600, a groove from 2 to 600
                        ' becomes -8 to 610 with the labels " ( -10)" and " ( +10)". An empty
                        ' trigger string skips both adjustments.
                        If cabMath.checkVersionOK(202305) Then
                            If Math.Abs(itemGroove.groovePosX - itemGroove.groovePosX1) > Math.Abs(itemGroove.groovePosY - itemGroove.groovePosY1) Then
                                If grooveStartX <= cabMath.valFromString(triggerDistance) And triggerDistance <> "" Then
                                    grooveStartX = grooveStartX - cabMath.valFromString(offsetGroove)
                                    grooveTextStart = " ( -" & offsetGroove & ")"
                                End If
                            ElseIf grooveStartY <= cabMath.valFromString(triggerDistance) And triggerDistance <> "" Then
                                grooveStartY = grooveStartY - cabMath.valFromString(offsetGroove)
                                grooveTextStart = " ( -" & offsetGroove & ")"
                            End If
                            If Math.Abs(itemGroove.groovePosX - itemGroove.groovePosX1) > Math.Abs(itemGroove.groovePosY - itemGroove.groovePosY1) Then
                                If grooveEndX >= partSizeX - cabMath.valFromString(triggerDistance) And triggerDistance <> "" Then
                                    grooveEndX = grooveEndX + cabMath.valFromString(offsetGroove)
                                    grooveTextEnd = " ( +" & offsetGroove & ")"
                                End If
                            ElseIf grooveEndY >= partSizeY - cabMath.valFromString(triggerDistance) And triggerDistance <> "" Then
                                grooveEndY = grooveEndY + cabMath.valFromString(offsetGroove)
                                grooveTextEnd = " ( +" & offsetGroove & ")"
                            End If
                        End If
                        ' Grooves at z 0 swap their start and end labels.
                        If itemGroove.groovePosZ = 0 Then
                            Dim swapText As String = grooveTextStart
                            grooveTextStart = grooveTextEnd
                            grooveTextEnd = swapText
                        End If
                    ElseIf itemGroove.grooveWidth > 0 And itemGroove.grooveLength > 0 And itemGroove.groovePosZ <> itemGroove.groovePosZ1 Then
                        cutoutCurve.Clear()
                        If globalVars.cabParameterList(partCNCNew.partCabinetActive).cabAngleZprop = 270 Then
                            cutoutCurve.Add(New Line(itemGroove.groovePosX, itemGroove.groovePosY, itemGroove.groovePosZ, itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ, itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ1))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ1, itemGroove.groovePosX, itemGroove.groovePosY1, itemGroove.groovePosZ1))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX, itemGroove.groovePosY1, itemGroove.groovePosZ1, itemGroove.groovePosX, itemGroove.groovePosY, itemGroove.groovePosZ))
                        Else
                            cutoutCurve.Add(New Line(itemGroove.groovePosX, itemGroove.groovePosY, itemGroove.groovePosZ, itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ, itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ1))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX1, itemGroove.groovePosY, itemGroove.groovePosZ1, itemGroove.groovePosX, itemGroove.groovePosY1, itemGroove.groovePosZ1))
                            cutoutCurve.Add(New Line(itemGroove.groovePosX, itemGroove.groovePosY1, itemGroove.groovePosZ1, itemGroove.groovePosX, itemGroove.groovePosY, itemGroove.groovePosZ))
                        End If
                        If Math.Abs(itemGroove.groovePosY - 0) > 0.01 Then
                            itemGroove.grooveDirection.x = 0
                            itemGroove.grooveDirection.y = -1
                            itemGroove.grooveDirection.z = 0
                        Else
                            itemGroove.grooveDirection.x = 0
                            itemGroove.grooveDirection.y = 1
                            itemGroove.grooveDirection.z = 0
                        End If
                        cutoutComp = New CompositeCurve(cutoutCurve)
                        cutoutReg = New Region(cutoutComp)
                        Dim grooveStartX As Double
                        Dim grooveEndX As Double
                        Dim grooveStartY As Double
                        Dim grooveEndY As Double
                        Dim partSizeX As Double
                        Dim partSizeY As Double
                        Dim offsetGroove As String
                        Dim triggerDistance As String
                        Try
                            solidModel.ExtrudeRemove(cutoutReg, New Vector3D(itemGroove.grooveDirection.x * itemGroove.grooveDepth, itemGroove.grooveDirection.y * itemGroove.grooveDepth, itemGroove.grooveDirection.z * itemGroove.grooveDepth), 0.1)
                        Catch exGroove As Exception
                        End Try
                        grooveStartX = itemGroove.groovePosX
                        grooveEndX = itemGroove.groovePosX1
                        grooveStartY = itemGroove.groovePosY
                        grooveEndY = itemGroove.groovePosY1
                        partSizeX = partCNCNew.lengthXprop
                        partSizeY = partCNCNew.lengthYprop
                        offsetGroove = INI.Lesen("CNC", "OffsetGroove", globalVars.iniTelteDex)
                        triggerDistance = INI.Lesen("CNC", "TriggerDistanceGroove", globalVars.iniTelteDex)
                        Dim offsetSaw As String = INI.Lesen("CNC", "OffsetForDiameterSaw", globalVars.iniTelteDex)
                        Dim grooveTextStart As String
                        Dim grooveTextEnd As String
                        If cabMath.checkVersionOK(202305) Then
                            If Math.Abs(itemGroove.groovePosX - itemGroove.groovePosX1) > Math.Abs(itemGroove.groovePosY - itemGroove.groovePosY1) Then
                                If grooveStartX <= cabMath.valFromString(triggerDistance) And triggerDistance <> "" Then
                                    grooveStartX = grooveStartX - cabMath.valFromString(offsetGroove)
                                    grooveTextStart = " ( -" & offsetGroove & ")"
                                End If
                            ElseIf grooveStartY <= cabMath.valFromString(triggerDistance) And triggerDistance <> "" Then
                                grooveStartY = grooveStartY - cabMath.valFromString(offsetGroove)
                                grooveTextStart = " ( -" & offsetGroove & ")"
                            End If
                            If Math.Abs(itemGroove.groovePosX - itemGroove.groovePosX1) > Math.Abs(itemGroove.groovePosY - itemGroove.groovePosY1) Then
                                If grooveEndX >= partSizeX - cabMath.valFromString(triggerDistance) And triggerDistance <> "" Then
                                    grooveEndX = grooveEndX + cabMath.valFromString(offsetGroove)
                                    grooveTextEnd = " ( +" & offsetGroove & ")"
                                End If
                            ElseIf grooveEndY >= partSizeY - cabMath.valFromString(triggerDistance) And triggerDistance <> "" Then
                                grooveEndY = grooveEndY + cabMath.valFromString(offsetGroove)
                                grooveTextEnd = " ( +" & offsetGroove & ")"
                            End If
                        End If
                    End If
                Next
                Dim BDdiam As Integer
                Dim baseDepth1 As Integer
                Dim BDdepth As Integer
                ' Fixed sizes for connector drillings. Only diameters strictly between BDdiam (4)
                ' and BDdepth (7) get the large connector cut. baseDepth1 is not reset for each
                ' drilling, so each one starts from the value the previous drilling left.
                baseDepth1 = 27
                BDdiam = 4
                BDdepth = 7
                ' ************* ADD DRILLING and CUT START HERE ******************************************
                For Each itemDrill As cabParts.Drilling In partCNCNew.partDrillings

                    ' A drilling whose X lies more than 10 outside the part's larger dimension, or
                    ' whose position has a NaN coordinate, goes through branches that change
                    ' nothing. It gets no marker, no key and no cut, and drillings with a diameter
                    ' of 0 are skipped the same way.
                    If itemDrill.drillPosX < -10 Or itemDrill.drillPosX > cabMath.maxWert(partCNC.partLength, partCNC.partWidth) + 10 Then
                        itemDrill.drillPosX = itemDrill.drillPosX
                    ElseIf Double.IsNaN(itemDrill.drillPosX) Or Double.IsNaN(itemDrill.drillPosY) Or Double.IsNaN(itemDrill.drillPosZ) Then
                        itemDrill.drillPosX = itemDrill.drillPosX
                    ElseIf itemDrill.drillDiameter > 0 Then
                        ' For connector drillings in the diameter window, baseDepth1 becomes 17
                        ' for patterns with the second keyword and 39 otherwise, whatever the
                        ' depth.
                        If itemDrill.drillDiameter > BDdiam And itemDrill.drillDiameter < BDdepth And (UCase(itemDrill.drillPatternName).Contains("CLAMEX") Or UCase(itemDrill.drillPatternName).Contains("FIXCHIP") Or itemDrill.drillType = 1 Or itemDrill.drillType = 2) Then
                            If UCase(itemDrill.drillPatternName).Contains("FIXCHIP") Then
                                baseDepth1 = 17
                            Else
                                If itemDrill.drilldepth = 10 Then
                                    baseDepth1 = 39
                                Else
                                    baseDepth1 = 39
                                End If
                            End If
                        ElseIf itemDrill.drillDiameter <= BDdiam And itemDrill.drillDiameter < BDdepth And (UCase(itemDrill.drillPatternName).Contains("CLAMEX") Or UCase(itemDrill.drillPatternName).Contains("FIXCHIP") Or itemDrill.drillType = 1 Or itemDrill.drillType = 2) Then
                            itemDrill.drillPosX = itemDrill.drillPosX
                        End If
                        ' A point marker and a circle region of the drill's radius are placed at
                        ' the drill position, parallel to XY at drillPosZ. The branches below turn
                        ' this region to match the drill face.
                        newPt = New devDept.Eyeshot.Entities.Point(New Point3D(itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ))
                        ViewportLayout1Detail.Entities.Add(newPt)
                        cirClampex = New Circle(itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ, itemDrill.drillDiameter / 2)
                        reg = New Region(cirClampex)
                        If Not cutoList.Contains(CStr(itemDrill.drillDiameter) & "/" & CStr(itemDrill.drilldepth)) Then
                            cutoList.Add(CStr(itemDrill.drillDiameter) & "/" & CStr(itemDrill.drilldepth))
                        End If
                        ' Row drillings are cut here only when no cluster drilling was modelled.
                        ' Each hole steps along X by drillRepeatDistX and is cut along the vector
                        ' from drillPos to drillPos1.
                        If itemDrill.drillPatternName = "RowOfHole" And drillingExist = False Then
                            For i3 As Integer = 0 To itemDrill.drillRepeatX - 1
                                newPt = New devDept.Eyeshot.Entities.Point(New Point3D(i3 * itemDrill.drillRepeatDistX + itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ))
                                ViewportLayout1Detail.Entities.Add(newPt)
                                cirClampex = New Circle(i3 * itemDrill.drillRepeatDistX + itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ, itemDrill.drillDiameter / 2)
                                reg = New Region(cirClampex)
                                solidModel.ExtrudeRemove(reg, New Vector3D(itemDrill.drillPosX1 - itemDrill.drillPosX, itemDrill.drillPosY1 - itemDrill.drillPosY, itemDrill.drillPosZ1 - itemDrill.drillPosZ), 0.1)
                            Next
                        Else
                            Dim maxYmeshSolid As Double
                            maxYmeshSolid = -1 * solidModel.BoxMax.Y - solidModel.BoxSize.Y
                            If maxYmeshSolid > -150 Then
                                maxYmeshSolid = maxYmeshSolid - 0
                            End If
                            ' Drillings on face 1000 or 1001 are tilted about Y by the negative of
                            ' the part's rotateYprop, around the drill point: the region is moved
                            ' to the origin, rotated and moved back.
                            If itemDrill.drillFace = 1000 Then
                                reg.Translate(-itemDrill.drillPosX, -itemDrill.drillPosY, -itemDrill.drillPosZ)
                                reg.Rotate(cabMath.calcDegToRad(-partCNCNew.rotateYprop), New devDept.Geometry.Vector3D(0, 1, 0))
                                reg.Translate(itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ)

                            ElseIf itemDrill.drillFace = 1001 Then
                                reg.Translate(-itemDrill.drillPosX, -itemDrill.drillPosY, -itemDrill.drillPosZ)
                                reg.Rotate(cabMath.calcDegToRad(-partCNCNew.rotateYprop), New devDept.Geometry.Vector3D(0, 1, 0))
                                reg.Translate(itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ)
                            ElseIf itemDrill.drillDiameter > BDdiam And itemDrill.drillDiameter < BDdepth And (UCase(itemDrill.drillPatternName).Contains("CLAMEX") Or itemDrill.drillType = 1 Or itemDrill.drillType = 2) Then
                                If itemDrill.drillPosX < itemDrill.drillPosX1 Then
                                    cirClampex = New Circle(itemDrill.drillPosX - (baseDepth1 - itemDrill.drilldepth), itemDrill.drillPosY, itemDrill.drillPosZ - (itemDrill.drillDiameter / 2), baseDepth1)
                                ElseIf itemDrill.drillPosX > itemDrill.drillPosX1 Then
                                    cirClampex = New Circle(itemDrill.drillPosX + (baseDepth1 - itemDrill.drilldepth), itemDrill.drillPosY, itemDrill.drillPosZ - (itemDrill.drillDiameter / 2), baseDepth1)
                                ElseIf itemDrill.drillPosY < itemDrill.drillPosY1 Then
                                    cirClampex = New Circle(itemDrill.drillPosX, itemDrill.drillPosY - (baseDepth1 - itemDrill.drilldepth), itemDrill.drillPosZ - (itemDrill.drillDiameter / 2), baseDepth1)
                                Else
                                    cirClampex = New Circle(itemDrill.drillPosX, itemDrill.drillPosY + (baseDepth1 - itemDrill.drilldepth), itemDrill.drillPosZ - (itemDrill.drillDiameter / 2), baseDepth1)
                                End If
                                reg = New Region(cirClampex)
                            ElseIf itemDrill.drillDiameter > BDdiam And itemDrill.drillDiameter < BDdepth And (UCase(itemDrill.drillPatternName).Contains("FIXCHIP") Or itemDrill.drillType = 1 Or itemDrill.drillType = 2) Then
                                baseDepth1 = 17
                                If itemDrill.drillPosX < itemDrill.drillPosX1 Then
                                    cirClampex = New Circle(itemDrill.drillPosX - (baseDepth1 - itemDrill.drilldepth), itemDrill.drillPosY, itemDrill.drillPosZ - (itemDrill.drillDiameter / 2), baseDepth1)
                                ElseIf itemDrill.drillPosX > itemDrill.drillPosX1 Then
                                    cirClampex = New Circle(itemDrill.drillPosX + (baseDepth1 - itemDrill.drilldepth), itemDrill.drillPosY, itemDrill.drillPosZ - (itemDrill.drillDiameter / 2), baseDepth1)
                                ElseIf itemDrill.drillPosY < itemDrill.drillPosY1 Then
                                    cirClampex = New Circle(itemDrill.drillPosX, itemDrill.drillPosY - (baseDepth1 - itemDrill.drilldepth), itemDrill.drillPosZ - (itemDrill.drillDiameter / 2), baseDepth1)
                                Else
                                    cirClampex = New Circle(itemDrill.drillPosX, itemDrill.drillPosY + (baseDepth1 - itemDrill.drilldepth), itemDrill.drillPosZ - (itemDrill.drillDiameter / 2), baseDepth1)
                                End If
                                reg = New Region(cirClampex)
                            ElseIf itemDrill.drillDiameter <= BDdiam And itemDrill.drillDiameter < BDdepth And (UCase(itemDrill.drillPatternName).Contains("CLAMEX") Or itemDrill.drillType = 1 Or itemDrill.drillType = 2) Then
                                reg.Translate(-itemDrill.drillPosX, -itemDrill.drillPosY, -itemDrill.drillPosZ)
                                reg.Rotate(itemDrill.drillConnectionArea.connectionAreaTiltY / 180 * Math.PI, New devDept.Geometry.Vector3D(0, 1, 0))
                                reg.Translate(itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ)
                            Else
                                reg.Translate(-itemDrill.drillPosX, -itemDrill.drillPosY, -itemDrill.drillPosZ)
                                reg.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                                reg.Rotate(itemDrill.drillFace / 180 * Math.PI, New devDept.Geometry.Vector3D(0, 0, 1))
                                reg.Translate(itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ)
                            End If
                            '*** NEU ***
                            If itemDrill.drillDiameter > BDdiam And itemDrill.drillDiameter < BDdepth And (UCase(itemDrill.drillPatternName).Contains("CLAMEX") Or UCase(itemDrill.drillPatternName).Contains("FIXCHIP") Or itemDrill.drillType = 1 Or itemDrill.drillType = 2) Then
                                If itemDrill.drillFace = 1000 Then
                                    If UCase(itemDrill.drillPatternName).Contains("FIXCHIP") Then
                                        ' For the second keyword, the profile is an l by 40
                                        ' rectangle centred on Y. baseDepth1 then becomes l
                                        ' rounded to a whole number, so the later z offset of
                                        ' baseDepth1 minus depth is about 0. For example, with a
                                        ' depth of 12 the offset is exactly 0.
                                        baseDepth1 = 40
                                        Dim l As Double = itemDrill.drilldepth
                                        Dim xLoch As Double = 0
                                        Dim yLoch As Double = 0
                                        Dim zLoch As Double = 0
                                        cutoutCurve.Clear()
                                        cutoutCurve.Add(New Line(xLoch, yLoch, zLoch, xLoch + l, yLoch, zLoch))
                                        cutoutCurve.Add(New Line(xLoch + l, yLoch, zLoch, xLoch + l, yLoch + baseDepth1, zLoch))
                                        cutoutCurve.Add(New Line(xLoch + l, yLoch + baseDepth1, zLoch, xLoch, yLoch + baseDepth1, zLoch))
                                        cutoutCurve.Add(New Line(xLoch, yLoch + baseDepth1, zLoch, xLoch, yLoch, zLoch))
                                        cutoutComp = New CompositeCurve(cutoutCurve)
                                        cutoutComp.Translate(0, -baseDepth1 / 2, 0)
                                        reg = New Region(cutoutComp)
                                        baseDepth1 = CInt(l)
                                    Else

                                        ' Other connectors use a circle of radius baseDepth1
                                        ' centred at the origin.
                                        cirClampex = New Circle(0, 0, 0, baseDepth1)
                                        reg = New Region(cirClampex)
                                    End If
                                    reg.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                                    ' An angle of 90, or an angle of 0 on a part rotated on the
                                    ' CNC, turns the profile a further quarter about Z. The "_0"
                                    ' variant skips this turn unless the part is YZ. The profile
                                    ' is then shifted half a diameter in Y and raised by
                                    ' baseDepth1 minus depth, and it is cut one diameter along the
                                    ' X and Y normal components taken from its plane equation.
                                    If itemDrill.drillClamexAngle = 90 Or (itemDrill.drillClamexAngle = 0 And partCNC.rotateOnCNC = 1) Then
                                        If Not UCase(itemDrill.drillPatternName).Contains("FIXCHIP_0") Or partCNC.partOrientation = "YZ" Then
                                            reg.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                                        End If
                                        reg.Translate(itemDrill.drillPosX, itemDrill.drillPosY - (itemDrill.drillDiameter / 2), itemDrill.drillPosZ + (baseDepth1 - itemDrill.drilldepth))
                                        solidModel.ExtrudeRemove(reg, New Vector3D(itemDrill.drillDiameter * reg.Plane.Equation.AsPoint.X, itemDrill.drillDiameter * reg.Plane.Equation.AsPoint.Y, 0), 0.1)
                                    Else
                                        ' Any other angle turns the profile about Z by minus
                                        ' drillClamexAngle and shifts it half a diameter in X
                                        ' before the same one-diameter cut.
                                        reg.Rotate(cabMath.calcDegToRad(-itemDrill.drillClamexAngle), New devDept.Geometry.Vector3D(0, 0, 1))
                                        reg.Translate(itemDrill.drillPosX - (itemDrill.drillDiameter / 2), itemDrill.drillPosY, itemDrill.drillPosZ + (baseDepth1 - itemDrill.drilldepth))
                                        solidModel.ExtrudeRemove(reg, New Vector3D(itemDrill.drillDiameter * reg.Plane.Equation.AsPoint.X, itemDrill.drillDiameter * reg.Plane.Equation.AsPoint.Y, 0), 0.1)
                                    End If

                                ElseIf itemDrill.drillFace = 1001 Then
                                    If UCase(itemDrill.drillPatternName).Contains("FIXCHIP") Then
                                        baseDepth1 = 40
                                        Dim l As Double = itemDrill.drilldepth
                                        Dim xLoch As Double = 0
                                        Dim yLoch As Double = 0
                                        Dim zLoch As Double = 0
                                        cutoutCurve.Clear()
                                        cutoutCurve.Add(New Line(xLoch, yLoch, zLoch, xLoch + l, yLoch, zLoch))
                                        cutoutCurve.Add(New Line(xLoch + l, yLoch, zLoch, xLoch + l, yLoch + baseDepth1, zLoch))
                                        cutoutCurve.Add(New Line(xLoch + l, yLoch + baseDepth1, zLoch, xLoch, yLoch + baseDepth1, zLoch))
                                        cutoutCurve.Add(New Line(xLoch, yLoch + baseDepth1, zLoch, xLoch, yLoch, zLoch))
                                        cutoutComp = New CompositeCurve(cutoutCurve)
                                        cutoutComp.Translate(-l, -baseDepth1 / 2, 0)
                                        reg = New Region(cutoutComp)
                                        baseDepth1 = CInt(l)
                                    Else

                                        cirClampex = New Circle(0, 0, 0, baseDepth1)
                                        reg = New Region(cirClampex)
                                    End If
                                    reg.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                                    If itemDrill.drillClamexAngle = 90 Or (itemDrill.drillClamexAngle = 0 And partCNC.rotateOnCNC = 1) Then
                                        reg.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                                        reg.Translate(itemDrill.drillPosX, itemDrill.drillPosY - (itemDrill.drillDiameter / 2), itemDrill.drillPosZ - (baseDepth1 - itemDrill.drilldepth))
                                        solidModel.ExtrudeRemove(reg, New Vector3D(itemDrill.drillDiameter * reg.Plane.Equation.AsPoint.X, itemDrill.drillDiameter * reg.Plane.Equation.AsPoint.Y, 0), 0.1)

                                    Else
                                        reg.Rotate(cabMath.calcDegToRad(-itemDrill.drillClamexAngle), New devDept.Geometry.Vector3D(0, 0, 1))
                                        reg.Translate(itemDrill.drillPosX - (itemDrill.drillDiameter / 2), itemDrill.drillPosY, itemDrill.drillPosZ - (baseDepth1 - itemDrill.drilldepth))
                                        solidModel.ExtrudeRemove(reg, New Vector3D(itemDrill.drillDiameter * reg.Plane.Equation.AsPoint.X, itemDrill.drillDiameter * reg.Plane.Equation.AsPoint.Y, 0), 0.1)

                                    End If
                                Else
                                    ' Side connectors on face 90 of an unrotated part, whose start
                                    ' and end y match within 0.01, are turned about Z by the face
                                    ' angle and then about X by minus drillFaceAngle, both around
                                    ' the drill point. Face 270 on an unrotated part is left as it
                                    ' is.
                                    If itemDrill.drillFace = 90 And partCNC.rotateOnCNC = 0 And Math.Abs(itemDrill.drillPosY - itemDrill.drillPosY1) < 0.01 Then

                                        reg.Rotate(cabMath.calcDegToRad(itemDrill.drillFace), New devDept.Geometry.Vector3D(0, 0, 1), New Point3D(itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ))
                                        reg.Rotate(cabMath.calcDegToRad(-itemDrill.drillFaceAngle), New devDept.Geometry.Vector3D(1, 0, 0), New Point3D(itemDrill.drillPosX, itemDrill.drillPosY, itemDrill.drillPosZ))
                                    ElseIf itemDrill.drillFace = 270 And partCNC.rotateOnCNC = 0 Then
                                    ElseIf itemDrill.drillFace = 180 And itemDrill.drillFaceAngle = 0 And partCNC.angleRightprop <> 0 And partCNC.partName = cabConstants.nameBodenOben And Math.Abs(itemDrill.drillPosX - partCNC.lengthXprop) < Math.Abs(itemDrill.drillPosX) Then
                                        reg.Rotate(cabMath.calcDegToRad(-partCNC.angleRightprop), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))

                                    ElseIf itemDrill.drillFace = 0 And itemDrill.drillFaceAngle = 0 And partCNC.angleLeftprop <> 0 And partCNC.partName = cabConstants.nameBodenOben And Math.Abs(itemDrill.drillPosX - partCNC.lengthXprop) > Math.Abs(itemDrill.drillPosX) Then
                                        reg.Rotate(cabMath.calcDegToRad(-partCNC.angleLeftprop), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))
                                        '                  At Right Angle 180, 180 -20
                                    ElseIf itemDrill.drillFace = 180 And itemDrill.drillFaceAngle < 0 And partCNC.angleRightprop <> 0 And partCNC.partName = cabConstants.nameBodenOben And Math.Abs(itemDrill.drillPosX - partCNC.lengthXprop) < Math.Abs(itemDrill.drillPosX) Then
                                        reg.Rotate(cabMath.calcDegToRad(-(itemDrill.drillFaceAngle - itemDrill.drillClamexAngle)), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))
                                    ElseIf itemDrill.drillFace = 180 And itemDrill.drillFaceAngle < 0 And partCNC.angleLeftprop <> 0 And partCNC.partName = cabConstants.nameBodenOben And Math.Abs(itemDrill.drillPosX - partCNC.lengthXprop) > Math.Abs(itemDrill.drillPosX) Then
                                        reg.Rotate(cabMath.calcDegToRad(+itemDrill.drillFaceAngle - itemDrill.drillClamexAngle), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))
                                    ElseIf itemDrill.drillFaceAngle < 0 And partCNC.angleRightprop <> 0 And partCNC.partName = cabConstants.nameZwischenBoden And Math.Abs(itemDrill.drillPosX - partCNC.lengthXprop) < Math.Abs(itemDrill.drillPosX) Then
                                        reg.Rotate(cabMath.calcDegToRad(-(itemDrill.drillFaceAngle + itemDrill.drillClamexAngle)), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))
                                    ElseIf itemDrill.drillFaceAngle > 0 And partCNC.angleLeftprop <> 0 And partCNC.partName = cabConstants.nameZwischenBoden And Math.Abs(itemDrill.drillPosX - partCNC.lengthXprop) > Math.Abs(itemDrill.drillPosX) Then

                                        reg.Rotate(cabMath.calcDegToRad(-(itemDrill.drillFaceAngle - itemDrill.drillClamexAngle)), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))
                                    ElseIf itemDrill.drillPosX < itemDrill.drillPosX1 And partCNC.rotateOnCNC = 0 Then
                                        If partCNC.angleLeftprop <> 0 Then
                                            reg.Rotate(cabMath.calcDegToRad(-Math.Abs(partCNC.angleLeftprop)), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))
                                        End If
                                    ElseIf partCNC.rotateOnCNC = 0 Then
                                        If partCNC.angleRightprop <> 0 Then
                                            reg.Rotate(cabMath.calcDegToRad(-1 * partCNC.angleRightprop), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))
                                        ElseIf partCNC.angleRightprop > 0 Then
                                            reg.Rotate(cabMath.calcDegToRad(-itemDrill.drillFaceAngle), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))
                                        ElseIf partCNC.angleRightprop < 0 Then
                                            reg.Rotate(cabMath.calcDegToRad(+itemDrill.drillFaceAngle - itemDrill.drillClamexAngle), New devDept.Geometry.Vector3D(0, 1, 0), New Point3D(itemDrill.drillPosX, 0, itemDrill.drillPosZ))
                                        End If
                                    End If
                                    ' Side connector cuts use a fixed extrusion amount of 6, not
                                    ' the drill depth.
                                    solidModel.ExtrudeRemove(reg, 6, 0.1)
                                End If
                            ElseIf itemDrill.drillDiameter <= BDdiam And itemDrill.drillDiameter < BDdepth And (UCase(itemDrill.drillPatternName).Contains("CLAMEX") Or itemDrill.drillType = 1 Or itemDrill.drillType = 2) Then
                                '*** NIX
                            Else
                                ' Only a zero-length drilling skips the cut.
                                If Math.Abs(itemDrill.drillPosX1 - itemDrill.drillPosX) + Math.Abs(itemDrill.drillPosY1 - itemDrill.drillPosY) + Math.Abs(itemDrill.drillPosZ1 - itemDrill.drillPosZ) > 0 Then
                                    ' The cut follows the drill's own start-to-end vector. For
                                    ' nameFachBoden parts a failed subtraction raises an error to
                                    ' the caller. For every other part the failure is ignored and
                                    ' that drilling is left uncut.
                                    If partCNCNew.partName = cabConstants.nameFachBoden Then
                                        solidModel.ExtrudeRemove(reg, New Vector3D(itemDrill.drillPosX1 - itemDrill.drillPosX, itemDrill.drillPosY1 - itemDrill.drillPosY, itemDrill.drillPosZ1 - itemDrill.drillPosZ), 0.1)
                                    Else
                                        Try
                                            solidModel.ExtrudeRemove(reg, New Vector3D(itemDrill.drillPosX1 - itemDrill.drillPosX, itemDrill.drillPosY1 - itemDrill.drillPosY, itemDrill.drillPosZ1 - itemDrill.drillPosZ), 0.1)
                                        Catch exs As Exception
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next


                ''' 3D model 
                Dim texturePart As String
                ' A part without a texture gets an empty name. Otherwise the main form's
                ' replaceMaterialName maps the texture to a material name.
                If partDef.Texture Is Nothing Then
                    texturePart = ""
                Else
                    texturePart = My.Forms.TelteDex2017.replaceMaterialName(partDef.Texture)
                End If
                ''' *** Search texture or material for solid
                Dim resultListMat As List(Of devDept.Graphics.Material) = ViewportLayout1Detail.Materials.Where(Function(a) a.Name = texturePart).ToList()

                ' The texture is applied only when the mapped name is not empty and exists among
                ' the viewport materials. Parts flagged "1" in partListArray(73), XY parts and
                ' plinths in unrotated cabinets, and XZ parts rotated on the CNC are mapped as
                ' they lie.
                If texturePart <> "" And resultListMat.Count <> 0 Then
                    If partDef.partListArray(73) = "1" Then
                        Call My.Forms.TelteDex2017.pmApplyMaterial(solidModel, partDef.partOrientation, partDef.partName, partDef.lengthXprop, partDef.lengthYprop, partDef.lengthZprop, texturePart, partDef.idParentAreaprop, partDef.partName, partDef.partGrainRotated, 1, 1)

                    ElseIf partDef.partOrientation = "XY" And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        Call My.Forms.TelteDex2017.pmApplyMaterial(solidModel, partDef.partOrientation, partDef.partName, partDef.lengthXprop, partDef.lengthYprop, partDef.lengthZprop, texturePart, partDef.idParentAreaprop, partDef.partName, partDef.partGrainRotated, 1, 1)
                    ElseIf partDef.partName = cabConstants.nameSockel And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                        Call My.Forms.TelteDex2017.pmApplyMaterial(solidModel, partDef.partOrientation, partDef.partName, partDef.lengthXprop, partDef.lengthYprop, partDef.lengthZprop, texturePart, partDef.idParentAreaprop, partDef.partName, partDef.partGrainRotated, 1, 1)
                    ElseIf partDef.partOrientation = "XZ" And partCNC.rotateOnCNC = 1 Then
                        Call My.Forms.TelteDex2017.pmApplyMaterial(solidModel, partDef.partOrientation, partDef.partName, partDef.lengthXprop, partDef.lengthYprop, partDef.lengthZprop, texturePart, partDef.idParentAreaprop, partDef.partName, partDef.partGrainRotated, 1, 1)
                    Else
                        ' All other parts are turned a quarter about Z while the material is
                        ' applied and then turned back. The geometry ends where it started, and
                        ' only the texture mapping sees the rotated frame.
                        solidModel.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                        Call My.Forms.TelteDex2017.pmApplyMaterial(solidModel, partDef.partOrientation, partDef.partName, partDef.lengthXprop, partDef.lengthYprop, partDef.lengthZprop, texturePart, partDef.idParentAreaprop, partDef.partName, partDef.partGrainRotated, 1, 1)
                        solidModel.Rotate(-(Math.PI / 2), New devDept.Geometry.Vector3D(0, 0, 1))
                    End If
                End If
                ' The top solid is added on the part layer. Its entity index and the solid itself
                ' are kept in idTopView and psPartTop for other methods of the form.
                ViewportLayout1Detail.Entities.Add(solidModel, partCNClayer, Drawing.Color.LightGray)
                idTopView = ViewportLayout1Detail.Entities.Count - 1
                psPartTop = solidModel
                Dim solidModelBottom As Solid
                ' The bottom view is a clone turned half a turn about Y, so its underside faces
                ' up.
                solidModelBottom = CType(solidModel.Clone, Solid)
                solidModelBottom.Rotate(180 / 180 * Math.PI, New devDept.Geometry.Vector3D(0, 1, 0))
                Dim ymaxMeshBottom As Double

                ' The bottom view sits at minus twice the solid's maximum Y, and at least 150
                ' further down when that is above -150. For example, a BoxMax.Y of 60 gives -120,
                ' which becomes -270, while 400 gives -800.
                ymaxMeshBottom = -1 * 2 * solidModelBottom.BoxMax.Y - 0
                If ymaxMeshBottom > -150 Then
                    ymaxMeshBottom = ymaxMeshBottom - 150
                End If
                ' The flipped solid is moved so that its minimum X and minimum Z are both 0,
                ' lining it up with the top view.
                solidModelBottom.Translate(New Vector3D(-1 * solidModelBottom.BoxMin.X, ymaxMeshBottom, -solidModelBottom.BoxMin.Z))

                ' The same quarter turn about Z that the top solid used while its material was
                ' applied brackets ApplyMaterial here. The exceptions are XZ parts rotated on the
                ' CNC and parts flagged "1".
                If Not (partDef.partOrientation = "XZ" And partCNC.rotateOnCNC = 1) Then
                    If partDef.partListArray(73) <> "1" Then
                        solidModelBottom.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                    End If
                End If


                '*** Apply material to solid
                Dim resultMaterial As List(Of devDept.Graphics.Material) = ViewportLayout1Detail.Materials.Where(Function(a) a.Name = solidModel.MaterialName).ToList()
                ' When the top solid's material name is not among the viewport materials, a grey
                ' material with the warning texture, loaded from texturPathWarning, and a density
                ' of 0.0008 is created under that name first. The bottom view then takes the same
                ' material as the top.
                If Not (texturePart Is Nothing Or solidModel.MaterialName Is Nothing) Then
                    If resultMaterial.Count = 0 Then
                        Dim newMaterials As New devDept.Graphics.Material
                        newMaterials = New devDept.Graphics.Material(solidModel.MaterialName, Drawing.Color.FromArgb(100, 100, 100), Drawing.Color.White, 1, CType(Bitmap.FromFile(My.Forms.TelteDex2017.texturPathWarning, True), Bitmap))
                        newMaterials.Density = 0.0008
                        ViewportLayout1Detail.Materials.Add(newMaterials)
                        solidModelBottom.ApplyMaterial(solidModel.MaterialName)
                    Else
                        solidModelBottom.ApplyMaterial(solidModel.MaterialName)
                    End If

                End If
                If Not (partDef.partOrientation = "XZ" And partCNC.rotateOnCNC = 1) Then
                    If partDef.partListArray(73) <> "1" Then
                        solidModelBottom.Rotate(-(Math.PI / 2), New devDept.Geometry.Vector3D(0, 0, 1))
                    End If
                End If
                ' The bottom solid is added on the same layer in a darker grey, and its index and
                ' reference are kept in idBottomView and psPartBottom.
                ViewportLayout1Detail.Entities.Add(solidModelBottom, partCNClayer, Drawing.Color.Gray)
                idBottomView = ViewportLayout1Detail.Entities.Count - 1
                psPartBottom = solidModelBottom

                '*** Set part in right position on 3D View
                For iEnt As Integer = startEntitiesPart To ViewportLayout1Detail.Entities.Count - 1
                    ViewportLayout1Detail.Entities(iEnt).Translate(movePartX, movePartY, 0)
                Next
                ' The next part's slot starts 500 past this part's X size. For example, a part 600
                ' wide moves movePartX on by 1100.
                movePartX = movePartX + solidModel.BoxSize.X + 500
                ' Regenerates and redraws the viewport, then fits the top view to all parts drawn
                ' so far.
                ViewportLayout1Detail.Entities.Regen()
                ViewportLayout1Detail.Invalidate()
                ViewportLayout1Detail.ActionMode = devDept.Eyeshot.actionType.SelectVisibleByPick
                ViewportLayout1Detail.SetView(devDept.Eyeshot.viewType.Top)
                ViewportLayout1Detail.ZoomFit()
            End If

        End If


    End Sub

End Class
