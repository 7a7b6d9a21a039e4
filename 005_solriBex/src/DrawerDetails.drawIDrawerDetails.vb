Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry


Partial Public Class DrawerDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the shell and drawer meshes for the current detailIDrawerB. Inner width is 462, from
    ''' x=19 to x=481, and the drawer starts at z=425. Y runs from the front (0) toward the cabinet
    ''' depth.
    ''' </summary>
    Public Sub drawIDrawerDetails(cabinetdepth As Double, drawerheight As Double)

        Dim b As Mesh
        Dim theta As Double
        drawID = 7

        Dim gapBack As Double
        Dim gapLeft As Double
        Dim gapRight As Double
        Dim gapTop As Double
        Dim gapBottom As Double

        ' The side offsets add theta-10 and subtract theta-10, so at 10 the sides stay at x=29 and
        ' x=455. The type 1 back and front are inset by theta+16 = 26 on each side.
        theta = 10.0

        ' Commas become points so Val reads decimals. "12,5" gives 12.5. Val stops at the first
        ' non-numeric character, so an empty or non-numeric box gives 0.
        gapBack = Val(Replace(TextBoxX9.Text, ",", "."))
        gapLeft = Val(Replace(TextBoxX10.Text, ",", "."))
        gapRight = Val(Replace(TextBoxX11.Text, ",", "."))
        gapTop = Val(Replace(TextBoxX12.Text, ",", "."))
        gapBottom = Val(Replace(TextBoxX13.Text, ",", "."))

        Dim Color As Color
        Color = System.Drawing.Color.FromArgb(150, 0, 255, 255)
        ' Values below 20 are replaced with defaults. A height of 5 becomes 90 and a depth of 0
        ' becomes 100, which keeps the later depth-50 and height-23 results positive.
        If drawerheight < 20.0 Then drawerheight = 90.0
        If cabinetdepth < 20.0 Then cabinetdepth = 100.0

        ' The shell is two 19-thick sides at x=0 and x=481, 1000 high, with a top at z=981 and a
        ' bottom at z=0 between them, each 462 wide. All use the same translucent red.
        b = Mesh.CreateBox(19, cabinetdepth, 1000, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
        b.Translate(0, 0, 0) ' global translation
        b.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        ' Only the shell parts are made unselectable, by addressing the entity just added. Drawer
        ' parts keep their default selectability.
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        b = Mesh.CreateBox(19, cabinetdepth, 1000, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
        b.Translate(481, 0, 0) ' global translation
        b.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        b = Mesh.CreateBox(462, cabinetdepth, 19, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
        b.Translate(19, 0, 981) ' global translation
        b.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        b = Mesh.CreateBox(462, cabinetdepth, 19, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
        b.Translate(19, 0, 0) ' global translation
        b.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' Shows the bottom gap as a 50-deep block directly under the drawer. Its top is at z=425,
        ' so a gapBottom of 30 spans z=395 to z=425. Zero or negative input skips it.
        If gapBottom > 0 Then
            b = Mesh.CreateBox(462, 50, gapBottom, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            b.Translate(19, 0, 425 - gapBottom) ' global translation
            b.EntityData = New partDetails(0, 0, "safetyDist", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        End If

        'backpanel
        'left
        If gapRight < 20 Then gapRight = 20

        ' gapRight has just been raised to at least 20, since it serves as the Y length of the
        ' sides and bottom. Type 0 draws the whole drawer as one 442-wide block from x=29 to
        ' x=471, cabinetdepth-50 deep.
        If detailIDrawerB = 0 Then
            b = Mesh.CreateBox(442, cabinetdepth - 50, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            b.Translate(29, 0, 425) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, Color)
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        ElseIf detailIDrawerB = 1 Or detailIDrawerB = 2 Or detailIDrawerB >= 4 Then

            ' The left side is 16 thick at x=29. Type 1 makes it gapRight long. Types 2 and 4 and
            ' up make it gapRight+32 long, so a gapRight of 20 gives 52.
            If detailIDrawerB = 1 Then
                b = Mesh.CreateBox(16, gapRight, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(29, 0, 425) ' global translation
            ElseIf detailIDrawerB = 2 Then
                b = Mesh.CreateBox(16, gapRight + 32, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(29, 0, 425) ' global translation
                ' Moves four of the box's eight vertices 16 toward negative Y, which skews the
                ' side's outline at those corners.
                b.Vertices(0).Y = b.Vertices(0).Y - 16
                b.Vertices(1).Y = b.Vertices(1).Y - 16
                b.Vertices(4).Y = b.Vertices(4).Y - 16
                b.Vertices(5).Y = b.Vertices(5).Y - 16
            ElseIf detailIDrawerB >= 4 Then
                b = Mesh.CreateBox(16, gapRight + 32, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(29, 0, 425) ' global translation
            End If
            b.EntityData = New partDetails(0, 0, "drawersidel", 0, 0, 0, 0, 0, 0, 0, 0)
            ' Types below 4 get the theta shift and the translucent cyan color. Types 4 and up
            ' keep their position and are drawn solid gray.
            If detailIDrawerB < 4 Then
                b.Translate(theta - 10, 0, 0) ' global translation
                ViewportLayout1.Entities.Add(b, 0, Color)
            Else
                ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)
            End If

            'right
            If detailIDrawerB = 1 Then
                ' Mirrors the left side at x=455, so the two 16-thick sides end flush at x=471.
                b = Mesh.CreateBox(16, gapRight, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(455, 0, 425) ' global translation
            ElseIf detailIDrawerB = 2 Then
                b = Mesh.CreateBox(16, gapRight + 32, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(455, 0, 425) ' global translation
                b.Vertices(0).Y = b.Vertices(0).Y - 16
                b.Vertices(1).Y = b.Vertices(1).Y - 16
                b.Vertices(4).Y = b.Vertices(4).Y - 16
                b.Vertices(5).Y = b.Vertices(5).Y - 16
            ElseIf detailIDrawerB >= 4 Then
                b = Mesh.CreateBox(16, gapRight + 32, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(455, 0, 425) ' global translation
            End If
            b.EntityData = New partDetails(0, 0, "drawersider", 0, 0, 0, 0, 0, 0, 0, 0)

            If detailIDrawerB < 4 Then
                b.Translate(-theta + 10, 0, 0) ' global translation
                ViewportLayout1.Entities.Add(b, 0, Color)
            Else
                ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)
            End If
        End If

        ' With theta at 10 the test is 52 < 462, so the type 1 parts are always built.
        If detailIDrawerB = 1 Then
            If 2 * (theta + 16) < 462 Then
                ' The back is 410 wide, from x=45 to x=455, fitting between the two sides. It sits
                ' at Y from gapRight-16 to gapRight, ending where the sides end.
                b = Mesh.CreateBox(462 - 2 * (theta + 16), 16, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(19 + theta + 16, gapRight - 16, 425) ' global translation
                b.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(b, 0, Color)

                b = Mesh.CreateBox(462 - 2 * (theta + 16), 16, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(19 + theta + 16, 0, 425) ' global translation
                b.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(b, 0, Color)

                ' The bottom is 422 wide from x=35 and gapRight-16 deep from y=6, sitting at z=440
                ' to z=448.
                b = Mesh.CreateBox(462 - 2 * (theta + 10), gapRight - 16, 8, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(19 + theta + 6, 6, 440) ' global translation
                b.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(b, 0, Color)
            End If
            ' Type 1 only resets cabSystemDrawerType. Types 0, 2 and 3 write no parameter at all.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = 0
        ElseIf detailIDrawerB = 2 Then

        ElseIf detailIDrawerB = 3 Then

        ElseIf detailIDrawerB = 4 Then
            'backpanel
            If gapTop > 0 And 2 * (theta + 16) < 462 Then
                ' gapBack insets the back on both sides: a gapBack of 20 gives 422 wide, from x=39
                ' to x=461. The back's height is gapTop, it starts at z=448, and its Y runs from
                ' gapRight+16 to gapRight+32.
                b = Mesh.CreateBox(462 - 2 * gapBack, 16, gapTop, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(19 + gapBack, gapRight + 16, 448) ' global translation
                b.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
                ' Red marks this part as driven by the back gap (box 9) or the top gap (box 12).
                If idTextbox = 9 Or idTextbox = 12 Then
                    ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Red)
                Else
                    ViewportLayout1.Entities.Add(b, 0, Color)
                End If
            End If

            'drawerfront
            If drawerheight > 0 Then
                ' After the clamp above, any numeric height reaching here is at least 20. The
                ' 8-deep front spans the 442 width between x=29 and x=471.
                b = Mesh.CreateBox(442, 8, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(29, 0, 425) ' global translation
                b.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)
            End If

            'bottom
            If 2 * gapLeft < 462 Then
                ' gapLeft insets the bottom on both sides, and the test keeps its width positive.
                ' A gapLeft of 15 gives 432 wide from x=34, with gapRight as its depth, starting
                ' at y=8.
                b = Mesh.CreateBox(462 - 2 * gapLeft, gapRight, 8, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
                b.Translate(19 + gapLeft, 8, 440) ' global translation
                b.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
                If idTextbox = 10 Or idTextbox = 11 Then
                    ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Red)
                Else
                    ViewportLayout1.Entities.Add(b, 0, Color)
                End If
            End If
            ' Types 4 to 6 clear the wooden drawer type and store the chosen construction number
            ' as the system drawer type.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = 0
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = detailIDrawerB

        ElseIf detailIDrawerB = 5 Then
            'schrankkorpus
            'backpanel
            b = Mesh.CreateBox(410, 16, drawerheight - 23, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            ' The back ends 50 short of the cabinet depth: with a depth of 100 it spans y=34 to
            ' y=50. Its height, drawerheight-23, starts at z=448, so its top lands at
            ' 425+drawerheight, level with the front.
            b.Translate(45, cabinetdepth - 66, 448) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, Color)

            'drawerfront
            b = Mesh.CreateBox(442, 8, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            b.Translate(29, 0, 425) ' global translation
            b.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)

            'bottom
            b = Mesh.CreateBox(430, cabinetdepth - 58, 8, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            ' The bottom is 430 wide from x=35 to x=465 and runs from y=8 to cabinetdepth-50.
            b.Translate(35, 8, 440) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, Color)

            'drawerside
            b = Mesh.CreateBox(8, cabinetdepth - 50, 10, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            ' The rails are 10-high strips along the top edge of the drawer, ending at
            ' z=425+drawerheight, at x=37 and x=463.
            b.Translate(37, 0, 425 + drawerheight - 10) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)

            b = Mesh.CreateBox(8, cabinetdepth - 50, 10, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            b.Translate(463, 0, 425 + drawerheight - 10) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)
            ' Same parameter writes as type 4, done inside each branch.
            globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = 0
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = detailIDrawerB
        ElseIf detailIDrawerB = 6 Then
            'schrankkorpus
            'backpanel
            b = Mesh.CreateBox(410, 16, drawerheight - 13, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            ' Unlike type 5, this back is drawerheight-13 high, so its top rises to
            ' 435+drawerheight, 10 above the front.
            b.Translate(45, cabinetdepth - 66, 448) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, Color)

            'drawerfront
            b = Mesh.CreateBox(442, 8, drawerheight, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            b.Translate(29, 0, 425) ' global translation
            b.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)

            'bottom
            b = Mesh.CreateBox(430, cabinetdepth - 58, 8, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            b.Translate(35, 8, 440) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, Color)

            'schiene
            b = Mesh.CreateBox(8, cabinetdepth - 50, 10, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            b.Translate(37, 0, 425 + drawerheight - 10) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)

            b = Mesh.CreateBox(8, cabinetdepth - 50, 10, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            b.Translate(463, 0, 425 + drawerheight - 10) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)

            'inlaystrip
            b = Mesh.CreateBox(8, cabinetdepth - 50, drawerheight / 3, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            ' The inlay strips fill the middle third of the height. A height of 90 gives 30-high
            ' strips from z=455 to z=485 on each side.
            b.Translate(37, 0, 425 + drawerheight / 3) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerinlay", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)

            b = Mesh.CreateBox(8, cabinetdepth - 50, drawerheight / 3, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            b.Translate(463, 0, 425 + drawerheight / 3) ' global translation
            b.EntityData = New partDetails(0, 0, "drawerinlay", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(b, 0, System.Drawing.Color.Gray)
            globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = 0
            globalVars.cabParameterList(globalVars.cabParameterActive).cabSystemDrawerType = detailIDrawerB
        End If

        ViewportLayout1.ActionMode = CType(9, actionType)

        ' ZoomFit runs only after every entity is added, so the fit covers the shell and the whole
        ' drawer.
        If firstDraw Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If

    End Sub
End Class
