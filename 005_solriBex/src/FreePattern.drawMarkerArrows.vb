Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot

Partial Public Class FreePattern
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a black cross of six cylinders, each of radius 0.5 and length 5, meeting at the
    ''' marker position, with one arm each way along each axis. Each stick gets its own partDetails
    ''' tag and is made unselectable right after Add, so clicks reach the part beneath it.
    ''' </summary>
    Private Sub drawMarker()
        'z min punkt
        Dim markerMesh As Mesh = Mesh.CreateCylinder(0.5, 5)
        ' The cylinder runs along +Z from the origin, so shifting it down by its length makes it
        ' span markerPosZ - 5 to markerPosZ; the next stick is not shifted and spans markerPosZ to
        ' markerPosZ + 5.
        markerMesh.Translate(markerPosX, markerPosY, markerPosZ - 5)
        markerMesh.EntityData = New partDetails(0, 0, "markerzm", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(markerMesh, 0, Color.Black)
        ' Count - 1 is the mesh just added, because Add appends at the end.
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'z plus punkt
        markerMesh = Mesh.CreateCylinder(0.5, 5)
        markerMesh.Translate(markerPosX, markerPosY, markerPosZ)
        markerMesh.EntityData = New partDetails(0, 0, "markerzp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(markerMesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'y min punkt
        markerMesh = Mesh.CreateCylinder(0.5, 5)
        ' A quarter turn about X turns the cylinder axis from +Z to -Y, so after the move this
        ' stick spans markerPosY - 5 to markerPosY.
        markerMesh.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        markerMesh.Translate(markerPosX, markerPosY, markerPosZ)
        markerMesh.EntityData = New partDetails(0, 0, "markeryp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(markerMesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'y plus punkt
        markerMesh = Mesh.CreateCylinder(0.5, 5)
        markerMesh.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        ' The extra +5 makes this rotated stick span markerPosY to markerPosY + 5, the arm
        ' opposite the previous one.
        markerMesh.Translate(markerPosX, markerPosY + 5, markerPosZ)
        markerMesh.EntityData = New partDetails(0, 0, "markerym", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(markerMesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'x min punkt
        markerMesh = Mesh.CreateCylinder(0.5, 5)
        ' A quarter turn about Y turns the axis from +Z to +X, so this stick spans markerPosX to
        ' markerPosX + 5.
        markerMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        markerMesh.Translate(markerPosX, markerPosY, markerPosZ)
        markerMesh.EntityData = New partDetails(0, 0, "markerxp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(markerMesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'x plus punkt
        markerMesh = Mesh.CreateCylinder(0.5, 5)
        markerMesh.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        ' Shifting by -5 puts this arm on the other side, spanning markerPosX - 5 to markerPosX.
        markerMesh.Translate(markerPosX - 5, markerPosY, markerPosZ)
        markerMesh.EntityData = New partDetails(0, 0, "markerxm", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(markerMesh, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
    End Sub

    ''' <summary>
    ''' Replaces the green arrows around the selected part. Old arrows are removed first, then
    ''' arrows are set at the centres of faces of the part's bounding box: front and back always,
    ''' other faces only for some part names and vertex positions. Picking an arrow or a "detail"
    ''' part only clears the arrows.
    ''' </summary>
    Private Sub drawArrows()
        Dim cylezArrows As Mesh
        ' Works only while the stored index still lies inside the collection.
        If entSelected < ViewportLayout1.Entities.Count Then
            Dim entTemp As Entity = ViewportLayout1.Entities(entSelected)

            Dim partDetailsBlock As partDetails = findPartDetailsUnderMouse(entSelected)
            ' Tags made by drawArrows begin with "arrow", so picking an arrow never draws arrows
            ' around that arrow.
            If partDetailsBlock Is Nothing OrElse partDetailsBlock.partNameprop.StartsWith("arrow") OrElse partDetailsBlock.partNameprop.StartsWith("detail") Then
                If listArrows.Count > 0 Then
                    ' Removes listArrows.Count entities from the first stored index on. The stored
                    ' indices stay valid only while no entity in front of them is removed.
                    ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                    listArrows.Clear()
                End If
            Else
                If listArrows.Count > 0 Then
                    ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                    listArrows.Clear()
                End If
                'länge breite
                'pfeil vorne
                cylezArrows = Mesh.CreateArrow(10, 50, 15, 20, 8)
                ' The front and back arrows get quarter turns about Z in opposite senses, so they
                ' point opposite ways along Y.
                cylezArrows.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
                ' Centre of the front face: X and Z halfway across the box, Y at BoxMin.Y.
                ' Example: box min (0, 0, 0) and size (500, 19, 700) give (250, 0, 350), and the
                ' back arrow below gets (250, 19, 350).
                cylezArrows.Translate(entTemp.BoxMin.X + entTemp.BoxSize.X / 2, entTemp.BoxMin.Y, entTemp.BoxMin.Z + entTemp.BoxSize.Z / 2)
                ' The tag is "arrow" plus the part name plus a face suffix (F, B, BO, TO, LE, RI),
                ' so each arrow records its part name and face.
                cylezArrows.EntityData = New partDetails(0, 0, "arrow" & partDetailsBlock.partNameprop & "F", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(cylezArrows, 0, Color.FromArgb(255, 0, 255, 0))
                ' Storing Count - 1 right after each Add keeps listArrows in entity order, so
                ' listArrows(0) is the lowest index.
                listArrows.Add(ViewportLayout1.Entities.Count - 1)

                'pfeil hinten
                cylezArrows = Mesh.CreateArrow(10, 50, 15, 20, 8)
                cylezArrows.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                cylezArrows.Translate(entTemp.BoxMin.X + entTemp.BoxSize.X / 2, entTemp.BoxMin.Y + entTemp.BoxSize.Y, entTemp.BoxMin.Z + entTemp.BoxSize.Z / 2)
                cylezArrows.EntityData = New partDetails(0, 0, "arrow" & partDetailsBlock.partNameprop & "B", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(cylezArrows, 0, Color.FromArgb(255, 0, 255, 0))
                listArrows.Add(ViewportLayout1.Entities.Count - 1)

                'breite tiefe
                If partDetailsBlock.partNameprop = "sl" Or partDetailsBlock.partNameprop = "sr" Then
                    ' Bottom and top arrows appear only when these vertices lie exactly at Z = 0
                    ' or at Z = 1000. The comparison is exact floating-point equality, so a
                    ' coordinate off by any rounding amount draws no arrow.
                    If entTemp.Vertices(0).Z = 0 And entTemp.Vertices(1).Z = 0 Then
                        'pfeil bottom
                        cylezArrows = Mesh.CreateArrow(10, 50, 15, 20, 8)
                        cylezArrows.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                        cylezArrows.Translate(entTemp.BoxMin.X + entTemp.BoxSize.X / 2, entTemp.BoxMin.Y + entTemp.BoxSize.Y / 2, entTemp.BoxMin.Z)
                        cylezArrows.EntityData = New partDetails(0, 0, "arrow" & partDetailsBlock.partNameprop & "BO", 0, 0, 0, 0, 0, 0, 0, 0)
                        ViewportLayout1.Entities.Add(cylezArrows, 0, Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                    If entTemp.Vertices(4).Z = 1000 And entTemp.Vertices(5).Z = 1000 Then
                        'pfeil top
                        cylezArrows = Mesh.CreateArrow(10, 50, 15, 20, 8)
                        cylezArrows.Rotate(-Math.PI / 2, New Vector3D(0, 1, 0))
                        cylezArrows.Translate(entTemp.BoxMin.X + entTemp.BoxSize.X / 2, entTemp.BoxMin.Y + entTemp.BoxSize.Y / 2, entTemp.BoxMin.Z + entTemp.BoxSize.Z)
                        cylezArrows.EntityData = New partDetails(0, 0, "arrow" & partDetailsBlock.partNameprop & "TO", 0, 0, 0, 0, 0, 0, 0, 0)
                        ViewportLayout1.Entities.Add(cylezArrows, 0, Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                ElseIf partDetailsBlock.partNameprop = "bottom" Or partDetailsBlock.partNameprop = "top" Then
                    ' For "bottom" and "top" parts, the left arrow needs vertices 3 and 4 at
                    ' exactly X = 0, and the right arrow needs vertices 2 and 5 at exactly X =
                    ' 500.
                    If entTemp.Vertices(3).X = 0 And entTemp.Vertices(4).X = 0 Then
                        'pfeil links
                        cylezArrows = Mesh.CreateArrow(10, 50, 15, 20, 8)
                        cylezArrows.Rotate(Math.PI, New Vector3D(0, 0, 1))
                        cylezArrows.Translate(entTemp.BoxMin.X, entTemp.BoxMin.Y + entTemp.BoxSize.Y / 2, entTemp.BoxMin.Z + entTemp.BoxSize.Z / 2)
                        cylezArrows.EntityData = New partDetails(0, 0, "arrow" & partDetailsBlock.partNameprop & "LE", 0, 0, 0, 0, 0, 0, 0, 0)
                        ViewportLayout1.Entities.Add(cylezArrows, 0, Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                    If entTemp.Vertices(2).X = 500 And entTemp.Vertices(5).X = 500 Then
                        'pfeil rechts
                        cylezArrows = Mesh.CreateArrow(10, 50, 15, 20, 8)
                        ' A zero-angle turn leaves this arrow as created, while the left arrow got
                        ' a half turn, so the two point away from each other.
                        cylezArrows.Rotate(0, New Vector3D(0, 0, 1))
                        ' The right arrow sits on BoxMax.X and the left one on BoxMin.X, both
                        ' centred in Y and Z.
                        cylezArrows.Translate(entTemp.BoxMax.X, entTemp.BoxMin.Y + entTemp.BoxSize.Y / 2, entTemp.BoxMin.Z + entTemp.BoxSize.Z / 2)
                        cylezArrows.EntityData = New partDetails(0, 0, "arrow" & partDetailsBlock.partNameprop & "RI", 0, 0, 0, 0, 0, 0, 0, 0)
                        ViewportLayout1.Entities.Add(cylezArrows, 0, Color.FromArgb(255, 0, 255, 0))
                        listArrows.Add(ViewportLayout1.Entities.Count - 1)
                    End If
                End If
                ' Redraws at once so the new arrows appear without waiting for another paint.
                ViewportLayout1.Refresh()
                ViewportLayout1.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the partDetails tag of the entity at entityIndex. It returns Nothing when EntityData
    ''' holds another type or nothing, because the local starts as Nothing, so callers must test for
    ''' Nothing. The index must be valid in Entities.
    ''' </summary>
    Private Function findPartDetailsUnderMouse(ByVal entityIndex As Integer) As partDetails
        Dim partDetailsBlock As partDetails
        Dim entTemp As Entity = ViewportLayout1.Entities(entityIndex)
        If TypeOf entTemp.EntityData Is partDetails Then
            partDetailsBlock = entTemp.EntityData
        End If
        Return partDetailsBlock
    End Function

    ''' <summary>
    ''' Only stores the press position; SelectionChanged uses it to find the picked entity.
    ''' </summary>
    Private Sub ViewportLayout1_MouseDown1(sender As Object, e As MouseEventArgs) Handles ViewportLayout1.MouseDown
        mousePos = e.Location
    End Sub

    ''' <summary>
    ''' When a hole entity is picked while drawID is 12, loads that hole's values into the text
    ''' boxes and combo boxes. Every pick that carries a partDetails tag then ends with redrawAll.
    ''' </summary>
    Private Sub ViewportLayout1_SelectionChanged(sender As Object, e As devDept.Eyeshot.Environment.SelectionChangedEventArgs) Handles ViewportLayout1.SelectionChanged
        ' Hit-tests at the stored press point instead of reading the selection from the event
        ' arguments.
        entSelected = ViewportLayout1.GetEntityUnderMouseCursor(mousePos)

        If entSelected >= 0 Then
            Dim entTemp As Entity = ViewportLayout1.Entities(entSelected)
            Dim partDetailsBlock As partDetails = findPartDetailsUnderMouse(entSelected)

            If Not partDetailsBlock Is Nothing Then
                ' Both the "hole" tag and drawID = 12 are required; any other tagged pick only
                ' leads to the redraw.
                If partDetailsBlock.partNameprop = "hole" And drawID = 12 Then
                    holeSelected = partDetailsBlock.partIDprop
                    ' Each value field shows the stored formula when its text begins with "=",
                    ' otherwise the plain number, so a value given as a formula is shown as that
                    ' formula for editing.
                    If currentHinge(holeSelected).holePosXEval.StartsWith("=") Then
                        TextBoxX2.Text = currentHinge(holeSelected).holePosXEval
                    Else
                        TextBoxX2.Text = currentHinge(holeSelected).holePosX
                    End If
                    If currentHinge(holeSelected).holePosYEval.StartsWith("=") Then
                        TextBoxX3.Text = currentHinge(holeSelected).holePosYEval
                    Else
                        TextBoxX3.Text = currentHinge(holeSelected).holePosY
                    End If
                    If currentHinge(holeSelected).holePosZEval.StartsWith("=") Then
                        TextBoxX4.Text = currentHinge(holeSelected).holePosZEval
                    Else
                        TextBoxX4.Text = currentHinge(holeSelected).holePosZ
                    End If
                    If currentHinge(holeSelected).holePosDepthEval.StartsWith("=") Then
                        TextBoxX5.Text = currentHinge(holeSelected).holePosDepthEval
                    Else
                        TextBoxX5.Text = currentHinge(holeSelected).holeDepth
                    End If
                    If currentHinge(holeSelected).holePosDiameterEval.StartsWith("=") Then
                        TextBoxX6.Text = currentHinge(holeSelected).holePosDiameterEval
                    Else
                        TextBoxX6.Text = currentHinge(holeSelected).holeDiameter
                    End If

                    ' The axis is found by testing components for exactly 1 or -1 in x, y, z
                    ' order, so only the first match counts. A direction with no such component
                    ' leaves tempRichtung as Nothing unless the hole type below sets it.
                    Dim tempRichtung As String
                    If currentHinge(holeSelected).holeDirection.x = 1 Then
                        tempRichtung = "x+"
                    ElseIf currentHinge(holeSelected).holeDirection.x = -1 Then
                        tempRichtung = "x-"
                    ElseIf currentHinge(holeSelected).holeDirection.y = 1 Then
                        tempRichtung = "y+"
                    ElseIf currentHinge(holeSelected).holeDirection.y = -1 Then
                        tempRichtung = "y-"
                    ElseIf currentHinge(holeSelected).holeDirection.z = 1 Then
                        tempRichtung = "z+"
                    ElseIf currentHinge(holeSelected).holeDirection.z = -1 Then
                        tempRichtung = "z-"
                    End If

                    ' Types 5 to 10 replace the axis text with a two-axis text. Types 11 and 12
                    ' keep it and put a language label in front, so type 11 with direction (0, 0,
                    ' -1) gives the groove label followed by " z-". Other types keep the axis text
                    ' unchanged.
                    If currentHinge(holeSelected).holeType = 5 Then
                        tempRichtung = "xy"
                    ElseIf currentHinge(holeSelected).holeType = 6 Then
                        tempRichtung = "yx"
                    ElseIf currentHinge(holeSelected).holeType = 7 Then
                        tempRichtung = "xz"
                    ElseIf currentHinge(holeSelected).holeType = 8 Then
                        tempRichtung = "zx"
                    ElseIf currentHinge(holeSelected).holeType = 9 Then
                        tempRichtung = "yz"
                    ElseIf currentHinge(holeSelected).holeType = 10 Then
                        tempRichtung = "zy"
                    ElseIf currentHinge(holeSelected).holeType = 11 Then
                        tempRichtung = globalVars.useLanguage.partListHeaderGrooveLanguage & " " & tempRichtung
                    ElseIf currentHinge(holeSelected).holeType = 12 Then
                        tempRichtung = globalVars.useLanguage.namePocket & " " & tempRichtung
                    End If

                    ComboBoxEx1.Text = tempRichtung

                    ' The units digit of holeReferenceID picks the reference point: 1 ObenLinks, 2
                    ' ObenRechts, 3 UntenLinks, 4 UntenRechts, 5 Mitte, 6 the handle name. Any ID
                    ' outside the listed values leaves this box unchanged.
                    If currentHinge(holeSelected).holeReferenceID = 1 Or currentHinge(holeSelected).holeReferenceID = 11 Or currentHinge(holeSelected).holeReferenceID = 21 Or currentHinge(holeSelected).holeReferenceID = 31 Then
                        ComboBoxEx2.Text = globalVars.useLanguage.SettingsFreePattern_ObenLinks
                    ElseIf currentHinge(holeSelected).holeReferenceID = 2 Or currentHinge(holeSelected).holeReferenceID = 12 Or currentHinge(holeSelected).holeReferenceID = 22 Or currentHinge(holeSelected).holeReferenceID = 32 Then
                        ComboBoxEx2.Text = globalVars.useLanguage.SettingsFreePattern_ObenRechts
                    ElseIf currentHinge(holeSelected).holeReferenceID = 3 Or currentHinge(holeSelected).holeReferenceID = 13 Or currentHinge(holeSelected).holeReferenceID = 23 Or currentHinge(holeSelected).holeReferenceID = 33 Then
                        ComboBoxEx2.Text = globalVars.useLanguage.SettingsFreePattern_UntenLinks
                    ElseIf currentHinge(holeSelected).holeReferenceID = 4 Or currentHinge(holeSelected).holeReferenceID = 14 Or currentHinge(holeSelected).holeReferenceID = 24 Or currentHinge(holeSelected).holeReferenceID = 34 Then
                        ComboBoxEx2.Text = globalVars.useLanguage.SettingsFreePattern_UntenRechts
                    ElseIf currentHinge(holeSelected).holeReferenceID = 5 Or currentHinge(holeSelected).holeReferenceID = 15 Or currentHinge(holeSelected).holeReferenceID = 25 Or currentHinge(holeSelected).holeReferenceID = 35 Then
                        ComboBoxEx2.Text = globalVars.useLanguage.SettingsFreePattern_Mitte
                    ElseIf currentHinge(holeSelected).holeReferenceID = 6 Or currentHinge(holeSelected).holeReferenceID = 16 Or currentHinge(holeSelected).holeReferenceID = 26 Or currentHinge(holeSelected).holeReferenceID = 36 Then
                        ComboBoxEx2.Text = cabConstants.nameHandle
                    End If

                    ' The tens digit picks the reference face: below 10 Vorn, below 20 RWInnen,
                    ' below 30 Hinten, below 40 RWAussen; 40 and above leave the box unchanged.
                    ' Example: ID 23 shows UntenLinks above and Hinten here.
                    If currentHinge(holeSelected).holeReferenceID < 10 Then
                        ComboBoxEx5.Text = globalVars.useLanguage.SettingsFreePattern_Vorn
                    ElseIf currentHinge(holeSelected).holeReferenceID < 20 Then
                        ComboBoxEx5.Text = globalVars.useLanguage.SettingsFreePattern_RWInnen
                    ElseIf currentHinge(holeSelected).holeReferenceID < 30 Then
                        ComboBoxEx5.Text = globalVars.useLanguage.SettingsFreePattern_Hinten
                    ElseIf currentHinge(holeSelected).holeReferenceID < 40 Then
                        ComboBoxEx5.Text = globalVars.useLanguage.SettingsFreePattern_RWAussen
                    End If
                End If

                ' Runs for every pick that carries a partDetails tag, whether or not the hole
                ' fields were filled.
                redrawAll()
            End If
        End If
    End Sub
End Class
