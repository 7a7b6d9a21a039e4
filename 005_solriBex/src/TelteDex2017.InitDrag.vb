' Builds a preview group of box meshes where the user starts dragging an item into the Eyeshot
' scene. It maps the mouse position onto a plane chosen from the camera's projection mode. It then
' branches on DragStr to lay out drawers, shelves, panels, uprights, a cabinet carcass or a wall
' item. Sizes come from the passed dimensions, the IntegerInput counters, part thicknesses of the
' active cabParameterList entry, or text box values. Every new entity is appended to
' Model1.Entities, so the group is recorded as one contiguous index range in the entCabinetNew
' fields, together with its overall width, height and depth. The group is then made unselectable,
' and the model is regenerated and redrawn.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports Newtonsoft.Json
Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Places the preview pieces with their corners offset from dragFrom, the point picked on
    ''' movePlane. Mesh.CreateBox builds each box from the origin along X, Y and Z, and Translate
    ''' moves it into position. rotateWallIn is only tested against 270; that value swaps the width
    ''' and thickness axes so the pieces run along Y instead of X. Only the K, Bib, MV, WIN, POSTER
    ''' and DOOR branches ignore the three passed dimensions and read text boxes instead.
    ''' </summary>
    Private Sub InitDrag(ByVal ePoint As Drawing.Point, ByVal widthCabIn As Double, _
                         ByVal heightCabIn As Double, ByVal depthCabIn As Double, _
                         ByVal rotateWallIn As Integer)
        ' Taken before anything is added, this count is the index the first new entity will get.
        ' The range bookkeeping at the end depends on reading it here.
        Dim cID% = Model1.Entities.Count - 0 ' prends le prochain
        ' Math.Round uses banker's rounding by default, so 600.5 becomes 600 and 601.5 becomes 602
        ' before the result is stored as an Integer.
        Dim wCab% = System.Math.Round(widthCabIn)
        Dim hCab% = System.Math.Round(heightCabIn)
        Dim dCab% = System.Math.Round(depthCabIn)

        Dim ent As Mesh

        ' In perspective the pick lands on the vertical XZ plane; in any other projection it lands
        ' on the horizontal XY plane.
        If (Model1.ActiveViewport.Camera.ProjectionMode = projectionType.Perspective) Then
            movePlane = Plane.XZ
        Else
            movePlane = Plane.XY
        End If

        ' ScreenToPlane writes the picked 3D point into dragFrom. That point is the anchor for
        ' every Translate below.
        Model1.ScreenToPlane(ePoint, movePlane, dragFrom)

        dragAngle = 0
        ' Leaving here skips the bookkeeping at the end, so the entCabinetNew fields keep their
        ' previous values; only dragAngle has been reset.
        If dragFrom Is Nothing Then Exit Sub

        ' Each drawer front is (hCab - 4n)/n tall and is stacked at steps of hCab/n, leaving a
        ' 4-unit gap above each one. For example, hCab=720 and n=3 give 236-tall boxes at Z
        ' offsets 0, 240 and 480. With n=0 the loop does not run, so no division takes place.
        If DragStr = "I2" Then  ' drawers
            Dim dcount As Integer
            For dcount = 1 To IntegerInput4.Value
                ent = Mesh.CreateBox(wCab, dCab, (hCab - (IntegerInput4.Value * 4)) / (IntegerInput4.Value))
                ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (dcount - 1) * (hCab / (IntegerInput4.Value))))
                ' An alpha of 55 makes the drawer boxes semi-transparent grey. Unlike the other
                ' branches, no material is applied to them.
                Model1.Entities.Add(ent, 0, Color.FromArgb(55, 100, 100, 100))
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "I3" Or DragStr = "I4" Or DragStr = "I5" Then  ' shelvs
            Dim sCount As Integer
            For sCount = 1 To IntegerInput4.Value
                ' At 270 the bar runs along Y, and the depth-centring offset moves from Y to X.
                If rotateWallIn = 270 Then
                    ent = Mesh.CreateBox(20, wCab, 20) 'thickness
                    ent.Translate(New Vector3D(dragFrom.X + dCab / 2, dragFrom.Y, dragFrom.Z - 40 + (sCount * (hCab / (IntegerInput4.Value)))))
                Else
                    ent = Mesh.CreateBox(wCab, 20, 20) 'thickness
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y + dCab / 2, dragFrom.Z - 40 + (sCount * (hCab / (IntegerInput4.Value)))))
                End If

                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "I7" Or DragStr = "I7" Then
            Dim sCount As Integer

            For sCount = 1 To IntegerInput4.Value
                ' riser verticaux
                ent = Mesh.CreateBox(wCab, dCab, 20) 'thickness
                ' BoxSize is read before translation, while the box still starts at the origin.
                ' The pivot is therefore the box's X and Z centre on its far Y face.
                ent.Rotate(Math.PI / 4, New Vector3D(0, 1, 0), New Point3D(ent.BoxSize.X / 2, ent.BoxSize.Y, ent.BoxSize.Z / 2))
                ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y + dCab / 2, dragFrom.Z - 40 + (sCount * (hCab / (IntegerInput4.Value)))))

                pmApplyMaterial(ent, "XY", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)

                ent = Mesh.CreateBox(wCab, dCab, 20) 'thickness
                ent.Rotate(-Math.PI / 4, New Vector3D(0, 1, 0), New Point3D(ent.BoxSize.X / 2, ent.BoxSize.Y, ent.BoxSize.Z / 2))
                ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y + dCab / 2, dragFrom.Z - 40 + (sCount * (hCab / (IntegerInput4.Value)))))

                pmApplyMaterial(ent, "XY", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "F5" Or DragStr = "F1" Or DragStr = "F2" Or DragStr = "F4" Or DragStr = "F30" Or DragStr = "F31" Then  ' shelvs
            Dim sCount As Integer
            For sCount = 1 To IntegerInput5.Value
                If rotateWallIn = 270 Then
                    ent = Mesh.CreateBox(cabParameterList(cabParameterActive).partType(12).partTypeThickness, wCab, (hCab - (IntegerInput5.Value * 4)) / (IntegerInput5.Value)) ' thickness
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount - 1) * (hCab / (IntegerInput5.Value))))
                Else
                    ent = Mesh.CreateBox(wCab, cabParameterList(cabParameterActive).partType(12).partTypeThickness, (hCab - (IntegerInput5.Value * 4)) / (IntegerInput5.Value)) ' thickness
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount - 1) * (hCab / (IntegerInput5.Value))))
                End If

                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "F32" Then  ' frigo freezer laundry
            Dim sCount As Integer

            For sCount = 1 To IntegerInput5.Value * 2
                If rotateWallIn = 270 Then
                    ent = Mesh.CreateBox(cabParameterList(cabParameterActive).partType(12).partTypeThickness, wCab, (hCab - (IntegerInput5.Value * 4)) / (IntegerInput5.Value)) ' thickness
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount - 1) * (hCab / (IntegerInput5.Value))))
                Else
                    ent = Mesh.CreateBox(wCab, cabParameterList(cabParameterActive).partType(12).partTypeThickness, (hCab - (IntegerInput5.Value * 4)) / (IntegerInput5.Value)) ' thickness
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount - 1) * (hCab / (IntegerInput5.Value))))
                End If

                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "F3" Then
            Dim sCount As Integer
            For sCount = 1 To IntegerInput5.Value
                If rotateWallIn = 270 Then
                    ent = Mesh.CreateBox(cabParameterList(cabParameterActive).partType(12).partTypeThickness, wCab / 2 - 4, (hCab - (IntegerInput5.Value * 4)) / (IntegerInput5.Value)) ' thickness
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount - 1) * (hCab / (IntegerInput5.Value))))
                    pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                    Model1.Entities.Add(ent, 0, Color.Beige)

                    ent = Mesh.CreateBox(cabParameterList(cabParameterActive).partType(12).partTypeThickness, wCab / 2 - 4, (hCab - (IntegerInput5.Value * 4)) / (IntegerInput5.Value)) ' thickness
                    ' In the 270 orientation the half-width split runs along Y, so the second
                    ' panel is offset in Y rather than X.
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y + (wCab / 2), dragFrom.Z + (sCount - 1) * (hCab / (IntegerInput5.Value))))
                    pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                    Model1.Entities.Add(ent, 0, Color.Beige)
                Else
                    ent = Mesh.CreateBox(wCab / 2 - 4, cabParameterList(cabParameterActive).partType(12).partTypeThickness, (hCab - (IntegerInput5.Value * 4)) / (IntegerInput5.Value)) ' thickness
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount - 1) * (hCab / (IntegerInput5.Value))))
                    pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                    Model1.Entities.Add(ent, 0, Color.Beige)

                    ent = Mesh.CreateBox(wCab / 2 - 4, cabParameterList(cabParameterActive).partType(12).partTypeThickness, (hCab - (IntegerInput5.Value * 4)) / (IntegerInput5.Value)) ' thickness
                    ent.Translate(New Vector3D(dragFrom.X + (wCab / 2), dragFrom.Y, dragFrom.Z + (sCount - 1) * (hCab / (IntegerInput5.Value))))
                    pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                    Model1.Entities.Add(ent, 0, Color.Beige)
                End If
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "F100" Then
            Dim sCount As Integer
            For sCount = 1 To IntegerInput5.Value
                If rotateWallIn = 270 Then
                    ' In the 270 orientation the panels are hCab/2 - 4 tall and are not staggered
                    ' in depth.
                    ent = Mesh.CreateBox(cabParameterList(cabParameterActive).partType(12).partTypeThickness, wCab / (IntegerInput5.Value), hCab / 2 - 4) ' thickness
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y + ((sCount - 1) * (wCab / (IntegerInput5.Value))), dragFrom.Z))
                    pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                    Model1.Entities.Add(ent, 0, Color.Beige)
                Else
                    ent = Mesh.CreateBox(wCab / (IntegerInput5.Value), cabParameterList(cabParameterActive).partType(12).partTypeThickness, hCab) ' thickness
                    ' The test is true for even sCount, so panels 2, 4 and so on are set 50 units
                    ' back in Y, giving an alternating front line.
                    If (sCount / 2 = Int(sCount / 2)) Then ' паное
                        ent.Translate(New Vector3D(dragFrom.X + ((sCount - 1) * (wCab / (IntegerInput5.Value))), dragFrom.Y - 50, dragFrom.Z))
                    Else
                        ent.Translate(New Vector3D(dragFrom.X + ((sCount - 1) * (wCab / (IntegerInput5.Value))), dragFrom.Y, dragFrom.Z))
                    End If
                    pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                    Model1.Entities.Add(ent, 0, Color.Beige)
                End If
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "41" Then  ' poutre console
            Dim sCount As Integer
            For sCount = 1 To IntegerInput6.Value
                If rotateWallIn = 270 Then
                    ent = Mesh.CreateBox(dCab, cabParameterList(cabParameterActive).partType(8).partTypeThickness, hCab) ' 20 thickness bas
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y + (sCount * (wCab / (IntegerInput6.Value + 1))), dragFrom.Z))
                Else
                    ent = Mesh.CreateBox(cabParameterList(cabParameterActive).partType(8).partTypeThickness, dCab, hCab) ' 20 thickness bas
                    ent.Translate(New Vector3D(dragFrom.X + (sCount * (wCab / (IntegerInput6.Value + 1))), dragFrom.Y, dragFrom.Z))
                End If

                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "51" Then  ' poutres
            Dim sCount As Integer
            For sCount = 1 To IntegerInput7.Value
                If rotateWallIn = 270 Then
                    ent = Mesh.CreateBox(dCab, wCab, cabParameterList(cabParameterActive).partType(3).partTypeThickness) ' 20 thickness bas
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount * (hCab / (IntegerInput7.Value + 1)))))
                Else
                    ent = Mesh.CreateBox(wCab, dCab, cabParameterList(cabParameterActive).partType(3).partTypeThickness) ' 20 thickness bas
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount * (hCab / (IntegerInput7.Value + 1)))))
                End If

                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "I1" Then  ' poutres спереди
            Dim sCount As Integer
            For sCount = 1 To IntegerInput3.Value
                If rotateWallIn = 270 Then
                    ent = Mesh.CreateBox(dCab, wCab, cabParameterList(cabParameterActive).partType(3).partTypeThickness) ' 20 thickness bas
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount * (hCab / (IntegerInput3.Value + 1)))))
                Else
                    ent = Mesh.CreateBox(wCab, dCab, cabParameterList(cabParameterActive).partType(3).partTypeThickness) ' 20 thickness bas
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount * (hCab / (IntegerInput3.Value + 1)))))
                End If

                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "54" Then  ' poutre console
            Dim sCount As Integer
            For sCount = 1 To IntegerInput6.Value
                If rotateWallIn = 270 Then
                    ent = Mesh.CreateBox(dCab, cabParameterList(cabParameterActive).partType(8).partTypeThickness, hCab) ' 20 thickness bas
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y + (sCount * (wCab / (IntegerInput6.Value + 1))), dragFrom.Z))
                Else
                    ent = Mesh.CreateBox(cabParameterList(cabParameterActive).partType(8).partTypeThickness, dCab, hCab) ' 20 thickness bas
                    ent.Translate(New Vector3D(dragFrom.X + (sCount * (wCab / (IntegerInput6.Value + 1))), dragFrom.Y, dragFrom.Z))
                End If

                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            Next

            ' A separate counter keeps the second loop independent of the uprights' final loop
            ' value.
            Dim sCount2 As Integer
            For sCount2 = 1 To IntegerInput7.Value
                If rotateWallIn = 270 Then
                    ent = Mesh.CreateBox(dCab, wCab, cabParameterList(cabParameterActive).partType(3).partTypeThickness) ' 10 thickness haut
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount2 * (hCab / (IntegerInput7.Value + 1)))))
                Else
                    ent = Mesh.CreateBox(wCab, dCab, cabParameterList(cabParameterActive).partType(3).partTypeThickness) ' 10 thickness haut
                    ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y, dragFrom.Z + (sCount2 * (hCab / (IntegerInput7.Value + 1)))))
                End If
                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            Next
            entCabinetNewWidth = wCab
            entCabinetNewHeight = hCab
            entCabinetNewDepth = dCab
        ElseIf DragStr = "K" Or DragStr = "Bib" Then 'lavabo бельевой корзины
            ' bas
            Dim cabMetric As Double = 0

            ' The partType(5) side takes the full depth and height at the anchor's X.
            If cabParameterList(cabParameterActive).partType(5).partTypeThickness > 0 Then
                ent = Mesh.CreateBox(cabParameterList(cabParameterActive).partType(5).partTypeThickness, valFromString(TextBoxItem3.Text), valFromString(TextBoxItem2.Text))
                ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y - cabMetric, dragFrom.Z))
                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            End If

            ' up
            If cabParameterList(cabParameterActive).partType(1).partTypeThickness > 0 Then
                ' The top fits between the two sides, so its length subtracts both side
                ' thicknesses even if a side was skipped. With width 600 and 18-thick sides, it is
                ' 564 long, starts at X+18, and its upper face meets the full height.
                ent = Mesh.CreateBox(valFromString(TextBoxItem1.Text) - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).partType(6).partTypeThickness, valFromString(TextBoxItem3.Text), cabParameterList(cabParameterActive).partType(1).partTypeThickness)
                ent.Translate(New Vector3D(dragFrom.X + cabParameterList(cabParameterActive).partType(5).partTypeThickness, dragFrom.Y - cabMetric, dragFrom.Z + valFromString(TextBoxItem2.Text) - cabParameterList(cabParameterActive).partType(1).partTypeThickness))
                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            End If

            ' dr
            If cabParameterList(cabParameterActive).partType(2).partTypeThickness > 0 Then
                ' The bottom has the same length and X start as the top but sits at dragFrom.Z.
                ent = Mesh.CreateBox(valFromString(TextBoxItem1.Text) - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).partType(6).partTypeThickness, valFromString(TextBoxItem3.Text), cabParameterList(cabParameterActive).partType(2).partTypeThickness)
                ent.Translate(New Vector3D(dragFrom.X + cabParameterList(cabParameterActive).partType(5).partTypeThickness, dragFrom.Y - cabMetric, dragFrom.Z))
                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            End If

            ' dr
            If cabParameterList(cabParameterActive).partType(6).partTypeThickness > 0 Then
                ' The partType(6) side is placed so its outer face lies at X plus the full width.
                ent = Mesh.CreateBox(cabParameterList(cabParameterActive).partType(6).partTypeThickness, valFromString(TextBoxItem3.Text), valFromString(TextBoxItem2.Text))
                ent.Translate(New Vector3D(dragFrom.X + valFromString(TextBoxItem1.Text) - cabParameterList(cabParameterActive).partType(6).partTypeThickness, dragFrom.Y - cabMetric, dragFrom.Z))
                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            End If

            ' Back
            If cabParameterList(cabParameterActive).partType(9).partTypeThickness > 0 Then
                ' The back fills the space between the sides and between the bottom and top. It is
                ' placed at the depth minus its thickness minus 10, so it sits 10 units in from
                ' the Y end of the depth.
                ent = Mesh.CreateBox(valFromString(TextBoxItem1.Text) - cabParameterList(cabParameterActive).partType(5).partTypeThickness - cabParameterList(cabParameterActive).partType(6).partTypeThickness, cabParameterList(cabParameterActive).partType(9).partTypeThickness, valFromString(TextBoxItem2.Text) - cabParameterList(cabParameterActive).partType(2).partTypeThickness - cabParameterList(cabParameterActive).partType(1).partTypeThickness)
                ent.Translate(New Vector3D(dragFrom.X + cabParameterList(cabParameterActive).partType(5).partTypeThickness, dragFrom.Y + valFromString(TextBoxItem3.Text) - cabParameterList(cabParameterActive).partType(9).partTypeThickness - 10 - cabMetric, dragFrom.Z + cabParameterList(cabParameterActive).partType(2).partTypeThickness))
                pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
                Model1.Entities.Add(ent, 0, Color.Beige)
            End If

            ' The recorded overall size is the text box dimensions, not the rounded wCab, hCab and
            ' dCab.
            entCabinetNewWidth = valFromString(TextBoxItem1.Text)
            entCabinetNewHeight = valFromString(TextBoxItem2.Text)
            entCabinetNewDepth = valFromString(TextBoxItem3.Text)
        ElseIf DragStr = "MV" Then
            ' The wall box is TextBoxItem49 wide, TextBoxItem53 deep and TextBoxItem51 tall. The Y
            ' shift by its depth makes it end at the picked point. Its Z comes straight from
            ' TextBoxItem55 rather than from dragFrom.Z.
            ent = Mesh.CreateBox(valFromString(TextBoxItem49.Text), valFromString(TextBoxItem53.Text), valFromString(TextBoxItem51.Text))
            ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y - valFromString(TextBoxItem53.Text), valFromString(TextBoxItem55.Text)))
            pmApplyMaterial(ent, "XZ", "", 20, 500, 20, "MatWall", 0, "", False, 1, 1)
            Model1.Entities.Add(ent, 0, Color.Beige)
            entCabinetNewWidth = valFromString(TextBoxItem49.Text)
            entCabinetNewHeight = valFromString(TextBoxItem51.Text)
            entCabinetNewDepth = valFromString(TextBoxItem53.Text)
            ' Each of the wall-item branches (MV, WIN, POSTER, DOOR) sets lastWallID to 2.
            lastWallID = 2
        ElseIf DragStr = "WIN" Then
            ' The window is a 50-thick box pulled back by the same TextBoxItem53 depth as the
            ' wall, at the absolute height in TextBoxItem45.
            ent = Mesh.CreateBox(valFromString(TextBoxItem44.Text), 50, valFromString(TextBoxItem48.Text))
            ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y - valFromString(TextBoxItem53.Text), valFromString(TextBoxItem45.Text)))
            pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
            Model1.Entities.Add(ent, 0, Color.Beige)
            entCabinetNewWidth = valFromString(TextBoxItem44.Text)
            entCabinetNewHeight = valFromString(TextBoxItem48.Text)
            entCabinetNewDepth = 50
            lastWallID = 2
        ElseIf DragStr = "POSTER" Then
            ' The poster uses its own depth shift (TextBoxItem79) and absolute height
            ' (TextBoxItem80).
            ent = Mesh.CreateBox(valFromString(TextBoxItem77.Text), 50, valFromString(TextBoxItem78.Text))
            ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y - valFromString(TextBoxItem79.Text), valFromString(TextBoxItem80.Text)))
            pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
            Model1.Entities.Add(ent, 0, Color.Beige)
            entCabinetNewWidth = valFromString(TextBoxItem77.Text)
            entCabinetNewHeight = valFromString(TextBoxItem78.Text)
            entCabinetNewDepth = 50
            lastWallID = 2
        ElseIf DragStr = "DOOR" Then
            ' The door shares the wall-depth shift from TextBoxItem53 but keeps dragFrom.Z as its
            ' base height.
            ent = Mesh.CreateBox(valFromString(TextBoxItem42.Text), 50, valFromString(TextBoxItem46.Text))
            ent.Translate(New Vector3D(dragFrom.X, dragFrom.Y - valFromString(TextBoxItem53.Text), dragFrom.Z))
            pmApplyMaterial(ent, "XZ", "", 20, 500, 20, defaultMat, 0, "", False, 1, 1)
            Model1.Entities.Add(ent, 0, Color.Beige)
            entCabinetNewWidth = valFromString(TextBoxItem42.Text)
            entCabinetNewHeight = valFromString(TextBoxItem46.Text)
            entCabinetNewDepth = 50
            lastWallID = 2
        End If

        ' Appended entities occupy indices cID to Count - 1. For example, 10 entities before and 3
        ' added give start 10, end 12 and range 2. If nothing was added, because no branch matched
        ' or a counter was 0, end becomes cID - 1 and range -1.
        entCabinetNewStart = cID
        entCabinetNewEnd = Model1.Entities.Count - 1
        entCabinetNew = Model1.Entities.Count - 1
        entCabinetNewRange = entCabinetNew - cID

        ' The preview pieces are made unselectable so picking in the viewport skips them while the
        ' group is in place.
        For fs As Integer = cID To Model1.Entities.Count - 1
            Model1.Entities(fs).Selectable = False
        Next

        ' Regen builds the graphics data for the new meshes before Invalidate triggers the repaint
        ' that displays them.
        Model1.Entities.Regen()
        Model1.Invalidate()

    End Sub

End Class
