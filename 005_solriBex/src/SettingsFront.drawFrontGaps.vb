Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Camera
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Serialization

Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

    '##############################################################################################################################################################################################################
    '													FromSettings
    '##############################################################################################################################################################################################################
    Private Sub drawFrontDrawerHeight()

        Dim baseLarge As Double = 500
        Dim basesmall As Double = 200

        Dim numDrawer As Integer
        ' Val reads only the leading numeric text (for example "3 x" gives 3, and text that is not
        ' a number gives 0), and Int then truncates the result. This needs a current cell; if
        ' CurrentCell is Nothing the access throws.
        numDrawer = Int(Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value))

        ' CreateBox takes X width, Y depth and Z height, so this box is 700 wide, 450 deep
        ' (baseLarge - 50) and 200 tall (basesmall). The translation places it at Z 425 to 625.
        Dim bott As Mesh = Mesh.CreateBox(700, baseLarge - 50, basesmall, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(29, 0, 425)
        bott.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)
        ' The entity just added is the last one in the list, so Count - 1 reaches it and makes it
        ' non-selectable.
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' The arrow starts 30 in front of the box at its bottom edge and points up. Its shaft is
        ' basesmall - 50 = 150 and its cone is 50, so the total of 200 matches the box height
        ' exactly, from Z 425 to 625.
        bott = Mesh.CreateArrow(New Point3D(500, -30, 425), New Vector3D(0, 0, 1), 20, basesmall - 50, 30, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(bott, 0, Color.Red)

        ' The front view looks along Y, so the vertical Z height the arrow measures shows up
        ' directly.
        ViewportLayout1.SetView(viewType.Front)
    End Sub

    Private Sub drawOneFrontDrawer()

        Dim baseLarge As Double = 500
        Dim basesmall As Double = 200

        Dim numDrawer As Integer
        numDrawer = Int(Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value))

        ' Three identical 200-tall boxes stacked at Z 25, 425 and 725 occupy 25 to 225, 425 to 625
        ' and 725 to 925.
        Dim body1 As Mesh = Mesh.CreateBox(700, baseLarge - 50, basesmall, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        body1.Translate(29, 0, 25)
        body1.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(body1, 0, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        body1 = Mesh.CreateBox(700, baseLarge - 50, basesmall, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        body1.Translate(29, 0, 425)
        body1.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(body1, 0, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        body1 = Mesh.CreateBox(700, baseLarge - 50, basesmall, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        body1.Translate(29, 0, 725)
        body1.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(body1, 0, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' VB's And does not short-circuit, so checkVersionOK is always called, even when the row
        ' 27 value is not 1. When both tests hold, one front covers all three boxes; otherwise
        ' each box gets its own front.
        If cabMath.valFromString(DataGridView1.Item(1, 27).Value) = 1 And cabMath.checkVersionOK(202305) Then
            ' The single front is 990 tall and, after the move, spans Z 5 to 995. Its Y range of
            ' -20 to -1 puts it just in front of the boxes, which start at Y 0.
            body1 = Mesh.CreateBox(750, 19, 990, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
            body1.Translate(5, -20, 5)
            body1.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
            ' An alpha of 100 out of 255 makes the fronts translucent so the drawer boxes behind
            ' them stay visible.
            ViewportLayout1.Entities.Add(body1, 0, Color.FromArgb(100, 0, 255, 255))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        Else
            ' The three separate fronts span Z 5 to 415, 410 to 710 and 710 to 1000.
            body1 = Mesh.CreateBox(750, 19, 410, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
            body1.Translate(5, -20, 5)
            body1.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(body1, 0, Color.FromArgb(100, 0, 255, 255))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

            body1 = Mesh.CreateBox(750, 19, 300, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
            body1.Translate(5, -20, 410)
            body1.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(body1, 0, Color.FromArgb(100, 0, 255, 255))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

            body1 = Mesh.CreateBox(750, 19, 290, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
            body1.Translate(5, -20, 710)
            body1.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(body1, 0, Color.FromArgb(100, 0, 255, 255))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        End If

        ViewportLayout1.SetView(viewType.Front)
    End Sub

    Private Sub drawFrontDrawerDepth()

        Dim baseLarge As Double = 500
        Dim basesmall As Double = 200

        Dim numDrawer As Integer
        numDrawer = Int(Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value))

        Dim bott As Mesh = Mesh.CreateBox(700, baseLarge - 50, basesmall, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(29, 0, 425)
        bott.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' The arrow runs just above the box top (625 + 50 = 675) along +Y. Its shaft of baseLarge
        ' - 100 = 400 plus a 50 cone gives 450, which is the box depth. Starting at Y -30, the tip
        ' ends at Y 420.
        bott = Mesh.CreateArrow(New Point3D(500, -30, 425 + basesmall + 50), New Vector3D(0, 1, 0), 20, baseLarge - 100, 30, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(bott, 0, Color.Red)

        ' The top view looks down Z, so the Y depth lies flat on screen.
        ViewportLayout1.SetView(viewType.Top)
    End Sub

    Private Sub drawFrontGapBottom()
        ' The shaft is 100 and the cone 50, so the arrow runs from Z -150 upward and its tip stops
        ' at Z 0. This scene draws only the arrow.
        Dim arr As Mesh = Mesh.CreateArrow(New Point3D(400, -30, -150), New Vector3D(0, 0, 1), 10, 100, 20, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)
    End Sub

    Private Sub drawFrontGapTop()
        ' The arrow points down from Z 1150, and its 150 total length puts the tip at Z 1000.
        Dim arr As Mesh = Mesh.CreateArrow(New Point3D(400, -30, 1150), New Vector3D(0, 0, -1), 10, 100, 20, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)
    End Sub

    Private Sub drawFrontGapLeft()
        ' The arrow runs along +X from -150, so its tip stops at X 0.
        Dim arr As Mesh = Mesh.CreateArrow(New Point3D(-150, -30, 500), New Vector3D(1, 0, 0), 10, 100, 20, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)
    End Sub

    Private Sub drawFrontGapRight()
        ' The arrow points toward -X from 900, so its tip stops at X 750.
        Dim arr As Mesh = Mesh.CreateArrow(New Point3D(900, -30, 850), New Vector3D(-1, 0, 0), 10, 100, 20, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)
    End Sub

    Private Sub drawFrontGapInside()

        ' The upper front spans Z 320 to 990 and the lower one 10 to 310, which leaves a 10 gap
        ' between 310 and 320.
        Dim front As Mesh = Mesh.CreateBox(730, 19, 670, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        front.Translate(10, -19, 320)
        front.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(front, 0, Color.Aqua)

        ' The 8 x 30 x 128 handle sits at Y -49 to -19, directly on the front face, which starts
        ' at Y -19.
        Dim handle As Mesh = Mesh.CreateBox(8, 30, 128, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        handle.Translate(700, -49, 822)
        handle.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(handle, 0, Color.Aqua)

        Dim drv As Mesh = Mesh.CreateBox(730, 19, 300, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        drv.Translate(10, -19, 10)
        drv.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(drv, 0, Color.Aqua)

        handle = Mesh.CreateBox(8, 30, 128, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        handle.Translate(700, -49, 122)
        handle.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(handle, 0, Color.Aqua)

        ' The two arrows meet at the gap from opposite sides. The downward one from Z 470 has its
        ' tip at 320, and the upward one from 160 has its tip at 310.
        Dim arr As Mesh = Mesh.CreateArrow(New Point3D(375, -30, 470), New Vector3D(0, 0, -1), 10, 100, 20, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)

        arr = Mesh.CreateArrow(New Point3D(375, -30, 160), New Vector3D(0, 0, 1), 10, 100, 20, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Front)
    End Sub

    Private Sub drawFrontGap2MS()
        ' The two fronts are 720 wide and span X 10 to 730 and 750 to 1470, with a 20 gap between
        ' them.
        Dim bott As Mesh = Mesh.CreateBox(720, 19, 990, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(10, -19, 10)
        bott.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        ' Two 40-wide, 500-deep boxes sit side by side at X 700 to 740 and 740 to 780. A thin
        ' translucent 2-wide plate at X 739 to 741 marks the line between them and reaches out to
        ' Y -50.
        bott = Mesh.CreateBox(40, 500, 1005, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(700, 0, 3)
        bott.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        bott = Mesh.CreateBox(40, 500, 1005, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(740, 0, 3)
        bott.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        bott = Mesh.CreateBox(2, 550, 1005, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(739, -50, 3)
        bott.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.FromArgb(100, 0, 255, 255))


        bott = Mesh.CreateBox(720, 19, 990, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(750, -19, 10)
        bott.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        ' Shaft 70 plus cone 30 gives each arrow a length of 100. The arrow from 630 ends at X 730
        ' and the one from 840 ends at X 740.
        Dim arr As Mesh = Mesh.CreateArrow(New Point3D(630, -20, 500), New Vector3D(1, 0, 0), 10, 70, 20, 30, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)

        arr = Mesh.CreateArrow(New Point3D(840, -20, 500), New Vector3D(-1, 0, 0), 10, 70, 20, 30, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)


        ViewportLayout1.SetView(viewType.Top)
    End Sub

    Private Sub drawFrontDistInlay()
        ' The front is moved to Y 10 to 29, so it sits 10 behind the Y 0 plane, in contrast to the
        ' other scenes, where fronts stand in front of it.
        Dim bott As Mesh = Mesh.CreateBox(700, 19, 650, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(10, 10, 320)
        bott.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        ' The handle spans Y -20 to 10, so its back touches the set-back front face at Y 10.
        bott = Mesh.CreateBox(8, 30, 128, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(700, -20, 822)
        bott.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        ' The arrow points along +Y from -30, and its 30 shaft plus 50 cone place the tip at Y 50,
        ' across the inset.
        Dim arr As Mesh = Mesh.CreateArrow(New Point3D(50, -30, 470), New Vector3D(0, 1, 0), 10, 30, 20, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)

        ' The bottom view puts the Y offset of the set-back front on screen.
        ViewportLayout1.SetView(viewType.Bottom)
    End Sub

    Private Sub drawFrameWidth()
        ' Two 70-wide stiles span X 10 to 80 and 680 to 750, both over Z 320 to 1000. Two 600-wide
        ' rails fill X 80 to 680 at the top (Z 930 to 1000) and at the bottom (Z 320 to 390).
        Dim bott As Mesh = Mesh.CreateBox(70, 19, 680, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(10, -19, 320)
        bott.EntityData = New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        bott = Mesh.CreateBox(70, 19, 680, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(680, -19, 320)
        bott.EntityData = New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        bott = Mesh.CreateBox(600, 19, 70, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(80, -19, 930)
        bott.EntityData = New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        bott = Mesh.CreateBox(600, 19, 70, Mesh.natureType.Plastic, Mesh.edgeStyleType.TrianglesEdges)
        bott.Translate(80, -19, 320)
        bott.EntityData = New partDetails(0, 0, "frame", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(bott, 0, Color.Aqua)

        ' The arrow starts at the left stile's outer edge, X 10, and runs along +X across the
        ' stile width.
        Dim arr As Mesh = Mesh.CreateArrow(New Point3D(10, -30, 470), New Vector3D(1, 0, 0), 10, 30, 20, 50, 12, Mesh.natureType.Plastic)
        ViewportLayout1.Entities.Add(arr, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Front)
    End Sub

End Class
