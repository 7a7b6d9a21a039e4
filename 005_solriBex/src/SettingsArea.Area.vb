Imports devDept.Eyeshot.Entities

Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a cabinet with two inner shelves and three red panels of equal height in front of it,
    ''' seen from the left so that the panel heights can be compared.
    ''' </summary>
    Private Sub drawareaEqualFrontHeight()
        ' Clearing first means this sketch replaces whatever an earlier call left in the viewport
        ' instead of overlapping it.
        ViewportLayout1.Entities.Clear()
        Dim partMain As devDept.Eyeshot.Entities.Mesh
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The 19 x offset starts the board inside the left side, and z 981 plus the 19 thickness
        ' puts its upper face at 1000.
        partMain.Translate(19, 0, 981)
        partMain.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ' An alpha of 55 out of 255 makes the board mostly transparent, so parts behind it stay
        ' visible in the sketch.
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(19, 0, 0)
        partMain.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The shelves sit at z 330 and z 670, which splits the 19..981 interior roughly into
        ' thirds.
        partMain.Translate(19, 0, 330)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(19, 0, 670)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        'Side
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1019, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The sides are 1019 tall and placed at x 0 and x 1000, so the horizontal boards between
        ' them start at x 19.
        partMain.Translate(0, 0, 0)
        partMain.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1019, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(1000, 0, 0)
        partMain.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))
        'End of Side


        'area
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 19, 333, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' Each panel is 333 tall at y -19, just in front of the box's front face at y 0, and its
        ' bottom sits 5 above z 0.
        partMain.Translate(19, -19, 5)
        partMain.EntityData = New partDetails(0, 0, "area", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Red))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 19, 333, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The starts 5, 343 and 681 step by 338 (333 plus 5), leaving an equal 5-unit gap between
        ' panels, for example 5..338 then 343..676.
        partMain.Translate(19, -19, 343)
        partMain.EntityData = New partDetails(0, 0, "area", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Red))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 19, 333, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(19, -19, 681)
        partMain.EntityData = New partDetails(0, 0, "area", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Red))
        'end of area

        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Left)

    End Sub
    ''' <summary>
    ''' Draws a cabinet whose two shelves and two pairs of middle uprights form compartments, with
    ''' red rails at the front of each, seen from the top right.
    ''' </summary>
    Private Sub drawareaAddBackLevelString()
        ViewportLayout1.Entities.Clear()
        Dim partMain As devDept.Eyeshot.Entities.Mesh
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(19, 0, 981)
        partMain.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(19, 0, 0)
        partMain.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The shelves span z 300..319 and z 700..719, and the uprights and rails below are sized
        ' against these faces.
        partMain.Translate(19, 0, 300)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(19, 0, 700)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        'Side
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1019, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(0, 0, 0)
        partMain.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1019, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(1000, 0, 0)
        partMain.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))
        'End of Side

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 381, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The uprights are 381 tall from z 319, so they fill exactly the gap up to the next
        ' shelf's underside at 700 (319 + 381).
        partMain.Translate(300, 0, 319)
        partMain.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 381, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(700, 0, 319)
        partMain.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        'Rail
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(262, 8, 381, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The rails are 8 deep at the front face (y 0..8) and 381 tall, matching the uprights. In
        ' x they cover 19..281, 319..681 and 719..981, ending 19 short of each 281- or 381-wide
        ' compartment.
        partMain.Translate(19, 0, 319)
        partMain.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Alpha 255 makes the rails fully opaque, unlike the translucent aqua boards, so they
        ' stand out.
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(255, Color.Red))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(362, 8, 381, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(319, 0, 319)
        partMain.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(255, Color.Red))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(262, 8, 381, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(719, 0, 319)
        partMain.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(255, Color.Red))
        'end of Rail

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 480, 281, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The upper uprights start at y 20 and are 480 deep, which leaves them set back 20 from
        ' the front and ending at the back face (500). They run from z 719 up to the top board's
        ' underside at 1000.
        partMain.Translate(300, 20, 719)
        partMain.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 480, 281, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(700, 20, 719)
        partMain.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(55, Color.Aqua))

        ' A single 962-wide rail (x 19..981) covers the whole upper section instead of one rail
        ' per compartment, and it is 262 tall (z 719..981).
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(962, 8, 262, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(19, 0, 719)
        partMain.EntityData = New partDetails(0, 0, "rw", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.FromArgb(255, Color.Red))

        ' The TopRight view shows the front rails and the uprights together.
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.TopRight)
    End Sub
    ''' <summary>
    ''' Draws a stepped-depth cabinet with no sides, with a red arrow at top level pointing from
    ''' front to back. It does not clear the viewport, so any existing entities remain.
    ''' </summary>
    Private Sub drawYDiffTop()

        Dim partMain As devDept.Eyeshot.Entities.Mesh
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' Depth runs along y: this top is 200 deep at y 300..500, so it sits against the back
        ' while the bottom covers the full 0..500.
        partMain.Translate(250, 300, 981)
        partMain.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Plain Color.Aqua is opaque here, unlike the alpha-55 boards in the drawarea sketches.
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        '    'Door

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(250, 0, 0)
        partMain.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 450, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The shelves get shallower going up: 450 deep from y 50, then 250 deep from y 250, and
        ' all of them end at the back at y 500.
        partMain.Translate(250, 50, 250)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        '    'End of Door

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 250, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(250, 250, 750)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        'Add Back Level 
        partMain = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(750, 10, 1000), New devDept.Geometry.Vector3D(0, 1, 0), 20, 250, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Red)

        ' The Top view looks down z, so the differing board depths and the arrow's y direction can
        ' be read directly.
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Top)
    End Sub
    ''' <summary>
    ''' Draws four equal 200-deep boards at the back (y 300..500) with a low arrow pointing back
    ''' toward them. Like drawYDiffTop, it appends without clearing.
    ''' </summary>
    Private Sub drawYDiffFront()
        Dim partMain As devDept.Eyeshot.Entities.Mesh
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(250, 300, 981)
        partMain.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The bottom uses the same y 300 offset as the top, so every board here has the same depth
        ' and position.
        partMain.Translate(250, 300, 0)
        partMain.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        '    'Door
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(250, 300, 250)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)


        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(250, 300, 750)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        'Add Back Level location
        partMain = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(750, 10, 20), New devDept.Geometry.Vector3D(0, 1, 0), 20, 250, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        ' The arrow above starts at z 20, just over the bottom's upper face at 19, and at y 10. It
        ' points along +y across the 290-unit gap to the boards.
        ViewportLayout1.Entities.Add(partMain, 0, Color.Red)

        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Top)
    End Sub
    ''' <summary>
    ''' Draws the mirror case of drawYDiffFront: four 200-deep boards flush with the front (y
    ''' 0..200) and an arrow coming from the back. It also appends without clearing.
    ''' </summary>
    Private Sub drawYDiffBack()
        Dim partMain As devDept.Eyeshot.Entities.Mesh
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(250, 0, 981)
        partMain.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        ' The zero y offset keeps each board at the front, leaving y 200..500 empty.
        partMain.Translate(250, 0, 0)
        partMain.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)


        '    'Door
        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(250, 0, 250)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        partMain = devDept.Eyeshot.Entities.Mesh.CreateBox(1250, 200, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, Mesh.edgeStyleType.TriangleEdge)
        partMain.Translate(250, 0, 750)
        partMain.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(partMain, 0, Color.Aqua)

        'Add Back Level
        partMain = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(750, 500, 1000), New devDept.Geometry.Vector3D(0, -1, 0), 20, 250, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        ' The arrow above starts at the back edge y 500 at top height 1000 and points along -y
        ' toward the boards, the reverse of drawYDiffTop's arrow.
        ViewportLayout1.Entities.Add(partMain, 0, Color.Red)

        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Top)
    End Sub

End Class
