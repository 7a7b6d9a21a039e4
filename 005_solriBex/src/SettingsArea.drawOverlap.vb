Imports devDept
Imports devDept.Data
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Control
Imports devDept.Serialization

Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar
Imports RestSharp
Imports Newtonsoft.Json.Linq
Imports DevComponents.AdvTree
Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

#Region "Single Drawings"
    ''' <summary>
    ''' Builds a base cabinet of four panels: a top, a bottom and two shelves. Each is 1250 along X,
    ''' 500 deep along Y and 19 thick along Z. It then adds two arrows pointing away from each other
    ''' at mid-height. The right view makes the vertical spacing read as a height.
    ''' </summary>
    Private Sub drawHeight()

        '' add a top of cabinet

        Dim msh As Mesh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        ' CreateBox grows the box from the origin, so moving it to z 981 puts the top's upper face
        ' at 981 + 19 = 1000. The X offset of 250 makes every panel span x 250 to 1500, the edge
        ' the red uprights in the vertical-overlap sketches are placed against.
        msh.Translate(250, 0, 981)
        ' Each panel is tagged with a partDetails holding its name string ("top", "bottom", "zb",
        ' "ms") and zeros in every other argument.
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        ' msh is reused for each panel. Every CreateBox returns a new mesh, so reassigning msh
        ' leaves the mesh already added untouched. The bottom sits at z 0 to 19.
        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        ' The shelves sit at z 250 and 750, each 19 thick. With the top and bottom, they split the
        ' height into quarters. The arrows in the height and horizontal-overlap sketches aim at
        ' these levels.
        msh.Translate(250, 0, 250)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 750)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)



        '' draw arrow line
        Dim direction As New Vector3D(0, 0, 1)
        ' The upward arrow starts at z 520 and the downward one at z 480, leaving a 40 gap around
        ' z 500, the cabinet's mid-height. With a shaft of 180 plus a head of 50, each arrow is
        ' 230 long. The upward one therefore ends at z 750, where the upper shelf begins, and the
        ' downward one at z 250, where the lower shelf begins. At y 10 both arrows sit 10 behind
        ' the front face at y 0.
        Dim msh3d2 As Mesh = Mesh.CreateArrow(New Point3D(750, 10, 520), direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(msh3d2, 0, System.Drawing.Color.Red)



        direction = New Vector3D(0, 0, -1)
        Dim msh3d As Mesh = Mesh.CreateArrow(New Point3D(750, 10, 480), direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(msh3d, 0, System.Drawing.Color.Red)

        ' The right view looks along X, so the stacked panels show edge-on and the Z arrows stand
        ' upright between them.
        ViewportLayout1.SetView(viewType.Right)

    End Sub
    ''' <summary>
    ''' Draws the same four panels plus a red upright that is 19 wide, 100 deep and 1000 tall,
    ''' standing at the right end of the panels and in front of them. An arrow points forward. The
    ''' isometric view shows both depth and height at once.
    ''' </summary>
    Private Sub drawOverlapVerticalFront()

        '' add a top of cabinet

        Dim msh As Mesh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 981)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 250)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 750)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)



        '' draw arrow line


        msh = Mesh.CreateBox(19, 100, 1000, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        ' x 1500 to 1519 puts the upright flush against the panels' right end at x 1500. y -100 to
        ' 0 places it entirely in front of the front face at y 0. Its 1000 height matches the
        ' top's upper face.
        msh.Translate(1500, -100, 0)
        msh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Red)

        Dim direction As New Vector3D(0, -1, 0)
        ' The arrow starts at z 980, just under the upper face at 1000, and points along -Y,
        ' toward the side where the upright sits.
        Dim msh3d2 As Mesh = Mesh.CreateArrow(New Point3D(1500, 10, 980), direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(msh3d2, 0, System.Drawing.Color.Red)

        ViewportLayout1.SetView(viewType.Isometric)

    End Sub
    ''' <summary>
    ''' Mirrors the front sketch to the back. The upright moves to y 500 to 600, just behind the
    ''' panels' 500 depth. The arrow starts at y 510 and points +Y, and the view stays isometric.
    ''' </summary>
    Private Sub drawOverlapVerticalback()
        '' add a top of cabinet

        Dim msh As Mesh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 981)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 250)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 750)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)



        '' draw arrow line


        msh = Mesh.CreateBox(19, 100, 1000, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(1500, 500, 0)
        msh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Red)

        Dim direction As New Vector3D(0, 1, 0)
        Dim msh3d2 As Mesh = Mesh.CreateArrow(New Point3D(1500, 510, 980), direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(msh3d2, 0, System.Drawing.Color.Red)

        ViewportLayout1.SetView(viewType.Isometric)
    End Sub
    ''' <summary>
    ''' Keeps every panel 500 deep and flush. The only marker is an arrow at the upper shelf's
    ''' height, z 750, pointing along -Y. Viewed from the right, the setting is shown by the arrow
    ''' alone, with no panel moved.
    ''' </summary>
    Private Sub drawOverlapHorizontalFront()

        '' add a top of cabinet

        Dim msh As Mesh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 981)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 250)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 750)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)



        '' draw arrow line
        Dim direction As New Vector3D(0, -1, 0)
        ' The arrow starts at y 10, inside the 0 to 500 depth, so its head comes out through the
        ' front face.
        Dim msh3d2 As Mesh = Mesh.CreateArrow(New Point3D(750, 10, 750), direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(msh3d2, 0, System.Drawing.Color.Red)

        ViewportLayout1.SetView(viewType.Right)
    End Sub

    ''' <summary>
    ''' Same panels as the front sketch. The arrow starts at y 510, 10 beyond the back face, and
    ''' points +Y. The camera switches to the left view.
    ''' </summary>
    Private Sub drawOverlapHorizontalback()

        '' add a top of cabinet

        Dim msh As Mesh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 981)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 250)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 750)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)



        '' draw arrow line
        Dim direction As New Vector3D(0, 1, 0)
        Dim msh3d2 As Mesh = Mesh.CreateArrow(New Point3D(750, 510, 750), direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(msh3d2, 0, System.Drawing.Color.Red)

        ViewportLayout1.SetView(viewType.Left)
    End Sub

    ''' <summary>
    ''' The bottom is 600 deep and shifted to y -100, so it runs from -100 to 500. It sticks out 100
    ''' past the front face of the other panels, which stay at 0 to 500.
    ''' </summary>
    Private Sub drawOverlapHorizontalBottomFront()
        '' add a top of cabinet

        Dim msh As Mesh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 981)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        msh = Mesh.CreateBox(1250, 600, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, -100, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 250)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 750)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)



        '' draw arrow line
        Dim direction As New Vector3D(0, -1, 0)
        ' The arrow starts at y -110, 10 in front of the bottom's protruding edge. At z 10 it sits
        ' within the bottom's 0 to 19 thickness, and it points further forward.
        Dim msh3d2 As Mesh = Mesh.CreateArrow(New Point3D(750, -110, 10), direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(msh3d2, 0, System.Drawing.Color.Red)

        ViewportLayout1.SetView(viewType.Right)
    End Sub

    ''' <summary>
    ''' The bottom is 600 deep but starts at y 0, so it runs to 600 and protrudes 100 past the back
    ''' face at 500. The arrow starts at y 610, 10 beyond that edge, and points +Y. The left view is
    ''' used, as in the other back sketch.
    ''' </summary>
    Private Sub drawOverlapHorizontalBottomback()
        '' add a top of cabinet

        Dim msh As Mesh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 981)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        msh = Mesh.CreateBox(1250, 600, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 250)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 750)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)



        '' draw arrow line
        Dim direction As New Vector3D(0, 1, 0)
        Dim msh3d2 As Mesh = Mesh.CreateArrow(New Point3D(750, 610, 10), direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(msh3d2, 0, System.Drawing.Color.Red)

        ViewportLayout1.SetView(viewType.Left)
    End Sub

    ''' <summary>
    ''' The top is 600 deep and shifted to y -100, so it protrudes 100 in front of the shelves, as
    ''' the bottom does in drawOverlapHorizontalBottomFront.
    ''' </summary>
    Private Sub drawOverlapHorizontalTopFront()

        '' add a top of cabinet

        Dim msh As Mesh = Mesh.CreateBox(1250, 600, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, -100, 981)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        ' Here the bottom stays 500 deep at y 0 to 500, flush with the shelves, so only the top
        ' protrudes, at the front.
        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 250)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)


        msh = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.Sharp)
        msh.Translate(250, 0, 750)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)



        '' draw arrow line
        Dim direction As New Vector3D(0, -1, 0)
        ' The arrow starts at y -110, 10 in front of the top's front edge. At z 990 it sits in the
        ' middle of the top's 981 to 1000 thickness, and it points forward.
        Dim msh3d2 As Mesh = Mesh.CreateArrow(New Point3D(750, -110, 990), direction, 20, 180, 30, 50, 12, Mesh.natureType.RuledGlossy, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(msh3d2, 0, System.Drawing.Color.Red)

        ViewportLayout1.SetView(viewType.Right)
    End Sub

#End Region
End Class
