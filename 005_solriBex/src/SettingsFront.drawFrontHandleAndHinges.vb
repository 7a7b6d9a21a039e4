' Builds schematic 3D preview pictures of a front panel, its handle and its hinges in the Eyeshot
' viewport ViewportLayout1, with one Sub for each picture. Each Sub creates boxes, arrows and
' cylinders at fixed coordinates and adds them to ViewportLayout1.Entities. Each Sub then leaves
' the camera in the front view. X runs across the panel, Z runs up and Y is depth. No Sub removes
' entities, so shapes already in the viewport stay and the new ones are added to them. Only
' drawFrontPosition and drawFrontHandle read input, taken from column 1 of the current
' DataGridView1 row.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports System.Windows.Forms

Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

#Region "Dawing"

    ''' <summary>
    ''' Draws two stacked fronts, each with a vertical handle, plus an arrow along the lower front's
    ''' height. The upper front spans Z 320 to 990 and the lower front spans Z 10 to 310, which
    ''' leaves a 10-unit gap between them.
    ''' </summary>
    Private Sub drawFrontHeight()

        Dim Height As Mesh = Mesh.CreateBox(730, 19.0, 670, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        ' The Y offset -51 + 32 = -19 with a thickness of 19 places the panel between Y -19 and 0.
        ' Every front box in this file uses that same depth.
        Height.Translate(10, -51 + 32, 320)
        ' Only the panel boxes and handle boxes are tagged with partDetails. Arrows and cylinders
        ' get no EntityData.
        Height.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)

        ViewportLayout1.Entities.Add(Height, 0, Color.Aqua)

        Dim Handle As Mesh = Mesh.CreateBox(8, 30, 128.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        ' The handle box spans Y -49 to -19, so it sits directly on the panel's front face at Y
        ' -19. It spans X 700 to 708 and Z 822 to 950.
        Handle.Translate(700, -49, 822.0)
        Handle.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Handle, 0, Color.Aqua)

        Dim Height2 As Mesh = Mesh.CreateBox(730, 19.0, 300, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        Height2.Translate(10, -51 + 32, 10)
        Height2.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)

        ViewportLayout1.Entities.Add(Height2, 0, Color.Aqua)

        Handle = Mesh.CreateBox(8, 30, 128.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        Handle.Translate(700, -49, 122.0)
        Handle.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Handle, 0, Color.Aqua)

        ' X 375 is the centre of the 730-wide front placed at X 10 (10 + 730 / 2). The arrow
        ' starts at the lower front's bottom edge, Z 10, and points up. The shaft value 250 plus
        ' the 50 head-length value adds up to 300, the lower front's height.
        Dim arrowHeight As Mesh = Mesh.CreateArrow(New Point3D(375, -30, 10.0), New Vector3D(0, 0, 1.0), 20.0, 250.0, 30, 50.0, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(arrowHeight, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Isometric)
        ViewportLayout1.SetView(viewType.Front)
    End Sub

    ''' <summary>
    ''' Val turns the cell value into a number. An empty or non-numeric cell gives 0 and takes the
    ''' first branch. CurrentCell must be set, or reading RowIndex throws.
    ''' </summary>
    Private Sub drawFrontPosition()
        If Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 0 Then

            ' For a value of 0, the box is 741.5 by 980 at offset 10, so it covers X 10 to 751.5
            ' and Z 10 to 990.
            Dim PositionAtMid = Mesh.CreateBox(711.5 + 30, 19.0, 952 + 28, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
            PositionAtMid.Translate(10, -51 + 32, 10)
            PositionAtMid.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(PositionAtMid, 0, Color.Red)

        Else
            ' For any non-zero value, the box is 711.5 by 952 at offset 24, so it covers X 24 to
            ' 735.5 and Z 24 to 976. It therefore sits 14 units in from the other variant on every
            ' side.
            Dim PositionAtMid = Mesh.CreateBox(711.5, 19.0, 952, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
            PositionAtMid.Translate(24, -51 + 32, 24)
            PositionAtMid.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(PositionAtMid, 0, Color.Red)

        End If
        ViewportLayout1.SetView(viewType.Front)

    End Sub
    ''' <summary>
    ''' Column 1 selects a handle shape by value. A value of 0, and any value other than 1 to 4 (for
    ''' example 2.5 or 5), adds nothing and only resets the view.
    ''' </summary>
    Private Sub drawFrontHandle()
        If Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) <> 0 Then

            If Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 1 Then
                Dim Handle1 As Mesh = Mesh.CreateBox(8, 30, 8.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
                ' Value 1 draws an 8 by 8 block whose bottom is at Z 822 + 128 = 950, which is the
                ' top end of the standard vertical handle.
                Handle1.Translate(700, -49, 822.0 + 128.0)
                Handle1.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(Handle1, 0, Color.Red)

            ElseIf Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 2 Then
                Dim Handle1 As Mesh = Mesh.CreateBox(8, 30, 128.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
                ' Value 2 draws the same 128-high vertical bar that the other previews use,
                ' spanning Z 822 to 950.
                Handle1.Translate(700, -49, 822.0)
                Handle1.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(Handle1, 0, Color.Red)

            ElseIf Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 3 Then
                Dim Handle1 As Mesh = Mesh.CreateBox(128, 30, 8.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
                ' Value 3 draws a horizontal 128-wide bar spanning X 572 to 700, so its right end
                ' meets the X position of the vertical handle at Z 950.
                Handle1.Translate(700 - 128, -49, 822.0 + 128.0)
                Handle1.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(Handle1, 0, Color.Red)
            ElseIf Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 4 Then
                Dim Handle1 As Mesh = Mesh.CreateBox(750, 19, 50, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
                ' Value 4 draws a 750-wide, 50-high strip spanning X 0 to 750, Y -1 to 18 and Z
                ' 950 to 1000.
                Handle1.Translate(0, 0 - 1, 822.0 + 128.0)
                Handle1.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(Handle1, 0, Color.Red)
            End If


        End If
        ViewportLayout1.SetView(viewType.Front)

    End Sub
    Private Sub drawFrontHandleSize()
        ' The arrow starts at Z 822, the handle's lower end. The 78 shaft value plus the 50
        ' head-length value adds up to 128, the handle's height.
        Dim arrowHandleSize As Mesh = Mesh.CreateArrow(New Point3D(730, -30, 822), New Vector3D(0, 0, 1.0), 20.0, 78.0, 30, 50.0, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(arrowHandleSize, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)

    End Sub
    Private Sub drawFrontHandleDistHor()
        ' This arrow points in the -X direction from X 740 at Z 850.
        Dim arrowHandleDistHor As Mesh = Mesh.CreateArrow(New Point3D(730 + 10, -30, 850.0), New Vector3D(-1, 0, 0), 10.0, 100.0, 20, 50.0, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(arrowHandleDistHor, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)
    End Sub
    Private Sub drawFrontHandleDistVer()
        ' This arrow starts at X 600 (730 - 130) and Z 980 and points down.
        Dim arrowHandleDistVer As Mesh = Mesh.CreateArrow(New Point3D(730 - 130, -30, 1000 - 20), New Vector3D(0, 0, -1), 10.0, 100.0, 20, 50.0, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(arrowHandleDistVer, 0, Color.Red)
        ViewportLayout1.SetView(viewType.Front)
    End Sub
    ''' <summary>
    ''' The front here is shifted 750 along X to span X 760 to 1490 and Z 5 to 990, and the handle
    ''' moves by the same 750. The hinge and arrows stay near X 770 to 800, on the panel's left
    ''' edge.
    ''' </summary>
    Private Sub drawFrontHingeDistBottom()

        Dim MinDistHinge As Mesh = Mesh.CreateBox(730, 19.0, 985.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        MinDistHinge.Translate(760, -51 + 32, 5)
        MinDistHinge.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)

        ' An alpha of 50 out of 255 makes the panel mostly transparent, so the hinge cylinders
        ' drawn inside it show through.
        ViewportLayout1.Entities.Add(MinDistHinge, 0, Color.FromArgb(50, 255, 0, 0))

        Dim Handle As Mesh = Mesh.CreateBox(8, 30, 128.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        Handle.Translate(750 + 700, -49, 822.0)
        Handle.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Handle, 0, Color.Aqua)

        ' The arrow rises from Z 10 toward the hinge centre at Z 150. The 100 shaft value plus the
        ' 50 head-length value adds up to 150.
        Dim arrowHeight As Mesh = Mesh.CreateArrow(New Point3D(770, -30, 10.0), New Vector3D(0, 0, 1.0), 20.0, 100.0, 30, 50.0, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(arrowHeight, 0, Color.Red)

        ' The hinge cup is 35 in diameter (radius 17.5), centred at X 800 and Z 150. It runs from
        ' Y -15 to 0, which is 15 of the panel's 19-unit thickness.
        Dim TopHinge As Mesh = Mesh.CreateCylinder(35.0 * 0.5, New Point3D(800, -15, 150), New Point3D(800, 0, 150), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(TopHinge, 0, Color.Red)
        ' Two 8-diameter screw holes sit 25 units left of the cup centre, at X 775, and 16 units
        ' below and above it, at Z 134 and Z 166.
        Dim BottomForScrew As Mesh = Mesh.CreateCylinder(8.0 * 0.5, New Point3D(775, -15, 150 - 16), New Point3D(775, 0, 150 - 16), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(BottomForScrew, 0, Color.Red)

        Dim TopForSrew As Mesh = Mesh.CreateCylinder(8.0 * 0.5, New Point3D(775, -15, 150 + 16), New Point3D(775, 0, 150 + 16), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(TopForSrew, 0, Color.Red)


        ViewportLayout1.SetView(viewType.Isometric)
        ViewportLayout1.SetView(viewType.Front)

    End Sub
    ''' <summary>
    ''' This Sub mirrors drawFrontHingeDistBottom about Z 1000. The hinge sits at Z 850 (1000 -
    ''' 150), and the arrow points down from Z 990.
    ''' </summary>
    Private Sub drawFrontHingeDistTop()

        Dim MinDistHinge As Mesh = Mesh.CreateBox(730, 19.0, 985.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        MinDistHinge.Translate(760, -51 + 32, 5)
        MinDistHinge.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)

        ViewportLayout1.Entities.Add(MinDistHinge, 0, Color.FromArgb(50, 255, 0, 0))

        Dim Handle As Mesh = Mesh.CreateBox(8, 30, 128.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        Handle.Translate(750 + 700, -49, 822.0)
        Handle.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Handle, 0, Color.Aqua)


        Dim arrowHeight As Mesh = Mesh.CreateArrow(New Point3D(770, -30, 1000 - 10), New Vector3D(0, 0, -1.0), 20.0, 100.0, 30, 50.0, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(arrowHeight, 0, Color.Red)

        Dim TopHinge As Mesh = Mesh.CreateCylinder(35.0 * 0.5, New Point3D(800, -15, 1000 - 150), New Point3D(800, 0, 1000 - 150), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(TopHinge, 0, Color.Red)
        ' The screw holes are mirrored in the same way, at Z 834 and Z 866, 16 units either side
        ' of the cup.
        Dim BottomForScrew As Mesh = Mesh.CreateCylinder(8.0 * 0.5, New Point3D(775, -15, 1000 - 150 - 16), New Point3D(775, 0, 1000 - 150 - 16), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(BottomForScrew, 0, Color.Red)

        Dim TopForSrew As Mesh = Mesh.CreateCylinder(8.0 * 0.5, New Point3D(775, -15, 1000 - 150 + 16), New Point3D(775, 0, 1000 - 150 + 16), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(TopForSrew, 0, Color.Red)


        ViewportLayout1.SetView(viewType.Isometric)
        ViewportLayout1.SetView(viewType.Front)

    End Sub

    ''' <summary>
    ''' This Sub draws both hinges, at Z 150 and Z 850, with an arrow pointing toward each one.
    ''' </summary>
    Private Sub drawFrontHingeMaxDist()

        Dim MinDistHinge As Mesh = Mesh.CreateBox(730, 19.0, 985.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        MinDistHinge.Translate(760, -51 + 32, 5)
        MinDistHinge.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)

        ViewportLayout1.Entities.Add(MinDistHinge, 0, Color.FromArgb(50, 255, 0, 0))

        Dim Handle As Mesh = Mesh.CreateBox(8, 30, 128.0, Mesh.natureType.Plastic, Mesh.edgeStyleType.HideEdges)
        Handle.Translate(750 + 700, -49, 822.0)
        Handle.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Handle, 0, Color.Aqua)

        ' The lower arrow starts at Z 390 and points down toward the bottom hinge.
        Dim arrowHeight As Mesh = Mesh.CreateArrow(New Point3D(770, -30, 390), New Vector3D(0, 0, -1.0), 20.0, 200.0, 30, 50.0, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(arrowHeight, 0, Color.Red)

        Dim TopHinge As Mesh = Mesh.CreateCylinder(35.0 * 0.5, New Point3D(800, -15, 150), New Point3D(800, 0, 150), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(TopHinge, 0, Color.Red)
        Dim BottomForScrew As Mesh = Mesh.CreateCylinder(8.0 * 0.5, New Point3D(775, -15, 150 - 16), New Point3D(775, 0, 150 - 16), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(BottomForScrew, 0, Color.Red)

        Dim TopForSrew As Mesh = Mesh.CreateCylinder(8.0 * 0.5, New Point3D(775, -15, 150 + 16), New Point3D(775, 0, 150 + 16), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(TopForSrew, 0, Color.Red)

        ' The upper arrow starts at Z 610 (1000 - 390) and points up toward the top hinge,
        ' mirroring the lower arrow.
        Dim arrowHeight2 As Mesh = Mesh.CreateArrow(New Point3D(770, -30, 1000 - 390), New Vector3D(0, 0, 1.0), 20.0, 200.0, 30, 50.0, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(arrowHeight2, 0, Color.Red)

        Dim TopHinge2 As Mesh = Mesh.CreateCylinder(35.0 * 0.5, New Point3D(800, -15, 1000 - 150), New Point3D(800, 0, 1000 - 150), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(TopHinge2, 0, Color.Red)
        Dim BottomForScrew2 As Mesh = Mesh.CreateCylinder(8.0 * 0.5, New Point3D(775, -15, 1000 - 150 - 16), New Point3D(775, 0, 1000 - 150 - 16), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(BottomForScrew2, 0, Color.Red)

        Dim TopForSrew2 As Mesh = Mesh.CreateCylinder(8.0 * 0.5, New Point3D(775, -15, 1000 - 150 + 16), New Point3D(775, 0, 1000 - 150 + 16), 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.SilhouetteOnly)
        ViewportLayout1.Entities.Add(TopForSrew2, 0, Color.Red)


        ViewportLayout1.SetView(viewType.Isometric)
        ViewportLayout1.SetView(viewType.Front)

    End Sub

#End Region
End Class
