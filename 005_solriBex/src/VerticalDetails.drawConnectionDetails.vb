' Builds three preview scenes in the form's Eyeshot viewport: a two-panel corner joint with
' connector holes, a drawer front with holes, and a cabinet carcass with hinge holes. Each method
' sets drawID and adds semi-transparent, non-selectable panel boxes and black axis markers. It
' then adds one cylinder per hole from a shared hole list, tags each with a partDetails carrying
' its index, and colours the selected one yellow and the rest aqua. The methods only add entities
' and never clear the viewport. The shared markerPosX/Y/Z fields are written by the hole loops and
' read by the hinge markers, so the order of calls changes where those markers land.
Imports DevComponents.DotNetBar
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The joint corner sits at (19, 0, 81), and every connector hole is placed relative to it.
    ''' </summary>
    Public Sub drawConnectionDetails()
        drawID = 10
        Dim part As Mesh
        ' Val returns 0 for blank or non-numeric text, so the default height of 100 stays for
        ' blank, invalid, zero or negative input.
        Dim heightdimension As Double = 100
        If Val(ComboBoxEx2.Text) > 0 Then
            heightdimension = Val(ComboBoxEx2.Text)
        End If
        ' The side panel is 19 thick in X, heightdimension long in Y and 100 tall in Z, with one
        ' corner at the origin.
        part = Mesh.CreateBox(19, heightdimension, 100, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
        part.Translate(0, 0, 0)
        part.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        ' The top panel is 81 wide and 19 thick. Translating it to x 19, z 81 lays it on the inner
        ' face of the side panel, level with its top.
        part = Mesh.CreateBox(81, heightdimension, 19, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
        part.Translate(19, 0, 81)
        part.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' Each marker is a 10-long cylinder centred on the corner. The Z marker runs from z 76 to
        ' 86. After rotation, the Y marker spans y -5 to 5 and the X marker spans x 14 to 24.
        part = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Watertight)
        part.Translate(19, 0, 76)
        part.EntityData = New partDetails(0, 0, "markerz", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        part = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Watertight)
        part.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(1, 0, 0))
        part.Translate(19, 5, 81)
        part.EntityData = New partDetails(0, 0, "markery", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        part = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Watertight)
        part.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
        part.Translate(14, 0, 81)
        part.EntityData = New partDetails(0, 0, "markerx", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        Dim p As Integer = 0
        Dim posx As Double
        Dim i As Integer
        Dim depth As Double
        Dim zpos As Double
        ' Only the first connection is drawn. Each entry of connectionInsertPY is paired by index
        ' p with connectionPatterns(p), so there must be at least as many patterns as positions.
        If createConnection.Count > 0 Then
            For Each y As Double In createConnection.Item(0).connectionInsertPY
                ' A value above 1 is an absolute offset. A value in (0, 1] is a fraction of the
                ' height: 0.5 with height 720 gives 360. A negative value counts back from the far
                ' end: -37 with height 720 gives 683. Exactly 0 matches no branch and keeps the
                ' previous posx, which starts at 0.
                If y > 1 Then
                    posx = y
                ElseIf y <= 1 And y > 0 Then
                    posx = heightdimension * y
                ElseIf y < 0 Then
                    posx = heightdimension + y
                End If
                i = 0
                For Each hole In createConnection.Item(0).connectionPatterns.Item(p).patternHoles
                    ' A depth above 1 is literal and exactly 1 means the full 19 panel thickness.
                    ' Smaller values keep the depth of the previous hole.
                    If hole.holeDepth > 1 Then
                        depth = hole.holeDepth
                    ElseIf hole.holeDepth = 1 Then
                        depth = 19
                    End If
                    ' A Z strictly between 0 and 1 is a fraction of the 19 thickness, so 0.5 gives
                    ' 9.5. Any other value is used as an absolute offset.
                    If hole.holePosZ > 0 And hole.holePosZ < 1 Then
                        zpos = 19 * hole.holePosZ
                    Else
                        zpos = hole.holePosZ
                    End If

                    ' The cylinder starts along Z. Rotating it about Y by 90° times direction.x
                    ' points it along +X for 1 or -X for -1, and leaves it along Z for 0.
                    part = Mesh.CreateCylinder(hole.holeDiameter / 2, depth, 8, Mesh.natureType.Watertight)
                    part.Rotate(Math.PI / 2 * hole.holeDirection.x, New devDept.Geometry.Vector3D(0, 1, 0))
                    part.Translate(19 + hole.holePosX, posx + hole.holePosY, 81 + zpos)
                    ' The pattern index p, not the hole index, is stored. All holes of one pattern
                    ' therefore highlight together when patternSelected equals p, and they stay
                    ' selectable so a pick can report that index.
                    part.EntityData = New partDetails(0, p, "connector", 0, 0, 0, 0, 0, 0, 0, 0)
                    If patternSelected = p Then
                        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Yellow)
                    Else
                        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Aqua)
                    End If
                    i = i + 1
                Next
                p = p + 1
            Next
        End If


        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ViewportLayout1.ActionMode = devDept.Eyeshot.actionType.SelectVisibleByPick
        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If
    End Sub
    ''' <summary>
    ''' The two text box values are passed to drawIDrawerDetails before this method adds its own
    ''' entities. TextBoxX7 also sets the height of the front.
    ''' </summary>
    Public Sub drawDrawerDetails()
        drawIDrawerDetails(Val(TextBoxX8.Text), Val(TextBoxX7.Text))
        drawID = 11
        Dim part As Mesh

        ' The front is drawn only while CheckBoxX2 is unchecked. It is 490 wide, sits in front of
        ' the y = 0 plane (y -19) and starts at z 415, with height TextBoxX7 + 30.
        If CheckBoxX2.Checked = False Then
            part = Mesh.CreateBox(490, 19, Val(TextBoxX7.Text) + 30, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
            part.Translate(5, -19, 400 + 15)
            part.EntityData = New partDetails(0, 0, "drawerfront", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        End If

        ' This runs before the loop below overwrites markerPosX/Y/Z.
        drawMarker()

        Dim x As Integer = 0
        For Each hole In createDrawer
            ' Reference IDs 20 to 24 use the same origins as 0 to 4 and also get a mirrored copy
            ' below. All origins are at z 425: IDs 0/20 start at x 19, 3/23 at x 29 and y 450, and
            ' the rest at x 29, y 0. Any other ID keeps the previous hole's origin.
            If hole.holeReferenceID = 0 Or hole.holeReferenceID = 20 Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 400 + 25
            ElseIf hole.holeReferenceID = 1 Or hole.holeReferenceID = 21 Then
                markerPosX = 19 + 10
                markerPosY = 0
                markerPosZ = 400 + 25
            ElseIf hole.holeReferenceID = 2 Or hole.holeReferenceID = 22 Then
                markerPosX = 19 + 10
                markerPosY = 0
                markerPosZ = 400 + 25
            ElseIf hole.holeReferenceID = 3 Or hole.holeReferenceID = 23 Then
                markerPosX = 19 + 10
                markerPosY = 450
                markerPosZ = 400 + 25
            ElseIf hole.holeReferenceID = 4 Or hole.holeReferenceID = 24 Then
                markerPosX = 19 + 10
                markerPosY = 0
                markerPosZ = 400 + 25
            End If
            part = Mesh.CreateCylinder(hole.holeDiameter / 2, hole.holeDepth, 8, Mesh.natureType.Watertight)
            ' A direction.x of ±1 rotates about Y. Otherwise a direction.y of ±1 rotates about X
            ' by -90° times y, so y = 1 turns the cylinder from Z to +Y. If neither is ±1, the
            ' hole stays along Z.
            If Math.Abs(hole.holeDirection.x) = 1 Then
                part.Rotate(Math.PI / 2 * hole.holeDirection.x, New devDept.Geometry.Vector3D(0, 1, 0))
            ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                part.Rotate(-Math.PI / 2 * hole.holeDirection.y, New devDept.Geometry.Vector3D(1, 0, 0))
            End If
            part.Translate(markerPosX + hole.holePosX, markerPosY + hole.holePosY, markerPosZ + hole.holePosZ)
            ' x is the hole's position in createDrawer, and holeSelected is compared against it.
            part.EntityData = New partDetails(0, x, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            If holeSelected = x Then
                ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Yellow)
            Else
                ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Aqua)
            End If

            If hole.holeReferenceID >= 20 Then
                part = Mesh.CreateCylinder(hole.holeDiameter / 2, hole.holeDepth, 8, Mesh.natureType.Watertight)
                If Math.Abs(hole.holeDirection.x) = 1 Then
                    part.Rotate(Math.PI / 2 * hole.holeDirection.x, New devDept.Geometry.Vector3D(0, 1, 0))
                ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                    part.Rotate(-Math.PI / 2 * hole.holeDirection.y, New devDept.Geometry.Vector3D(1, 0, 0))
                End If
                ' With a = markerPosX + holePosX and w = the X box size of the copy just added,
                ' the mirrored X works out to 500 - a + w. For example, a = 37 and w = 8 give 471.
                ' Entities(Count - 1) must be read before the mirrored copy is added.
                part.Translate(500 - (2 * (markerPosX + hole.holePosX)) + markerPosX + hole.holePosX + ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).BoxSize.X, markerPosY + hole.holePosY, markerPosZ + hole.holePosZ)
                ' The mirrored copy reuses index x, so both copies turn yellow together.
                part.EntityData = New partDetails(0, x, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
                If holeSelected = x Then
                    ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Yellow)
                Else
                    ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Aqua)
                End If

            End If


            x = x + 1
        Next
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ViewportLayout1.ActionMode = devDept.Eyeshot.actionType.SelectVisibleByPick
        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If
    End Sub
    ''' <summary>
    ''' The carcass is two 19 × 500 × 1000 sides at x 0 and x 481, joined by a 462-wide top at z
    ''' 981.
    ''' </summary>
    Public Sub drawHingeDetails()
        drawID = 12
        Dim part As Mesh
        part = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
        part.Translate(0, 0, 0)
        part.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        part = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
        part.Translate(481, 0, 0)
        part.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        part = Mesh.CreateBox(462, 500, 19, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
        part.Translate(19, 0, 1000 - 19)
        part.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        ' Type 0 adds one 490-wide front. Type 1 adds a middle divider at x 240.5 and a 242-wide
        ' front starting at x 253. Type 2 adds a 452-wide front at x 24. Any other value adds no
        ' front.
        If hingeTypeSelected = 0 Then
            part = Mesh.CreateBox(490, 19, 1000 - 10, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
            part.Translate(5, -19, 5)
            part.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        ElseIf hingeTypeSelected = 1 Then
            part = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
            part.Translate(240.5, 0, 0)
            part.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

            part = Mesh.CreateBox(242, 19, 1000 - 10, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
            part.Translate(3 + 25 + 225, -19, 5)
            part.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ElseIf hingeTypeSelected = 2 Then
            part = Mesh.CreateBox(19 + 5 + 428, 19, 1000 - 10, Mesh.natureType.Watertight, Mesh.edgeStyleType.AllEdges)
            part.Translate(15 + 5 + 4, -19, 5)
            part.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(part, 0, Drawing.Color.FromArgb(50, 255, 0, 0))
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        End If


        ' The markers use markerPosX/Y/Z as left by the previous hole loop, in this method or in
        ' drawDrawerDetails, because this call's loop has not yet run.
        part = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Watertight)
        part.Translate(markerPosX, markerPosY, markerPosZ - 5)
        part.EntityData = New partDetails(0, 0, "markerz", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


        part = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Watertight)
        part.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(1, 0, 0))
        part.Translate(markerPosX, markerPosY + 5, markerPosZ)
        part.EntityData = New partDetails(0, 0, "markery", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        part = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Watertight)
        part.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
        part.Translate(markerPosX - 5, markerPosY, markerPosZ)
        part.EntityData = New partDetails(0, 0, "markerx", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        Dim x As Integer = 0
        For Each hole In createHinge
            ' Reference 0 is the inner face of the side at x 19, or the divider's right face at 19
            ' + 240.5 = 259.5 for type 1. Reference 1 is the front's left edge: x 5, 253 or 24 for
            ' types 0, 1 and 2. All origins are at z 800. Other combinations keep the previous
            ' origin.
            If hole.holeReferenceID = 0 And hingeTypeSelected <> 1 Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 1000 - 200
            ElseIf hole.holeReferenceID = 0 And hingeTypeSelected = 1 Then
                markerPosX = 19 + 240.5
                markerPosY = 0
                markerPosZ = 1000 - 200
            ElseIf hole.holeReferenceID = 1 And hingeTypeSelected = 0 Then
                markerPosX = 19 - 14
                markerPosY = 0
                markerPosZ = 1000 - 200
            ElseIf hole.holeReferenceID = 1 And hingeTypeSelected = 1 Then
                markerPosX = 3 + 25 + 225
                markerPosY = 0
                markerPosZ = 1000 - 200
            ElseIf hole.holeReferenceID = 1 And hingeTypeSelected = 2 Then
                markerPosX = 19 + 5
                markerPosY = 0
                markerPosZ = 1000 - 200
            End If
            part = Mesh.CreateCylinder(hole.holeDiameter / 2, hole.holeDepth, 8, Mesh.natureType.Watertight)
            If Math.Abs(hole.holeDirection.x) = 1 Then
                part.Rotate(Math.PI / 2 * hole.holeDirection.x, New devDept.Geometry.Vector3D(0, 1, 0))
            ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                part.Rotate(-Math.PI / 2 * hole.holeDirection.y, New devDept.Geometry.Vector3D(1, 0, 0))
            End If
            part.Translate(markerPosX + hole.holePosX, markerPosY + hole.holePosY, markerPosZ + hole.holePosZ)
            ' The tag holds the index into createHinge, which holeSelected is matched against.
            part.EntityData = New partDetails(0, x, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
            If holeSelected = x Then
                ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Yellow)
            Else
                ViewportLayout1.Entities.Add(part, 0, Drawing.Color.Aqua)
            End If

            x = x + 1
        Next
        ' Refresh and Invalidate redraw the scene. Pick mode lets the tagged holes be selected.
        ' ZoomFit runs only once, so later redraws keep the user's view.
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ViewportLayout1.ActionMode = devDept.Eyeshot.actionType.SelectVisibleByPick
        If firstDraw = True Then
            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If
    End Sub
End Class
