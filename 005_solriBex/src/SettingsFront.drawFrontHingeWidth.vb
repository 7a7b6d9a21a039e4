Imports System.Data.OleDb
Imports DevComponents.DotNetBar
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft.Json
Imports RestSharp

Partial Public Class SettingsFront

    Inherits System.Windows.Forms.Form

    Private Sub drawFrontHingeAddHingeWidth()
        ' The box starts at the origin and is moved so the panel spans X 760 to 1490, Y -19 to 0
        ' and Z 5 to 990, with Y 0 as its back face.
        Dim box As Mesh = Mesh.CreateBox(730, 19, 985)
        box.Translate(760, -19, 5)
        box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Alpha 50 of 255 keeps the panel see-through so the bores drilled into its back stay
        ' visible.
        ViewportLayout1.Entities.Add(box, Color.FromArgb(50, 255, 0, 0))

        Dim HandleBox As Mesh = Mesh.CreateBox(8, 30, 128)
        ' The handle spans X 1450 to 1458 and Y -49 to -19, so it sits on the panel's front face
        ' near the right edge, from Z 822 to 950.
        HandleBox.Translate(1450, -49, 822)
        HandleBox.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(HandleBox, Color.Aqua)

        ' This arrow points toward -X and the one at X 1250 points toward +X; together they show
        ' the front growing sideways.
        Dim arrow As Mesh = Mesh.CreateArrow(New Point3D(1000, -30, 0), New Vector3D(-1, 0, 0), 20, 200, 30, 50)
        ViewportLayout1.Entities.Add(arrow, Color.Red)
        ' The cup bore has radius 17.5 and runs from Y -15 to 0, 15 deep into the 19 thick panel.
        ' Its centre at X 800 lies 40 in from the panel's left edge at 760.
        Dim cylinder As Mesh = Mesh.CreateCylinder(17.5, New Point3D(800, -15, 150), New Point3D(800, 0, 150))
        ViewportLayout1.Entities.Add(cylinder, Color.Red)
        ' Screw holes sit 25 left of the bore centre at X 775 and 16 above and below it, so 134
        ' and 166 for the hinge at Z 150.
        Dim cylinder1 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 134), New Point3D(775, 0, 134))
        ViewportLayout1.Entities.Add(cylinder1, Color.Red)
        Dim cylinder2 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 166), New Point3D(775, 0, 166))
        ViewportLayout1.Entities.Add(cylinder2, Color.Red)

        Dim arrow7 As Mesh = Mesh.CreateArrow(New Point3D(1250, -30, 0), New Vector3D(1, 0, 0), 20, 200, 30, 50)
        ViewportLayout1.Entities.Add(arrow7, Color.Red)
        ' The top hinge at Z 850 repeats the same bore and hole offsets; the three hinges are
        ' spaced 350 apart.
        Dim cylinder7 As Mesh = Mesh.CreateCylinder(17.5, New Point3D(800, -15, 850), New Point3D(800, 0, 850))
        ViewportLayout1.Entities.Add(cylinder7, Color.Red)
        Dim cylinder8 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 834), New Point3D(775, 0, 834))
        ViewportLayout1.Entities.Add(cylinder8, Color.Red)
        Dim cylinder9 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 866), New Point3D(775, 0, 866))
        ViewportLayout1.Entities.Add(cylinder9, Color.Red)

        Dim cylinder3 As Mesh = Mesh.CreateCylinder(17.5, New Point3D(800, -15, 500), New Point3D(800, 0, 500))
        ViewportLayout1.Entities.Add(cylinder3, Color.Red)
        Dim cylinder4 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 484), New Point3D(775, 0, 484))
        ViewportLayout1.Entities.Add(cylinder4, Color.Red)
        Dim cylinder5 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 516), New Point3D(775, 0, 516))
        ViewportLayout1.Entities.Add(cylinder5, Color.Red)

        ' The top view is applied last, so it is the camera the user ends up with.
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(viewType.Top)
    End Sub
    Private Sub drawFrontHingeMoveZ()
        Dim box As Mesh = Mesh.CreateBox(730, 19, 985)
        box.Translate(760, -19, 5)
        box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, Color.FromArgb(50, 255, 0, 0))

        Dim HandleBox As Mesh = Mesh.CreateBox(8, 30, 128)
        HandleBox.Translate(1450, -49, 822)
        HandleBox.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(HandleBox, Color.Aqua)

        ' Starting at the middle hinge height and pointing along +Z, this arrow shows the front
        ' shifting vertically.
        Dim arrow5 As Mesh = Mesh.CreateArrow(New Point3D(800, -30, 500), New Vector3D(0, 0, 1), 20, 200, 30, 50)
        ViewportLayout1.Entities.Add(arrow5, Color.Red)
        Dim cylinder As Mesh = Mesh.CreateCylinder(17.5, New Point3D(800, -15, 150), New Point3D(800, 0, 150))
        ViewportLayout1.Entities.Add(cylinder, Color.Red)
        Dim cylinder1 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 134), New Point3D(775, 0, 134))
        ViewportLayout1.Entities.Add(cylinder1, Color.Red)
        Dim cylinder2 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 166), New Point3D(775, 0, 166))
        ViewportLayout1.Entities.Add(cylinder2, Color.Red)

        Dim arrow7 As Mesh = Mesh.CreateArrow(New Point3D(1250, -30, 0), New Vector3D(1, 0, 0), 20, 200, 30, 50)
        ViewportLayout1.Entities.Add(arrow7, Color.Red)
        Dim cylinder7 As Mesh = Mesh.CreateCylinder(17.5, New Point3D(800, -15, 850), New Point3D(800, 0, 850))
        ViewportLayout1.Entities.Add(cylinder7, Color.Red)
        Dim cylinder8 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 834), New Point3D(775, 0, 834))
        ViewportLayout1.Entities.Add(cylinder8, Color.Red)
        Dim cylinder9 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 866), New Point3D(775, 0, 866))
        ViewportLayout1.Entities.Add(cylinder9, Color.Red)

        Dim cylinder3 As Mesh = Mesh.CreateCylinder(17.5, New Point3D(800, -15, 500), New Point3D(800, 0, 500))
        ViewportLayout1.Entities.Add(cylinder3, Color.Red)
        Dim cylinder4 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 484), New Point3D(775, 0, 484))
        ViewportLayout1.Entities.Add(cylinder4, Color.Red)
        Dim cylinder5 As Mesh = Mesh.CreateCylinder(4, New Point3D(775, -15, 516), New Point3D(775, 0, 516))
        ViewportLayout1.Entities.Add(cylinder5, Color.Red)

        ' The views are applied in the same order as in drawFrontHingeAddHingeWidth, so both
        ' previews open on the top view.
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(viewType.Top)
    End Sub
End Class
