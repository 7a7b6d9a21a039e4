Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

#Region "drawareaBackString"

    ''' <summary>
    ''' Draws the reference case, where the back panel fills the whole gap between bottom and top.
    ''' The top sits at z 981 and is 19 thick, so it ends at 1000. The bottom takes 0..19. The back
    ''' panel starts at 19 and is 962 high, so 19 + 962 = 981 meets the top's underside exactly. The
    ''' viewport is not cleared first, so these meshes are added to whatever it already holds.
    ''' </summary>
    Private Sub drawareaBackString()
        Dim box As Mesh
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ' An alpha of 55 out of 255 makes the aqua panels mostly see-through, so the red part
        ' between them stays visible.
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 8, 962, Mesh.natureType.Plain)
        ' With y 480 and a depth of 8, the back panel spans 480..488, which is 12 in from the rear
        ' edge of the 500-deep panels.
        box.Translate(250, 480, 19)
        box.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Front)
        ViewportLayout1.SetView(viewType.Trimetric)
    End Sub
    ''' <summary>
    ''' Shows the back panel stopping short of the top. It is 762 high from z 19, so it ends at 781
    ''' and leaves a 200 gap below the top's underside at 981.
    ''' </summary>
    Private Sub drawareaBackTopString()
        Dim box As Mesh
        Dim arrowMesh As Entity

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 8, 762, Mesh.natureType.Plain)
        box.Translate(250, 480, 19)
        box.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)


        ' The arrow sits on the rear face (y 500) at x 750, just under the top at z 980, and
        ' points down (-Z) into the 200 gap.
        arrowMesh = Mesh.CreateArrow(New Point3D(250 + 500, 500, 980), New Vector3D(0, 0, -1), 20, 150, 30, 50, 12, Mesh.natureType.Plain, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrowMesh, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Isometric)
    End Sub
    ''' <summary>
    ''' Shows the back panel lifted off the bottom. Translated to z 219 with height 762, it spans
    ''' 219..981, touching the top and leaving a 200 gap above the bottom's upper face at 19.
    ''' </summary>
    Private Sub drawareaBackBottomString()
        Dim box As Mesh
        Dim arrowMesh As Entity


        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 8, 762, Mesh.natureType.Plain)
        box.Translate(250, 480, 219)
        box.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)


        ' The arrow starts at z 20, just above the bottom panel, and points up (+Z) into the gap.
        arrowMesh = Mesh.CreateArrow(New Point3D(250 + 500, 500, 20), New Vector3D(0, 0, 1), 20, 150, 30, 50, 12, Mesh.natureType.Plain, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrowMesh, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Isometric)
    End Sub
    ''' <summary>
    ''' Shows the back panel shortened at the left end. At width 1050 and x 450 it covers 450..1500,
    ''' leaving 250..450 open within panels that span 250..1500.
    ''' </summary>
    Private Sub drawareaBackLeftString()
        Dim box As Mesh
        Dim arrowMesh As Entity

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1050, 8, 962, Mesh.natureType.Plain)
        box.Translate(450, 480, 19)
        box.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)


        ' The arrow starts at the panels' left edge (x 250), at mid-height z 500, and points +X
        ' across the open strip.
        arrowMesh = Mesh.CreateArrow(New Point3D(250, 500, 500), New Vector3D(1, 0, 0), 20, 150, 30, 50, 12, Mesh.natureType.Plain, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrowMesh, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Isometric)
    End Sub
    ''' <summary>
    ''' Uses the same 1050 width but keeps x at 250, so the panel covers 250..1300 and the open
    ''' strip is 1300..1500 on the right.
    ''' </summary>
    Private Sub drawareaBackRightString()
        Dim box As Mesh
        Dim arrowMesh As Entity

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1050, 8, 962, Mesh.natureType.Plain)
        box.Translate(250, 480, 19)
        box.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)


        ' 250 + 1250 = 1500 is the panels' right edge, and the arrow points back along -X into the
        ' strip.
        arrowMesh = Mesh.CreateArrow(New Point3D(250 + 1250, 500, 500), New Vector3D(-1, 0, 0), 20, 150, 30, 50, 12, Mesh.natureType.Plain, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrowMesh, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Isometric)
    End Sub

    ''' <summary>
    ''' Connector preview. Here the back panel is 19 thick (y 480..499) and drawn in the same
    ''' translucent aqua as the other panels, so only the red pins stand out. Each pin is placed at
    ''' y 490, inside that thickness.
    ''' </summary>
    Private Sub drawareaBackConnectorsString()

        Dim box As Mesh

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 19, 962, Mesh.natureType.Plain)
        box.Translate(250, 480, 19)
        box.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        '左上连接器
        box = Mesh.CreateCylinder(8, 30, 8)
        ' z 9 is halfway through the bottom panel's 0..19 thickness, and x 500 is 250 in from the
        ' left edge at 250.
        box.Translate(250 + 250, 480 + 10, 9)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        '右上连接器
        box = Mesh.CreateCylinder(8, 30, 8)
        ' 250 + 500 * 2 = 1250, which is 250 in from the right edge at 1500 and mirrors the pin at
        ' x 500.
        box.Translate(250 + 500 * 2, 480 + 10, 9)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        '左下连接器
        box = Mesh.CreateCylinder(8, 30, 8)
        ' z 960 is 21 below the top panel's underside at 981.
        box.Translate(250 + 250, 480 + 10, 960)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        '右下连接器
        box = Mesh.CreateCylinder(8, 30, 8)
        box.Translate(250 + 500 * 2, 480 + 10, 960)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        '左前连接器
        box = Mesh.CreateCylinder(8, 30, 8)
        ' The half turn about Y is applied before Translate, so it turns the pin about the origin
        ' and the translate alone sets where it ends up. Reversing the order would swing the
        ' placed pin around the origin to negative X and Z.
        box.Rotate(Math.PI, New Vector3D(0, 1, 0))
        ' x 240 is 10 left of the panels' left edge at 250, and z 200 and 800 place the two pins
        ' at different heights.
        box.Translate(240, 480 + 10, 200)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        '右前连接器
        box = Mesh.CreateCylinder(8, 30, 8)
        box.Rotate(Math.PI, New Vector3D(0, 1, 0))
        box.Translate(240, 480 + 10, 800)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Isometric)
    End Sub

    ''' <summary>
    ''' The only method here that clears the viewport first, so it replaces any earlier preview
    ''' instead of adding to it. Every panel is shifted to x 19 to leave room for 19-wide pieces at
    ''' x 0..19, and the two "zb" panels at z 300 and 700 split the height between bottom and top.
    ''' </summary>
    Private Sub drawareaOpenAreaString()
        ViewportLayout1.Entities.Clear()

        Dim box As Mesh
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(19, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(19, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(19, 0, 300)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.Plain)
        box.Translate(19, 0, 700)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(55, Color.Aqua))

        ' The first "sl" piece runs from z 0 to 319, which is the upper face of the lower "zb"
        ' (300 + 19).
        box = Mesh.CreateBox(19, 500, 319, Mesh.natureType.Plain)
        box.Translate(0, 0, 0)
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = Mesh.CreateBox(19, 500, 319, Mesh.natureType.Plain)
        ' The second "sl" piece starts at z 700, level with the underside of the upper "zb".
        box.Translate(0, 0, 700)
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Isometric)
    End Sub
#End Region

End Class
