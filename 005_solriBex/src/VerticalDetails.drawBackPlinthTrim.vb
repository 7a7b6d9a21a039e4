Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a carcass 500 wide (X), 500 deep (Y) and 1000 high (Z) from 19-thick panels, then the
    ''' back chosen by detailBack, then one marker box.
    ''' </summary>
    Sub drawBackDetails()
        drawID = 3
        ' Side panels span y 0..500 and z 0..1000; the right one is moved to x 481 so the outer
        ' faces sit at x 0 and x 500.
        Dim box As Mesh = Mesh.CreateBox(19, 500, 1000)
        box.Translate(0, 0, 0)
        box.EntityData = New partDetails(0, 0, "sl")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        box = Mesh.CreateBox(19, 500, 1000)
        box.Translate(500 - 19, 0, 0)
        box.EntityData = New partDetails(0, 0, "sr")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        ' Top and bottom are 500 - 38 = 462 wide and start at x 19, so they sit between the two
        ' 19-thick sides; the top is raised to z 981 so its upper face meets z 1000.
        box = Mesh.CreateBox(500 - 38, 500, 19)
        box.Translate(19, 0, 1000 - 19)
        box.EntityData = New partDetails(0, 0, "top")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        box = Mesh.CreateBox(500 - 38, 500, 19)
        box.Translate(19, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        If detailBack <> 0 Then
            ' Options 1 and 2 give identical geometry: an 8-thick panel 490 by 990 at x 5..495, y
            ' 480..488, z 5..995, which is 12 in from the rear face of the sides.
            If detailBack = 1 Or detailBack = 2 Then
                box = Mesh.CreateBox(500 - 10, 8, 1000 - 10)
                box.Translate(5, 500 - 20, 5)
                box.EntityData = New partDetails(0, 0, "back")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailBack = 3 Then
                ' Option 3 moves the same panel to y 500..508, entirely behind the carcass.
                box = Mesh.CreateBox(500 - 10, 8, 1000 - 10)
                box.Translate(5, 500, 5)
                box.EntityData = New partDetails(0, 0, "back")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailBack = 4 Then
                ' Option 4 is a 19-thick back of 462 by 962 at x 19..481, y 480..499, z 19..981,
                ' fitting inside the sides, top and bottom.
                box = Mesh.CreateBox(500 - 38, 19, 1000 - 38)
                box.Translate(19, 500 - 20, 19)
                box.EntityData = New partDetails(0, 0, "back")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            End If
        End If

        ' Marker spans x 200..300, y 470..510, z 450..550: centred on width and height and
        ' straddling the rear edge at y 500; it is added whatever detailBack holds, and its
        ' "detailBACK" tag sets it apart from the parts.
        box = Mesh.CreateBox(100, 40, 100, Mesh.natureType.RichPlain)
        box.Translate(200, 470, 450)
        box.EntityData = New partDetails(0, 0, "detailBACK")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        ' Every draw leaves the viewport in ZoomWindow action mode, while ZoomFit runs only when
        ' firstDraw is True.
        ViewportLayout1.ActionMode = actionType.ZoomWindow
        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If
    End Sub

    ''' <summary>
    ''' Same carcass as drawBackDetails, with the plinth chosen by detailPlinth drawn below z 0 and
    ''' a marker at the front of that space.
    ''' </summary>
    Sub drawPlinthDetails()
        drawID = 4
        Dim box As Mesh = Mesh.CreateBox(19, 500, 1000)
        box.Translate(0, 0, 0)
        ' For option 2 the first four vertices of each side move 100 lower in Z, the same as the
        ' height of the plinth that option places between the sides.
        If detailPlinth = 2 Then
            box.Vertices(0).Z -= 100
            box.Vertices(1).Z -= 100
            box.Vertices(2).Z -= 100
            box.Vertices(3).Z -= 100
        End If
        box.EntityData = New partDetails(0, 0, "sl")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        box = Mesh.CreateBox(19, 500, 1000)
        box.Translate(500 - 19, 0, 0)
        If detailPlinth = 2 Then
            box.Vertices(0).Z -= 100
            box.Vertices(1).Z -= 100
            box.Vertices(2).Z -= 100
            box.Vertices(3).Z -= 100
        End If
        box.EntityData = New partDetails(0, 0, "sr")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        box = Mesh.CreateBox(500 - 38, 500, 19)
        box.Translate(19, 0, 1000 - 19)
        box.EntityData = New partDetails(0, 0, "top")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        box = Mesh.CreateBox(500 - 38, 500, 19)
        box.Translate(19, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        If detailPlinth <> 0 Then
            If detailPlinth = 1 Then
                ' Option 1: a 480 wide, 19 thick, 100 high board at x 10..490, y 10..29, z
                ' -100..0, set back 10 from the front and inset 10 from each outer side.
                box = Mesh.CreateBox(500 - 20, 19, 100)
                box.Translate(10, 10, -100)
                box.EntityData = New partDetails(0, 0, "plinth")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailPlinth = 2 Then
                ' Option 2: a 462 wide board at x 19..481, the same span as top and bottom, so it
                ' fits between the sides.
                box = Mesh.CreateBox(500 - 38, 19, 100)
                box.Translate(19, 10, -100)
                box.EntityData = New partDetails(0, 0, "plinth")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailPlinth = 3 Then
                ' Option 3: a 510 by 510 slab, 30 high, at x and y -5..505 and z -30..0,
                ' overhanging the carcass footprint by 5 on every side.
                box = Mesh.CreateBox(500 + 10, 500 + 10, 30)
                box.Translate(-5, -5, -30)
                box.EntityData = New partDetails(0, 0, "plinth")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            End If

        End If

        ' Marker spans x 200..300, y 0..40, z -100..0, inside the front of the 100-high band below
        ' the carcass.
        box = Mesh.CreateBox(100, 40, 100, Mesh.natureType.RichPlain)
        box.Translate(200, 0, -100)
        box.EntityData = New partDetails(0, 0, "detailPLINTH")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        ViewportLayout1.ActionMode = actionType.ZoomWindow
        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If
    End Sub

    ''' <summary>
    ''' Same carcass, then trims from detailTrimL, detailTrimR, detailTrimT and detailTrimB, each
    ''' checked on its own so any combination can appear, then four markers, one beyond each edge.
    ''' </summary>
    Sub drawTrimDetails()
        drawID = 5
        Dim box As Mesh = Mesh.CreateBox(19, 500, 1000)
        box.Translate(0, 0, 0)
        ' With top option 3, vertices 4..7 of each side move up 100 in Z, the same height as the
        ' trim that option adds between the sides at z 1000..1100.
        If detailTrimT = 3 Then
            box.Vertices(4).Z += 100
            box.Vertices(5).Z += 100
            box.Vertices(6).Z += 100
            box.Vertices(7).Z += 100
        End If
        box.EntityData = New partDetails(0, 0, "sl")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        box = Mesh.CreateBox(19, 500, 1000)
        box.Translate(500 - 19, 0, 0)
        If detailTrimT = 3 Then
            box.Vertices(4).Z += 100
            box.Vertices(5).Z += 100
            box.Vertices(6).Z += 100
            box.Vertices(7).Z += 100
        End If
        box.EntityData = New partDetails(0, 0, "sr")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        box = Mesh.CreateBox(500 - 38, 500, 19)
        box.Translate(19, 0, 1000 - 19)
        box.EntityData = New partDetails(0, 0, "top")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        box = Mesh.CreateBox(500 - 38, 500, 19)
        box.Translate(19, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        If detailTrimL <> 0 Then
            If detailTrimL = 1 Then
                ' Left option 1: a 100 wide, 19 thick, full-height strip at x -100..0, y 10..29,
                ' beside the left side and set back 10.
                box = Mesh.CreateBox(100, 19, 1000)
                box.Translate(-100, 10, 0)
                box.EntityData = New partDetails(0, 0, "trim")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailTrimL = 2 Then
                ' Left option 2: 108 wide at x -100..8 and y -19..0, in front of the carcass and
                ' overlapping 8 of the left side's 19 thickness.
                box = Mesh.CreateBox(108, 19, 1000)
                box.Translate(-100, -19, 0)
                box.EntityData = New partDetails(0, 0, "trim")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailTrimL = 3 Then
                ' Left option 3 adds a second 19-thick full side at x -19..0, tagged "vside",
                ' against the outer face.
                box = Mesh.CreateBox(19, 500, 1000)
                box.Translate(-19, 0, 0)
                box.EntityData = New partDetails(0, 0, "vside")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            End If
        End If
        ' Right options mirror the left: option 1 at x 500..600, option 2 at x 492..600
        ' overlapping 8 of the right side, option 3 at x 500..519.
        If detailTrimR <> 0 Then
            If detailTrimR = 1 Then
                box = Mesh.CreateBox(100, 19, 1000)
                box.Translate(500, 10, 0)
                box.EntityData = New partDetails(0, 0, "trim")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailTrimR = 2 Then
                box = Mesh.CreateBox(108, 19, 1000)
                box.Translate(500 - 8, -19, 0)
                box.EntityData = New partDetails(0, 0, "trim")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailTrimR = 3 Then
                box = Mesh.CreateBox(19, 500, 1000)
                box.Translate(500, 0, 0)
                box.EntityData = New partDetails(0, 0, "vside")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            End If
        End If
        If detailTrimT <> 0 Then
            If detailTrimT = 1 Then
                ' Top option 1: a strip across the full 500 width at z 1000..1100, y 10..29.
                box = Mesh.CreateBox(500, 19, 100)
                box.Translate(0, 10, 1000)
                box.EntityData = New partDetails(0, 0, "trim")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailTrimT = 2 Then
                ' Top option 2: 108 high at z 992..1100 and y -19..0, in front of the top panel
                ' and overlapping 8 of its 19.
                box = Mesh.CreateBox(500, 19, 108)
                box.Translate(0, -19, 1000 - 8)
                box.EntityData = New partDetails(0, 0, "trim")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailTrimT = 3 Then
                ' Top option 3: 462 wide at x 19..481, between the sides, set back 20 to y 20..39.
                box = Mesh.CreateBox(500 - 38, 19, 100)
                box.Translate(19, 20, 1000)
                box.EntityData = New partDetails(0, 0, "trim")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailTrimT = 4 Then
                ' Top option 4: a 500 by 500 slab, 30 high, at z 1000..1030, covering the whole
                ' top.
                box = Mesh.CreateBox(500, 500, 30)
                box.Translate(0, 0, 1000)
                box.EntityData = New partDetails(0, 0, "benchtop")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            End If
        End If
        ' Bottom trim handles only options 1 and 2, mirroring top options 1 and 2 below z 0:
        ' option 1 spans z -100..0, option 2 spans z -100..8 in front of the bottom panel.
        If detailTrimB <> 0 Then
            If detailTrimB = 1 Then
                box = Mesh.CreateBox(500, 19, 100)
                box.Translate(0, 10, -100)
                box.EntityData = New partDetails(0, 0, "trim")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ElseIf detailTrimB = 2 Then
                box = Mesh.CreateBox(500, 19, 100 + 8)
                box.Translate(0, -19, -100)
                box.EntityData = New partDetails(0, 0, "trim")
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            End If
        End If

        ' Markers straddle the front face at y -20..20 and sit 50 beyond each edge: bottom at z
        ' -150..-50, top at z 1050..1150, left at x -150..-50, right at x 550..650, the side ones
        ' at mid-height z 450..550.
        box = Mesh.CreateBox(100, 40, 100, Mesh.natureType.RichPlain)
        box.Translate(200, -20, -150)
        box.EntityData = New partDetails(0, 0, "detailTRIMB")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        box = Mesh.CreateBox(100, 40, 100, Mesh.natureType.RichPlain)
        box.Translate(200, -20, 1000 + 50)
        box.EntityData = New partDetails(0, 0, "detailTRIMT")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        box = Mesh.CreateBox(100, 40, 100, Mesh.natureType.RichPlain)
        box.Translate(-150, -20, 500 - 50)
        box.EntityData = New partDetails(0, 0, "detailTRIML")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        box = Mesh.CreateBox(100, 40, 100, Mesh.natureType.RichPlain)
        box.Translate(500 + 50, -20, 500 - 50)
        box.EntityData = New partDetails(0, 0, "detailTRIMR")
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        ViewportLayout1.ActionMode = actionType.ZoomWindow
        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If
    End Sub

End Class
