Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Drawing
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.SuperGrid
Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Preview with no arrow: two blocks of seven holes in each of a front and a back row on the
    ''' left side panel, one block low (z 80 to 272) and one high (z 780 to 972).
    ''' </summary>
    Private Sub drawareaNoHolesString()
        ' Clearing first makes the routine replace the scene. Without it, switching between
        ' previews would stack a second carcass and its holes on top of the first.
        ViewportLayout1.Entities.Clear()
        ' The box is built at the origin, 1000 along X, 500 along Y and 19 along Z, then moved
        ' into place. Every panel below follows this create-then-translate pattern, reusing one
        ' Mesh variable.
        Dim TestBox1 As Mesh = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        ' Top panel: z runs from 981 to 1000, and x starts at 19 so it sits beside the left side
        ' panel, which occupies x 0 to 19.
        TestBox1.Translate(19, 0, 1000 - 19)
        ' The third partDetails argument labels the panel; every other argument here is zero.
        TestBox1.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Layer 0. Alpha 55 of 255 makes the panels mostly transparent, so the red hole cylinders
        ' inside the side panel stay visible.
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        ' Bottom panel, z 0 to 19.
        TestBox1.Translate(19, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        ' The two shelves reuse the same box lifted to z 300 and, in the next block, z 700, so
        ' they occupy z 300 to 319 and 700 to 719.
        TestBox1.Translate(19, 0, 300)
        TestBox1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 700)
        TestBox1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        ' Side panels are 19 wide, 500 deep and 1019 tall, standing from z 0. This one stays at
        ' the origin, spanning x 0 to 19.
        TestBox1 = Mesh.CreateBox(19, 500, 1000 + 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(0, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(19, 500, 1000 + 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        ' Right side panel, x 1019 to 1038.
        TestBox1.Translate(1000 + 19, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))
        ' Seven holes per block at a pitch of 32: i runs from 0 to 6, so the low block spans z 80
        ' + 0*32 = 80 to 80 + 6*32 = 272.
        For i As Integer = 0 To 6 Step 1
            ' Radius 4 gives a hole 8 across. The cylinder is 13 long and has 8 facets around its
            ' axis.
            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            ' A quarter turn about Y swings the cylinder's axis from +Z to +X, so it runs through
            ' the side panel's thickness. This must happen before Translate: Rotate turns about an
            ' axis through the origin and would otherwise swing an already placed cylinder away
            ' from the panel.
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            ' After the rotation the cylinder spans x 0 to 13. Shifting it by 6 puts it at x 6 to
            ' 19, ending at the inner face of the left side panel. A y of 50 sets the front row 50
            ' in from the front edge.
            TestBox1.Translate(6, 50, (80 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)

            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            ' Back row: y = 50 + 400 = 450, which is 50 in from the back edge of the 500-deep
            ' carcass.
            TestBox1.Translate(6, 50 + 400, (80 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)

            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            ' The upper block repeats the pattern 700 higher, at z 780 to 972, matching the upper
            ' shelf's offset.
            TestBox1.Translate(6, 50, (80 + 700 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)

            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            TestBox1.Translate(6, 50 + 400, (80 + 700 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)

        Next


        ' Resets the camera once the scene is rebuilt; all four previews end this way.
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Isometric)
    End Sub
    ''' <summary>
    ''' Same carcass with a single block of seven holes per row at z 380 to 572, plus an arrow in
    ''' front pointing back toward the front edge.
    ''' </summary>
    Private Sub drawareaHolesDistFrontString()
        ViewportLayout1.Entities.Clear()
        Dim TestBox1 As Mesh = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 1000 - 19)
        TestBox1.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 300)
        TestBox1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 700)
        TestBox1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(19, 500, 1000 + 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(0, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(19, 500, 1000 + 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(1000 + 19, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))
        For i As Integer = 0 To 6 Step 1
            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            ' The top hole sits at 380 + 6*32 = 572. This single block replaces the two blocks of
            ' the no-arrow preview.
            TestBox1.Translate(6, 50, (380 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)

            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            TestBox1.Translate(6, 50 + 400, (380 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)
        Next

        ' The arrow starts at y -200, at x 0 on the left side's outer face and at mid-height z
        ' 500. It points along +Y toward the front face at y 0. The numbers after the direction
        ' set the arrow's size, and it is drawn with no edge lines.
        Dim arrow1 As Mesh = Mesh.CreateArrow(New Point3D(0, -200, 500), New Vector3D(0, 1, 0), 20, 150, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrow1, 0, System.Drawing.Color.Red)

        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Isometric)
    End Sub
    ''' <summary>
    ''' Identical to the front variant, except the arrow sits behind the carcass and points forward.
    ''' </summary>
    Private Sub drawareaHolesDistBackString()
        ViewportLayout1.Entities.Clear()
        Dim TestBox1 As Mesh = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 1000 - 19)
        TestBox1.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 300)
        TestBox1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 700)
        TestBox1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(19, 500, 1000 + 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(0, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(19, 500, 1000 + 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(1000 + 19, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))
        For i As Integer = 0 To 6 Step 1
            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            TestBox1.Translate(6, 50, (380 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)

            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            TestBox1.Translate(6, 50 + 400, (380 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)
        Next

        ' The start y is 1000 - 300 = 700, which is 200 behind the back face at y 500. The
        ' direction -Y points toward that face.
        Dim arrow1 As Mesh = Mesh.CreateArrow(New Point3D(0, 1000 - 300, 500), New Vector3D(0, -1, 0), 20, 150, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrow1, 0, System.Drawing.Color.Red)


        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Isometric)
    End Sub
    ''' <summary>
    ''' Identical carcass and holes to the front variant; only the arrow changes, pointing down from
    ''' above.
    ''' </summary>
    Private Sub drawareaHolesDistTopString()
        ViewportLayout1.Entities.Clear()
        Dim TestBox1 As Mesh = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 1000 - 19)
        TestBox1.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 300)
        TestBox1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(19, 0, 700)
        TestBox1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(19, 500, 1000 + 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(0, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))

        TestBox1 = Mesh.CreateBox(19, 500, 1000 + 19, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.BoundingBox)
        TestBox1.Translate(1000 + 19, 0, 0)
        TestBox1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(TestBox1, 0, Color.FromArgb(55, Color.Aqua))
        For i As Integer = 0 To 6 Step 1
            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            TestBox1.Translate(6, 50, (380 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)

            TestBox1 = Mesh.CreateCylinder(4, 13, 8)
            TestBox1.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            TestBox1.Translate(6, 50 + 400, (380 + i * 32))
            TestBox1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(TestBox1, 0, Color.Red)
        Next

        ' Starts at x 0, y 0, z 800 and points along -Z, down the front edge of the left side
        ' panel's outer face.
        Dim arrow1 As Mesh = Mesh.CreateArrow(New Point3D(0, 0, 800), New Vector3D(0, 0, -1), 20, 150, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Smooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrow1, 0, System.Drawing.Color.Red)

        ' Isometric view again, so every variant is seen from the same angle.
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Isometric)
    End Sub
End Class
