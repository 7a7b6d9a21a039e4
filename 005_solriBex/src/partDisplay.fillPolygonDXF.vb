' Turns a picked DXF outline into flat vertex lists for the active cabinet area, or clears them
' again when shapeID is 0. fillPolygonDXF walks a composite curve's lines and arcs into rounded 2D
' vertices. It sends them by part name and orientation into one of the area's shape lists, the
' per-part front backup list or the shared wall polygon. The same If/ElseIf cascade appears in the
' reset, clear and fill stages, so their branch order must stay in step for a part to be cleared
' and refilled in the same list. It reads and writes shared form state (cabParameterList at
' cabParameterActive, cabPartsBackupList, cabWallPolygon and the room size fields) and hands the
' area to cabParameterBackup at the end.
Imports Newtonsoft.Json.Linq
Imports ccAPI
Imports ccDbApp
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports solriBex.modGeometry
Imports _cabLib
Imports TelteDex._cabLib.modvariables

Partial Public Class partDisplay
    Inherits Form

    ''' <summary>
    ''' With shapeID 0, ent is not read and the part's stored shape is reset. Any other shapeID
    ''' expects ent to be a composite curve whose segments become the new outline.
    ''' </summary>
    Private Sub fillPolygonDXF(ent As Entities.Entity, shapeID As Integer)

        ' Every area read and write below goes through
        ' cabParameterList(cabParameterActive).cabAreaList(idArea), so this index must be valid
        ' for the active parameter set.
        Dim idArea As Integer = idParentAreaprop

        ' Reset stage: the area's shapeID becomes 0 and the outline is cleared, together with the
        ' matching hole list where the part has one; plinth and rail parts clear only the outline.
        If shapeID = 0 Then 'reset
            cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeID = shapeID
            ' Part-name tests for bottom, benchtop, plinth and rails come before the orientation
            ' tests, so these parts never reach the Top, Right or front branches, whatever their
            ' orientation. Likewise the XY/YX test precedes the left-side names, so a left part
            ' with orientation XY lands in the Top list.
            If partName = cabConstants.nameBodenUnten Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBottom.Clear()
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeHolesBottom.Clear()
            ElseIf partName = cabConstants.nameBenchtop Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBenchtop.Clear()
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeHolesBenchtop.Clear()
            ElseIf partName = cabConstants.nameSockelplatte Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFPlinthPanel.Clear()
            ElseIf (partName = cabConstants.nameRail Or partName = cabConstants.nameRail & "__HH") And idPartStr.EndsWith("_HH") Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRail2.Clear()
            ElseIf partName = cabConstants.nameRail Or partName = cabConstants.nameRail & "__VV" Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRail1.Clear()
            ElseIf partOrientation = "XY" Or partOrientation = "YX" Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFTop.Clear()
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeHolesTop.Clear()
            ElseIf partName = cabConstants.nameSeiteLinks Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Clear()
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeHolesLeft.Clear()
            ElseIf partName = cabConstants.nameSichtseiteLinks Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Clear()
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeHolesLeft.Clear()
            ElseIf partOrientation = "YZ" Or partOrientation = "ZY" Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRight.Clear()
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeHolesRight.Clear()
            ElseIf (partOrientation = "XZ" Or partOrientation = "ZX") And partName = cabConstants.nameRW Then
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBack.Clear()
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeHolesBack.Clear()
            ElseIf (partOrientation = "XYZ" Or partOrientation = "XZ" Or partName.Contains("_f")) Then
                Dim cabPartsBackupTemp As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(a) a.cabParameterActiveID = cabParameterActive And a.partIDStr = idPartStr).ToList
                Dim cabPartsBackupSingle As New cabPartsParameter
                cabPartsBackupSingle.cabParameterActiveID = cabParameterActive
                cabPartsBackupSingle.partIDStr = idPartStr
                cabPartsBackupSingle.shapeID = 0
                cabPartsBackupSingle.shapePolygonDXFFront.Clear()
                ' When no backup entry exists yet, a fresh one is handed to cabPartsBackup and the
                ' method returns at once. In that case shapeHolesFront keeps its contents and
                ' cabParameterBackup is not called.
                If cabPartsBackupTemp.Count = 0 Then
                    cabPartsBackup(cabPartsBackupSingle)
                    Exit Sub
                Else
                    ' Only the first matching entry is reset; any further entries with the same
                    ' key keep their shape.
                    cabPartsBackupTemp.Item(0).shapeID = 0
                    cabPartsBackupTemp.Item(0).shapePolygonDXFFront.Clear()
                End If

                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeHolesFront.Clear()
            End If
            cabParameterBackup(idArea, cabParameterList(cabParameterActive).cabAreaList(idArea).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(idArea).idRowprop,
                0, cabParameterList(cabParameterActive).cabAreaList(idArea).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(idArea).idLevelprop,
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.areaIDString)
        Else
            ' LinearPath and Text entities are turned away with a message. Any other entity is
            ' assigned to a CompositeCurve on the next lines.
            If TypeOf (ent) Is LinearPath Or TypeOf (ent) Is Text Then
                MsgBox("No polygon.")
                Exit Sub
            End If
            ' ptVertexList receives the outline itself. ptVertexOffsetList is filled in parallel
            ' from copies of each segment offset by 2 in the plane with normal Z.
            Dim ptVertexList, ptVertexOffsetList As New List(Of vec3DTC)
            Dim compCurve As CompositeCurve = ent
            ' Sentinel for the previous end point, so the first segment's start is added unless it
            ' lies within 0.01 of (-1, -1).
            Dim lastX As Double = -1.0
            Dim lastY As Double = -1.0
            For Each ent2 As Entities.Entity In compCurve.CurveList
                If TypeOf (ent2) Is Entities.Line Then
                    Dim ln As Line = ent2
                    Dim lnOffset As Line = ln.Offset(2, New Vector3D(0, 0, 1))
                    ' A start point is added only when it is more than 0.01 away in X or Y from
                    ' the previous end, so segments sharing a corner give one vertex. Example:
                    ' (0,0)-(100,0) then (100,0)-(100,50) yields (0,0), (100,0), (100,50).
                    If Math.Abs(lastX - ln.StartPoint.X) > 0.01 Or Math.Abs(lastY - ln.StartPoint.Y) > 0.01 Then
                        ' Coordinates are rounded to 5 decimals and Z is forced to 0, so the
                        ' stored outline is flat in XY whatever the entity's elevation.
                        ptVertexList.Add(New vec3DTC(Math.Round(ln.StartPoint.X, 5), Math.Round(ln.StartPoint.Y, 5), 0.0))
                        ptVertexOffsetList.Add(New vec3DTC(Math.Round(lnOffset.StartPoint.X, 5), Math.Round(lnOffset.StartPoint.Y, 5), 0.0))
                    End If
                    ptVertexList.Add(New vec3DTC(Math.Round(ln.EndPoint.X, 5), Math.Round(ln.EndPoint.Y, 5), 0.0))
                    ptVertexOffsetList.Add(New vec3DTC(Math.Round(lnOffset.EndPoint.X, 5), Math.Round(lnOffset.EndPoint.Y, 5), 0.0))
                    ' The previous end is taken from the rounded stored vertex, so the next gap
                    ' test compares against rounded values.
                    lastX = ptVertexList.Last.x
                    lastY = ptVertexList.Last.y
                ElseIf TypeOf (ent2) Is Arc Then
                    Dim ln As Arc = ent2
                    Dim lnOffset As Arc = ln.Offset(2, New Vector3D(0, 0, 1))
                    Dim ptVertexMidX As Double = ln.MidPoint.X
                    Dim ptVertexMidY As Double = ln.MidPoint.Y

                    If Math.Abs(lastX - ln.StartPoint.X) > 0.01 Or Math.Abs(lastY - ln.StartPoint.Y) > 0.01 Then
                        ptVertexList.Add(New vec3DTC(Math.Round(ln.StartPoint.X, 5), Math.Round(ln.StartPoint.Y, 5), 0.0))
                        ptVertexOffsetList.Add(New vec3DTC(Math.Round(lnOffset.StartPoint.X, 5), Math.Round(lnOffset.StartPoint.Y, 5), 0.0))
                    End If
                    ' An arc adds its start (when not shared), its midpoint and its end. The
                    ' midpoint carries the extra constructor values 1, the rounded radius, 1 and
                    ' "v", which set it apart from the plain corner points.
                    ptVertexList.Add(New vec3DTC(Math.Round(ln.MidPoint.X, 5), Math.Round(ln.MidPoint.Y, 5), 0.0, 1, Math.Round(ln.Radius, 5), 1, "v"))
                    ptVertexOffsetList.Add(New vec3DTC(Math.Round(lnOffset.MidPoint.X, 5), Math.Round(lnOffset.MidPoint.Y, 5), 0.0, 1, Math.Round(ln.Radius, 5), 1, "v"))
                    ptVertexList.Add(New vec3DTC(Math.Round(ln.EndPoint.X, 5), Math.Round(ln.EndPoint.Y, 5), 0.0))
                    ptVertexOffsetList.Add(New vec3DTC(Math.Round(lnOffset.EndPoint.X, 5), Math.Round(lnOffset.EndPoint.Y, 5), 0.0))
                    lastX = ptVertexList.Last.x
                    lastY = ptVertexList.Last.y
                End If
            Next
            ' The area always takes the caller's shapeID here, while front parts get 99 in their
            ' backup entry further down.
            cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapeID = shapeID
            If shapeID = 0 Then
                If partName = cabConstants.nameBodenUnten Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBottom.Clear()
                ElseIf partName = cabConstants.nameBenchtop Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBenchtop.Clear()
                ElseIf partName = cabConstants.nameSockelplatte Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFPlinthPanel.Clear()
                ElseIf (partName = cabConstants.nameRail Or partName = cabConstants.nameRail & "__HH") And idPartStr.EndsWith("_HH") Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRail2.Clear()
                ElseIf partName = cabConstants.nameRail Or partName = cabConstants.nameRail & "__VV" Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRail1.Clear()
                ElseIf partOrientation = "XY" Or partOrientation = "YX" Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFTop.Clear()
                ElseIf partName = cabConstants.nameSeiteLinks Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Clear()
                ElseIf partName = cabConstants.nameSichtseiteLinks Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Clear()
                ElseIf partOrientation = "YZ" Or partOrientation = "ZY" Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRight.Clear()
                ElseIf (partOrientation = "XZ" Or partOrientation = "ZX") And partName = cabConstants.nameRW Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBack.Clear()
                ElseIf (partOrientation = "XYZ" Or partOrientation = "XZ" Or partName.Contains("_f")) Then
                    Dim cabPartsBackupTemp As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(a) a.cabParameterActiveID = cabParameterActive And a.partIDStr = idPartStr).ToList
                    Dim cabPartsBackupSingle As New cabPartsParameter
                    cabPartsBackupSingle.cabParameterActiveID = cabParameterActive
                    cabPartsBackupSingle.partIDStr = idPartStr
                    cabPartsBackupSingle.shapeID = 0
                    cabPartsBackupSingle.shapePolygonDXFFront.Clear()
                    If cabPartsBackupTemp.Count = 0 Then
                        cabPartsBackup(cabPartsBackupSingle)
                    Else
                        cabPartsBackupTemp.Item(0).shapeID = 0
                        cabPartsBackupTemp.Item(0).shapePolygonDXFFront.Clear()
                    End If

                End If
            Else
                ' Fill stage: the target list is emptied first so the new vertices replace the old
                ' outline instead of being appended. Hole lists are left as they are on this path.
                If partName = cabConstants.nameBodenUnten Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBottom.Clear()
                ElseIf partName = cabConstants.nameBenchtop Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBenchtop.Clear()
                ElseIf partName = cabConstants.nameSockelplatte Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFPlinthPanel.Clear()
                ElseIf (partName = cabConstants.nameRail Or partName = cabConstants.nameRail & "__HH") And idPartStr.EndsWith("_HH") Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRail2.Clear()
                ElseIf partName = cabConstants.nameRail Or partName = cabConstants.nameRail & "__VV" Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRail1.Clear()
                ElseIf partOrientation = "XY" Or partOrientation = "YX" Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFTop.Clear()
                ElseIf partName = cabConstants.nameSeiteLinks Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Clear()
                ElseIf partName = cabConstants.nameSichtseiteLinks Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Clear()
                ElseIf partOrientation = "YZ" Or partOrientation = "ZY" Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRight.Clear()
                ElseIf (partOrientation = "XZ" Or partOrientation = "ZX") And partName = cabConstants.nameRW Then
                    cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBack.Clear()
                ElseIf partOrientation = "XYZ" And partName.Contains(cabConstants.nameWall) Then
                    ' Creates the list when it does not exist yet; the placeholder vertex is
                    ' removed again by the Clear that follows.
                    If cabWallPolygon Is Nothing Then cabWallPolygon = New List(Of vec3DTC) From {New vec3DTC(0.0, 0.0, 0.0, "")}
                    cabWallPolygon.Clear()
                ElseIf (partOrientation = "XYZ" Or partOrientation = "XZ" Or partName.Contains("_f")) Then
                    ' The front backup entry gets shapeID 0 and an empty outline here, then takes
                    ' the vertices, and shapeID 99, in the loop below.
                    Dim cabPartsBackupTemp As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(a) a.cabParameterActiveID = cabParameterActive And a.partIDStr = idPartStr).ToList
                    Dim cabPartsBackupSingle As New cabPartsParameter
                    cabPartsBackupSingle.cabParameterActiveID = cabParameterActive
                    cabPartsBackupSingle.partIDStr = idPartStr
                    cabPartsBackupSingle.shapeID = 0
                    cabPartsBackupSingle.shapePolygonDXFFront.Clear()
                    If cabPartsBackupTemp.Count = 0 Then
                        cabPartsBackup(cabPartsBackupSingle)
                    Else
                        cabPartsBackupTemp.Item(0).shapeID = 0
                        cabPartsBackupTemp.Item(0).shapePolygonDXFFront.Clear()
                    End If

                End If
                ' The cascade is evaluated again for each vertex. Its conditions do not change
                ' inside the loop, so all vertices go to the list that was cleared above.
                For Each ptVertex As vec3DTC In ptVertexList
                    If partName = cabConstants.nameBodenUnten Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBottom.Add(ptVertex)
                    ElseIf partName = cabConstants.nameBenchtop Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBenchtop.Add(ptVertex)
                    ElseIf partName = cabConstants.nameSockelplatte Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFPlinthPanel.Add(ptVertex)
                    ElseIf (partName = cabConstants.nameRail Or partName = cabConstants.nameRail & "__HH") And idPartStr.EndsWith("_HH") Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRail2.Add(ptVertex)
                    ElseIf partName = cabConstants.nameRail Or partName = cabConstants.nameRail & "__VV" Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRail1.Add(ptVertex)
                    ElseIf partOrientation = "XY" Or partOrientation = "YX" Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFTop.Add(ptVertex)
                    ElseIf partName = cabConstants.nameSeiteLinks Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Add(ptVertex)
                        ' Both left-side part names share shapePolygonDXFLeft. The edgePosition
                        ' tag on each vertex, "SL" here and "SSL" below, tells which part it came
                        ' from.
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Last.edgePosition = "SL"
                    ElseIf partName = cabConstants.nameSichtseiteLinks Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Add(ptVertex)
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFLeft.Last.edgePosition = "SSL"
                    ElseIf partOrientation = "YZ" Or partOrientation = "ZY" Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFRight.Add(ptVertex)
                    ElseIf (partOrientation = "XZ" Or partOrientation = "ZX") And partName = cabConstants.nameRW Then
                        cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.shapePolygonDXFBack.Add(ptVertex)
                    ElseIf partOrientation = "XYZ" And partName.Contains(cabConstants.nameWall) Then
                        ' Without isProVersion, ShowMessageErwerben is called once per vertex and
                        ' nothing is added to the wall polygon.
                        If Not isProVersion Then
                            changeVarsUI.ShowMessageErwerben()
                        Else
                            ' Vertices are shifted by the box of the last entity in the detail
                            ' viewport, so the top-left corner becomes the origin and Y is zero or
                            ' negative. Example: BoxMin.X 100 and BoxMax.Y 500 turn (100,500) into
                            ' (0,0) and (400,200) into (300,-300). The vertex object is changed in
                            ' place.
                            ptVertex.x = ptVertex.x - ViewportLayout1Detail.Entities.Last.BoxMin.X
                            ptVertex.y = ptVertex.y - ViewportLayout1Detail.Entities.Last.BoxMax.Y
                            cabWallPolygon.Add(ptVertex)
                            ' Room sizes are taken from that same box and set again for each
                            ' vertex; both depth fields get the box's Y size.
                            roomDepth1 = ViewportLayout1Detail.Entities.Last.BoxSize.Y
                            roomDepth2 = ViewportLayout1Detail.Entities.Last.BoxSize.Y
                            roomWidth = ViewportLayout1Detail.Entities.Last.BoxSize.X
                        End If
                    ElseIf (partOrientation = "XYZ" Or partOrientation = "XZ" Or partName.Contains("_f")) Then
                        ' The lookup runs again for every vertex. Whether later vertices append to
                        ' an existing entry or go through cabPartsBackup again depends on what
                        ' cabPartsBackup adds to cabPartsBackupList.
                        Dim cabPartsBackupTemp As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(a) a.cabParameterActiveID = cabParameterActive And a.partIDStr = idPartStr).ToList
                        Dim cabPartsBackupSingle As New cabPartsParameter
                        cabPartsBackupSingle.cabParameterActiveID = cabParameterActive
                        cabPartsBackupSingle.partIDStr = idPartStr
                        ' The backup entry stores the fixed value 99, whatever shapeID the caller
                        ' passed.
                        cabPartsBackupSingle.shapeID = 99
                        cabPartsBackupSingle.shapePolygonDXFFront.Add(ptVertex)
                        If cabPartsBackupTemp.Count = 0 Then
                            cabPartsBackup(cabPartsBackupSingle)
                        Else
                            cabPartsBackupTemp.Item(0).shapeID = 99
                            cabPartsBackupTemp.Item(0).shapePolygonDXFFront.Add(ptVertex)
                        End If

                    End If
                Next
            End If
            ' Room check, run after every non-reset call for any part: cabWallPolygon is kept only
            ' when some vertex lies off the four corners of the roomWidth by roomDepth1 box.
            Dim roomCorrect As Boolean = False
            ' Assigning these Double values to Integer rounds to the nearest whole number, ties to
            ' even. Example: roomDepth1 2000.4 gives depthMin -2000.
            Dim depthMin As Integer = -1 * roomDepth1
            Dim widthMinMax As Integer = roomWidth
            For Each vertexItem In cabWallPolygon
                Dim _Ymaxmin As Integer = vertexItem.y
                Dim _Xmaxmin As Integer = vertexItem.x
                ' And binds tighter than Or, so a vertex counts when its X is neither 0 nor the
                ' width, or its Y is neither 0 nor -depth. Example with width 3000 and depth 2000:
                ' the corners (0,0), (3000,0), (3000,-2000) and (0,-2000) all fail, so the polygon
                ' is cleared. An L-shape vertex at (1500,-1000) passes and keeps it.
                If (_Xmaxmin <> 0 And _Xmaxmin <> widthMinMax) Or _Ymaxmin <> 0 And _Ymaxmin <> depthMin Then
                    roomCorrect = True
                End If
            Next
            If roomCorrect = False Then cabWallPolygon.Clear()

            ' Saves the changed area with its column, row, sub-area and level ids. The clear path
            ' saves the same way above, except where the front reset returns early.
            cabParameterBackup(idArea, cabParameterList(cabParameterActive).cabAreaList(idArea).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(idArea).idRowprop,
                0, cabParameterList(cabParameterActive).cabAreaList(idArea).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(idArea).idLevelprop,
                cabParameterList(cabParameterActive).cabAreaList(idArea).cabAreaParameters.areaIDString)
        End If
    End Sub

End Class
