Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.CommandLine
Imports devDept.Serialization

Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

    '*** code iterated from SettingsGeoCab

    Private Sub drawFrontDrawerType()
        ' The type is the grid value in the current row: 0 draws a single box, 1 to 3 draw wooden
        ' builds and 4 to 6 draw system builds. Only 1 to 6 write the drawer type into the active
        ' cabinet's settings. All parts are added to the existing entities, since this method does
        ' not clear the viewport. The sizes are fixed preview values, not the cabinet's own
        ' dimensions.
        Dim sM As Mesh
        Dim frontHeight As Double = 500
        Dim woodDrawerThickness As Double = 200
        ' Val reads the leading number of the cell text and Int rounds it down, so "4.7" becomes 4
        ' and non-numeric text becomes 0, which draws the plain box.
        Dim drawerTyp As Integer = CInt(Int(Val(Me.DataGridView1.Item(1, Me.DataGridView1.CurrentCell.RowIndex).Value)))

        ' drawerbox
        If drawerTyp = 0 Then
            ' Type 0 draws one 700 by 450 by 200 box in place of separate sides, back and bottom.
            sM = Mesh.CreateBox(700, frontHeight - 50, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(29, 0, 425)
            sM.EntityData = New partDetails(0, 0, "drawerbox")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)
            ' Entities.Count - 1 is the box just added, so only this box is made unselectable.
            Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 1).Selectable = False
        Else
            ' Left side, 16 wide, 450 long and 200 deep: after the translate it spans X 29 to 45,
            ' Y 0 to 450 and Z 425 to 625. Every later part is placed against these faces.
            sM = Mesh.CreateBox(16, frontHeight - 50, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            '*** reduce width only for laminate types. Wooden types will get full width
            sM.Translate(29, 0, 425)

            ' For type 3, four corners move 16 along Y, so that end of the side stops 16 short.
            ' This leaves room for the 16-deep front of this type, which is 442 wide from X 29 and
            ' spans the outer faces of both sides (29 to 471).
            If drawerTyp = 3 Then
                sM.Vertices(0).Y += 16
                sM.Vertices(1).Y += 16
                sM.Vertices(4).Y += 16
                sM.Vertices(5).Y += 16
            ElseIf drawerTyp >= 4 Then
                ' For system types, four corners move 8 inward along X, leaving an 8-thick side.
                ' This matches the 8-wide rails at X 37 and 455 used by types 5 and 6.
                sM.Vertices(1).X -= 8
                sM.Vertices(2).X -= 8
                sM.Vertices(5).X -= 8
                sM.Vertices(6).X -= 8

                sM.Vertices(4).Z = sM.Vertices(4).Z
                sM.Vertices(5).Z = sM.Vertices(5).Z
                sM.Vertices(6).Z = sM.Vertices(6).Z
                sM.Vertices(7).Z = sM.Vertices(7).Z
            End If

            sM.EntityData = New partDetails(0, 0, "drawersidel")
            ' Aqua marks wooden sides and gray marks system sides, the same colors the system
            ' fronts, rails and inlays use.
            If drawerTyp < 4 Then
                Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)
            Else
                Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)
            End If

            ' Right side, the mirror of the left: X 455 to 471, so the inner gap between the sides
            ' is 455 - 45 = 410, the width of the back and front pieces.
            sM = Mesh.CreateBox(16, frontHeight - 50, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(455, 0, 425)

            If drawerTyp = 3 Then
                sM.Vertices(0).Y += 16
                sM.Vertices(1).Y += 16
                sM.Vertices(4).Y += 16
                sM.Vertices(5).Y += 16
            ElseIf drawerTyp >= 4 Then
                ' The right side narrows from its other X face, so both sides keep their outer
                ' faces at 29 and 471.
                sM.Vertices(0).X += 8
                sM.Vertices(3).X += 8
                sM.Vertices(4).X += 8
                sM.Vertices(7).X += 8

                sM.Vertices(4).Z = sM.Vertices(4).Z
                sM.Vertices(5).Z = sM.Vertices(5).Z
                sM.Vertices(6).Z = sM.Vertices(6).Z
                sM.Vertices(7).Z = sM.Vertices(7).Z
            End If

            sM.EntityData = New partDetails(0, 0, "drawersider")
            If drawerTyp < 4 Then
                Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)
            Else
                Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)
            End If
        End If

        ' drawerback
        If drawerTyp = 1 Then
            ' Back piece for type 1: 410 wide at X 45 fits between the sides' inner faces. Y =
            ' frontHeight - 66 = 434, so with a depth of 16 it ends at Y 450, flush with the
            ' sides.
            sM = Mesh.CreateBox(410, 16, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(45, frontHeight - 66, 425)
            sM.EntityData = New partDetails(0, 0, "drawerback")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)
            ' Same 410-wide board at Y 0 to 16, used as the type 1 front, set between the sides.
            sM = Mesh.CreateBox(410, 16, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(45, 0, 425)
            sM.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront)
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)
            ' drawerbottom
            sM = Mesh.CreateBox(430, frontHeight - 62, 8, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            ' The bottom, 430 wide from X 35, reaches 10 into each side (35 to 465 against inner
            ' faces 45 and 455). Y 6 to 444 keeps it 6 clear of each end, and Z 440 to 448 sets it
            ' 15 above the sides' lower Z edge.
            sM.Translate(35, 6, 440)
            sM.EntityData = New partDetails(0, 0, "drawerbottom")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)
            ' Wooden types store their number in cabWoodenDrawerType and zero cabSystemDrawerType,
            ' so only one of the two is set for the active cabinet.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = drawerTyp
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = 0
        ElseIf drawerTyp = 3 Then
            ' Type 3 differs from type 1 only in its front: it is 442 wide across both sides and
            ' fills the 16 by which the sides were shortened.
            sM = Mesh.CreateBox(410, 16, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(45, frontHeight - 66, 425)
            sM.EntityData = New partDetails(0, 0, "drawerback")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            sM = Mesh.CreateBox(442, 16, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(29, 0, 425)
            sM.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront)
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            ' drawerbottom
            sM = Mesh.CreateBox(430, frontHeight - 62, 8, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(35, 6, 440)
            sM.EntityData = New partDetails(0, 0, "drawerbottom")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = drawerTyp
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = 0

        ElseIf drawerTyp = 2 Then

            ' drawerback
            ' not of 3-layer for the back. Instead only a 1-layer
            sM = Mesh.CreateBox(410, 16, woodDrawerThickness - 23, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(45, frontHeight - 66, 448)
            ' orig: 425
            sM.EntityData = New partDetails(0, 0, "drawerback")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            sM = Mesh.CreateBox(410, 16, woodDrawerThickness - 23, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(45, 0, 448)
            ' orig: 425
            sM.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront)
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            ' drawerbottom
            sM = Mesh.CreateBox(430, frontHeight - 50, 8, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(35, 0, 440)
            sM.EntityData = New partDetails(0, 0, "drawerbottom")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = drawerTyp
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = 0

        ElseIf drawerTyp = 4 Then

            ' drawerback
            sM = Mesh.CreateBox(410, 16, woodDrawerThickness - 23, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(45, frontHeight - 66, 448)
            sM.EntityData = New partDetails(0, 0, "drawerback")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            ' front
            sM = Mesh.CreateBox(442, 8, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(29, 0, 425)
            sM.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront)
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)

            ' drawerbottom
            sM = Mesh.CreateBox(430, frontHeight - 58, 8, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(35, 8, 440)
            sM.EntityData = New partDetails(0, 0, "drawerbottom")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            ' System types store their number in cabSystemDrawerType and zero cabWoodenDrawerType,
            ' the reverse of the wooden branches.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = 0
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = drawerTyp

        ElseIf drawerTyp = 5 Then

            ' drawerback
            sM = Mesh.CreateBox(410, 16, woodDrawerThickness - 23, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(45, frontHeight - 66, 448)
            sM.EntityData = New partDetails(0, 0, "drawerback")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            ' front
            sM = Mesh.CreateBox(442, 8, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(29, 0, 425)
            sM.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront)
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)

            ' drawerbottom
            sM = Mesh.CreateBox(430, frontHeight - 58, 8, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(35, 8, 440)
            sM.EntityData = New partDetails(0, 0, "drawerbottom")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            ' drawerrail left
            sM = Mesh.CreateBox(8, frontHeight - 50, 10, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(37, 0, 425 + woodDrawerThickness - 10)
            sM.EntityData = New partDetails(0, 0, "drawerrail")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)
            ' drawerrail right
            sM = Mesh.CreateBox(8, frontHeight - 50, 10, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            ' The right rail at X 455 to 463 takes the inner 8 of the right side's span, mirroring
            ' the left rail.
            sM.Translate(455, 0, 425 + woodDrawerThickness - 10)
            sM.EntityData = New partDetails(0, 0, "drawerrail")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)


            globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = 0
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = drawerTyp

        ElseIf drawerTyp = 6 Then

            ' drawerback
            sM = Mesh.CreateBox(410, 16, woodDrawerThickness - 13, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(45, frontHeight - 66, 448)
            sM.EntityData = New partDetails(0, 0, "drawerback")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            ' front
            sM = Mesh.CreateBox(442, 8, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(29, 0, 425)
            sM.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront)
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)

            ' drawerbottom
            sM = Mesh.CreateBox(430, frontHeight - 58, 8, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(35, 8, 440)
            sM.EntityData = New partDetails(0, 0, "drawerbottom")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

            ' drawerrail left
            sM = Mesh.CreateBox(8, frontHeight - 50, 10, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(37, 0, 425 + woodDrawerThickness - 10)
            sM.EntityData = New partDetails(0, 0, "drawerrail")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)
            ' drawerrail right
            sM = Mesh.CreateBox(8, frontHeight - 50, 10, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(455, 0, 425 + woodDrawerThickness - 10)
            sM.EntityData = New partDetails(0, 0, "drawerrail")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)

            ' 1-layer inlay. covering length of the full front instead of only the back 1-layer
            sM = Mesh.CreateBox(8, frontHeight - 50, woodDrawerThickness / 3, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            sM.Translate(37, 0, 425 + woodDrawerThickness / 3)
            sM.EntityData = New partDetails(0, 0, "drawerinlay")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)
            ' 1-layer inlay. covering length of the full front instead of only the back 1-layer
            sM = Mesh.CreateBox(8, frontHeight - 50, woodDrawerThickness / 3, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
            ' The right inlay uses the same X 455 as the right rail and the same middle third in Z
            ' as the left inlay.
            sM.Translate(455, 0, 425 + woodDrawerThickness / 3)
            sM.EntityData = New partDetails(0, 0, "drawerinlay")
            Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Gray)

            globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = 0
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = drawerTyp

        End If

        ' sM still refers to the last mesh created in the branch taken above.
        sM.ColorMethod = colorMethodType.byEntity
        sM.Color = System.Drawing.Color.Red

        ' Front view, matching the ViewportLayout view used by this page for the drawer type
        ' preview.
        Me.ViewportLayout1.SetView(viewType.Front)

    End Sub


    ''' <summary>
    ''' Shows the distance from the drawer to the bottom on one fixed wooden build. This is the type
    ''' 1 layout plus an outer front panel and an arrow, whatever type the grid holds. Unlike
    ''' drawFrontDrawerType, it first clears all entities and viewport labels, so it always replaces
    ''' the whole scene.
    ''' </summary>
    Private Sub drawFrontDrawerDistBottom()
        Dim sM As Mesh
        Dim frontHeight As Double = 500
        Dim woodDrawerThickness As Double = 200
        Dim drawerTyp As Integer = CInt(Int(Val(Me.DataGridView1.Item(1, Me.DataGridView1.CurrentCell.RowIndex).Value)))

        ' drawer dist to bottom
        Me.ViewportLayout1.Entities.Clear()
        ' Labels belong to the active viewport, not to Entities, so they are cleared separately.
        Me.ViewportLayout1.ActiveViewport.Labels.Clear()

        sM = Mesh.CreateBox(16, frontHeight - 50, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
        '*** reduce width only for laminate types. Wooden types will get full width
        sM.Translate(29, 0, 425)
        sM.EntityData = New partDetails(0, 0, "drawersidel")

        Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

        sM = Mesh.CreateBox(16, frontHeight - 50, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
        sM.Translate(455, 0, 425)
        sM.EntityData = New partDetails(0, 0, "drawersider")
        Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

        ' drawerback
        sM = Mesh.CreateBox(410, 16, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
        sM.Translate(45, frontHeight - 66, 425)
        sM.EntityData = New partDetails(0, 0, "drawerback")
        Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)
        sM = Mesh.CreateBox(410, 16, woodDrawerThickness, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
        sM.Translate(45, 0, 425)
        sM.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront)
        Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)
        ' drawerfront
        sM = Mesh.CreateBox(450, 19, woodDrawerThickness + 50, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
        sM.Translate(25, -20, 400)
        sM.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront)
        Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)
        ' drawerbottom
        sM = Mesh.CreateBox(430, frontHeight - 62, 8, Mesh.natureType.RichPlain, Mesh.edgeStyleType.Sharp)
        sM.Translate(35, 6, 440)
        sM.EntityData = New partDetails(0, 0, "drawerbottom")
        Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Aqua)

        ' The arrow starts at Z 400, the outer front's edge, at X 475, its outer X face, and
        ' points along +Z toward the drawer box edge 25 further on. It is the only red part in
        ' this scene.
        sM = Mesh.CreateArrow(New Point3D(475, 30, 400), New Vector3D(0, 0, 1), 10, 25, 20, 5, 12, Mesh.natureType.RichPlain, Mesh.edgeStyleType.None)
        Me.ViewportLayout1.Entities.Add(sM, 0, System.Drawing.Color.Red)

        ' Right view looks along X, so the front panel, box and arrow are seen side by side along
        ' Y and Z.
        Me.ViewportLayout1.SetView(viewType.Right)

    End Sub


End Class
