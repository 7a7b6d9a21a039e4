Imports System.Drawing.Printing

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics

Partial Public Class VerticalDetails
    Inherits Form


    ''' <summary>
    ''' Only adds entities and never removes any, so calling it again stacks a second copy unless
    ''' the entity list is cleared first.
    ''' </summary>
    Public Sub drawFrontDetails()

        drawID = 8
        Dim box As Mesh

        ' Side panels are 19 thick, 500 deep and 1000 tall. The right one starts at X 481, so the
        ' outer width is 481 + 19 = 500.
        box = Mesh.CreateBox(19, 500, 1000)
        box.Translate(0, 0, 0)
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        box = Mesh.CreateBox(19, 500, 1000)
        box.Translate(481, 0, 0)
        box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        'top bottom
        box = Mesh.CreateBox(462, 500, 19)
        ' The top fits between the sides, spanning X 19 to 481 (width 462) and Z 981 to 1000.
        box.Translate(19, 0, 981)
        ' For the profile style, four corners of the top move 20 along Y. That matches the 0 to 20
        ' Y depth of the profile pieces below.
        If detailFront = 4 Then
            box.Vertices(4).Y += 20
            box.Vertices(5).Y += 20
            box.Vertices(0).Y += 20
            box.Vertices(1).Y += 20
        End If

        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        box = Mesh.CreateBox(462, 500, 19)
        box.Translate(19, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))

        'front back
        box = Mesh.CreateBox(490, 19, 490)
        ' Doors are 490 square and sit at Y -19 to 0, in front of the carcass, inset 5 from each
        ' edge. Door 1 spans Z 5 to 495 and door 2 spans Z 505 to 995, leaving a 10 gap between
        ' them.
        box.Translate(5, -19, 5)
        ' For the profile style, four door corners drop 25 in Z, shortening the door where the
        ' profile sits at Z 450.
        If detailFront = 4 Then
            box.Vertices(4).Z -= 25
            box.Vertices(5).Z -= 25
            box.Vertices(6).Z -= 25
            box.Vertices(7).Z -= 25
        End If
        box.EntityData = New partDetails(0, 0, "front1", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = Mesh.CreateBox(490, 19, 490)
        box.Translate(5, -19, 505)
        If detailFront = 4 Then
            box.Vertices(4).Z -= 25
            box.Vertices(5).Z -= 25
            box.Vertices(6).Z -= 25
            box.Vertices(7).Z -= 25
        End If
        box.EntityData = New partDetails(0, 0, "front2", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ' Handles sit at Y -35 to -19, directly on the door face, with their lower edge at Z 445
        ' and 945, near each door's top.
        If detailFront = 1 Then
            box = Mesh.CreateBox(10, 16, 10)
            box.Translate(50, -35, 445)
            box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            box = Mesh.CreateBox(10, 16, 10)
            box.Translate(50, -35, 945)
            box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        ElseIf detailFront = 2 Then
            box = Mesh.CreateBox(96, 16, 8)
            box.Translate(50, -35, 445)
            box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            box = Mesh.CreateBox(96, 16, 8)
            box.Translate(50, -35, 945)
            box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        ElseIf detailFront = 3 Then
            ' The vertical bar starts at Z 349, so 349 + 96 = 445 and it ends where the other
            ' styles' handles begin.
            box = Mesh.CreateBox(8, 16, 96)
            box.Translate(50, -35, 349)
            box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            box = Mesh.CreateBox(8, 16, 96)
            box.Translate(50, -35, 849)
            box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ElseIf detailFront = 4 Then

            'creare profil cu contur
            box = Mesh.CreateBox(500, 5, 20)
            ' Each profile is three full-width strips starting at X 0. Each door gets one group,
            ' at Z 450 and Z 950.
            box.Translate(0, 0, 450)
            box.EntityData = New partDetails(0, 0, "profile", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            box = Mesh.CreateBox(500, 20, 5)
            box.Translate(0, 0, 450)
            box.EntityData = New partDetails(0, 0, "profile", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            box = Mesh.CreateBox(500, 5, 50)
            box.Translate(0, 15, 450)
            box.EntityData = New partDetails(0, 0, "profile", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)


            box = Mesh.CreateBox(500, 5, 20)
            box.Translate(0, 0, 950)
            box.EntityData = New partDetails(0, 0, "profile", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            box = Mesh.CreateBox(500, 20, 5)
            box.Translate(0, 0, 950)
            box.EntityData = New partDetails(0, 0, "profile", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            box = Mesh.CreateBox(500, 5, 50)
            box.Translate(0, 15, 950)
            box.EntityData = New partDetails(0, 0, "profile", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        End If


        ' A translucent 100 x 40 x 100 block covers X 5 to 105 and Z 895 to 995, marking the upper
        ' left corner of the top door as the detail area.
        box = Mesh.CreateBox(100, 40, 100, Mesh.natureType.RichPlain)
        box.Translate(5, -25, 895)
        box.EntityData = New partDetails(0, 0, "detailFRONT", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        ' Lets the user pick visible entities. Each entity's partDetails tag tells the parts
        ' apart.
        ViewportLayout1.ActionMode = devDept.Eyeshot.actionType.SelectVisibleByPick

        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        Else
        End If

    End Sub

    ''' <summary>
    ''' Draws a 100 deep corner of side and top panels around the point (19, 50, 81), then one
    ''' cylinder per createConnector entry. Panels and markers are made unselectable so that only
    ''' holes can be picked.
    ''' </summary>
    Public Sub drawConnectorDetails()
        drawID = 9
        Dim box As Mesh
        box = Mesh.CreateBox(19, 100, 100)
        box.Translate(0, 0, 0)
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'top
        box = Mesh.CreateBox(81, 100, 19)
        ' The top spans X 19 to 100 and Z 81 to 100, resting on the side panel's inner face.
        box.Translate(19, 0, 81)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


        'markers
        box = Mesh.CreateCylinder(0.5, 10, 6)
        box.Translate(19, 50, 76)
        box.EntityData = New partDetails(0, 0, "markerz", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        box = Mesh.CreateCylinder(0.5, 10, 6)
        ' A 90 degree turn about X sends the cylinder's Z axis to -Y. Translated to Y 55, it spans
        ' 45 to 55, centred on 50.
        box.Rotate(1.5707963267948966, New Vector3D(1, 0, 0))
        box.Translate(19, 55, 81)
        box.EntityData = New partDetails(0, 0, "markery", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        box = Mesh.CreateCylinder(0.5, 10, 6)
        ' A 90 degree turn about Y sends Z to +X. Translated to X 14, it spans 14 to 24, centred
        ' on 19.
        box.Rotate(1.5707963267948966, New Vector3D(0, 1, 0))
        box.Translate(14, 50, 81)
        box.EntityData = New partDetails(0, 0, "markerx", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


        'create connector details

        Dim nCylinder As Integer = 0
        Dim holeLen As Double
        Dim holePosZ As Double
        For Each connectorHole In createConnector
            ' A depth above 1 is a literal length. A depth of exactly 1 means the full 19 panel
            ' thickness.
            If connectorHole.holeDepth > 1 Then
                holeLen = connectorHole.holeDepth
            ElseIf connectorHole.holeDepth = 1 Then
                holeLen = 19
            End If

            ' A Z position strictly between 0 and 1 is a fraction of the 19 thickness, so 0.5
            ' gives 9.5. Other values are used as given.
            If connectorHole.holePosZ > 0 And connectorHole.holePosZ < 1 Then
                holePosZ = 19 * connectorHole.holePosZ
            Else
                holePosZ = connectorHole.holePosZ
            End If


            box = Mesh.CreateCylinder(connectorHole.holeDiameter / 2, holeLen, 8)
            ' Turns the hole by 90 degrees times direction.x about Y. 0 keeps it along Z, 1 points
            ' it along +X and -1 along -X.
            box.Rotate((Math.PI / 2) * connectorHole.holeDirection.x, New Vector3D(0, 1, 0))
            ' Hole positions are offsets from the corner point (19, 50, 81).
            box.Translate(19 + connectorHole.holePosX, 50 + connectorHole.holePosY, 81 + holePosZ)

            ' The running index is stored in the tag and matches holeSelected, which links a drawn
            ' cylinder to its list entry.
            box.EntityData = New partDetails(0, nCylinder, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            If holeSelected = nCylinder Then
                ViewportLayout1.Entities.Add(box, 0, Color.Yellow)
            Else
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            End If
            nCylinder += 1

        Next
        ' Redraws at once, so the newly added holes and the current highlight show without waiting
        ' for other input.
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ViewportLayout1.ActionMode = devDept.Eyeshot.actionType.SelectVisibleByPick

        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        Else
        End If

    End Sub

End Class
