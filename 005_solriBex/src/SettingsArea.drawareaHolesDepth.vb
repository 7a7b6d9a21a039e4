Imports solriBex.DatabaseManager
Imports devDept
Imports DevComponents.DotNetBar
Imports TelteDex.AppCode

Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the shared cabinet and two hole rows, then adds one red arrow near the left side,
    ''' below the first hole.
    ''' </summary>
    Private Sub drawareaHolesDistBottomString()

        ' Clearing first makes each call replace the scene instead of stacking new meshes on
        ' whatever an earlier draw method left in the viewport.
        ViewportLayout1.Entities.Clear()

        Dim BoxTop = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        ' The sizes 1000, 500 and 19 run along X, Y and Z. Translating to z = 1000 - 19 = 981 puts
        ' the top's upper face at z 1000, and x 19 starts the panel at the inner face of the left
        ' side.
        BoxTop.Translate(19, 0, 1000 - 19)
        ' Every mesh is tagged with a partDetails record whose only non-zero argument is a label
        ' string, and all four methods use the same labels for the same parts.
        BoxTop.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Layer 0 with aqua at alpha 55 of 255 keeps the panels mostly see-through, so the opaque
        ' red holes inside the side panel stay visible through them.
        ViewportLayout1.Entities.Add(BoxTop, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxBottom = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        ' The bottom keeps the top's X and Y placement but sits at z 0 to 19, so the two panels
        ' bound a height of 1000.
        boxBottom.Translate(19, 0, 0)
        boxBottom.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxBottom, 0, Color.FromArgb(55, Color.Aqua))


        Dim boxzb1 = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        ' The two inner panels sit at z 300 to 319 and z 700 to 719. The hole rows, which run from
        ' z 380 to 572, therefore fall in the middle opening.
        boxzb1.Translate(19, 0, 300)
        boxzb1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxzb1, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxzb2 = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxzb2.Translate(19, 0, 700)
        boxzb2.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxzb2, 0, Color.FromArgb(55, Color.Aqua))

        ' Side panels are 19 thick along X and 1000 + 19 = 1019 tall along Z, so they rise from z
        ' 0 past the top panel's upper face.
        Dim boxSlide1 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000 + 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxSlide1.Translate(0, 0, 0)
        boxSlide1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxSlide1, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxSlide2 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000 + 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        ' Translating by 1000 + 19 puts the right side at x 1019 to 1038. No holes are drawn in it.
        boxSlide2.Translate(1000 + 19, 0, 0)
        boxSlide2.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxSlide2, 0, Color.FromArgb(55, Color.Aqua))

        ' i runs from 0 to 6 inclusive, giving seven holes per row.
        For i As Integer = 0 To 6
            ' Radius 4 gives an 8 wide hole and height 13 sets its depth. The cylinder is built
            ' standing on the origin along +Z.
            Dim cylinder1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            ' A quarter turn about +Y swings the axis from +Z to +X, so the hole points into the
            ' side panel. The turn is about the origin, so it has to come before Translate, or it
            ' would also move the hole.
            cylinder1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            ' After the turn the cylinder spans x 0 to 13, so shifting by 6 gives x 6 to 19. The
            ' hole therefore ends on the inner face of the left side and leaves 6 of its 19
            ' thickness. y 50 is 50 in from the front edge, and z = 380 + i * 32 gives 380, 412,
            ' 444, 476, 508, 540 and 572.
            cylinder1.Translate(6, 50, 380 + i * 32)
            cylinder1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)

            ViewportLayout1.Entities.Add(cylinder1, 0, Color.Red)

            Dim cylinder2 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            cylinder2.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            ' The second row repeats the first at y 450, which is 50 in from the back edge of the
            ' 500 deep panels.
            cylinder2.Translate(6, 450, 380 + i * 32)
            cylinder2.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)

            ViewportLayout1.Entities.Add(cylinder2, 0, Color.Red)

        Next

        ' The arrow starts at z 200 on the outer front corner of the left side and points straight
        ' up along +Z toward the first hole at z 380. Unlike the panels, it is drawn in opaque
        ' red.
        Dim Arrow1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(0, 0, 200), New devDept.Geometry.Vector3D(0, 0, 1), 20, 150, 30, 50, 12, CType(8, Eyeshot.Entities.Mesh.natureType), CType(0, Eyeshot.Entities.Mesh.edgeStyleType))

        ViewportLayout1.Entities.Add(Arrow1, 0, Color.Red)

        ' The fixed view preset is applied after all entities exist, so each scene opens from the
        ' same orientation whatever view was shown before.
        ViewportLayout1.SetView(CType(35, Eyeshot.viewType))


    End Sub

    ''' <summary>
    ''' Builds the same cabinet and two rows of holes as drawareaHolesDistBottomString, only without
    ''' the arrow. Any change to the shared panels or hole layout has to be repeated in all four
    ''' methods, because each one builds the scene itself.
    ''' </summary>
    Private Sub drawareaHolesDepth()

        ViewportLayout1.Entities.Clear()

        Dim BoxTop = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        BoxTop.Translate(19, 0, 1000 - 19)
        BoxTop.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(BoxTop, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxBottom = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxBottom.Translate(19, 0, 0)
        boxBottom.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxBottom, 0, Color.FromArgb(55, Color.Aqua))


        Dim boxzb1 = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxzb1.Translate(19, 0, 300)
        boxzb1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxzb1, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxzb2 = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxzb2.Translate(19, 0, 700)
        boxzb2.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxzb2, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxSlide1 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000 + 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxSlide1.Translate(0, 0, 0)
        boxSlide1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxSlide1, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxSlide2 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000 + 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxSlide2.Translate(1000 + 19, 0, 0)
        boxSlide2.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxSlide2, 0, Color.FromArgb(55, Color.Aqua))

        For i As Integer = 0 To 6
            Dim cylinder1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            cylinder1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            cylinder1.Translate(6, 50, 380 + i * 32)
            cylinder1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)

            ViewportLayout1.Entities.Add(cylinder1, 0, Color.Red)

            Dim cylinder2 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            cylinder2.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            cylinder2.Translate(6, 450, 380 + i * 32)
            cylinder2.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)

            ViewportLayout1.Entities.Add(cylinder2, 0, Color.Red)

        Next

        ' Only the view is set here, and the scene ends with 6 panels and 14 cylinders.
        ViewportLayout1.SetView(CType(35, Eyeshot.viewType))


    End Sub

    ''' <summary>
    ''' Produces a scene identical to drawareaHolesDepth. The hole diameter on show is twice the
    ''' radius of 4 passed to CreateCylinder, which is 8.
    ''' </summary>
    Private Sub drawareaHolesDiameter()
        ViewportLayout1.Entities.Clear()

        Dim BoxTop = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        BoxTop.Translate(19, 0, 1000 - 19)
        BoxTop.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(BoxTop, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxBottom = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxBottom.Translate(19, 0, 0)
        boxBottom.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxBottom, 0, Color.FromArgb(55, Color.Aqua))


        Dim boxzb1 = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxzb1.Translate(19, 0, 300)
        boxzb1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxzb1, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxzb2 = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxzb2.Translate(19, 0, 700)
        boxzb2.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxzb2, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxSlide1 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000 + 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxSlide1.Translate(0, 0, 0)
        boxSlide1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxSlide1, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxSlide2 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000 + 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxSlide2.Translate(1000 + 19, 0, 0)
        boxSlide2.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxSlide2, 0, Color.FromArgb(55, Color.Aqua))

        For i As Integer = 0 To 6
            Dim cylinder1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            cylinder1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            cylinder1.Translate(6, 50, 380 + i * 32)
            cylinder1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)

            ViewportLayout1.Entities.Add(cylinder1, 0, Color.Red)

            Dim cylinder2 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            cylinder2.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            cylinder2.Translate(6, 450, 380 + i * 32)
            cylinder2.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)

            ViewportLayout1.Entities.Add(cylinder2, 0, Color.Red)

        Next

        ' As in the other methods, the view preset is the last call, so it applies to the finished
        ' scene.
        ViewportLayout1.SetView(CType(35, Eyeshot.viewType))
    End Sub

    ''' <summary>
    ''' Same cabinet as the other methods, but each loop pass adds three holes at the same height,
    ''' so the scene holds 21 cylinders instead of 14.
    ''' </summary>
    Private Sub drawareaHolesMaxDepth()
        ViewportLayout1.Entities.Clear()

        Dim BoxTop = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        BoxTop.Translate(19, 0, 1000 - 19)
        BoxTop.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(BoxTop, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxBottom = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxBottom.Translate(19, 0, 0)
        boxBottom.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxBottom, 0, Color.FromArgb(55, Color.Aqua))


        Dim boxzb1 = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxzb1.Translate(19, 0, 300)
        boxzb1.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxzb1, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxzb2 = devDept.Eyeshot.Entities.Mesh.CreateBox(1000, 500, 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxzb2.Translate(19, 0, 700)
        boxzb2.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxzb2, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxSlide1 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000 + 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxSlide1.Translate(0, 0, 0)
        boxSlide1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxSlide1, 0, Color.FromArgb(55, Color.Aqua))

        Dim boxSlide2 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000 + 19, CType(8, Eyeshot.Entities.Mesh.natureType), CType(2, Eyeshot.Entities.Mesh.edgeStyleType))
        boxSlide2.Translate(1000 + 19, 0, 0)
        boxSlide2.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(boxSlide2, 0, Color.FromArgb(55, Color.Aqua))

        ' Each pass places the front, back and middle holes at the same z of 380 + i * 32.
        For i As Integer = 0 To 6

            Dim cylinder1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            cylinder1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            cylinder1.Translate(6, 50, 380 + i * 32)
            cylinder1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)

            ViewportLayout1.Entities.Add(cylinder1, 0, Color.Red)

            Dim cylinder2 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            cylinder2.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            cylinder2.Translate(6, 450, 380 + i * 32)
            cylinder2.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)

            ViewportLayout1.Entities.Add(cylinder2, 0, Color.Red)

            Dim cylinder3 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            cylinder3.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            ' In VB, / is floating-point division, so the middle row sits at y = (50 + 450) / 2 =
            ' 250, midway between the front row at 50 and the back row at 450.
            cylinder3.Translate(6, (50 + 450) / 2, 380 + i * 32)
            cylinder3.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)

            ViewportLayout1.Entities.Add(cylinder3, 0, Color.Red)

        Next

        ' The view is applied once, after all three rows have been added.
        ViewportLayout1.SetView(CType(35, Eyeshot.viewType))


    End Sub


End Class
