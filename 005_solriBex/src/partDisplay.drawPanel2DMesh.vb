' Draws one cabinet part into the ViewportLayout1Detail viewport as 2D geometry: the part outline,
' rows of holes, cutouts, grooves and drillings, and it builds a solid mesh from the outline when
' it is curved or has no hole rows. The part is placed on the XY plane unless it is being redrawn.
' Its outline points become lines and three-point arcs in a composite curve on a layer named after
' the part, and the other features are added as circles, regions and composite curves. Connector
' settings for the part are copied into form controls from a shared backup list. The entities
' added during a call are then shifted along X by the form's movePartX, which grows by the part's
' finished length plus 500, so successive calls lay parts side by side.
Imports devDept.Eyeshot.Triangulation
Imports devDept.Geometry
Imports System.Data.SqlClient
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Serialization
Imports devDept.Graphics
Imports Newtonsoft.Json
Imports RestSharp
Imports devDept.Eyeshot.Entities.Mesh
Imports Newtonsoft.Json.Linq

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With redrawPart False the part is placed via placePartOnXY and the result is stored in
    ''' partCNC. With True, partDefIN is drawn as given and partCNC keeps its previous value, yet
    ''' the layer name, cutouts, hole rows and finished-length spacing below still read partCNC, so
    ''' partCNC must already describe this part. Nothing is drawn when the bottom and top outlines
    ''' have different point counts.
    ''' </summary>
    Sub drawPanel2DMesh(ByVal partDefIN As cabParts, ByVal redrawPart As Boolean)
        Dim cabFolder As String = Application.StartupPath()

        Dim grooveCreated As Boolean = False
        ' Number of entities present before this call; only entities from this index on are
        ' shifted by movePartX at the end, so parts drawn earlier keep their positions.
        Dim countExist As Integer = ViewportLayout1Detail.Entities.Count
        ' tempList gathers each distinct "diameter/depth" key of the drillings seen, so diameter 5
        ' and depth 13 give "5/13"; repeated keys are skipped.
        Dim tempList As New List(Of String)
        Dim tempCode As New List(Of Integer)
        Dim partToCenter As cabParts
        If redrawPart = False Then
            partToCenter = placePartOnXY(partDefIN)
            partCNC = partToCenter
        Else
            partToCenter = partDefIN
        End If
        ' Connector settings come from the first backup entry whose partIDStr matches the part.
        ' With no match, the combo boxes and check box are cleared so values from a previously
        ' shown part do not remain.
        Dim cabParameters As List(Of cabPartsParameter) = globalVars.cabPartsBackupList.Where(Function(a) a.partIDStr = partDefIN.idPartStr).ToList()
        If cabParameters.Count > 0 Then
            ComboBoxEx12.Text = cabParameters(0).newConnectorsLeft
            ComboBoxEx13.Text = cabParameters(0).newConnectorsRight
            CheckBoxX19.Checked = cabParameters(0).newConnectorsRotated
        Else
            ComboBoxEx12.Text = ""
            ComboBoxEx13.Text = ""
            CheckBoxX19.Checked = False
        End If

        ' Z levels of the first top and bottom points, read before the YZ/ZY swap below overwrites
        ' them.
        Dim positionZ = partToCenter.partPolygonTop(0).z
        Dim positionZBottom = partToCenter.partPolygonBottom(0).z

        Dim polygon As List(Of vec3DTC)
        Dim polygonBis As List(Of vec3DTC)
        ' For YZ and ZY parts the top outline becomes the base and the Z values of the two
        ' outlines are exchanged. This loop runs before the count check below, so it stops at the
        ' end of the shorter outline.
        If partDefIN.partOrientation = "YZ" Or partDefIN.partOrientation = "ZY" Then
            polygon = partToCenter.partPolygonTop
            polygonBis = partToCenter.partPolygonBottom
            For i = 0 To System.Math.Min(polygon.Count, polygonBis.Count) - 1
                polygon(i).z = positionZBottom
                polygonBis(i).z = positionZ
            Next
        Else
            polygon = partToCenter.partPolygonBottom
            polygonBis = partToCenter.partPolygonTop
        End If

        Dim composite As CompositeCurve
        Dim reg As Region
        Dim thePoints As New List(Of ICurve)
        Dim theEdge As New List(Of ICurve)
        Dim theProLines As New List(Of ICurve) '(contain profile height)
        Dim polStudExist As Boolean = False
        Dim nature As Integer = 1
        Dim tempList0 As New List(Of String)
        Dim tempCode0 As New List(Of Integer)
        ' Both outlines are walked index by index, so their point counts must match; otherwise
        ' nothing is drawn and movePartX is not advanced.
        If polygon.Count = polygonBis.Count Then 'start creating entity

            If partToCenter.partCutouts.Count > 0 Then 'check if cutout Exist the following need to be executed
                checkForCutouts(polygon, partToCenter.partCutouts)
                checkForCutouts(polygonBis, partToCenter.partCutouts)
            End If
            Dim i As Integer
            ' Both branches reset edgeThickness to 0, for every point except the last one.
            For i = 0 To polygon.Count - 2 'set all edge to 0
                If polygon(i).edgePosition = "v" Then
                    polygon(i).edgeThickness = 0

                Else
                    polygon(i).edgeThickness = 0

                End If
            Next
            'lets first start with the shape of the part
            'We first detect if there is double point - need to remove the last point if it's the case
            If polygon(polygon.Count - 2).x = polygon((polygon.Count - 1)).x And
                    polygon(polygon.Count - 2).y = polygon((polygon.Count - 1)).y And
                    polygon(polygon.Count - 2).z = polygon((polygon.Count - 1)).z Then
                ' The trailing point is dropped from both lists to keep their counts equal; the
                ' top list loses its last point on the strength of the bottom list's check alone.
                polygon.RemoveRange(polygon.Count - 1, 1)
                polygonBis.RemoveRange(polygonBis.Count - 1, 1)
            End If
            ' pointOffset is only ever 0 here, so polygon(i - pointOffset) is simply polygon(i).
            Dim pointOffset As Integer = 0
            ' Each segment's kind comes from the type of its end point. Type 0 gives a line from
            ' point i to i+1; type 1 gives an arc defined by points i, i+1 and i+2, and the loop
            ' then skips i+1; any other type adds no segment. Example with five points where index
            ' 2 has type 1: i=0 gives line P0-P1, i=1 gives arc P1-P2-P3 and jumps to 3, and i=3
            ' gives line P3-P4.
            For i = 0 To polygon.Count - 2 'check the edge lines
                Dim dist1 As Double = 0
                If polygon(i - pointOffset + 1).type = 0 Then
                    thePoints.Add(New Line(polygon(i - pointOffset).x, polygon(i - pointOffset).y, polygon(i - pointOffset).z, polygon(i - pointOffset + 1).x, polygon(i - pointOffset + 1).y, polygon(i - pointOffset + 1).z))
                ElseIf polygon(i - pointOffset + 1).type = 1 Then 'arc
                    ' When the arc's middle point is the last point, the arc ends at point 0
                    ' rather than past the end of the list.
                    If i - pointOffset = polygon.Count - 2 Then
                        thePoints.Add(New Arc(New Point3D(polygon(i - pointOffset).x, polygon(i - pointOffset).y, polygon(i - pointOffset).z),
                                              New Point3D(polygon(i - pointOffset + 1).x, polygon(i - pointOffset + 1).y, polygon(i - pointOffset + 1).z),
                                              New Point3D(polygon(0).x, polygon(0).y, polygon(0).z),
                                              False))
                    Else
                        thePoints.Add(New Arc(New Point3D(polygon(i - pointOffset).x, polygon(i - pointOffset).y, polygon(i - pointOffset).z),
                                              New Point3D(polygon(i - pointOffset + 1).x, polygon(i - pointOffset + 1).y, polygon(i - pointOffset + 1).z),
                                              New Point3D(polygon(i - pointOffset + 2).x, polygon(i - pointOffset + 2).y, polygon(i - pointOffset + 2).z),
                                              False))
                    End If
                    i = i + 1
                    pointOffset = 0
                    ' Any arc marks the outline as curved, which later selects the extrusion path
                    ' instead of the flat two-region mesh.
                    polStudExist = True
                End If

            Next
            ' partFinishedLength stays 0 when no segment was built, and only the 500 gap is then
            ' added to movePartX.
            partFinishedLength = 0
            If thePoints.Count > 0 Then
                composite = New CompositeCurve(thePoints)
                reg = New Region(composite)
                ' The outline goes on a layer named after partCNC's part name, which is created
                ' the first time that name is used.
                If ViewportLayout1Detail.Layers.Contains(partCNC.partName) = False Then
                    ViewportLayout1Detail.Layers.Add(partCNC.partName)
                End If
                ViewportLayout1Detail.Entities.Add(composite, partCNC.partName)
                ' The X extent of the outline's bounding box is the finished length used for
                ' spacing parts along X.
                partFinishedLength = ViewportLayout1Detail.Entities.Last().BoxSize.X
            End If


            ' Refreshing here means the outline is already displayed if the method leaves at the
            ' Nothing check further down, where no shift by movePartX takes place.
            ViewportLayout1Detail.Entities.Regen()
            ViewportLayout1Detail.Invalidate()
            ViewportLayout1Detail.ActionMode = actionType.SelectVisibleByPick
            ViewportLayout1Detail.SetView(viewType.Left)
            ViewportLayout1Detail.ZoomFit()

            ' Hole rows are drawn in this block only for YZ/ZY parts whose two angles are zero.
            ' Finding any row on face 1000 or 1001 sets grooveCreated, which skips the flat mesh
            ' build and the row expansion in the drilling loop below.
            If (partDefIN.partOrientation = "YZ" Or partDefIN.partOrientation = "ZY") And partDefIN.angleLeftprop = 0 And partDefIN.angleRightprop = 0 Then
                Dim rowOfHole As List(Of cabParts.Drilling) = partCNC.partDrillings.Where(Function(a) a.drillPatternName = "RowOfHole" And a.drillFace = 1000).ToList()
                Dim countRowOfHole As Integer = 0
                If rowOfHole.Count > 0 Then
                    grooveCreated = True
                    Dim repeat As Integer
                    repeat = rowOfHole(countRowOfHole).drillRepeatX
                    If rowOfHole(countRowOfHole).drillRepeatX <> 0 And rowOfHole(countRowOfHole).drillRepeatY <> 0 Then
                        rowOfHole(countRowOfHole).drillRepeatY = 0
                    End If
                    If rowOfHole(countRowOfHole).drillRepeatY > 0 Then
                        repeat = rowOfHole(countRowOfHole).drillRepeatY
                    End If
                    Dim zx As Integer = 0
                    ' The hole count per row is drillRepeatX when drillRepeatDistX is nonzero,
                    ' otherwise drillRepeatY, falling back to drillRepeatX when drillRepeatY is 0.
                    ' Hole x sits at the start position plus x steps in X and Y: posX 37, distX 32
                    ' and repeatX 3 give centers at X 37, 69 and 101.
                    For Each r As cabParts.Drilling In rowOfHole
                        If r.drillRepeatDistX <> 0 Then
                            repeat = r.drillRepeatX
                        Else
                            repeat = r.drillRepeatY
                            If repeat = 0 And r.drillRepeatX <> 0 Then
                                repeat = r.drillRepeatX
                            End If
                        End If
                        For x = 0 To repeat - 1
                            ' Circles lie at the Z of the outline's first segment start, so
                            ' thePoints must hold at least one segment when rows exist.
                            ViewportLayout1Detail.Entities.Add(New Circle(New Point3D((x * r.drillRepeatDistX) + r.drillPosX,
                                                                                      (x * r.drillRepeatDistY) + r.drillPosY,
                                                                                          thePoints(0).StartPoint.Z), r.drillDiameter / 2))
                            zx += 1
                        Next
                        If tempList.Contains(r.drillDiameter & "/" & r.drilldepth) = False Then
                            tempList.Add(r.drillDiameter & "/" & r.drilldepth)
                        End If
                    Next
                End If
                ' Face 1001 rows use the same count rules and the same Z as the face 1000 rows.
                Dim rowOfHoleBis As List(Of cabParts.Drilling) = partCNC.partDrillings.Where(Function(a) a.drillPatternName = "RowOfHole" And a.drillFace = 1001).ToList()
                Dim countRowOfHoleBis As Integer = 0
                If rowOfHoleBis.Count > 0 Then
                    grooveCreated = True
                    Dim repeat As Integer
                    repeat = rowOfHoleBis(countRowOfHoleBis).drillRepeatX
                    If rowOfHoleBis(countRowOfHoleBis).drillRepeatX <> 0 And rowOfHoleBis(countRowOfHoleBis).drillRepeatY <> 0 Then
                        rowOfHoleBis(countRowOfHoleBis).drillRepeatY = 0
                    End If
                    If rowOfHoleBis(countRowOfHoleBis).drillRepeatY > 0 And repeat = 0 Then
                        repeat = rowOfHoleBis(countRowOfHoleBis).drillRepeatY
                    End If
                    Dim zx As Integer = 0
                    For Each r As cabParts.Drilling In rowOfHoleBis
                        If r.drillRepeatDistX <> 0 Then
                            repeat = r.drillRepeatX
                        Else
                            repeat = r.drillRepeatY
                            If repeat = 0 And r.drillRepeatX <> 0 Then
                                repeat = r.drillRepeatX
                            End If
                        End If
                        For x = 0 To repeat - 1
                            ViewportLayout1Detail.Entities.Add(New Circle(New Point3D((x * r.drillRepeatDistX) + r.drillPosX,
                                                                                      (x * r.drillRepeatDistY) + r.drillPosY,
                                                                                          thePoints(0).StartPoint.Z), r.drillDiameter / 2))
                            zx += 1
                        Next
                        If tempList.Contains(r.drillDiameter & "/" & r.drilldepth) = False Then
                            tempList.Add(r.drillDiameter & "/" & r.drilldepth)
                        End If
                    Next
                End If
            End If
            ' Curved outlines are extruded from the base region by the distance between the first
            ' bottom Z and the first top Z.
            If polStudExist Then
                Dim meshFinal As Mesh
                Dim containBottom As Boolean = False
                meshFinal = reg.ExtrudeAsMesh(System.Math.Abs(polygonBis(0).z - polygon(0).z), 1, CType(nature, Mesh.natureType))

                ' If any extruded vertex falls below the base outline's Z, the mesh is rebuilt
                ' with the extrusion reversed; for example, base Z 0 and top Z 18 give an amount
                ' of 18, and any vertex below 0 causes a rebuild with -18.
                For Each vert As Point3D In meshFinal.Vertices
                    If vert.Z < polygon(0).z Then
                        containBottom = True
                    End If
                Next
                If containBottom Then
                    meshFinal.Dispose()
                    meshFinal = reg.ExtrudeAsMesh(-1 * System.Math.Abs(polygonBis(0).z - polygon(0).z), 1, CType(nature, Mesh.natureType))
                End If
                If meshFinal Is Nothing Then
                    Exit Sub
                End If
                meshFinal.ConvertToSolid()
            Else
                ' With no arcs and no hole rows, a flat mesh is built from the base region and
                ' merged with a second mesh built from the top outline.
                If grooveCreated = False Then
                    Dim mesh1 As Mesh
                    ' If the base region cannot be meshed the method ends here, after shifting
                    ' the entities already added and advancing movePartX.
                    Try
                        ' A Nothing region also ends in this Catch, because reg is only assigned
                        ' when at least one outline segment was built.
                        mesh1 = reg.ConvertToMesh(0.25, CType(nature, Mesh.natureType))
                    Catch ex As Exception
                        For y = countExist To ViewportLayout1Detail.Entities.Count - 1
                            ViewportLayout1Detail.Entities(y).Translate(movePartX, 0, 0)
                        Next
                        movePartX = movePartX + partFinishedLength + 500
                        ViewportLayout1Detail.Entities.Regen()
                        ViewportLayout1Detail.Invalidate()
                        Exit Sub
                    End Try
                    ' The top outline is rebuilt with the same line and arc rules as the base and
                    ' reuses thePoints, so from here on thePoints holds the top outline's
                    ' segments.
                    thePoints.Clear()
                    For i = 0 To polygonBis.Count - 2
                        If polygonBis(i + 1).type = 0 Then 'line
                            thePoints.Add(New Line(polygonBis(i).x, polygonBis(i).y, polygonBis(i).z, polygonBis(i + 1).x, polygonBis(i + 1).y, polygonBis(i + 1).z))
                        ElseIf polygonBis(i + 1).type = 1 Then 'arc
                            If i = polygonBis.Count - 2 Then
                                thePoints.Add(New Arc(New Point3D(polygonBis(i).x, polygonBis(i).y, polygonBis(i).z),
                                             New Point3D(polygonBis(i + 1).x, polygonBis(i + 1).y, polygonBis(i + 1).z),
                                             New Point3D(polygonBis(0).x, polygonBis(0).y, polygonBis(0).z),
                                             False))
                            Else
                                thePoints.Add(New Arc(New Point3D(polygonBis(i).x, polygonBis(i).y, polygonBis(i).z),
                                             New Point3D(polygonBis(i + 1).x, polygonBis(i + 1).y, polygonBis(i + 1).z),
                                             New Point3D(polygonBis(i + 2).x, polygonBis(i + 2).y, polygonBis(i + 2).z),
                                             False))
                            End If
                            i = i + 1
                        End If
                    Next
                    composite = New CompositeCurve(thePoints)
                    reg = New Region(composite)
                    Dim mesh2 As Mesh
                    mesh2 = reg.ConvertToMesh(0.25, CType(nature, Mesh.natureType))
                    mesh1.MergeWith(mesh2, True, True)
                    mesh1.ConvertToSolid()
                End If
            End If

            ' The cutout list view is emptied and refilled from partCNC's cutouts on each call.
            ListViewEx1.Clear()
            For Each cc As cabParts.Cutout In partCNC.partCutouts
                ' Fields follow the first dash. Mid is 1-based, so starting at the dash position
                ' plus 2 skips the dash and the character after it, and the rest is split on " /
                ' ". Example: in "C - 100 / -50" the dash is at 3, Mid from 5 gives "100 / -50",
                ' and the fields are "100" and "-50".
                Dim extractinfo() As String = Split(Mid(cc.cutoutString,
                        InStr(cc.cutoutString, "-") + 2), " / ")

                If (cc.cutoutType = 1 Or cc.cutoutType = 101) And extractinfo.Length > 1 Then 'circle cutout
                    Dim cen1, cen2, rad, depth, posZInCutout As Double
                    ' Each field goes through replaceVarInString and then solveEquation, so it may
                    ' hold an expression using values of the parent area, the active cabinet
                    ' parameters and the part.
                    cen1 = solveEquation(replaceVarInString(extractinfo(0), partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
                    cen2 = solveEquation(replaceVarInString(extractinfo(1), partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
                    posZInCutout = cc.cutoutVertices(0).z
                    rad = cc.cutoutCornerRadius
                    depth = cc.cutoutDepth
                    ' A center is read in one of three ways: a negative value counts back from the
                    ' far end, a value above 0 and up to 1 is a fraction of the size, and any
                    ' other value is absolute. With partLength 800, -100 gives 700, 0.5 gives 400,
                    ' and 1 gives 800 rather than 1.
                    If cen1 < 0 Then
                        cen1 = partCNC.partLength + cen1
                    Else
                        If cen1 <= 1 And cen1 > 0 Then
                            cen1 = partCNC.partLength * cen1
                        End If
                    End If
                    If cen2 < 0 Then
                        cen2 = partCNC.partWidth + cen2

                    Else
                        If cen2 <= 1 And cen2 > 0 Then
                            cen2 = partCNC.partWidth * cen2
                        End If
                    End If

                    ' The circle's Z is the first cutout vertex's Z and its radius is
                    ' cutoutCornerRadius. Type 101 circles are drawn, but only type 1 is added to
                    ' the list view.
                    ViewportLayout1Detail.Entities.Add(New Circle(cen1, cen2, posZInCutout, rad))
                    If cc.cutoutType = 1 Then
                        ListViewEx1.Items.Add(cc.cutoutString)
                    End If

                ElseIf (cc.cutoutType = 2 Or cc.cutoutType = 102) And extractinfo.Length > 3 Then ' rectangular  cutout
                    Dim cen1, cen2, posZInCutout, lengthCutout, widthCutout As Double
                    ' Unlike circles, the rectangle's start comes from the first cutout vertex,
                    ' converted to text and evaluated, rather than from the string fields.
                    cen1 = solveEquation(replaceVarInString(CStr(cc.cutoutVertices(0).x), partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
                    cen2 = solveEquation(replaceVarInString(CStr(cc.cutoutVertices(0).y), partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
                    posZInCutout = cc.cutoutVertices(0).z
                    ' Length and width are the third and fourth fields, so rectangular cutout
                    ' strings need at least four fields, which the guard above checks for.
                    lengthCutout = solveEquation(replaceVarInString(extractinfo(2), partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
                    widthCutout = solveEquation(replaceVarInString(extractinfo(3), partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))

                    Dim pos3b, pos4b, depth2 As Double
                    Dim pos4 As Double = cc.cutoutVertices(2).z
                    Dim depth1 As Double = cc.cutoutVertices(0).z

                    ' tempPosX keeps vertex 0's raw X, so the rule chosen from it (from the far
                    ' end, as a fraction, or absolute) is applied to every vertex. With partLength
                    ' 800 and lengthCutout 200, an X of -100 becomes 500 and an X of 0.5 becomes
                    ' 300, which centres a 200-long cutout on 400.
                    Dim tempPosX As Double = cen1
                    If cen1 < 0 Then
                        cen1 = partCNC.partLength + cen1 - lengthCutout
                    Else
                        If cen1 <= 1 And cen1 > 0 Then
                            cen1 = partCNC.partLength * cen1 - (lengthCutout / 2)
                        End If
                    End If
                    'code that will mirror the cutout when part is rotate on cnc
                    If partCNC.rotateOnCNC = 1 Then
                        cen1 = cc.cutoutVertices(0).y
                        cen2 = cc.cutoutVertices(0).x
                    End If
                    depth2 = cc.cutoutDepth
                    thePoints.Clear()


                    ' Edges run from vertex 0 through vertices 1, 2 and 3. Each new line starts
                    ' where the previous one ended and takes the Z of its own end vertex.
                    For x = 1 To 3
                        pos3b = cc.cutoutVertices(x).x
                        pos4b = cc.cutoutVertices(x).y
                        depth1 = cc.cutoutVertices(x).z
                        If tempPosX < 0 Then
                            pos3b = partCNC.partLength + pos3b - lengthCutout
                        Else
                            If tempPosX <= 1 And tempPosX > 0 Then
                                pos3b = partCNC.partLength * pos3b - (lengthCutout / 2)
                            End If
                        End If
                        'code that will mirror the cutout when part is rotate on cnc
                        If partCNC.rotateOnCNC = 1 Then
                            pos3b = cc.cutoutVertices(x).y
                            pos4b = cc.cutoutVertices(x).x
                        End If
                        thePoints.Add(New Line(cen1, cen2, posZInCutout, pos3b, pos4b, depth1))
                        cen1 = pos3b
                        cen2 = pos4b
                        posZInCutout = depth1
                    Next

                    pos3b = cc.cutoutVertices(0).x
                    pos4b = cc.cutoutVertices(0).y
                    depth1 = cc.cutoutVertices(0).z

                    If tempPosX < 0 Then
                        pos3b = partCNC.partLength + pos3b - lengthCutout
                    Else
                        If tempPosX <= 1 And tempPosX > 0 Then
                            pos3b = partCNC.partLength * pos3b - (lengthCutout / 2)
                        End If
                    End If
                    'code that will mirror the cutout when part is rotate on cnc
                    If partCNC.rotateOnCNC = 1 Then
                        pos3b = cc.cutoutVertices(0).y
                        pos4b = cc.cutoutVertices(0).x
                    End If

                    ' The closing edge returns to the first edge's start X, using vertex 0's Y and
                    ' Z.
                    thePoints.Add(New Line(cen1, cen2, posZInCutout, thePoints(0).StartPoint.X, pos4b, depth1))
                    composite = New CompositeCurve(thePoints)
                    reg = New Region(composite)
                    If partCNC.rotateOnCNC = 1 Then
                        ' For rotated parts, the region is shifted along Y by partLength minus
                        ' twice vertex 0's swapped coordinate minus the first edge's Y span.
                        ' Example: partLength 800, pos3b 100 and a span of 50 give a shift of 550.
                        Dim moveCutout As Double = partCNC.partLength - (2 * pos3b) - (thePoints(0).EndPoint.Y - thePoints(0).StartPoint.Y)
                        reg.Translate(0, moveCutout, 0)
                    End If

                    If depth2 = 0 And cc.cutoutType = 0 Then
                        depth2 = cc.cutoutVertices(0).z + 100
                    End If
                    ' As with circles, type 102 rectangles are drawn, but only type 2 is listed.
                    ViewportLayout1Detail.Entities.Add(reg)
                    If cc.cutoutType = 2 Then
                        ListViewEx1.Items.Add(cc.cutoutString)
                    End If
                End If

            Next
            findChangedSize()
            'search for groove
            For Each cg As cabParts.Groove In partToCenter.partGrooves
                ' A groove needs positive width and length and two different Y edges; it is drawn
                ' as a closed rectangle on corners X/X1 and Y/Y1.
                If cg.grooveWidth > 0 And cg.grooveLength > 0 And cg.groovePosY <> cg.groovePosY1 Then
                    thePoints.Clear()
                    ' When the active cabinet's Z angle is 270, the rectangle lies flat at
                    ' groovePosZ. Otherwise its X1 edge sits at groovePosZ1, so the rectangle can
                    ' be tilted.
                    If cabParameterList(partToCenter.partCabinetActive).cabAngleZprop = 270 Then
                        thePoints.Add(New Line(cg.groovePosX, cg.groovePosY, cg.groovePosZ, cg.groovePosX1, cg.groovePosY, cg.groovePosZ))
                        thePoints.Add(New Line(cg.groovePosX1, cg.groovePosY, cg.groovePosZ, cg.groovePosX1, cg.groovePosY1, cg.groovePosZ))
                        thePoints.Add(New Line(cg.groovePosX1, cg.groovePosY1, cg.groovePosZ, cg.groovePosX, cg.groovePosY1, cg.groovePosZ))
                        thePoints.Add(New Line(cg.groovePosX, cg.groovePosY1, cg.groovePosZ, cg.groovePosX, cg.groovePosY, cg.groovePosZ))
                    Else
                        thePoints.Add(New Line(cg.groovePosX, cg.groovePosY, cg.groovePosZ, cg.groovePosX1, cg.groovePosY, cg.groovePosZ1))
                        thePoints.Add(New Line(cg.groovePosX1, cg.groovePosY, cg.groovePosZ1, cg.groovePosX1, cg.groovePosY1, cg.groovePosZ1))
                        thePoints.Add(New Line(cg.groovePosX1, cg.groovePosY1, cg.groovePosZ1, cg.groovePosX, cg.groovePosY1, cg.groovePosZ))
                        thePoints.Add(New Line(cg.groovePosX, cg.groovePosY1, cg.groovePosZ, cg.groovePosX, cg.groovePosY, cg.groovePosZ))
                    End If

                    composite = New CompositeCurve(thePoints)
                    reg = New Region(composite)
                    ' An exception while adding a groove region is ignored, and the loop moves on
                    ' to the next groove.
                    Try
                        ViewportLayout1Detail.Entities.Add(reg)
                    Catch ex As Exception
                    End Try

                End If
            Next
            ' stud is the radius of the connector circles below. It is declared outside the loop,
            ' so a drilling that matches none of the size tests keeps the value left by an earlier
            ' drilling.
            Dim stud As Integer = 27
            For Each cd As cabParts.Drilling In partToCenter.partDrillings
                ' Drillings with zero or negative diameter are skipped entirely and add no key to
                ' tempList.
                If cd.drillDiameter > 0 Then
                    ' Connector holes wider than diaVerticalClamexHole that are named CLAMEX or
                    ' FIXCHIP, or have drill type 1 or 2, set stud to 17 for FIXCHIP names and to
                    ' 39 otherwise.
                    If cd.drillDiameter > diaVerticalClamexHole And
                       (UCase(cd.drillPatternName).Contains("CLAMEX") Or UCase(cd.drillPatternName).Contains("FIXCHIP") Or
                        cd.drillType = 1 Or cd.drillType = 2) Then
                        If UCase(cd.drillPatternName).Contains("FIXCHIP") Then
                            stud = 17
                        Else
                            If cd.drilldepth = 10 Then
                                stud = 39
                            Else
                                stud = 39
                            End If

                        End If

                    ElseIf cd.drillDiameter <= diaVerticalClamexHole And
                       (UCase(cd.drillPatternName).Contains("CLAMEX") Or UCase(cd.drillPatternName).Contains("FIXCHIP") Or
                        cd.drillType = 1 Or cd.drillType = 2) Then
                        cd.drillPosX = cd.drillPosX

                    End If

                    If tempList.Contains(cd.drillDiameter & "/" & cd.drilldepth) = False Then
                        tempList.Add(cd.drillDiameter & "/" & cd.drilldepth)
                    End If
                    ' With no rows drawn above, rows repeat along X and Y with the same count
                    ' rules as above. When rows were drawn above, each RowOfHole drilling falls
                    ' through and also gets a single circle at its start.
                    If cd.drillPatternName = "RowOfHole" And grooveCreated = False Then
                        ' Example: drillRepeatX 4 and distX 32 from posX 10 draw circles at X 10,
                        ' 42, 74 and 106. Unlike the rows drawn earlier, these circles use each
                        ' drilling's own drillPosZ.
                        Dim repeatRow As Integer = CInt(cd.drillRepeatX)
                        If cd.drillRepeatDistX = 0 And cd.drillRepeatY <> 0 Then
                            repeatRow = CInt(cd.drillRepeatY)
                        End If
                        For x = 0 To repeatRow - 1

                            ViewportLayout1Detail.Entities.Add(New Circle((x * cd.drillRepeatDistX) + cd.drillPosX,
                                                                          (x * cd.drillRepeatDistY) + cd.drillPosY, cd.drillPosZ, cd.drillDiameter / 2))

                        Next
                    Else
                        ' Face 1000 circles use drillPosZ, while face 1001 circles are placed at Z
                        ' 0.
                        If cd.drillFace = 1000 Then
                            ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX,
                                                                          cd.drillPosY, cd.drillPosZ, cd.drillDiameter / 2))
                        ElseIf cd.drillFace = 1001 Then
                            ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX,
                                                                          cd.drillPosY, 0, cd.drillDiameter / 2))
                        Else
                            ' A large CLAMEX or type 1/2 hole becomes a circle of radius stud,
                            ' lowered in Z by half the diameter. It is moved by stud minus depth
                            ' away from drillPosX1, or along Y relative to drillPosY1 when the two
                            ' X values are equal. Example: stud 39, depth 10, posX 100 and posX1
                            ' 200 put the center at X 71.
                            If cd.drillDiameter > diaVerticalClamexHole And
                               (UCase(cd.drillPatternName).Contains("CLAMEX") Or
                                cd.drillType = 1 Or cd.drillType = 2) Then

                                If cd.drillPosX < cd.drillPosX1 Then
                                    ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX - (stud - cd.drilldepth),
                                                       cd.drillPosY, cd.drillPosZ - (cd.drillDiameter / 2), stud))
                                ElseIf cd.drillPosX > cd.drillPosX1 Then
                                    ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX + (stud - cd.drilldepth),
                                                       cd.drillPosY, cd.drillPosZ - (cd.drillDiameter / 2), stud))
                                Else
                                    If cd.drillPosY < cd.drillPosY1 Then
                                        ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX, cd.drillPosY - (stud - cd.drilldepth),
                                                           cd.drillPosZ - (cd.drillDiameter / 2), stud))
                                    Else
                                        ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX, cd.drillPosY + (stud - cd.drilldepth),
                                                           cd.drillPosZ - (cd.drillDiameter / 2), stud))
                                    End If
                                End If
                            ElseIf cd.drillDiameter > diaVerticalClamexHole And
                               (UCase(cd.drillPatternName).Contains("FIXCHIP") Or
                                cd.drillType = 1 Or cd.drillType = 2) Then

                                ' Only FIXCHIP names without CLAMEX reach this branch, since type
                                ' 1 and 2 holes are taken by the branch above. stud is set to 17
                                ' and the circle is placed by the same direction rules.
                                stud = 17

                                If cd.drillPosX < cd.drillPosX1 Then
                                    ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX - (stud - cd.drilldepth),
                                                        cd.drillPosY, cd.drillPosZ - (cd.drillDiameter / 2), stud))
                                ElseIf cd.drillPosX > cd.drillPosX1 Then
                                    ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX + (stud - cd.drilldepth),
                                                        cd.drillPosY, cd.drillPosZ - (cd.drillDiameter / 2), stud))
                                Else
                                    If cd.drillPosY < cd.drillPosY1 Then
                                        ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX, cd.drillPosY - (stud - cd.drilldepth),
                                                           cd.drillPosZ - (cd.drillDiameter / 2), stud))
                                    Else
                                        ViewportLayout1Detail.Entities.Add(New Circle(cd.drillPosX, cd.drillPosY + (stud - cd.drilldepth),
                                                           cd.drillPosZ - (cd.drillDiameter / 2), stud))
                                    End If
                                End If

                            Else
                                ' Other drillings are drawn as a depth-by-diameter rectangle at
                                ' the origin and then moved. Face 0 puts its left edge at
                                ' drillPosX and face 180 its right edge, both centered on
                                ' drillPosY; any other face leaves it at the origin.
                                Dim posX As Double = 0
                                Dim posY As Double = 0
                                Dim posZ As Double = 0
                                thePoints.Clear()
                                thePoints.Add(New Line(posX, posY, posZ, posX + cd.drilldepth, posY, posZ))
                                thePoints.Add(New Line(posX + cd.drilldepth, posY, posZ, posX + cd.drilldepth, posY + cd.drillDiameter, posZ))
                                thePoints.Add(New Line(posX + cd.drilldepth, posY + cd.drillDiameter, posZ, posX, posY + cd.drillDiameter, posZ))
                                thePoints.Add(New Line(posX, posY + cd.drillDiameter, posZ, posX, posY, posZ))
                                ViewportLayout1Detail.Entities.Add(New CompositeCurve(thePoints))
                                If cd.drillFace = 0 Then
                                    ViewportLayout1Detail.Entities.Last().Translate(cd.drillPosX, cd.drillPosY - (cd.drillDiameter / 2), 0)
                                ElseIf cd.drillFace = 180 Then
                                    ViewportLayout1Detail.Entities.Last().Translate(cd.drillPosX - (cd.drilldepth), cd.drillPosY - (cd.drillDiameter / 2), 0)

                                End If
                            End If
                        End If
                    End If

                End If
            Next

            ' The outline, holes, cutouts, grooves and drillings added since countExist are all
            ' shifted right by movePartX, and the offset then grows by the finished length plus a
            ' 500 gap. Example: movePartX 0 and a length of 720 place this part at 0 and the next
            ' one at 1220.
            For y = countExist To ViewportLayout1Detail.Entities.Count - 1
                ViewportLayout1Detail.Entities(y).Translate(movePartX, 0, 0)
            Next
            movePartX = movePartX + partFinishedLength + 500
            ViewportLayout1Detail.Entities.Regen()
            ViewportLayout1Detail.Invalidate()
            ViewportLayout1Detail.ActionMode = actionType.SelectVisibleByPick
            ViewportLayout1Detail.SetView(viewType.Left)
            ViewportLayout1Detail.ZoomFit()

        End If

    End Sub


End Class
