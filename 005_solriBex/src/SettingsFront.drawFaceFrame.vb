Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class SettingsFront

    ' Sketches of the help viewport, drawn like drawFrameWidth: a 740 by 680 frame front at
    ' X 10 to 750, Z 320 to 1000, 19 in front of the cabinet.

    ''' <summary>
    ''' Face frame: the four frame pieces around the front opening.
    ''' </summary>
    Private Sub drawFaceFrame()
        For Each piece As Double() In {New Double() {10, 320, 70, 680}, New Double() {680, 320, 70, 680}, New Double() {80, 930, 600, 70}, New Double() {80, 320, 600, 70}}
            Dim m As Mesh = Mesh.CreateBox(piece(2), 19, piece(3), Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
            m.Translate(piece(0), -19, piece(1))
            m.EntityData = New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(m, 0, Color.Aqua)
        Next
        ViewportLayout1.SetView(viewType.Front)
    End Sub

    ''' <summary>
    ''' Frame divider: the face frame with a rail across the middle and an arrow at it.
    ''' </summary>
    Private Sub drawFrameDivider()
        drawFaceFrame()
        Dim rail As Mesh = Mesh.CreateBox(600, 19, 70, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        rail.Translate(80, -19, 625)
        rail.EntityData = New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(rail, 0, Color.Red)
        ViewportLayout1.Entities.Add(Mesh.CreateArrow(New Point3D(380, -30, 560), New Vector3D(0, 0, 1), 10, 30, 20, 50, 12, Mesh.natureType.Plastic), 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)
    End Sub

End Class
