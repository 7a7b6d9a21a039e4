Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class SettingsArea

    ''' <summary>The area whose settings the dialog shows (fillList picks it from the tree).</summary>
    Dim useNTCA As cabArea
    ''' <summary>Number of setting rows and the first row of the cabinet part of the grid.</summary>
    Dim maxRows As Integer
    Dim minCabinetRow As Integer

    ' Sketches of the help viewport, on the same four-panel cabinet (x 250 to 1500, depth 500,
    ' height 1000) as the other sketches of this dialog.

    Private Sub drawSketchCabinet()
        For Each z As Double In {981, 0, 250, 750}
            Dim msh As Mesh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
            msh.Translate(250, 0, z)
            msh.EntityData = New partDetails(0, 0, If(z = 981, "top", If(z = 0, "bottom", "zb")), 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)
        Next
    End Sub

    ''' <summary>
    ''' Width of an area: two uprights at x 250 and 1481 and two arrows pointing away from each
    ''' other at mid-width, seen from the front.
    ''' </summary>
    Private Sub drawWidth()
        For Each x As Double In {250, 1481}
            Dim msh As Mesh = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
            msh.Translate(x, 0, 0)
            msh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)
        Next
        ViewportLayout1.Entities.Add(Mesh.CreateArrow(New Point3D(895, 10, 500), New Vector3D(1, 0, 0), 20, 530, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None), 0, Color.Red)
        ViewportLayout1.Entities.Add(Mesh.CreateArrow(New Point3D(855, 10, 500), New Vector3D(-1, 0, 0), 20, 530, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None), 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)
    End Sub

    ''' <summary>
    ''' Overlap of the front over the cabinet edge: the cabinet, a red front 19 in front of it,
    ''' and an arrow at the edge in question pointing outwards.
    ''' </summary>
    Private Sub drawOverlapFront(arrowStart As Point3D, direction As Vector3D)
        drawSketchCabinet()
        Dim front As Mesh = Mesh.CreateBox(1250, 19, 1000, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        front.Translate(250, -19, 0)
        front.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(front, 0, Color.Red)
        ViewportLayout1.Entities.Add(Mesh.CreateArrow(arrowStart, direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None), 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)
    End Sub

    Private Sub drawOverlapFrontTop()
        drawOverlapFront(New Point3D(875, -30, 1000), New Vector3D(0, 0, 1))
    End Sub

    Private Sub drawOverlapFrontBottom()
        drawOverlapFront(New Point3D(875, -30, 0), New Vector3D(0, 0, -1))
    End Sub

    Private Sub drawOverlapFrontRight()
        drawOverlapFront(New Point3D(1500, -30, 500), New Vector3D(1, 0, 0))
    End Sub

    Private Sub drawOverlapFrontLeft()
        drawOverlapFront(New Point3D(250, -30, 500), New Vector3D(-1, 0, 0))
    End Sub

End Class
