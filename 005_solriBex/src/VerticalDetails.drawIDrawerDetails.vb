Imports solriBex.globalVars
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The method only adds entities to ViewportLayout1 and never removes any, so the viewport must
    ''' be cleared before a redraw or the parts pile up. X runs across the width, Y along
    ''' cabinetdepth with the drawer front at Y 0, and Z is height. The drawer base always sits at Z
    ''' 425.
    ''' </summary>
    Public Sub drawIDrawerDetails(ByVal cabinetdepth As Double, ByVal drawerheight As Double)

        drawID = 7
        ' A drawerheight below 20, including zero and negatives, becomes 90; for example 15 is
        ' drawn as 90. The argument is ByVal, so the caller's value is not changed.
        If drawerheight < 20 Then
            drawerheight = 90
        End If
        Dim boxLeft As devDept.Eyeshot.Entities.Mesh
        ' The left cabinet side is 19 thick, 1000 high and cabinetdepth deep, at the origin. It is
        ' drawn in red with alpha 50 so the drawer parts show through it.
        boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(19, cabinetdepth, 1000)
        boxLeft.Translate(0, 0, 0)
        boxLeft.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(boxLeft, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        ' Entities.Count - 1 addresses the box just added, so this line must stay directly after
        ' its Add.
        Me.ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(19, cabinetdepth, 1000)
        ' The right side starts at X 481, so the sides span 0 to 19 and 481 to 500. That leaves a
        ' 462 clear width, which the top and bottom panels fill.
        boxLeft.Translate(462 + 19, 0, 0)
        boxLeft.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(boxLeft, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        Me.ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(462, cabinetdepth, 19)
        ' The top starts at Z 981 so its upper face is flush with the 1000 high sides.
        boxLeft.Translate(19, 0, 1000 - 19)
        boxLeft.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(boxLeft, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        Me.ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(462, cabinetdepth, 19)
        boxLeft.Translate(19, 0, 0)
        boxLeft.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(boxLeft, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        Me.ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' Type 0 draws the whole drawer as one block instead of separate sides, front, back and
        ' bottom.
        If detailIDrawerB = 0 Then

            ' The block is 442 wide from X 29 to 471, leaving a 10 gap to each cabinet side at 19
            ' and 481. It is cabinetdepth - 50 deep, so 550 for a 600 deep cabinet.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(19 + 423, cabinetdepth - 50, drawerheight)
            boxLeft.Translate(19 + 10, 0, 425)
            boxLeft.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)
            Me.ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

            ' Type 0 writes 0 to both fields, so the cabinet is marked as neither a wooden nor a
            ' system drawer.
            cabParameterList(cabParameterActive).cabWoodenDrawerType = detailIDrawerB
            cabParameterList(cabParameterActive).cabSystemDrawerType = detailIDrawerB

        Else
            'sides
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(16, cabinetdepth - 50, drawerheight)
            ' The left drawer side is 16 thick, from X 29 to 45, and cabinetdepth - 50 long from Y
            ' 0.
            boxLeft.Translate(19 + 10, 0, 425)

            ' Type 2 moves four of the box's eight vertices 16 along Y. This matches the 16
            ' thickness of the full-width front drawn later for type 2.
            If detailIDrawerB = 2 Then
                boxLeft.Vertices(0).Y = boxLeft.Vertices(0).Y + 16
                boxLeft.Vertices(1).Y = boxLeft.Vertices(1).Y + 16
                boxLeft.Vertices(4).Y = boxLeft.Vertices(4).Y + 16
                boxLeft.Vertices(5).Y = boxLeft.Vertices(5).Y + 16
            ElseIf detailIDrawerB >= 4 Then
                boxLeft.Vertices(1).X = boxLeft.Vertices(1).X - 8
                boxLeft.Vertices(2).X = boxLeft.Vertices(2).X - 8
                boxLeft.Vertices(5).X = boxLeft.Vertices(5).X - 8
                boxLeft.Vertices(6).X = boxLeft.Vertices(6).X - 8
                boxLeft.Vertices(4).Z = boxLeft.Vertices(4).Z
                boxLeft.Vertices(5).Z = boxLeft.Vertices(5).Z
                boxLeft.Vertices(6).Z = boxLeft.Vertices(6).Z
                boxLeft.Vertices(7).Z = boxLeft.Vertices(7).Z
            End If
            boxLeft.EntityData = New partDetails(0, 0, "drawersidel", 0, 0, 0, 0, 0, 0, 0, 0)
            ' Wooden types draw the sides in Aqua and system types in Gray, the colour their metal
            ' fronts and rails also use.
            If detailIDrawerB < 4 Then
                Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)
            Else
                Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)
            End If
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(16, cabinetdepth - 50, drawerheight)
            ' The right drawer side spans X 455 to 471, 10 inside the right cabinet side at 481,
            ' mirroring the left.
            boxLeft.Translate(455, 0, 425)

            If detailIDrawerB = 2 Then
                boxLeft.Vertices(0).Y = boxLeft.Vertices(0).Y + 16
                boxLeft.Vertices(1).Y = boxLeft.Vertices(1).Y + 16
                boxLeft.Vertices(4).Y = boxLeft.Vertices(4).Y + 16
                boxLeft.Vertices(5).Y = boxLeft.Vertices(5).Y + 16

            ElseIf detailIDrawerB >= 4 Then
                ' This mirrors the left side's 8 shift, moving the other four vertices in +X.
                boxLeft.Vertices(0).X = boxLeft.Vertices(0).X + 8
                boxLeft.Vertices(3).X = boxLeft.Vertices(3).X + 8
                boxLeft.Vertices(4).X = boxLeft.Vertices(4).X + 8
                boxLeft.Vertices(7).X = boxLeft.Vertices(7).X + 8
                boxLeft.Vertices(4).Z = boxLeft.Vertices(4).Z
                boxLeft.Vertices(5).Z = boxLeft.Vertices(5).Z
                boxLeft.Vertices(6).Z = boxLeft.Vertices(6).Z
                boxLeft.Vertices(7).Z = boxLeft.Vertices(7).Z
            End If
            boxLeft.EntityData = New partDetails(0, 0, "drawersider", 0, 0, 0, 0, 0, 0, 0, 0)
            If detailIDrawerB < 4 Then
                Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)
            Else
                Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)
            End If
        End If
        ' For type 1, front and back are both 410 wide at X 45, fitting between the inner faces of
        ' the sides at 45 and 455. The back starts at cabinetdepth - 66, so for 600 it spans Y 534
        ' to 550 and ends flush with the sides.
        If detailIDrawerB = 1 Then
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, drawerheight)
            boxLeft.Translate(45, cabinetdepth - 66, 425)
            boxLeft.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, drawerheight)
            boxLeft.Translate(45, 0, 425)
            boxLeft.EntityData = New partDetails(0, 0, "drawerfront", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            ' The bottom spans X 35 to 465, reaching 10 into each 16 side. With depth 600 it runs
            ' Y 6 to 544, 10 into the front (0 to 16) and back (534 to 550). It lies at Z 440 to
            ' 448, 15 above the drawer base.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(430, cabinetdepth - 62, 8)
            boxLeft.Translate(19 + 10 + 6, 6, 440)
            boxLeft.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            ' Types 1 to 3 record themselves as the wooden type and clear the system type.
            cabParameterList(cabParameterActive).cabWoodenDrawerType = detailIDrawerB
            cabParameterList(cabParameterActive).cabSystemDrawerType = 0

        ElseIf detailIDrawerB = 2 Then
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, drawerheight)
            boxLeft.Translate(45, cabinetdepth - 66, 425)
            boxLeft.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            ' Type 2's front is 442 wide from X 29 and covers the ends of both sides, unlike type
            ' 1's 410 front set between them.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(442, 16, drawerheight)
            boxLeft.Translate(19 + 10, 0, 425)
            boxLeft.EntityData = New partDetails(0, 0, "drawerfront", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(430, cabinetdepth - 62, 8)
            boxLeft.Translate(19 + 10 + 6, 6, 440)
            boxLeft.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            cabParameterList(cabParameterActive).cabWoodenDrawerType = detailIDrawerB
            cabParameterList(cabParameterActive).cabSystemDrawerType = 0

        ElseIf detailIDrawerB = 3 Then
            ' Type 3's front and back are 23 shorter and start at Z 448, which is the top of the
            ' bottom panel (440 + 8). Their top edge stays at 425 + drawerheight, level with the
            ' sides.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, drawerheight - 23)
            boxLeft.Translate(45, cabinetdepth - 66, 448)
            boxLeft.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, drawerheight - 23)
            boxLeft.Translate(45, 0, 448)
            boxLeft.EntityData = New partDetails(0, 0, "drawerfront", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            ' Type 3's bottom runs the full cabinetdepth - 50 from Y 0, passing under the front
            ' and back rather than into them.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(430, cabinetdepth - 50, 8)
            boxLeft.Translate(19 + 10 + 6, 0, 440)
            boxLeft.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            cabParameterList(cabParameterActive).cabWoodenDrawerType = detailIDrawerB
            cabParameterList(cabParameterActive).cabSystemDrawerType = 0

        ElseIf detailIDrawerB = 4 Then
            ' Type 4 keeps type 3's back, which rests on the bottom.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, drawerheight - 23)
            boxLeft.Translate(45, cabinetdepth - 66, 448)
            boxLeft.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            ' The system front is Gray, 442 wide and only 8 thick, at Y 0 to 8.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(442, 8, drawerheight)
            boxLeft.Translate(19 + 10, 0, 425)
            boxLeft.EntityData = New partDetails(0, 0, "drawerfront", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)

            ' The bottom starts at Y 8, right behind the 8 thick front. It is cabinetdepth - 58
            ' long, so it ends at cabinetdepth - 50, level with the sides.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(430, cabinetdepth - 58, 8)
            boxLeft.Translate(19 + 10 + 6, 8, 440)
            boxLeft.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            ' Types 4 to 6 record themselves as the system type and clear the wooden type.
            cabParameterList(cabParameterActive).cabWoodenDrawerType = 0
            cabParameterList(cabParameterActive).cabSystemDrawerType = detailIDrawerB

        ElseIf detailIDrawerB = 5 Then
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, drawerheight - 23)
            boxLeft.Translate(45, cabinetdepth - 66, 448)
            boxLeft.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(442, 8, drawerheight)
            boxLeft.Translate(19 + 10, 0, 425)
            boxLeft.EntityData = New partDetails(0, 0, "drawerfront", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)

            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(430, cabinetdepth - 58, 8)
            boxLeft.Translate(19 + 10 + 6, 8, 440)
            boxLeft.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            ' Type 5 adds a rail 8 wide and 10 high along the top edge of each side. For
            ' drawerheight 90 the rails span Z 505 to 515.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(8, cabinetdepth - 50, 10)

            ' X 37 places the left rail directly against the narrowed left side, which ends at X
            ' 37.
            boxLeft.Translate(19 + 10 + 8, 0, 425 + drawerheight - 10)
            boxLeft.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(8, cabinetdepth - 50, 10)
            ' The right rail starts at X 455 and ends at 463, the inner X of the narrowed right
            ' drawer side.
            boxLeft.Translate(455, 0, 425 + drawerheight - 10)
            boxLeft.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)

            cabParameterList(cabParameterActive).cabWoodenDrawerType = 0
            cabParameterList(cabParameterActive).cabSystemDrawerType = detailIDrawerB
        ElseIf detailIDrawerB = 6 Then
            ' Type 6's back is only 13 shorter, so from Z 448 it reaches 435 + drawerheight. For
            ' 90 that is 525, 10 above the sides' top at 515.
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, drawerheight - 13)
            boxLeft.Translate(45, cabinetdepth - 66, 448)
            boxLeft.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(442, 8, drawerheight)
            boxLeft.Translate(19 + 10, 0, 425)
            boxLeft.EntityData = New partDetails(0, 0, "drawerfront", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)

            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(430, cabinetdepth - 58, 8)
            boxLeft.Translate(19 + 10 + 6, 8, 440)
            boxLeft.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Aqua)

            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(8, cabinetdepth - 50, 10)
            boxLeft.Translate(19 + 10 + 8, 0, 425 + drawerheight - 10)
            boxLeft.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(8, cabinetdepth - 50, 10)
            boxLeft.Translate(455, 0, 425 + drawerheight - 10)
            boxLeft.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)
            'inlays
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(8, cabinetdepth - 50, drawerheight / 3)
            boxLeft.Translate(19 + 10 + 8, 0, 425 + drawerheight / 3)
            boxLeft.EntityData = New partDetails(0, 0, "drawerinlay", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)
            boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(8, cabinetdepth - 50, drawerheight / 3)
            boxLeft.Translate(455, 0, 425 + drawerheight / 3)
            boxLeft.EntityData = New partDetails(0, 0, "drawerinlay", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(boxLeft, 0, Drawing.Color.Gray)

            cabParameterList(cabParameterActive).cabWoodenDrawerType = 0
            cabParameterList(cabParameterActive).cabSystemDrawerType = detailIDrawerB
        End If
        'drawerslide
        boxLeft = devDept.Eyeshot.Entities.Mesh.CreateBox(100, 40, 100, devDept.Eyeshot.Entities.Mesh.natureType.RichPlain)

        ' The 100 x 40 x 100 slide box spans Y -10 to 30, so it sticks out 10 past the front face.
        ' Its Z range of 390 to 490 straddles the drawer base at 425. Unlike the cabinet shell, it
        ' keeps its default selectability.
        boxLeft.Translate(200, -10, 390)
        boxLeft.EntityData = New partDetails(0, 0, "detailIDRAWER", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(boxLeft, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))

        ' Picking selects visible entities under the cursor, so the shell parts set non-selectable
        ' above cannot be picked.
        Me.ViewportLayout1.ActionMode = devDept.Eyeshot.actionType.SelectVisibleByPickDynamic

        ' ZoomFit runs only on the first draw after firstDraw is set.
        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False


        End If
    End Sub


End Class
