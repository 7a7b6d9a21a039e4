Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a 1250-wide, 500-deep carcass with 19-thick boards: top at Z=981 (so its upper face is
    ''' at 1000), bottom at Z=0, and fixed aqua dividers at Z=250 and Z=750. Three red dividers at
    ''' Z=400, 525 and 650 sit evenly between those two, 125 apart, and are the highlighted part.
    ''' </summary>
    Private Sub drawNoHDivider()
        ' Width 19+1231 gives 1250, so boards span X=250 to 1500 after the translate. Every
        ' full-depth board spans Y=0 to 500.
        Dim box As Mesh = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 981)
        ' EntityData carries a partDetails whose string labels the board ("top", "bottom", "zb",
        ' "fr" in this class); the numeric arguments are all zero here.
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Layer index 0 for every entity; only the colour separates the highlighted part from the
        ' rest.
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 250)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 750)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 400)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 525)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 650)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Axonometric)
    End Sub

    ''' <summary>
    ''' Same carcass and divider heights as drawNoHDivider. Only the three red dividers differ: they
    ''' are made shallower instead of full depth.
    ''' </summary>
    Private Sub drawNoHDividerInterior()

        Dim box As Mesh = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 250)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 750)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ' Depth 500-20 with a Y shift of 20 makes the red board span Y=20 to 500. It ends flush
        ' with the other boards at Y=500 but stops 20 short of their Y=0 edge.
        box = Mesh.CreateBox(19 + 1231, 500 - 20, 19, 8, 2)
        box.Translate(250, 20, 400)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = Mesh.CreateBox(19 + 1231, 500 - 20, 19, 8, 2)
        box.Translate(250, 20, 525)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = Mesh.CreateBox(19 + 1231, 500 - 20, 19, 8, 2)
        box.Translate(250, 20, 650)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Axonometric)
    End Sub

    ''' <summary>
    ''' Only top and bottom are drawn, with the top in red. The Bottom view looks straight at the
    ''' top board's underside.
    ''' </summary>
    Private Sub drawTypeOfTop()
        Dim box As Mesh = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ViewportLayout1.SetView(viewType.Bottom)
    End Sub

    ''' <summary>
    ''' Mirror of drawTypeOfTop: same two boards and same view, but the bottom board is the red one.
    ''' </summary>
    Private Sub drawTypeOfBottom()
        Dim box As Mesh = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Bottom)
    End Sub

    ''' <summary>
    ''' The top is replaced by a 100-deep strip spanning Y=0 to 100, a rail along the Y=0 edge of
    ''' the carcass, shown in red.
    ''' </summary>
    Private Sub drawRailFrontType()
        Dim box As Mesh = Mesh.CreateBox(19 + 1231, 100, 19, 8, 2)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ViewportLayout1.SetView(viewType.Bottom)
    End Sub

    ''' <summary>
    ''' Same rail as drawRailFrontType, now aqua. Two red arrows above it mark its depth.
    ''' </summary>
    Private Sub drawRailFrontWidth()
        Dim box As Mesh = Mesh.CreateBox(19 + 1231, 100, 19, 8, 2)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ' The arrows sit at Z=1050, above the rail's upper face at 1000. One starts at Y=-100
        ' pointing +Y and the other at Y=200 pointing -Y, so they converge on the rail's Y=0..100
        ' band from both sides.
        Dim mplus As Mesh = Mesh.CreateArrow(New Point3D(750, -100, 1050), New Vector3D(0, 1, 0), 20, 70, 30, 30, 12, 8, 0)
        ViewportLayout1.Entities.Add(mplus, 0, Color.Red)

        mplus = Mesh.CreateArrow(New Point3D(750, 200, 1050), New Vector3D(0, -1, 0), 20, 70, 30, 30, 12, 8, 0)
        ViewportLayout1.Entities.Add(mplus, 0, Color.Red)

        ' The Back view looks along Y, the direction in which the arrows run.
        ViewportLayout1.SetView(viewType.Back)
    End Sub

    ''' <summary>
    ''' Same rail as drawRailFrontType but shifted to Y=400, so it spans Y=400 to 500 along the edge
    ''' where the full boards end.
    ''' </summary>
    Private Sub drawRailBackType()
        Dim box As Mesh = Mesh.CreateBox(19 + 1231, 100, 19, 8, 2)
        box.Translate(250, 400, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ViewportLayout1.SetView(viewType.Bottom)
    End Sub

    ''' <summary>
    ''' Back-rail counterpart of drawRailFrontWidth; the arrows move by the same 400 as the rail.
    ''' </summary>
    Private Sub drawRailBackWidth()
        Dim box As Mesh = Mesh.CreateBox(19 + 1231, 100, 19, 8, 2)
        box.Translate(250, 400, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ' Arrows start at Y=300 and Y=600, straddling the rail's Y=400..500 band in the same way
        ' the front arrows straddle 0..100.
        Dim mplus As Mesh = Mesh.CreateArrow(New Point3D(750, 300, 1050), New Vector3D(0, 1, 0), 20, 70, 30, 30, 12, 8, 0)
        ViewportLayout1.Entities.Add(mplus, 0, Color.Red)

        mplus = Mesh.CreateArrow(New Point3D(750, 600, 1050), New Vector3D(0, -1, 0), 20, 70, 30, 30, 12, 8, 0)
        ViewportLayout1.Entities.Add(mplus, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Back)
    End Sub


    ''' <summary>
    ''' Draws the carcass with aqua dividers at Z=250 and 750, then adds a red pair of fronts over
    ''' the opening between them. The grid's current value picks which of two placements is used.
    ''' </summary>
    Private Sub drawFronttype()
        Dim box As Mesh = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 250)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(19 + 1231, 500, 19, 8, 2)
        box.Translate(250, 0, 750)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ' Requires a current cell in the grid. Val turns non-numeric text into 0, so anything
        ' other than exactly 2 falls through to the Else layout.
        Dim a As Integer = CInt(Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value))

        ' Value 2: each front is 640 wide and 461 high, at Y=19 to 38, just behind the Y=0 face.
        ' Its Z range of 280..741 fits inside the opening between the lower divider's top (269)
        ' and the upper divider's underside (750), leaving gaps of 11 and 9.
        If a = 2 Then
            box = Mesh.CreateBox(19 + 621, 19, 461, 8, 2)
            box.Translate(250 - 15, 19, 280 + 0)
            box.EntityData = New partDetails(0, 0, "fr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Red)

            box = Mesh.CreateBox(19 + 621, 19, 461, 8, 2)
            ' The second front starts 640 further along X, at 875, so the pair runs from 235 to
            ' 1515. That overhangs the 250..1500 carcass by 15 on each side.
            box.Translate(250 - 15 + 640, 19, 280)
            box.EntityData = New partDetails(0, 0, "fr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Red)
        Else
            ' Other values: fronts are 496 high at Y=-19 to 0, in front of the Y=0 face. They
            ' cover Z=265..761, so they overlap the lower divider's top 4 units and the upper
            ' divider's bottom 11 units.
            box = Mesh.CreateBox(19 + 621, 19, 496, 8, 2)
            box.Translate(250 - 15, 0 - 19, 250 + 15)
            box.EntityData = New partDetails(0, 0, "fr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Red)

            box = Mesh.CreateBox(19 + 621, 19, 496, 8, 2)
            box.Translate(250 - 15 + 640, 0 - 19, 250 + 15)
            box.EntityData = New partDetails(0, 0, "fr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Red)
        End If

        ViewportLayout1.SetView(viewType.Axonometric)
    End Sub

End Class
