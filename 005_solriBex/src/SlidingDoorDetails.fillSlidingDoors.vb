' Builds and drives the 3D editing view of a sliding-door detail form: it fills the edit controls,
' resets the viewport, tracks which entity the user clicks, loads a clicked hole's values into the
' edit fields and draws helper geometry. That helper geometry is a six-cylinder axis marker and
' green arrows placed on the faces of the selected part. Form-level state ties the handlers
' together: MouseDown stores mousePos, SelectionChanged turns it into entSelected and
' holeSelected, and drawArrows reads entSelected and keeps listArrows. Each entity carries a
' partDetails object in EntityData, and its name string decides how clicks and arrows treat it.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class SlidingDoorDetails
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds a small axis cross at (markerPosX, markerPosY, markerPosZ): two black cylinders of
    ''' radius 0.5 and length 5 per axis, one on each side of the point, each named through
    ''' partDetails and made unselectable so picking ignores it.
    ''' </summary>
    Private Sub drawMarker()


        'Z
        Dim cylinderX As Mesh
        ' The cylinder is built along Z from the origin, so shifting it by markerPosZ - 5 makes it
        ' span markerPosZ - 5 to markerPosZ; the next one spans markerPosZ to markerPosZ + 5.
        cylinderX = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plain)
        cylinderX.Translate(markerPosX, markerPosY, markerPosZ - 5)
        cylinderX.EntityData = New partDetails(0, 0, "markerzm", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(cylinderX, 0, Color.Black)
        ' The entity just added is always the last in the collection, so Count - 1 is its index.
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        cylinderX = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plain)
        cylinderX.Translate(markerPosX, markerPosY, markerPosZ)
        cylinderX.EntityData = New partDetails(0, 0, "markerzp", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(cylinderX, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'Y
        cylinderX = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plain)
        ' A +90° turn about X maps the cylinder's +Z length onto -Y, so this one covers markerPosY
        ' - 5 to markerPosY.
        cylinderX.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        cylinderX.Translate(markerPosX, markerPosY, markerPosZ)
        cylinderX.EntityData = New partDetails(0, 0, "markeryp", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(cylinderX, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        cylinderX = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plain)
        cylinderX.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        ' Same rotation, but shifted by +5, so this cylinder covers markerPosY to markerPosY + 5.
        cylinderX.Translate(markerPosX, markerPosY + 5, markerPosZ)
        cylinderX.EntityData = New partDetails(0, 0, "markerym", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(cylinderX, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'X
        cylinderX = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plain)
        ' A +90° turn about Y maps +Z onto +X, so this cylinder spans markerPosX to markerPosX + 5
        ' and the next one, shifted by -5, spans markerPosX - 5 to markerPosX.
        cylinderX.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        cylinderX.Translate(markerPosX, markerPosY, markerPosZ)
        cylinderX.EntityData = New partDetails(0, 0, "markerxp", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(cylinderX, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        cylinderX = Mesh.CreateCylinder(0.5, 5, 6, Mesh.natureType.Plain)
        cylinderX.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        cylinderX.Translate(markerPosX - 5, markerPosY, markerPosZ)
        cylinderX.EntityData = New partDetails(0, 0, "markerxm", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(cylinderX, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


    End Sub

    ''' <summary>
    ''' Replaces the green arrows around the entity at entSelected: old arrows are removed first,
    ''' then front and back arrows are added, plus bottom/top arrows for "sl"/"sr" parts or
    ''' left/right arrows for "bottom"/"top" parts when their vertices match the tested coordinates.
    ''' </summary>
    Private Sub drawArrows()


        If entSelected < ViewportLayout1.Entities.Count Then
            Dim entitySelected As Entity
            entitySelected = ViewportLayout1.Entities(entSelected)
            Dim pd As partDetails
            ' Returns Nothing when the entity's EntityData is not a partDetails.
            pd = findPartDetailsUnderMouse(entSelected)

            ' Clicking empty geometry, an arrow or a "detail" part only clears the current arrows.
            ' Because this branch exits, pd is never Nothing below.
            If pd Is Nothing OrElse pd.partNameprop.StartsWith("arrow") OrElse pd.partNameprop.StartsWith("detail") Then
                If listArrows.Count > 0 Then
                    ' RemoveRange works only because arrows are added back to back at the end of
                    ' the entity list, so the first stored index plus the count covers exactly
                    ' them.
                    ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                    listArrows.Clear()
                End If

                Exit Sub
            Else
                If listArrows.Count > 0 Then
                    ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                    listArrows.Clear()
                End If

            End If


            Dim arrowMesh As Mesh
            ' Each pair of arrows uses rotations that differ by π, so the two arrows of a pair
            ' point in opposite directions.
            arrowMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plain)
            arrowMesh.Rotate(Math.PI / 2 * (-1), New Vector3D(0, 0, 1))
            ' Places the arrow at the centre of the selected part's minimum-Y face, using its
            ' bounding box.
            arrowMesh.Translate(entitySelected.BoxMin.X + entitySelected.BoxSize.X / 2, entitySelected.BoxMin.Y, entitySelected.BoxMin.Z + entitySelected.BoxSize.Z / 2)
            ' Arrow names put the part name between "arrow" and a side code, e.g. part "sl" gives
            ' "arrowslF" and "arrowslB".
            arrowMesh.EntityData = New partDetails(0, 0, "arrow" & pd.partNameprop & "F", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(arrowMesh, 0, Color.FromArgb(255, 0, 255, 0))
            ' Stores the new entity's index so the next call can remove this arrow.
            listArrows.Add(ViewportLayout1.Entities.Count - 1)

            arrowMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plain)
            arrowMesh.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
            ' BoxMin.Y + BoxSize.Y gives the maximum-Y face, opposite the front arrow.
            arrowMesh.Translate(entitySelected.BoxMin.X + entitySelected.BoxSize.X / 2, entitySelected.BoxMin.Y + entitySelected.BoxSize.Y, entitySelected.BoxMin.Z + entitySelected.BoxSize.Z / 2)
            arrowMesh.EntityData = New partDetails(0, 0, "arrow" & pd.partNameprop & "B", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(arrowMesh, 0, Color.FromArgb(255, 0, 255, 0))
            listArrows.Add(ViewportLayout1.Entities.Count - 1)

            If pd.partNameprop = "sl" Or pd.partNameprop = "sr" Then
                ' The bottom arrow is drawn only when vertices 0 and 1 both sit at Z = 0. A part
                ' where only one of them does gets no "BO" arrow.
                If entitySelected.Vertices(0).Z = 0 And entitySelected.Vertices(1).Z = 0 Then
                    arrowMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plain)
                    arrowMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                    arrowMesh.Translate(entitySelected.BoxMin.X + entitySelected.BoxSize.X / 2, entitySelected.BoxMin.Y + entitySelected.BoxSize.Y / 2, entitySelected.BoxMin.Z)
                    arrowMesh.EntityData = New partDetails(0, 0, "arrow" & pd.partNameprop & "BO", 0, 0, 0, 0, 0, 0, 0, 0)
                    Me.ViewportLayout1.Entities.Add(arrowMesh, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If

                ' The top arrow needs vertices 4 and 5 both at Z = 1000 and sits on the BoxMin.Z +
                ' BoxSize.Z face.
                If entitySelected.Vertices(4).Z = 1000 And entitySelected.Vertices(5).Z = 1000 Then
                    arrowMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plain)
                    arrowMesh.Rotate(Math.PI / 2 * (-1), New Vector3D(0, 1, 0))
                    arrowMesh.Translate(entitySelected.BoxMin.X + entitySelected.BoxSize.X / 2, entitySelected.BoxMin.Y + entitySelected.BoxSize.Y / 2, entitySelected.BoxMin.Z + entitySelected.BoxSize.Z)
                    arrowMesh.EntityData = New partDetails(0, 0, "arrow" & pd.partNameprop & "TO", 0, 0, 0, 0, 0, 0, 0, 0)
                    Me.ViewportLayout1.Entities.Add(arrowMesh, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If
            ElseIf pd.partNameprop = "bottom" Or pd.partNameprop = "top" Then
                ' Left and right arrows are checked separately, so a "bottom" or "top" part can
                ' get none, one or both of them.
                If entitySelected.Vertices(3).X = 0 And entitySelected.Vertices(4).X = 0 Then
                    arrowMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plain)
                    arrowMesh.Rotate(Math.PI, New Vector3D(0, 0, 1))
                    arrowMesh.Translate(entitySelected.BoxMin.X, entitySelected.BoxMin.Y + entitySelected.BoxSize.Y / 2, entitySelected.BoxMin.Z + entitySelected.BoxSize.Z / 2)
                    arrowMesh.EntityData = New partDetails(0, 0, "arrow" & pd.partNameprop & "LE", 0, 0, 0, 0, 0, 0, 0, 0)
                    Me.ViewportLayout1.Entities.Add(arrowMesh, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If

                ' The right arrow sits at BoxMax.X and uses no rotation, opposite to the π
                ' rotation of the left arrow.
                If entitySelected.Vertices(2).X = 500 And entitySelected.Vertices(5).X = 500 Then
                    arrowMesh = Mesh.CreateArrow(10, 50, 15, 20, 8, Mesh.natureType.Plain)
                    arrowMesh.Rotate(0, New Vector3D(0, 0, 1))
                    arrowMesh.Translate(entitySelected.BoxMax.X, entitySelected.BoxMin.Y + entitySelected.BoxSize.Y / 2, entitySelected.BoxMin.Z + entitySelected.BoxSize.Z / 2)
                    arrowMesh.EntityData = New partDetails(0, 0, "arrow" & pd.partNameprop & "RI", 0, 0, 0, 0, 0, 0, 0, 0)
                    Me.ViewportLayout1.Entities.Add(arrowMesh, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If

            End If


            ' Refresh rebuilds the viewport's data after the entity changes, and Invalidate asks
            ' the control to repaint.
            ViewportLayout1.Refresh()
            ViewportLayout1.Invalidate()

        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this reads the entity at the given index, not whatever is under the mouse.
    ''' If EntityData is not partDetails, no Return runs and the function yields Nothing.
    ''' </summary>
    Private Function findPartDetailsUnderMouse(ByVal entityIndex As Integer) As partDetails

        Dim editEntity As Entity = ViewportLayout1.Entities(entityIndex)

        If TypeOf editEntity.EntityData Is partDetails Then
            Dim partSelected As partDetails
            partSelected = editEntity.EntityData
            Return partSelected
        End If
    End Function

    ''' <summary>
    ''' Records the press position. SelectionChanged depends on it, because it asks for the entity
    ''' under this stored point rather than the current cursor.
    ''' </summary>
    Private Sub ViewportLayout1_MouseDown1(sender As Object, e As MouseEventArgs) Handles ViewportLayout1.MouseDown
        mousePos = e.Location
    End Sub


    Private Sub ViewportLayout1_SelectionChanged(sender As Object, e As devDept.Eyeshot.Environment.SelectionChangedEventArgs) Handles ViewportLayout1.SelectionChanged
        ' GetEntityUnderMouseCursor gives a negative index when nothing is hit, which the check
        ' below filters out.
        entSelected = Me.ViewportLayout1.GetEntityUnderMouseCursor(mousePos, True)
        Dim pd As partDetails

        If entSelected >= 0 Then
            Dim editEntity As Entity = Me.ViewportLayout1.Entities(entSelected)
            pd = findPartDetailsUnderMouse(entSelected)
            If Not pd Is Nothing Then
                ' Hole fields are loaded only for hole entities while drawID is 12; partIDprop is
                ' used directly as the index into currentSlidingDoor.
                If pd.partNameprop = "hole" And drawID = 12 Then
                    holeSelected = pd.partIDprop
                    ' A value that starts with "=" is kept as a formula and shown as typed;
                    ' otherwise the evaluated number is shown.
                    If currentSlidingDoor(holeSelected).holePosXEval.StartsWith("=") Then
                        Me.TextBoxX2.Text = currentSlidingDoor(holeSelected).holePosXEval
                    Else
                        Me.TextBoxX2.Text = currentSlidingDoor(holeSelected).holePosX
                    End If
                    If currentSlidingDoor(holeSelected).holePosYEval.StartsWith("=") Then
                        Me.TextBoxX3.Text = currentSlidingDoor(holeSelected).holePosYEval
                    Else
                        Me.TextBoxX3.Text = currentSlidingDoor(holeSelected).holePosY
                    End If
                    If currentSlidingDoor(holeSelected).holePosZEval.StartsWith("=") Then
                        Me.TextBoxX4.Text = currentSlidingDoor(holeSelected).holePosZEval
                    Else
                        Me.TextBoxX4.Text = currentSlidingDoor(holeSelected).holePosZ
                    End If
                    If currentSlidingDoor(holeSelected).holePosDepthEval.StartsWith("=") Then
                        TextBoxX5.Text = currentSlidingDoor(holeSelected).holePosDepthEval
                    Else
                        TextBoxX5.Text = currentSlidingDoor(holeSelected).holeDepth
                    End If
                    If currentSlidingDoor(holeSelected).holePosDiameterEval.StartsWith("=") Then
                        TextBoxX6.Text = currentSlidingDoor(holeSelected).holePosDiameterEval
                    Else
                        TextBoxX6.Text = currentSlidingDoor(holeSelected).holeDiameter
                    End If
                    Dim directionText As String
                    ' The first component equal to ±1, tested in x, y, z order, picks the label,
                    ' e.g. direction (0, -1, 0) gives "y-". If no component is exactly ±1,
                    ' directionText stays Nothing.
                    If currentSlidingDoor(holeSelected).holeDirection.x = 1 Then
                        directionText = "x+"
                    ElseIf currentSlidingDoor(holeSelected).holeDirection.x = -1 Then
                        directionText = "x-"
                    ElseIf currentSlidingDoor(holeSelected).holeDirection.y = 1 Then
                        directionText = "y+"
                    ElseIf currentSlidingDoor(holeSelected).holeDirection.y = -1 Then
                        directionText = "y-"
                    ElseIf currentSlidingDoor(holeSelected).holeDirection.z = 1 Then
                        directionText = "z+"
                    ElseIf currentSlidingDoor(holeSelected).holeDirection.z = -1 Then
                        directionText = "z-"
                    End If
                    ComboBoxEx1.Text = directionText
                    ' Reference IDs come in pairs n and n + 20 that name the same reference, e.g.
                    ' 5 and 25 both select nameBodenOben. IDs outside 0–6 and 20–26 leave
                    ' ComboBoxEx2 unchanged.
                    If currentSlidingDoor(holeSelected).holeReferenceID = 0 Or currentSlidingDoor(holeSelected).holeReferenceID = 20 Then
                        ComboBoxEx2.Text = nameSeite
                    ElseIf currentSlidingDoor(holeSelected).holeReferenceID = 5 Or currentSlidingDoor(holeSelected).holeReferenceID = 25 Then
                        ComboBoxEx2.Text = nameBodenOben
                    ElseIf currentSlidingDoor(holeSelected).holeReferenceID = 6 Or currentSlidingDoor(holeSelected).holeReferenceID = 26 Then
                        ComboBoxEx2.Text = nameBodenUnten
                    ElseIf currentSlidingDoor(holeSelected).holeReferenceID = 1 Or currentSlidingDoor(holeSelected).holeReferenceID = 21 Then
                        ComboBoxEx2.Text = "frontol"
                    ElseIf currentSlidingDoor(holeSelected).holeReferenceID = 2 Or currentSlidingDoor(holeSelected).holeReferenceID = 22 Then
                        ComboBoxEx2.Text = "frontor"
                    ElseIf currentSlidingDoor(holeSelected).holeReferenceID = 3 Or currentSlidingDoor(holeSelected).holeReferenceID = 23 Then
                        ComboBoxEx2.Text = "frontul"
                    ElseIf currentSlidingDoor(holeSelected).holeReferenceID = 4 Or currentSlidingDoor(holeSelected).holeReferenceID = 24 Then
                        ComboBoxEx2.Text = "frontur"
                    End If
                    ' The +20 offset is the only thing stored in CheckBoxX1: ID 25 checks it, ID 5
                    ' clears it.
                    If currentSlidingDoor(holeSelected).holeReferenceID >= 20 Then
                        CheckBoxX1.Checked = True
                    Else
                        CheckBoxX1.Checked = False
                    End If
                End If
                ' Runs for any clicked entity that carries partDetails, not only holes.
                redrawAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the form up for sliding-door editing: shows the edit controls and hides ButtonX6 and
    ''' ButtonX7, refills each combo box with its choices and defaults, sets the marker position,
    ''' then clears the viewport and draws the hinge details from scratch.
    ''' </summary>
    Public Sub fillSlidingDoors()

        ' A ";"-delimited list of the names added so far. It starts with ";" so every name can be
        ' searched for as ";name;".
        Dim slidingDoorsFilled As String = ";"


        TextBoxX1.Visible = True
        TextBoxX2.Visible = True
        TextBoxX3.Visible = True
        TextBoxX4.Visible = True
        TextBoxX5.Visible = True
        TextBoxX6.Visible = True
        TextBoxX7.Visible = True
        TextBoxX8.Visible = True
        TextBoxX9.Visible = True
        ComboBoxEx1.Visible = True
        ComboBoxEx2.Visible = True
        ComboBoxEx3.Visible = True
        ComboBoxEx4.Visible = True

        ButtonX3.Visible = True
        ButtonX4.Visible = True
        ButtonX5.Visible = True
        ButtonX6.Visible = False
        ButtonX7.Visible = False


        LabelX1.Visible = True
        LabelX2.Visible = True
        LabelX3.Visible = True
        LabelX4.Visible = True
        LabelX5.Visible = True
        LabelX6.Visible = True
        LabelX7.Visible = True
        LabelX8.Visible = True

        CheckBoxX1.Visible = True
        CheckBoxX2.Visible = True


        ComboBoxEx1.Items.Clear()
        ComboBoxEx1.Items.Add("x+")
        ComboBoxEx1.Items.Add("x-")
        ComboBoxEx1.Items.Add("y+")
        ComboBoxEx1.Items.Add("y-")
        ComboBoxEx1.Items.Add("z+")
        ComboBoxEx1.Items.Add("z-")
        ComboBoxEx1.Text = "x-"

        ComboBoxEx2.Items.Clear()
        ComboBoxEx2.Items.Add(nameSeite)
        ComboBoxEx2.Items.Add(nameBodenOben)
        ComboBoxEx2.Items.Add(nameBodenUnten)
        ComboBoxEx2.Items.Add("frontol")
        ComboBoxEx2.Items.Add("frontor")
        ComboBoxEx2.Items.Add("frontul")
        ComboBoxEx2.Items.Add("frontur")
        ComboBoxEx2.Text = nameSeite

        ComboBoxEx5.Items.Clear()
        ' Each entry starts with its numeric choice 0, 1 or 2 followed by a language-dependent
        ' label.
        ComboBoxEx5.Items.Add(0 & "-" & useLanguage.MessageObenLanguage & "+" & useLanguage.MessageUntenLanguage)
        ComboBoxEx5.Items.Add(1 & "-" & useLanguage.MessageObenLanguage)
        ComboBoxEx5.Items.Add(2 & "-" & useLanguage.MessageUntenLanguage)


        ComboBoxEx3.Items.Clear()

        For Each cncSlidingDoor As cncSlidingDoor In cabCNCSlidingDoorsList
            ' InStr returns 0 when the name is not yet in the list, so duplicates are skipped. For
            ' names A, B, A the list grows to ";A;B;" and the second A is ignored. The delimiters
            ' stop "A" from matching inside ";AB;".
            If InStr(slidingDoorsFilled, ";" & cncSlidingDoor.slidingDoorName & ";") = 0 Then
                ComboBoxEx3.Items.Add(cncSlidingDoor.slidingDoorName)
                slidingDoorsFilled = slidingDoorsFilled & cncSlidingDoor.slidingDoorName & ";"
            End If
        Next

        ComboBoxEx4.Items.Clear()
        ComboBoxEx4.Items.Add(useLanguage.Platte)
        ComboBoxEx4.Items.Add(useLanguage.Alurahmen)
        ComboBoxEx4.Text = useLanguage.Platte

        ' These fields are only set here; the marker is drawn at this point by drawMarker.
        markerPosX = (19)
        markerPosY = (0)
        markerPosZ = (800)

        ' Clearing every entity also drops any arrows, but listArrows is not cleared here.
        Me.ViewportLayout1.Entities.Clear()
        drawHingeDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()

    End Sub

    Private Sub TextBoxX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxX1.KeyDown
        ' Key code 13 is Enter, so the value is applied only when the user confirms it.
        If e.KeyCode = 13 Then
            ' Val reads only a period as the decimal point, so a comma is replaced first: "12,5"
            ' becomes 12.5. Text that does not start with a number yields 0.
            takeTextFromTextBox(Val(Replace(TextBoxX1.Text, ",", ".")))
            ' Clears arrowName once the typed value has been applied.
            arrowName = ""
        End If
    End Sub


    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click


        ' Closes this form through the ButtonX2 click.
        Me.Close()

    End Sub

End Class
