' Draws a dimensioned detail view of one panel in ViewportLayout1Detail. A solid is built from
' paired bottom and top outline point lists, and the part's drillings and grooves are cut from it.
' It is then turned to lie flat and moved so its bounding box starts at the origin. That laid-out
' solid is the reference for everything drawn after it: a thin strip on each side showing edge
' drillings with their dimensions, a mirrored copy below as the bottom view, overall dimensions,
' and text for name, material, counts and edge labels. One curve list, composite curve and region
' are reused from stage to stage, so each stage clears the list before filling it, and the
' connector tallies gathered while cutting drillings are only printed at the end.
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports System.Math
Imports devDept.Geometry


Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Precondition: entry i of the top list pairs with entry i of the bottom list, and each
    ''' entry's type says how the edge arriving at it is drawn (0 a line, 1 an arc through it to the
    ''' next entry). cabParameterList(partDef.partCabinetActive) must be a valid index for every
    ''' part, because VB's And/Or evaluate both operands, so the first lay-flat test reads it even
    ''' when the name test fails.
    ''' </summary>
    Public Sub drawPanel3DMergeMeshAlt(ByVal vertexCurveListBottom As List(Of vec3DTC), vertexCurveListTop As List(Of vec3DTC), ByVal partOrientation As String, ByVal partLength As Double, ByVal partWidth As Double, partThickness As Double, angleL As Double, angleR As Double, angleF As Double, angleB As Double, posX As Double, posY As Double, posZ As Double, panelLX As Double, panelLY As Double, panelLZ As Double, panelID As Integer, panelName As String, partTyp As Integer, panelAreaID As Integer, partDef As cabParts)

        ' Side faces pair entries by index, so lists of different length cannot be joined, and
        ' nothing is drawn.
        If vertexCurveListBottom.Count <> vertexCurveListTop.Count Then
            Exit Sub
        End If

        Dim curveList As New List(Of ICurve)
        ' Becomes True only when an arc is added. It chooses between extruding the whole outline
        ' (arcs present) and assembling the mesh face by face (straight edges only).
        Dim curveAdded As Boolean = False
        Dim meshNatureType As Integer = 1
        ' Parallel lists: the connector base name at index k is counted by cabListSRZcount(k).
        Dim cabListSRZbohr As New List(Of String)
        Dim cabListSRZcount As New List(Of Integer)
        Dim mesh2 As Mesh

        ' Only consecutive entries are joined, so a straight-edged outline closes only if its last
        ' entry repeats the first; four corners need five entries. A type other than 0 or 1 adds
        ' no edge.
        For i = 0 To vertexCurveListBottom.Count - 2
            If vertexCurveListBottom(i + 1).type = 0 Then
                curveList.Add(New Line(vertexCurveListBottom(i).x, vertexCurveListBottom(i).y, vertexCurveListBottom(i).z, vertexCurveListBottom(i + 1).x, vertexCurveListBottom(i + 1).y, vertexCurveListBottom(i + 1).z))
            ElseIf vertexCurveListBottom(i + 1).type = 1 Then
                ' The last pair has no entry i+2, so the arc ends on entry 0 and closes the
                ' outline.
                If i = vertexCurveListBottom.Count - 2 Then
                    curveList.Add(New Arc(New Geometry.Point3D(vertexCurveListBottom(i).x, vertexCurveListBottom(i).y, vertexCurveListBottom(i).z), New Geometry.Point3D(vertexCurveListBottom(i + 1).x, vertexCurveListBottom(i + 1).y, vertexCurveListBottom(i + 1).z), New Geometry.Point3D(vertexCurveListBottom(0).x, vertexCurveListBottom(0).y, vertexCurveListBottom(0).z), False))
                Else
                    curveList.Add(New Arc(New Geometry.Point3D(vertexCurveListBottom(i).x, vertexCurveListBottom(i).y, vertexCurveListBottom(i).z), New Geometry.Point3D(vertexCurveListBottom(i + 1).x, vertexCurveListBottom(i + 1).y, vertexCurveListBottom(i + 1).z), New Geometry.Point3D(vertexCurveListBottom(i + 2).x, vertexCurveListBottom(i + 2).y, vertexCurveListBottom(i + 2).z), False))
                End If
                ' Entry i+1 is the arc's middle point and the arc already ends at i+2, so the For
                ' variable is bumped to skip it; Next then adds the usual 1.
                i += 1
                curveAdded = True
            End If
        Next
        Dim cmpCrv As CompositeCurve
        Dim myRegion As Region
        Dim mesh1 As Mesh

        cmpCrv = New CompositeCurve(curveList)
        myRegion = New Region(cmpCrv)

        If curveAdded Then
            Dim meshChangeZ As Boolean = False
            If partOrientation = "XY" Or partOrientation = "YX" Then
                ' For flat orientations only the height difference of the first entries is used,
                ' and the first try extrudes by the positive amount.
                mesh1 = myRegion.ExtrudeAsMesh(Abs(vertexCurveListTop(0).z - vertexCurveListBottom(0).z), 1, CType(meshNatureType, Mesh.natureType))
                For Each pnt In mesh1.Vertices
                    ' A vertex below the bottom outline's height means the first extrusion grew
                    ' downward. The mesh is then discarded and rebuilt with the negated amount.
                    If pnt.Z < vertexCurveListBottom(0).z Then
                        meshChangeZ = True
                    End If
                Next
                If meshChangeZ = True Then
                    mesh1.Dispose()
                    mesh1 = myRegion.ExtrudeAsMesh(-1 * Abs(vertexCurveListTop(0).z - vertexCurveListBottom(0).z), 1, CType(meshNatureType, Mesh.natureType))
                End If
            Else
                ' The whole bottom outline is swept by the offset between the first top and first
                ' bottom entries, so the top list is not used beyond its first point.
                mesh1 = myRegion.ExtrudeAsMesh(New Vector3D(vertexCurveListTop(0).x - vertexCurveListBottom(0).x, vertexCurveListTop(0).y - vertexCurveListBottom(0).y, vertexCurveListTop(0).z - vertexCurveListBottom(0).z), 1, CType(meshNatureType, Mesh.natureType))
            End If

        Else
            ' Straight-edged outline: start from a flat bottom cap at tolerance 0.25, add one side
            ' face per edge, then the top cap.
            mesh1 = myRegion.ConvertToMesh(0.25, CType(meshNatureType, Mesh.natureType))

            For i = 0 To vertexCurveListTop.Count - 2

                ' Each side face is a closed loop: bottom edge i→i+1, up at i+1, top edge back
                ' i+1→i, then down at i.
                curveList.Clear()

                If vertexCurveListBottom(i + 1).type = 0 Then
                    curveList.Add(New Line(vertexCurveListBottom(i).x, vertexCurveListBottom(i).y, vertexCurveListBottom(i).z, vertexCurveListBottom(i + 1).x, vertexCurveListBottom(i + 1).y, vertexCurveListBottom(i + 1).z))
                    curveList.Add(New Line(vertexCurveListBottom(i + 1).x, vertexCurveListBottom(i + 1).y, vertexCurveListBottom(i + 1).z, vertexCurveListTop(i + 1).x, vertexCurveListTop(i + 1).y, vertexCurveListTop(i + 1).z))
                    curveList.Add(New Line(vertexCurveListTop(i + 1).x, vertexCurveListTop(i + 1).y, vertexCurveListTop(i + 1).z, vertexCurveListTop(i).x, vertexCurveListTop(i).y, vertexCurveListTop(i).z))
                    curveList.Add(New Line(vertexCurveListTop(i).x, vertexCurveListTop(i).y, vertexCurveListTop(i).z, vertexCurveListBottom(i).x, vertexCurveListBottom(i).y, vertexCurveListBottom(i).z))
                Else
                    ' Arc edge variant: the top arc is given through its points in reverse order
                    ' so the loop stays continuous. On the last pair, both arcs wrap to entry 0.
                    If i = vertexCurveListBottom.Count - 2 Then
                        curveList.Add(New Arc(New Geometry.Point3D(vertexCurveListBottom(i).x, vertexCurveListBottom(i).y, vertexCurveListBottom(i).z), New Geometry.Point3D(vertexCurveListBottom(i + 1).x, vertexCurveListBottom(i + 1).y, vertexCurveListBottom(i + 1).z), New Geometry.Point3D(vertexCurveListBottom(0).x, vertexCurveListBottom(0).y, vertexCurveListBottom(0).z), False))
                        curveList.Add(New Line(vertexCurveListBottom(i + 1).x, vertexCurveListBottom(i + 1).y, vertexCurveListBottom(i + 1).z, vertexCurveListTop(i + 1).x, vertexCurveListTop(i + 1).y, vertexCurveListTop(i + 1).z))
                        curveList.Add(New Arc(New Geometry.Point3D(vertexCurveListTop(0).x, vertexCurveListTop(0).y, vertexCurveListTop(0).z), New Geometry.Point3D(vertexCurveListTop(i + 1).x, vertexCurveListTop(i + 1).y, vertexCurveListTop(i + 1).z), New Geometry.Point3D(vertexCurveListTop(i).x, vertexCurveListTop(i).y, vertexCurveListTop(i).z), False))
                        curveList.Add(New Line(vertexCurveListTop(i).x, vertexCurveListTop(i).y, vertexCurveListTop(i).z, vertexCurveListBottom(i).x, vertexCurveListBottom(i).y, vertexCurveListBottom(i).z))
                    Else
                        curveList.Add(New Arc(New Geometry.Point3D(vertexCurveListBottom(i).x, vertexCurveListBottom(i).y, vertexCurveListBottom(i).z), New Geometry.Point3D(vertexCurveListBottom(i + 1).x, vertexCurveListBottom(i + 1).y, vertexCurveListBottom(i + 1).z), New Geometry.Point3D(vertexCurveListBottom(i + 2).x, vertexCurveListBottom(i + 2).y, vertexCurveListBottom(i + 2).z), False))
                        curveList.Add(New Line(vertexCurveListBottom(i + 1).x, vertexCurveListBottom(i + 1).y, vertexCurveListBottom(i + 1).z, vertexCurveListTop(i + 1).x, vertexCurveListTop(i + 1).y, vertexCurveListTop(i + 1).z))
                        curveList.Add(New Arc(New Geometry.Point3D(vertexCurveListTop(i + 2).x, vertexCurveListTop(i + 2).y, vertexCurveListTop(i + 2).z), New Geometry.Point3D(vertexCurveListTop(i + 1).x, vertexCurveListTop(i + 1).y, vertexCurveListTop(i + 1).z), New Geometry.Point3D(vertexCurveListTop(i).x, vertexCurveListTop(i).y, vertexCurveListTop(i).z), False))
                        curveList.Add(New Line(vertexCurveListTop(i).x, vertexCurveListTop(i).y, vertexCurveListTop(i).z, vertexCurveListBottom(i).x, vertexCurveListBottom(i).y, vertexCurveListBottom(i).z))
                    End If
                    ' Skips the arc's middle entry, as in the bottom outline loop.
                    i += 1
                End If


                ' A face whose curves fail to form a region or mesh is silently left out, leaving
                ' a gap instead of stopping the drawing.
                Try
                    cmpCrv = New CompositeCurve(curveList)
                    myRegion = New Region(cmpCrv)
                    mesh2 = myRegion.ConvertToMesh(0.25, CType(meshNatureType, Mesh.natureType))
                    mesh1.MergeWith(mesh2)
                Catch ex As Exception
                End Try


            Next

            ' The top cap is built from the top list with the same edge rules as the bottom
            ' outline.
            curveList.Clear()

            For i = 0 To vertexCurveListTop.Count - 2
                If vertexCurveListTop(i + 1).type = 0 Then
                    curveList.Add(New Line(vertexCurveListTop(i).x, vertexCurveListTop(i).y, vertexCurveListTop(i).z, vertexCurveListTop(i + 1).x, vertexCurveListTop(i + 1).y, vertexCurveListTop(i + 1).z))
                ElseIf vertexCurveListTop(i + 1).type = 1 Then
                    If i = vertexCurveListTop.Count - 2 Then
                        curveList.Add(New Arc(New Geometry.Point3D(vertexCurveListTop(i).x, vertexCurveListTop(i).y, vertexCurveListTop(i).z), New Geometry.Point3D(vertexCurveListTop(i + 1).x, vertexCurveListTop(i + 1).y, vertexCurveListTop(i + 1).z), New Geometry.Point3D(vertexCurveListTop(0).x, vertexCurveListTop(0).y, vertexCurveListTop(0).z), False))
                    Else
                        curveList.Add(New Arc(New Geometry.Point3D(vertexCurveListTop(i).x, vertexCurveListTop(i).y, vertexCurveListTop(i).z), New Geometry.Point3D(vertexCurveListTop(i + 1).x, vertexCurveListTop(i + 1).y, vertexCurveListTop(i + 1).z), New Geometry.Point3D(vertexCurveListTop(i + 2).x, vertexCurveListTop(i + 2).y, vertexCurveListTop(i + 2).z), False))
                    End If
                    i += 1
                End If
            Next

            cmpCrv = New CompositeCurve(curveList)
            myRegion = New Region(cmpCrv)
            mesh2 = myRegion.ConvertToMesh(0.25, CType(meshNatureType, Mesh.natureType))
            mesh1.MergeWith(mesh2, True, True)
        End If

        Dim tSolid As Solid
        ' ExtrudeRemove works on solids, so the mesh is converted before any drilling or groove is
        ' cut.
        tSolid = mesh1.ConvertToSolid

        Dim drillCircle As Circle
        Dim cRegion As Region
        Dim drillPoint As Point

        ' Each drilling gets a marker point and a circle of radius diameter/2 at its start. The
        ' circle is turned to face the drill direction and then cut along the vector from
        ' (drillPosX, drillPosY, drillPosZ) to (drillPosX1, drillPosY1, drillPosZ1).
        For Each drillDef In partDef.partDrillings

            drillPoint = New Point(New Geometry.Point3D(drillDef.drillPosX, drillDef.drillPosY, drillDef.drillPosZ))
            ' The marker is added at the drilling's raw position, before the solid is turned or
            ' moved later.
            ViewportLayout1Detail.Entities.Add(drillPoint)

            drillCircle = New Circle(drillDef.drillPosX, drillDef.drillPosY, drillDef.drillPosZ, drillDef.drillDiameter / 2)
            cRegion = New Region(drillCircle)

            ' Connector tally: a pattern name ending in "_0" is counted under its name without
            ' those two characters, so two drillings named "Abc_0" give one entry "Abc" with count
            ' 2.
            If drillDef.drillPatternName.EndsWith("_0") Then
                Dim tStr As String
                tStr = Mid(drillDef.drillPatternName, 1, Len(drillDef.drillPatternName) - 2)
                Dim tFound As Integer = 0
                Dim tloc As Integer = 0
                ' The scan does not stop at the first match; because names are added only when not
                ' found, each name occurs once.
                For Each item In cabListSRZbohr
                    If item = tStr Then
                        tFound = 1
                        cabListSRZcount(tloc) = cabListSRZcount(tloc) + 1
                    End If
                    tloc += 1
                Next
                If tFound = 0 Then
                    cabListSRZbohr.Add(tStr)
                    cabListSRZcount.Add(1)
                End If
            End If

            ' The circle starts flat in XY, which already suits drillings along Z. Each branch
            ' moves it to the origin, turns it and moves it back, so the turn happens about the
            ' drill point. This first case is a drill with no Y change (within 0.001) and no Z
            ' change on an untilted part: a quarter turn about Y makes the circle face along X.
            If Abs(drillDef.drillPosY1 - drillDef.drillPosY) < 0.001 And drillDef.drillPosZ1 - drillDef.drillPosZ = 0 And partDef.rotateYprop = 0 Then
                cRegion.Translate(-drillDef.drillPosX, -drillDef.drillPosY, -drillDef.drillPosZ)
                cRegion.Rotate(PI / 2, New Vector3D(0, 1, 0))
                cRegion.Translate(drillDef.drillPosX, drillDef.drillPosY, drillDef.drillPosZ)
            ElseIf Abs(drillDef.drillPosX1 - drillDef.drillPosX) < 0.001 And drillDef.drillPosZ1 - drillDef.drillPosZ = 0 Then
                cRegion.Translate(-drillDef.drillPosX, -drillDef.drillPosY, -drillDef.drillPosZ)
                cRegion.Rotate(PI / 2, New Vector3D(1, 0, 0))
                cRegion.Translate(drillDef.drillPosX, drillDef.drillPosY, drillDef.drillPosZ)
            ElseIf Abs(drillDef.drillPosY1 - drillDef.drillPosY) < 0.001 And partDef.rotateYprop <> 0 Then
                If drillDef.drillFace = 1000 Then
                    cRegion.Translate(-drillDef.drillPosX, -drillDef.drillPosY, -drillDef.drillPosZ)
                    cRegion.Rotate(cabMath.calcDegToRad(-partDef.rotateYprop), New Vector3D(0, 1, 0))
                    cRegion.Translate(drillDef.drillPosX, drillDef.drillPosY, drillDef.drillPosZ)
                ElseIf drillDef.drillFace = 1001 Then
                    cRegion.Translate(-drillDef.drillPosX, -drillDef.drillPosY, -drillDef.drillPosZ)
                    cRegion.Rotate(cabMath.calcDegToRad(-partDef.rotateYprop), New Vector3D(0, 1, 0))
                    cRegion.Translate(drillDef.drillPosX, drillDef.drillPosY, drillDef.drillPosZ)
                Else
                    cRegion.Translate(-drillDef.drillPosX, -drillDef.drillPosY, -drillDef.drillPosZ)
                    cRegion.Rotate(cabMath.calcDegToRad(-partDef.rotateYprop) + PI / 2, New Vector3D(0, 1, 0))
                    cRegion.Translate(drillDef.drillPosX, drillDef.drillPosY, drillDef.drillPosZ)
                End If
            End If

            ' A hole row ignores the circle built above and makes one hole per repeat, each
            ' stepped along Z and given a quarter turn about Y. With drillRepeatZ = 3,
            ' drillRepeatDistZ = 32 and drillPosZ = 37, holes sit at Z 37, 69 and 101;
            ' drillRepeatZ = 0 gives none.
            If drillDef.drillPatternName = "RowOfHole" Then
                For varDrill As Integer = 0 To CInt(drillDef.drillRepeatZ - 1)
                    drillPoint = New Point(New Geometry.Point3D(drillDef.drillPosX, drillDef.drillPosY, varDrill * drillDef.drillRepeatDistZ + drillDef.drillPosZ))
                    ViewportLayout1Detail.Entities.Add(drillPoint)
                    drillCircle = New Circle(drillDef.drillPosX, drillDef.drillPosY, varDrill * drillDef.drillRepeatDistZ + drillDef.drillPosZ, drillDef.drillDiameter / 2)
                    cRegion = New Region(drillCircle)
                    cRegion.Translate(-drillDef.drillPosX, -drillDef.drillPosY, -(varDrill * drillDef.drillRepeatDistZ + drillDef.drillPosZ))
                    cRegion.Rotate(PI / 2, New Vector3D(0, 1, 0))
                    cRegion.Translate(drillDef.drillPosX, drillDef.drillPosY, varDrill * drillDef.drillRepeatDistZ + drillDef.drillPosZ)
                    ' Every hole in the row is cut with the same drill vector as the first.
                    tSolid.ExtrudeRemove(cRegion, New Vector3D(drillDef.drillPosX1 - drillDef.drillPosX, drillDef.drillPosY1 - drillDef.drillPosY, drillDef.drillPosZ1 - drillDef.drillPosZ), 0.1, False)
                Next

            Else
                tSolid.ExtrudeRemove(cRegion, New Vector3D(drillDef.drillPosX1 - drillDef.drillPosX, drillDef.drillPosY1 - drillDef.drillPosY, drillDef.drillPosZ1 - drillDef.drillPosZ), 0.1, False)
            End If
        Next

        ' Groove outline: with X1 = X it is a rectangle in the plane X = const spanning Y..Y1 and
        ' Z..Z1. The outline is then swept by grooveDirection × grooveDepth, so direction (0,0,−1)
        ' with depth 8 cuts along (0,0,−8).
        For Each grooveDef In partDef.partGrooves
            If grooveDef.groovePosX1 - grooveDef.groovePosX = 0 And grooveDef.grooveDepth <> 0 Then
                curveList.Clear()
                curveList.Add(New Line(grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ, grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ1))
                curveList.Add(New Line(grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ1, grooveDef.groovePosX, grooveDef.groovePosY1, grooveDef.groovePosZ1))
                curveList.Add(New Line(grooveDef.groovePosX, grooveDef.groovePosY1, grooveDef.groovePosZ1, grooveDef.groovePosX, grooveDef.groovePosY1, grooveDef.groovePosZ))
                curveList.Add(New Line(grooveDef.groovePosX, grooveDef.groovePosY1, grooveDef.groovePosZ, grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ))
            ElseIf grooveDef.groovePosY1 - grooveDef.groovePosY = 0 And grooveDef.grooveDepth <> 0 Then
                curveList.Clear()
                curveList.Add(New Line(grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ, grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ1))
                curveList.Add(New Line(grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ1, grooveDef.groovePosX1, grooveDef.groovePosY, grooveDef.groovePosZ1))
                curveList.Add(New Line(grooveDef.groovePosX1, grooveDef.groovePosY, grooveDef.groovePosZ1, grooveDef.groovePosX1, grooveDef.groovePosY, grooveDef.groovePosZ))
                curveList.Add(New Line(grooveDef.groovePosX1, grooveDef.groovePosY, grooveDef.groovePosZ, grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ))
            Else
                ' Otherwise the loop runs (X,Y,Z)→(X1,Y,Z1)→(X1,Y1,Z1)→(X,Y1,Z), which is slanted
                ' whenever Z and Z1 differ.
                curveList.Clear()
                curveList.Add(New Line(grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ, grooveDef.groovePosX1, grooveDef.groovePosY, grooveDef.groovePosZ1))
                curveList.Add(New Line(grooveDef.groovePosX1, grooveDef.groovePosY, grooveDef.groovePosZ1, grooveDef.groovePosX1, grooveDef.groovePosY1, grooveDef.groovePosZ1))
                curveList.Add(New Line(grooveDef.groovePosX1, grooveDef.groovePosY1, grooveDef.groovePosZ1, grooveDef.groovePosX, grooveDef.groovePosY1, grooveDef.groovePosZ))
                curveList.Add(New Line(grooveDef.groovePosX, grooveDef.groovePosY1, grooveDef.groovePosZ, grooveDef.groovePosX, grooveDef.groovePosY, grooveDef.groovePosZ))
            End If
            cmpCrv = New CompositeCurve(curveList)
            myRegion = New Region(cmpCrv)
            tSolid.ExtrudeRemove(myRegion, New Vector3D(grooveDef.grooveDirection.x * grooveDef.grooveDepth, grooveDef.grooveDirection.y * grooveDef.grooveDepth, grooveDef.grooveDirection.z * grooveDef.grooveDepth), 0.1, False)
        Next

        ' The whole solid now turns by the part's Y angle about the part position. The drilling
        ' circles were tilted by the negative of this angle before it, in the unturned frame.
        If partDef.rotateYprop <> 0 Then
            tSolid.Rotate(cabMath.calcDegToRad(partDef.rotateYprop), New Vector3D(0, 1, 0), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
        End If

        ' Lay-flat turns, all about the part position; order matters because side parts are tested
        ' first. A side part with orientation XZ always takes this branch, since its second test
        ' includes XZ.
        If (partDef.partName = cabConstants.nameSeiteLinks Or partDef.partName = cabConstants.nameSeiteRechts Or partDef.partName = cabConstants.nameSeite Or partDef.partName = cabConstants.nameSideThick Or partDef.partName = cabConstants.nameMittelSeite) And (partDef.partOrientation = "XZ" Or cabParameterList(partDef.partCabinetActive).cabAngleZprop = 270) Then
            tSolid.Rotate(-PI / 2, New Vector3D(0, 0, 1), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
            tSolid.Rotate(PI / 2, New Vector3D(0, 1, 0), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
        ElseIf (partDef.partName = cabConstants.nameSeiteLinks Or partDef.partName = cabConstants.nameSeiteRechts Or partDef.partName = cabConstants.nameSeite Or partDef.partName = cabConstants.nameSideThick Or partDef.partName = cabConstants.nameMittelSeite) And (partDef.partOrientation = "XZ" Or cabParameterList(partDef.partCabinetActive).cabAngleZprop = 90) Then
            tSolid.Rotate(PI / 2, New Vector3D(0, 0, 1), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
            tSolid.Rotate(PI / 2, New Vector3D(0, 1, 0), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
        ElseIf partDef.partOrientation = "YZ" Then
            tSolid.Rotate(PI / 2, New Vector3D(0, 1, 0), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
        ElseIf partDef.partOrientation = "XZ" And cabParameterList(partDef.partCabinetActive).cabAngleZprop = 0 Then
            tSolid.Rotate(PI / 2, New Vector3D(0, 0, 1), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
            tSolid.Rotate(PI / 2, New Vector3D(0, 1, 0), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
        ElseIf partDef.partOrientation = "XZ" And cabParameterList(partDef.partCabinetActive).cabAngleZprop = 90 Then
            tSolid.Rotate(PI, New Vector3D(0, 0, 1), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
            tSolid.Rotate(PI / 2, New Vector3D(0, 1, 0), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
        ElseIf partDef.partOrientation = "XZ" And cabParameterList(partDef.partCabinetActive).cabAngleZprop = 270 Then
            tSolid.Rotate(PI / 2, New Vector3D(0, 1, 0), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
        ElseIf partDef.partOrientation = "XY" And cabParameterList(partDef.partCabinetActive).cabAngleZprop = 90 Then
            tSolid.Rotate(PI / 2, New Vector3D(0, 0, 1), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
        ElseIf partDef.partOrientation = "XY" And cabParameterList(partDef.partCabinetActive).cabAngleZprop = 270 Then
            tSolid.Rotate(-PI / 2, New Vector3D(0, 0, 1), New Geometry.Point3D(partDef.posXprop, partDef.posYprop, partDef.posZprop))
        End If

        ' Moves the bounding box minimum to the origin. All later layout assumes BoxMin is 0, for
        ' example the label anchors and the bottom-view offset.
        tSolid.Translate(-tSolid.BoxMin.X, -tSolid.BoxMin.Y, -tSolid.BoxMin.Z)
        ViewportLayout1Detail.Entities.Add(tSolid, 0, Color.LightGray)

        ' Layout distances in drawing units: tDist1 is the gap to the text above, tDist2 the gap
        ' to each edge strip, and tDist3 the step between stacked dimensions. tDistCt counts
        ' dimensions on the current side, and tTextFirst offsets dimension text.
        Dim tDist1 As Integer = 100
        Dim tDist2 As Integer = 100
        Dim tDist3 As Integer = 50
        Dim tDistCt As Integer = 1
        Dim tTextHeight As Integer = 30
        Dim tTextFirst As Integer = 100

        curveList.Clear()
        ' Left edge strip: one thickness wide and as tall as the part, placed tDist2 left of it.
        ' With a thickness of 19 it spans X −119 to −100, and it is extruded 1 unit along Z.
        curveList.Add(New Line(tSolid.BoxMin.X - tDist2 - partDef.partThickness, tSolid.BoxMin.Y, 0, tSolid.BoxMin.X - tDist2, tSolid.BoxMin.Y, 0))
        curveList.Add(New Line(tSolid.BoxMin.X - tDist2, tSolid.BoxMin.Y, 0, tSolid.BoxMin.X - tDist2, tSolid.BoxMax.Y, 0))
        curveList.Add(New Line(tSolid.BoxMin.X - tDist2, tSolid.BoxMax.Y, 0, tSolid.BoxMin.X - tDist2 - partDef.partThickness, tSolid.BoxMax.Y, 0))
        curveList.Add(New Line(tSolid.BoxMin.X - tDist2 - partDef.partThickness, tSolid.BoxMax.Y, 0, tSolid.BoxMin.X - tDist2 - partDef.partThickness, tSolid.BoxMin.Y, 0))
        cmpCrv = New CompositeCurve(curveList)
        myRegion = New Region(cmpCrv)
        mesh1 = myRegion.ExtrudeAsMesh(New Vector3D(0, 0, 1), 0.1, CType(2, Mesh.natureType))

        Dim tSolid1 As Solid
        tSolid1 = mesh1.ConvertToSolid

        For Each drillDef In partDef.partDrillings
            ' Only drillings whose raw drillPosX is exactly 0 appear here. The hole's X is shifted
            ' into the strip by drillPosZ, and its Y is kept.
            If drillDef.drillPosX = 0 Then
                drillCircle = New Circle(tSolid.BoxMin.X - tDist2 - drillDef.drillPosZ, drillDef.drillPosY, 0, drillDef.drillDiameter / 2)
                cRegion = New Region(drillCircle)
                tSolid1.ExtrudeRemove(cRegion, New Vector3D(0, 0, 1), 0.1, False)
                ' The dimension is defined with Y values as first coordinates and then turned +90°
                ' about Z, which maps (a, b) to (−b, a). With tDistCt = 1 and BoxMin.X = 0, its
                ' end points land at X = −150, spanning Y from BoxMin.Y to drillPosY.
                Dim drillDim As LinearDim = New LinearDim(Plane.XY, New Point2D(tSolid.BoxMin.Y, tSolid.BoxMin.X + tDist2 + tDistCt * tDist3), New Point2D(drillDef.drillPosY, tSolid.BoxMin.X + tDist2 + tDistCt * tDist3), New Point2D(drillDef.drillPosY / 2, tTextFirst + tDist2 + tDistCt * tDist3), tTextHeight)
                drillDim.Rotate(PI / 2, New Vector3D(0, 0, 1))
                ViewportLayout1Detail.Entities.Add(drillDim, 0, Color.FromArgb(55, 55, 55))
                ' Each further drilling places the next dimension another 50 units out.
                tDistCt += 1
            End If
        Next

        ViewportLayout1Detail.Entities.Add(tSolid1, 0, Color.Azure)
        ' Restarts the count so the right side's first dimension uses the first row.
        tDistCt = 1

        curveList.Clear()
        curveList.Add(New Line(tSolid.BoxMax.X + tDist2 + partDef.partThickness, tSolid.BoxMin.Y, 0, tSolid.BoxMax.X + tDist2, tSolid.BoxMin.Y, 0))
        curveList.Add(New Line(tSolid.BoxMax.X + tDist2, tSolid.BoxMin.Y, 0, tSolid.BoxMax.X + tDist2, tSolid.BoxMax.Y, 0))
        curveList.Add(New Line(tSolid.BoxMax.X + tDist2, tSolid.BoxMax.Y, 0, tSolid.BoxMax.X + tDist2 + partDef.partThickness, tSolid.BoxMax.Y, 0))
        curveList.Add(New Line(tSolid.BoxMax.X + tDist2 + partDef.partThickness, tSolid.BoxMax.Y, 0, tSolid.BoxMax.X + tDist2 + partDef.partThickness, tSolid.BoxMin.Y, 0))
        cmpCrv = New CompositeCurve(curveList)
        myRegion = New Region(cmpCrv)
        mesh1 = myRegion.ExtrudeAsMesh(New Vector3D(0, 0, 1), 0.1, CType(2, Mesh.natureType))

        Dim tSolid2 As Solid
        tSolid2 = mesh1.ConvertToSolid

        For Each drillDef In partDef.partDrillings
            ' Only drillings whose raw drillPosX exactly equals the laid-out width (BoxMax.X)
            ' appear on the right strip.
            If drillDef.drillPosX = tSolid.BoxMax.X Then

                drillCircle = New Circle(tSolid.BoxMax.X + tDist2 + drillDef.drillPosZ, drillDef.drillPosY, 0, drillDef.drillDiameter / 2)
                cRegion = New Region(drillCircle)
                tSolid2.ExtrudeRemove(cRegion, New Vector3D(0, 0, 1), 0.1, False)
                ' The Y values are negated because the −90° turn maps (a, b) to (b, −a), so
                ' (−drillPosY, c) ends at (c, drillPosY). With BoxMax.X = 800 and tDistCt = 1, c
                ' is 950.
                Dim drillDim As LinearDim = New LinearDim(Plane.XY, New Point2D(-drillDef.drillPosY, tSolid.BoxMax.X + tDist2 + tDistCt * tDist3), New Point2D(-tSolid.BoxMin.Y, tSolid.BoxMax.X + tDist2 + tDistCt * tDist3), New Point2D(-drillDef.drillPosY / 2, tSolid.BoxMax.X + tTextFirst + tDist2 + tDistCt * tDist3), tTextHeight)
                drillDim.Rotate(-PI / 2, New Vector3D(0, 0, 1))
                ViewportLayout1Detail.Entities.Add(drillDim, 0, Color.FromArgb(55, 55, 55))
                tDistCt += 1
            End If
        Next

        ViewportLayout1Detail.Entities.Add(tSolid2, 0, Color.Azure)

        Dim tSolid3 As Solid
        ' Bottom view: a half turn about Y mirrors X and Z, and the move brings X back to 0..W and
        ' Z to 0..T. For a height of 600, Y is shifted by −1200, so the copy spans Y −1200 to
        ' −600, a full part height below the top view.
        tSolid3 = CType(tSolid.Clone, Solid)

        tSolid3.Rotate(PI, New Vector3D(0, 1, 0))
        tSolid3.Translate(New Vector3D(-1 * tSolid3.BoxMin.X, -2 * tSolid3.BoxMax.Y - 0, -tSolid3.BoxMin.Z))
        ViewportLayout1Detail.Entities.Add(tSolid3, 0, Color.Gray)

        Dim myDim As LinearDim
        ' The overall width is measured along the bottom edge, with its text 100 units below.
        myDim = New LinearDim(Plane.XY, New Point2D(tSolid.BoxMin.X, tSolid.BoxMin.Y), New Point2D(tSolid.BoxMax.X, tSolid.BoxMin.Y), New Point2D(tSolid.BoxMax.X / 2, -tTextFirst), tTextHeight)
        ViewportLayout1Detail.Entities.Add(myDim, 0, Color.FromArgb(55, 55, 55))

        ' The height dimension is built in swapped coordinates and turned +90° like the left drill
        ' dimensions.
        myDim = New LinearDim(Plane.XY, New Point2D(tSolid.BoxMin.Y, tSolid.BoxMin.X - tDist2), New Point2D(tSolid.BoxMax.Y, tSolid.BoxMin.X - tDist2), New Point2D(tSolid.BoxMax.Y / 2, tTextFirst + tDist3), tTextHeight)
        myDim.Rotate(PI / 2, New Vector3D(0, 0, 1))
        ViewportLayout1Detail.Entities.Add(myDim, 0, Color.FromArgb(55, 55, 55))

        Dim myText As Text
        ' Three text lines stacked above the part: the name at BoxMax.Y+220, the material at +160
        ' and the drilling count at +100.
        myText = New Text(New Geometry.Point3D(tSolid.BoxMin.X, tSolid.BoxMax.Y + tDist1 + 4 * tTextHeight, 0), partDef.partName, tTextHeight)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))

        myText = New Text(New Geometry.Point3D(tSolid.BoxMin.X, tSolid.BoxMax.Y + tDist1 + 2 * tTextHeight, 0), partDef.Materialprop, tTextHeight)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))

        myText = New Text(New Geometry.Point3D(tSolid.BoxMin.X, tSolid.BoxMax.Y + tDist1 + 0 * tTextHeight, 0), "Drillings : " + CStr(partDef.partDrillings.Count), tTextHeight)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))

        ' Counts [2, 1] with names ["Abc", "Xyz"] give " / 2x Abc / 1x Xyz", leading separator
        ' included; with no connectors, only "Connectors : " is shown.
        Dim connText As String = ""
        Dim connCt As Integer = 0
        For Each connector In cabListSRZbohr
            connText = connText + " / " + CStr(cabListSRZcount(connCt)) + "x " + connector
            connCt += 1
        Next

        myText = New Text(New Geometry.Point3D(tSolid.BoxMax.X / 2, tSolid.BoxMax.Y + tDist1 + 0 * tTextHeight, 0), "Connectors : " + connText, tTextHeight)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))

        myText = New Text(New Geometry.Point3D(tSolid.BoxMin.X, tSolid.BoxMax.Y / 2, 0), "Top", tTextHeight)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))
        ' Entities(Count−1) is the text just added. Half its width is subtracted to centre it over
        ' the part, and Z = BoxMax.Z+1 lifts it above the solid's top face.
        ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D(tSolid.BoxMax.X / 2 - myText.BoxMax.X / 2, 0, tSolid.BoxMax.Z + 1))

        myText = New Text(New Geometry.Point3D(tSolid3.BoxMin.X, tSolid.BoxMax.Y / 2, 0), "Bottom", tTextHeight)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))
        ' The label starts at Y = H/2 and is shifted by the bottom view's BoxMin.Y (−2H), landing
        ' at −1.5H, the middle of that view; for H = 600 that is −900.
        ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D(tSolid3.BoxMax.X / 2 - myText.BoxMax.X / 2, tSolid3.BoxMin.Y, tSolid.BoxMax.Z + 1))

        ' Edge labels use half the text height: the front label sits below the part at
        ' BoxMin.Y−30, and the back label above at BoxMax.Y+15.
        myText = New Text(New Geometry.Point3D(tSolid.BoxMin.X, 0, 0), partDef.edgeFrontprop, tTextHeight / 2)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))
        ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D(tSolid.BoxMax.X / 2 - myText.BoxMax.X / 2, tSolid.BoxMin.Y - tTextHeight / 1, tSolid.BoxMax.Z + 1))

        myText = New Text(New Geometry.Point3D(tSolid.BoxMin.X, 0, 0), partDef.edgeBackprop, tTextHeight / 2)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))
        ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D(tSolid.BoxMax.X / 2 - myText.BoxMax.X / 2, tSolid.BoxMax.Y + tTextHeight / 2, tSolid.BoxMax.Z + 1))

        myText = New Text(New Geometry.Point3D(tSolid.BoxMin.X, 0, 0), partDef.edgeRightprop, tTextHeight / 2)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))
        ' The side labels are turned about the origin. Their anchor (BoxMin.X, 0, 0) is the origin
        ' after the lay-out move, so the turn leaves the anchor in place before the label is moved
        ' beside the right edge (BoxMax.X+30).
        ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Rotate(PI / 2, New Vector3D(0, 0, 1))
        ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D(tSolid.BoxMax.X + tTextHeight / 1, tSolid.BoxMax.Y / 2 - myText.BoxMax.Y / 2, tSolid.BoxMax.Z + 1))

        myText = New Text(New Geometry.Point3D(tSolid.BoxMin.X, 0, 0), partDef.edgeLeftprop, tTextHeight / 2)
        ViewportLayout1Detail.Entities.Add(myText, 0, Color.FromArgb(55, 55, 55))
        ' Same turn for the left label, which is then moved to BoxMin.X−15 and centred on the
        ' part's height.
        ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Rotate(PI / 2, New Vector3D(0, 0, 1))
        ViewportLayout1Detail.Entities(ViewportLayout1Detail.Entities.Count - 1).Translate(New Vector3D(tSolid.BoxMin.X - tTextHeight / 2, tSolid.BoxMax.Y / 2 - myText.BoxMax.Y / 2, tSolid.BoxMax.Z + 1))

        ' New entities are regenerated before the repaint. Action mode and view are then set from
        ' numeric enum values, and ZoomFit runs last so its extent includes every entity added
        ' above.
        ViewportLayout1Detail.Entities.Regen()
        ViewportLayout1Detail.Invalidate()

        ViewportLayout1Detail.ActionMode = CType(9, devDept.Eyeshot.actionType)
        ViewportLayout1Detail.SetView(CType(4, devDept.Eyeshot.viewType))
        ViewportLayout1Detail.ZoomFit()

    End Sub

End Class
