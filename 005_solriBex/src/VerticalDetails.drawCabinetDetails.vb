' Draws 3D previews of corner joints in an Eyeshot viewport: drawCabinetDetails shows a four-panel
' carcass and drawMiddlesideDetails shows a carcass with a middle divider. Each method reads
' form-level fields (detail* joint codes and overlap* amounts), creates 19 mm thick panels as box
' meshes, and moves corner vertices to form a butt joint one way, the other way, or a mitre. It
' then adds translucent red marker boxes over each joint, tagged with a detail name, and puts the
' viewport in pick-selection mode. drawID records which layout was drawn, and firstDraw limits
' ZoomFit to the first call of either method. Neither method removes entities already in
' ViewportLayout1.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    ''''''''''''' draw detalii
    Public Sub drawCabinetDetails()
        ' Marks the cabinet layout; drawMiddlesideDetails sets 2 instead.
        drawID = 1
        ' Left side panel: 19 in X, 1000 in Z, and deep enough in Y to include the front and back
        ' overlaps. In this file's edits, vertices 0–3 are the Z-minimum face and 4–7 the
        ' Z-maximum face; 0, 3, 4 and 7 lie on the X-minimum side and 1, 2, 5 and 6 on the
        ' X-maximum side.
        Dim box As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500 + overlapLeftFront + overlapLeftBack, 1000, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        ' Moves the depth so it runs from -overlapLeftFront to 500 + overlapLeftBack, e.g.
        ' overlaps 10 and 5 give Y -10 to 505.
        box.Translate(0, -overlapLeftFront, 0)
        ' Code 0 runs the side past the bottom panel down to -overlapBottomLeft (overlap 5 gives Z
        ' -5), code 1 seats it on the bottom panel, and code 2 mitres it. Any other value leaves
        ' the face at Z 0.
        If detailBottomLeft = 0 Then
            box.Vertices(0).Z = -overlapBottomLeft
            box.Vertices(1).Z = -overlapBottomLeft
            box.Vertices(2).Z = -overlapBottomLeft
            box.Vertices(3).Z = -overlapBottomLeft
        ElseIf detailBottomLeft = 1 Then
            box.Vertices(0).Z = 19
            box.Vertices(1).Z = 19
            box.Vertices(2).Z = 19
            box.Vertices(3).Z = 19
        ElseIf detailBottomLeft = 2 Then
            ' Outer vertices 0 and 3 drop to 0.1 while inner 1 and 2 stay at 19, a near-45° slope
            ' that meets the bottom panel's mitre further down.
            box.Vertices(0).Z = 0.1
            box.Vertices(1).Z = 19
            box.Vertices(2).Z = 19
            box.Vertices(3).Z = 0.1
        End If

        ' Same three codes at the top: 0 reaches 1000 + overlapTopLeft, 1 stops at 981 under the
        ' top panel, and 2 mitres from 999.9 on the outer face down to 981 on the inner face.
        If detailTopLeft = 0 Then
            box.Vertices(4).Z = 1000 + overlapTopLeft
            box.Vertices(5).Z = 1000 + overlapTopLeft
            box.Vertices(6).Z = 1000 + overlapTopLeft
            box.Vertices(7).Z = 1000 + overlapTopLeft
        ElseIf detailTopLeft = 1 Then
            box.Vertices(4).Z = 981
            box.Vertices(5).Z = 981
            box.Vertices(6).Z = 981
            box.Vertices(7).Z = 981
        ElseIf detailTopLeft = 2 Then
            box.Vertices(4).Z = 999.9
            box.Vertices(5).Z = 981
            box.Vertices(6).Z = 981
            box.Vertices(7).Z = 999.9
        End If
        ' Every entity gets a partDetails that differs only in its name string. Here it is "sl";
        ' the marker boxes below use names such as "detailBL".
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)


        ' Right side mirrors the left at X 481 to 500 and uses the right-hand overlap and detail
        ' fields.
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500 + overlapRightFront + overlapRightBack, 1000, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        box.Translate(481, -overlapRightFront, 0)
        If detailBottomRight = 0 Then
            box.Vertices(0).Z = -overlapBottomRight
            box.Vertices(1).Z = -overlapBottomRight
            box.Vertices(2).Z = -overlapBottomRight
            box.Vertices(3).Z = -overlapBottomRight
        ElseIf detailBottomRight = 1 Then
            box.Vertices(0).Z = 19
            box.Vertices(1).Z = 19
            box.Vertices(2).Z = 19
            box.Vertices(3).Z = 19
        ElseIf detailBottomRight = 2 Then
            ' Mirrored mitre: the outer face here is vertices 1 and 2 at X 500, so they drop to
            ' 0.1 and inner vertices 0 and 3 stay at 19.
            box.Vertices(1).Z = 0.1
            box.Vertices(0).Z = 19
            box.Vertices(3).Z = 19
            box.Vertices(2).Z = 0.1
        End If
        If detailTopRight = 0 Then
            box.Vertices(4).Z = 1000 + overlapTopRight
            box.Vertices(5).Z = 1000 + overlapTopRight
            box.Vertices(6).Z = 1000 + overlapTopRight
            box.Vertices(7).Z = 1000 + overlapTopRight
        ElseIf detailTopRight = 1 Then
            box.Vertices(4).Z = 981
            box.Vertices(5).Z = 981
            box.Vertices(6).Z = 981
            box.Vertices(7).Z = 981
        ElseIf detailTopRight = 2 Then
            ' Outer vertices 5 and 6 rise to 999.9 and inner 4 and 7 stay at 981, matching the top
            ' panel's right mitre.
            box.Vertices(5).Z = 999.9
            box.Vertices(4).Z = 981
            box.Vertices(7).Z = 981
            box.Vertices(6).Z = 999.9
        End If
        box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

        ' Top panel spans X 19 to 481 and Z 981 to 1000. Its ends are set from the same detailTop*
        ' codes as the sides, so each code gives panels that meet instead of overlapping or
        ' leaving a gap.
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 500 + overlapTopFront + overlapTopBack, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        box.Translate(19, -overlapTopFront, 981)
        ' Code 0 keeps the end against the side's inner face. Code 1 carries it over the shortened
        ' side to -overlapTopLeft, e.g. overlap 3 gives X -3.
        If detailTopLeft = 0 Then
            box.Vertices(4).X = 19
            box.Vertices(0).X = 19
            box.Vertices(3).X = 19
            box.Vertices(7).X = 19
        ElseIf detailTopLeft = 1 Then
            box.Vertices(4).X = -overlapTopLeft
            box.Vertices(0).X = -overlapTopLeft
            box.Vertices(3).X = -overlapTopLeft
            box.Vertices(7).X = -overlapTopLeft
        ElseIf detailTopLeft = 2 Then
            ' Top-face vertices 4 and 7 reach X 0.1 and underside vertices 0 and 3 stay at 19,
            ' matching the side's slope.
            box.Vertices(4).X = 0.1
            box.Vertices(0).X = 19
            box.Vertices(3).X = 19
            box.Vertices(7).X = 0.1
        End If
        ' Right end: code 0 sets 481, code 1 sets 500 + overlapTopRight, and code 2 mitres with
        ' the underside at 481 and the top face at 499.9.
        If detailTopRight = 0 Then
            box.Vertices(1).X = 481
            box.Vertices(2).X = 481
            box.Vertices(5).X = 481
            box.Vertices(6).X = 481
        ElseIf detailTopRight = 1 Then
            box.Vertices(1).X = 500 + overlapTopRight
            box.Vertices(2).X = 500 + overlapTopRight
            box.Vertices(5).X = 500 + overlapTopRight
            box.Vertices(6).X = 500 + overlapTopRight
        ElseIf detailTopRight = 2 Then
            box.Vertices(1).X = 481
            box.Vertices(2).X = 481
            box.Vertices(5).X = 499.9
            box.Vertices(6).X = 499.9
        End If
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

        ' Bottom panel spans Z 0 to 19 with the same joint scheme, driven by the detailBottom*
        ' codes and bottom overlaps.
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 500 + overlapBottomFront + overlapBottomBack, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        box.Translate(19, -overlapBottomFront, 0)
        If detailBottomLeft = 0 Then
            box.Vertices(0).X = 19
            box.Vertices(3).X = 19
            box.Vertices(4).X = 19
            box.Vertices(7).X = 19
        ElseIf detailBottomLeft = 1 Then
            ' Code 1 runs the bottom under the side, which was raised to Z 19 above, out to
            ' -overlapBottomLeft.
            box.Vertices(0).X = -overlapBottomLeft
            box.Vertices(3).X = -overlapBottomLeft
            box.Vertices(4).X = -overlapBottomLeft
            box.Vertices(7).X = -overlapBottomLeft
        ElseIf detailBottomLeft = 2 Then
            ' Mitre: underside vertices 0 and 3 reach 0.1 and top-face vertices 4 and 7 stay at
            ' 19, opposite to the top panel's arrangement.
            box.Vertices(0).X = 0.1
            box.Vertices(3).X = 0.1
            box.Vertices(4).X = 19
            box.Vertices(7).X = 19
        End If
        If detailBottomRight = 0 Then
            box.Vertices(1).X = 481
            box.Vertices(2).X = 481
            box.Vertices(5).X = 481
            box.Vertices(6).X = 481
        ElseIf detailBottomRight = 1 Then
            box.Vertices(1).X = 500 + overlapBottomRight
            box.Vertices(2).X = 500 + overlapBottomRight
            box.Vertices(5).X = 500 + overlapBottomRight
            box.Vertices(6).X = 500 + overlapBottomRight
        ElseIf detailBottomRight = 2 Then
            ' Right mitre: underside vertices 1 and 2 reach 499.9 and top-face vertices 5 and 6
            ' stay at 481.
            box.Vertices(1).X = 499.9
            box.Vertices(2).X = 499.9
            box.Vertices(5).X = 481
            box.Vertices(6).X = 481
        End If
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)


        ' Bottom-left marker: a translucent 50 x 510 x 50 box shifted by -5 so it surrounds the
        ' joint with a 5 mm margin, covering X -5 to 45, Y -5 to 505 and Z -5 to 45.
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(50, 510, 50, devDept.Eyeshot.Entities.Mesh.natureType.RichPlain)
        box.Translate(-5, -5, -5)
        box.EntityData = New partDetails(0, 0, "detailBL", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))

        box = devDept.Eyeshot.Entities.Mesh.CreateBox(50, 510, 50, devDept.Eyeshot.Entities.Mesh.natureType.RichPlain)
        ' Bottom-right marker covers X 455 to 505, around the right-hand joint.
        box.Translate(455, -5, -5)
        box.EntityData = New partDetails(0, 0, "detailBR", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))

        box = devDept.Eyeshot.Entities.Mesh.CreateBox(50, 510, 50, devDept.Eyeshot.Entities.Mesh.natureType.RichPlain)
        ' Top-right marker covers Z 955 to 1005, around the top joint.
        box.Translate(455, -5, 955)
        box.EntityData = New partDetails(0, 0, "detailTR", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))

        box = devDept.Eyeshot.Entities.Mesh.CreateBox(50, 510, 50, devDept.Eyeshot.Entities.Mesh.natureType.RichPlain)
        ' Top-left marker completes the four corners.
        box.Translate(-5, -5, 955)
        box.EntityData = New partDetails(0, 0, "detailTL", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))

        ' Lets the user pick visible entities, including the markers.
        ViewportLayout1.ActionMode = actionType.SelectVisibleByPick
        ' Fits the view only once, so redraws keep the current camera. Both methods share
        ' firstDraw, so whichever runs first uses it up.
        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If

    End Sub
    'draw detalii
    Public Sub drawMiddlesideDetails()
        ' Marks the divider layout. Here the sides are fixed at 19 x 500 x 1000 with no overlaps
        ' or cuts. They are drawn translucent red, while the top, bottom and divider pieces are
        ' aqua.
        drawID = 2
        Dim box As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        box.Translate(0, 0, 0)
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))

        box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        box.Translate(481, 0, 0)
        box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))

        ' Code 0 draws one continuous top and a divider that stops under it. The divider is 19
        ' wide at X 240.5 to 259.5, centred on X 250, and spans Z 19 to 981.
        If detailMiddleTop = 0 Then
            'folosim detail mid daca top e fara detail, ma separa de top cu 19mm
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(19, 0, 981)
            box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 962, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(240.5, 0, 19)
            ' Lowering vertices 0–3 by 19 puts the divider's foot at Z 0, in the gap between the
            ' split bottom halves.
            If detailMiddleBottom >= 1 Then  'daca bottom i taiat cu 19mm atunci mid-split il prelunesc cu 19 mm
                box.Vertices(0).Z -= 19
                box.Vertices(1).Z -= 19
                box.Vertices(2).Z -= 19
                box.Vertices(3).Z -= 19
            End If
            box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
        ElseIf detailMiddleTop >= 1 Then
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(221.5, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(19, 0, 981)
            If detailMiddleTop = 2 Then  'daca top e taiat cu 9.5mm in arc (fiecare pe jumate a 19mm), sa raman intr-un bloc mai mic
                ' Code 2 moves the left half's right end from 240.5 to 231.
                box.Vertices(1).X -= 9.5
                box.Vertices(2).X -= 9.5
                box.Vertices(5).X -= 9.5
                box.Vertices(6).X -= 9.5
            End If
            box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

            box = devDept.Eyeshot.Entities.Mesh.CreateBox(221.5, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(259.5, 0, 981)
            If detailMiddleTop = 2 Then  'daca top e taiat cu 9.5mm in arc (fiecare pe jumate a 19mm), sa raman intr-un bloc mai mic
                ' Code 2 moves the right half's left end from 259.5 to 269, widening the gap to
                ' 38.
                box.Vertices(0).X += 9.5
                box.Vertices(3).X += 9.5
                box.Vertices(4).X += 9.5
                box.Vertices(7).X += 9.5
            End If
            box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

            ' Code 1 draws one divider from Z 19 to 1000, rising through the gap in the top. Codes
            ' above 2 still split the top but match neither branch, so no divider is drawn.
            If detailMiddleTop = 1 Then
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 981, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                box.Translate(240.5, 0, 19)
                If detailMiddleBottom >= 1 Then  'daca bottom i taiat atunci mid-split il prelunesc cu 19 mm
                    box.Vertices(0).Z -= 19
                    box.Vertices(1).Z -= 19
                    box.Vertices(2).Z -= 19
                    box.Vertices(3).Z -= 19
                End If
                box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            ElseIf detailMiddleTop = 2 Then
                ' Code 2 draws two 19-wide dividers at X 231 to 250 and 250 to 269, filling the 38
                ' gap.
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 981, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                box.Translate(231, 0, 19)
                If detailMiddleBottom >= 1 Then  'daca bottom i taiat atunci mid-split il prelunesc cu 19 mm
                    box.Vertices(0).Z -= 19
                    box.Vertices(1).Z -= 19
                    box.Vertices(2).Z -= 19
                    box.Vertices(3).Z -= 19
                End If
                box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

                box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 981, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                box.Translate(250, 0, 19)
                If detailMiddleBottom >= 1 Then  'daca bottom i taiat atunci mid-split il prelunesc cu 19 mm
                    box.Vertices(0).Z -= 19
                    box.Vertices(1).Z -= 19
                    box.Vertices(2).Z -= 19
                    box.Vertices(3).Z -= 19
                End If
                box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            End If
        End If

        ' Code 0 draws one bottom panel at Z 0 to 19. The divider then stands on it from Z 19,
        ' because its foot is lowered only for codes 1 and above.
        If detailMiddleBottom = 0 Then
            'draw un bottom rough
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(19, 0, 0)
            box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
        ElseIf detailMiddleBottom >= 1 Then
            ' Codes 1 and above split the bottom the same way as the top, at Z 0. Code 2 narrows
            ' the halves to leave a 38 gap from 231 to 269.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(221.5, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(19, 0, 0)
            If detailMiddleBottom = 2 Then  'daca bottom e taiat cu 9.5mm in arc (fiecare pe jumate a 19mm), sa raman intr-un bloc mai mic
                box.Vertices(1).X -= 9.5
                box.Vertices(2).X -= 9.5
                box.Vertices(5).X -= 9.5
                box.Vertices(6).X -= 9.5
            End If
            box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

            box = devDept.Eyeshot.Entities.Mesh.CreateBox(221.5, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(259.5, 0, 0)
            If detailMiddleBottom = 2 Then  'daca bottom e taiat cu 9.5mm in arc (fiecare pe jumate a 19mm), sa raman intr-un bloc mai mic
                box.Vertices(0).X += 9.5
                box.Vertices(3).X += 9.5
                box.Vertices(4).X += 9.5
                box.Vertices(7).X += 9.5
            End If
            box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
        End If

        ' Divider markers are 80 wide at X 210 to 290, centred on X 250. The top marker covers Z
        ' 955 to 1005 and the bottom marker covers Z -5 to 45.
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(80, 510, 50, devDept.Eyeshot.Entities.Mesh.natureType.RichPlain)
        box.Translate(210, -5, 955)
        box.EntityData = New partDetails(0, 0, "detailMT", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))

        box = devDept.Eyeshot.Entities.Mesh.CreateBox(80, 510, 50, devDept.Eyeshot.Entities.Mesh.natureType.RichPlain)
        box.Translate(210, -5, -5)
        box.EntityData = New partDetails(0, 0, "detailMB", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.FromArgb(50, 255, 0, 0))
        ' Same pick mode and one-time zoom as drawCabinetDetails, sharing the same firstDraw flag.
        ViewportLayout1.ActionMode = actionType.SelectVisibleByPick
        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If
    End Sub

End Class
