Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Geometry
Partial Public Class SettingsArea
    Inherits Form

    ''' <summary>
    ''' Draws a cabinet with two shelves and three rows of seven shelf-pin holes in the left side,
    ''' plus an arrow measuring the third row's Y offset. The panel coordinates are the same as in
    ''' drawareaHolesDist and drawareaShelfDist, so switching previews keeps the cabinet in the same
    ''' place.
    ''' </summary>
    Private Sub drawareaHolesPosRow3()
        ' Clearing first makes this preview replace whatever another draw routine left, instead of
        ' stacking on top of it.
        ViewportLayout1.Entities.Clear()
        Dim myMesh As Mesh
        ' Box sizes are given along X, Y and Z: each panel is 1000 wide, 500 deep and 19 thick,
        ' built with 8 segments.
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        ' Moving by X 19 clears the left side's thickness, so panels run from X 19 to 1019; the
        ' top sits at Z 960 + 21 = 981 and spans 981 to 1000.
        myMesh.Translate(19, 0, (960 + 21))
        ' Every entity gets a partDetails whose only non-zero argument is its text label ("top",
        ' "bottom", "zb", "sl", "lr", "mf", "area").
        myMesh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Alpha 55 of 255 makes the panels mostly transparent, so the red holes and arrow drawn
        ' inside or behind them still show; all entities go to layer 0.
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        ' Shelves sit at Z 300 and 700, each spanning 19 upward, and bound the band where the hole
        ' rows are drawn.
        myMesh.Translate(19, 0, (0 + 300))
        myMesh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (0 + 700))
        myMesh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        ' Sides are 19 thick and 1019 tall from Z 0; the left covers X 0 to 19, and the right,
        ' moved to X 1019, covers 1019 to 1038.
        myMesh = Mesh.CreateBox(19, 500, 1019, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(0, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(19, 500, 1019, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(1000 + 19, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        ' For i from 0 to 6, each hole centre is at Z 380 + 32i, giving 380, 412, … 572. All of
        ' these lie between the lower shelf's upper face (319) and the upper shelf (700).
        For i As Integer = 0 To 6 Step 1
            myMesh = Mesh.CreateCylinder(4, 13, 8)
            ' A cylinder of radius 4 and height 13 starts along +Z, and turning it by π/2 about Y
            ' swings its axis onto +X, across the side panel's thickness.
            myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            ' At X 6 the hole runs from X 6 to 19: 13 deep into the 19-thick left side and open on
            ' its inner face. Y 50 puts this row 50 from the Y 0 edge.
            myMesh.Translate(6, 50, (380 + (i * 32)))
            myMesh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
            myMesh = Mesh.CreateCylinder(4, 13, 8)
            myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            ' The second row mirrors the first: Y 450 is 50 in from the Y 500 edge.
            myMesh.Translate(6, 450, (380 + (i * 32)))
            myMesh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
            myMesh = Mesh.CreateCylinder(4, 13, 8)
            myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            ' The third row is at Y 350 - 75 = 275, and the arrow below reuses the same
            ' expression.
            myMesh.Translate(6, (0 + (350 - 75)), (380 + (i * 32)))
            myMesh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        Next
        ' The arrow starts at the X 0, Y 0 corner at height 200, below the lower shelf, and points
        ' along +Y. Its 350 - 75 argument repeats the third row's offset, so it measures from the
        ' edge to that row.
        myMesh = Mesh.CreateArrow(New Point3D(0, 0, 0 + 200), New Vector3D(0, 1, 0), 20, (350 - 75), 30, 50, 12, 8, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        ' The axonometric view shows the side's depth and height together, so both the rows and
        ' the hole heights can be seen.
        ViewportLayout1.SetView(viewType.Axonometric)
    End Sub

    ''' <summary>
    ''' Uses the same cabinet and first two hole rows as drawareaHolesPosRow3 but leaves out the
    ''' third row; the arrow marks the vertical spacing between neighbouring holes.
    ''' </summary>
    Private Sub drawareaHolesDist()
        ViewportLayout1.Entities.Clear()
        Dim myMesh As Mesh
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (960 + 21))
        myMesh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (0 + 300))
        myMesh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (0 + 700))
        myMesh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(19, 500, 1019, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(0, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(19, 500, 1019, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(1000 + 19, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        For i As Integer = 0 To 6 Step 1
            myMesh = Mesh.CreateCylinder(4, 13, 8)
            myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            myMesh.Translate(6, 50, (380 + (i * 32)))
            myMesh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
            myMesh = Mesh.CreateCylinder(4, 13, 8)
            myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            myMesh.Translate(6, 450, (380 + (i * 32)))
            myMesh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        Next
        ' The arrow starts at the lowest hole height, Z 380, and points up along +Z. Its 32
        ' argument equals the loop's pitch, so it spans one step, from 380 towards 412.
        myMesh = Mesh.CreateArrow(New Point3D(0, 32, 380), New Vector3D(0, 0, 1), 10, 32, 15, 25, 12, 8, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Axonometric)
    End Sub


    ''' <summary>
    ''' Identical cabinet and two hole rows; only the arrow differs, and it marks the shelf
    ''' position.
    ''' </summary>
    Private Sub drawareaShelfDist()
        ViewportLayout1.Entities.Clear()
        Dim myMesh As Mesh
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (960 + 21))
        myMesh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (0 + 300))
        myMesh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (0 + 700))
        myMesh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(19, 500, 1019, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(0, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(19, 500, 1019, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(1000 + 19, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        For i As Integer = 0 To 6 Step 1
            myMesh = Mesh.CreateCylinder(4, 13, 8)
            myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            myMesh.Translate(6, 50, (380 + (i * 32)))
            myMesh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
            myMesh = Mesh.CreateCylinder(4, 13, 8)
            myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            myMesh.Translate(6, 450, (380 + (i * 32)))
            myMesh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        Next
        ' The arrow begins at Z 700, the lower face of the upper shelf, at the X 0 corner and
        ' points along +X; its size arguments are copied from the hole-spacing arrow.
        myMesh = Mesh.CreateArrow(New Point3D(0, 0, 0 + 700), New Vector3D(1, 0, 0), 10, 32, 15, 25, 12, 8, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Axonometric)
    End Sub

    ''' <summary>
    ''' Draws the cabinet without hole rows, a translucent red block filling the gap between the
    ''' shelves, and a connector pair at the left end of each shelf, seen from the top.
    ''' </summary>
    Private Sub drawareaNoConnectorsString()
        ViewportLayout1.Entities.Clear()
        Dim myMesh As Mesh
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (960 + 21))
        myMesh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (0 + 300))
        myMesh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(1000, 500, 19, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (0 + 700))
        myMesh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        ' Height 381 lifted to Z 300 + 19 = 319, the lower shelf's upper face, ends at 319 + 381 =
        ' 700, exactly the upper shelf's lower face. It covers the full width from 19 to 1019 and
        ' the full depth.
        myMesh = Mesh.CreateBox(1000, 500, 381, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(19, 0, (300 + 19))
        myMesh.EntityData = New partDetails(0, 0, "area", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Red at alpha 55 sets this zone apart from the aqua panels while keeping the shelves
        ' behind it visible.
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Red))
        myMesh = Mesh.CreateBox(19, 500, 1019, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(0, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        myMesh = Mesh.CreateBox(19, 500, 1019, 8, Mesh.edgeStyleType.Sharp)
        myMesh.Translate(1000 + 19, 0, 0)
        myMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.FromArgb(55, Color.Aqua))
        ' The connector body (radius 8, height 13) stays upright along Z. At X 45 - 5 = 40, Y 50
        ' and Z 300 it spans 300 to 313, inside the lower shelf (300 to 319).
        myMesh = Mesh.CreateCylinder(8, 13, 8)
        myMesh.Translate((45 - 5), 50, (0 + 300))
        myMesh.EntityData = New partDetails(0, 0, "mf", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        ' The connector pin (radius 3, length 40) is turned onto +X and placed at X 0. It runs
        ' through the 19-thick left side to X 40, the body's centre, at Z 308 within the shelf.
        myMesh = Mesh.CreateCylinder(3, 40, 8)
        myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        myMesh.Translate((5 - 5), 50, (0 + 300 + 8))
        myMesh.EntityData = New partDetails(0, 0, "mf", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        ' The second body sits at Z 406 + 300 = 706, inside the upper shelf (700 to 719), with the
        ' same X and Y as the first.
        myMesh = Mesh.CreateCylinder(8, 13, 8)
        myMesh.Translate((45 - 5), 50, (406 + 300))
        myMesh.EntityData = New partDetails(0, 0, "mf", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        ' This pin sits at Z 711, 5 above its body's base, while the first pin sits 8 above; both
        ' stay within their shelf's 19 thickness.
        myMesh = Mesh.CreateCylinder(3, 40, 8)
        myMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        myMesh.Translate((5 - 5), 50, (406 + 300 + 5))
        myMesh.EntityData = New partDetails(0, 0, "mf", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myMesh, 0, Color.Red)
        ' Ends with the top view, whereas the other three previews use the axonometric view.
        ViewportLayout1.SetView(viewType.Top)
    End Sub

End Class
