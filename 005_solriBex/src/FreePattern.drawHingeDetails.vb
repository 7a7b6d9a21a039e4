' Builds a 3D preview of one fixed-size cabinet (two sides, top, bottom, front, handle and back,
' all translucent and unpickable) plus a small axis marker, then adds one entity per hole in
' currentHinge and fills ListBox1 with one row per hole. Each hole's position is a reference point
' chosen by holeReferenceID plus an offset per axis. An offset is a formula solved by
' cabMath.solveEquation after its placeholders are swapped for fixed dimensions, a fraction of a
' dimension, or a plain number. Holes are added in list order right after the fixed entities, so
' hole i sits at entity index blockEntities + i and ListBox1 row i, which is what ties
' holeSelected, the list and the viewport selection together. The method reads and writes the
' shared markerPosX/Y/Z, listBoxChangeAcctive and firstDraw, and it only adds entities to
' ViewportLayout1.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Imports DevComponents.DotNetBar

Partial Public Class FreePattern
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds entities to ViewportLayout1 and never removes any, so each call appends a full new set.
    ''' </summary>
    Sub drawHingeDetails()
        Dim blockEntities As Integer
        Dim myBox As Mesh
        Dim currentCNCHole As Integer
        Dim tmpEntitiesBlock As Integer

        drawID = 12

        ' Left side, 19 thick along X, 500 deep along Y and 1000 high along Z at the origin. The
        ' right side at X 481 (500 - 19) closes a carcass 500 wide, and top and bottom span the
        ' 462 (500 - 2 * 19) between the sides.
        myBox = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
        myBox.Translate(0, 0, 0)
        myBox.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ' Alpha 50 makes the panels see-through so holes inside stay visible. Marking them
        ' unselectable leaves the holes as the only pickable entities.
        ViewportLayout1.Entities.Add(myBox, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        myBox = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
        myBox.Translate(481, 0, 0)
        myBox.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myBox, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        myBox = Mesh.CreateBox(462, 500, 19, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
        myBox.Translate(19, 0, 981)
        myBox.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myBox, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        myBox = Mesh.CreateBox(462, 500, 19, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
        myBox.Translate(19, 0, 0)
        myBox.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myBox, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' The front is inset 5 on each edge (490 x 990) and sits at Y -19, in front of the
        ' carcass. The handle below it sits at Y -59, which is -19 minus its own 40 depth.
        myBox = Mesh.CreateBox(490, 19, 990, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
        myBox.Translate(5, -19, 5)
        myBox.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myBox, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        myBox = Mesh.CreateBox(8, 40, 128, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
        myBox.Translate(55, -59, 500)
        myBox.EntityData = New partDetails(0, 0, cabConstants.nameHandle, 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myBox, 0, Color.FromArgb(50, 55, 55, 55))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        myBox = Mesh.CreateBox(490, 19, 990, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
        myBox.Translate(5, 480, 5)
        myBox.EntityData = New partDetails(0, 0, "back", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myBox, 0, Color.FromArgb(50, 255, 0, 0))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        ' The marker cylinders are drawn at whatever markerPosX/Y/Z hold on entry. This method
        ' sets those fields only later, in the hole loop, so the marker shows the values left from
        ' before this pass. Each cylinder is 10 long and shifted back by 5 so it is centred on the
        ' point.
        myBox = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Plain)
        myBox.Translate(markerPosX, markerPosY, markerPosZ - 5)
        myBox.EntityData = New partDetails(0, 0, "markerz", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myBox, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        myBox = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Plain)
        ' A cylinder runs along Z by default, so rotating 90 degrees about X gives the Y stroke
        ' and, below, about Y gives the X stroke.
        myBox.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        myBox.Translate(markerPosX, markerPosY + 5, markerPosZ)
        myBox.EntityData = New partDetails(0, 0, "markery", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myBox, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        myBox = Mesh.CreateCylinder(0.5, 10, 6, Mesh.natureType.Plain)
        myBox.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
        myBox.Translate(markerPosX - 5, markerPosY, markerPosZ)
        myBox.EntityData = New partDetails(0, 0, "markerx", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(myBox, 0, Color.Black)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'draw holes
        currentCNCHole = 0
        ' Taken after all fixed entities are added, so it is the entity index of the first hole.
        blockEntities = ViewportLayout1.Entities.Count

        ' The list is refilled and holeSelected's row picked again with the list's handler held
        ' off, so the hole boxes keep what they show.
        Dim listBoxWasActive As Boolean = listBoxChangeAcctive
        listBoxChangeAcctive = True

        ListBox1.Items.Clear()
        ' tmpEntitiesBlock - blockEntities equals the zero-based hole index, which prefixes each
        ' list row.
        tmpEntitiesBlock = ViewportLayout1.Entities.Count

        For Each item1 In currentHinge
            Dim holeX As String = item1.holePosX
            Dim holeY As String = item1.holePosY
            Dim holeZ As String = item1.holePosZ

            Dim holeDepth As String = item1.holeDepth
            Dim holeDiameter As String = item1.holeDiameter


            ' A non-empty formula string is shown in the list instead of the raw number.
            If item1.holePosXEval <> "" Then
                holeX = item1.holePosXEval
            End If
            If item1.holePosYEval <> "" Then
                holeY = item1.holePosYEval
            End If
            If item1.holePosZEval <> "" Then
                holeZ = item1.holePosZEval
            End If
            If item1.holePosDepthEval <> "" Then
                holeDepth = item1.holePosDepthEval
            End If
            If item1.holePosDiameterEval <> "" Then
                holeDiameter = item1.holePosDiameterEval
            End If


            Dim myBlockLine As String = (tmpEntitiesBlock - blockEntities).ToString & " / " & holeX & " / " & holeY & " / " & holeZ & " / " & holeDepth & " / " & holeDiameter
            ListBox1.Items.Add(myBlockLine)
            tmpEntitiesBlock = tmpEntitiesBlock + 1

            ' The last digit of the ID picks the reference point: 1 and 2 are the top corners (X
            ' 19 or 481, Z 981), 3 and 4 the bottom corners (Z 19), 5 is (250, 500) and 6 is (20,
            ' 500). Any other ID keeps the point left by the previous hole.
            If (item1.holeReferenceID = 1 Or item1.holeReferenceID = 11 Or item1.holeReferenceID = 21 Or item1.holeReferenceID = 31) Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 981

            ElseIf (item1.holeReferenceID = 2 Or item1.holeReferenceID = 12 Or item1.holeReferenceID = 22 Or item1.holeReferenceID = 32) Then
                markerPosX = 481
                markerPosY = 0
                markerPosZ = 981

            ElseIf (item1.holeReferenceID = 3 Or item1.holeReferenceID = 13 Or item1.holeReferenceID = 23 Or item1.holeReferenceID = 33) Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19

            ElseIf (item1.holeReferenceID = 4 Or item1.holeReferenceID = 14 Or item1.holeReferenceID = 24 Or item1.holeReferenceID = 34) Then
                markerPosX = 481
                markerPosY = 0
                markerPosZ = 19

            ElseIf (item1.holeReferenceID = 5 Or item1.holeReferenceID = 15 Or item1.holeReferenceID = 25 Or item1.holeReferenceID = 35) Then
                markerPosX = 250
                markerPosY = 0
                markerPosZ = 500

            ElseIf (item1.holeReferenceID = 6 Or item1.holeReferenceID = 16 Or item1.holeReferenceID = 26 Or item1.holeReferenceID = 36) Then
                markerPosX = 20
                markerPosY = 0
                markerPosZ = 500
            End If

            ' The tens digit picks Y. Below 10 gives 0, or 250 when ComboBoxEx3 reads SICHTSEITE
            ' in any case. Then 10s give 480, 20s give 500 and 30s give 488. An ID of 40 or more
            ' keeps the previous Y.
            If item1.holeReferenceID < 10 Then
                markerPosY = 0
                If ComboBoxEx3.Text.ToUpper = "SICHTSEITE" Then markerPosY = 250
            ElseIf item1.holeReferenceID < 20 Then
                markerPosY = 480
            ElseIf item1.holeReferenceID < 30 Then
                markerPosY = 500
            ElseIf item1.holeReferenceID < 40 Then
                markerPosY = 488
            End If

            Dim tmpDepth As Double = item1.holeDepth
            Dim tmpEval As String = item1.holePosDepthEval

            ' Formulas start with "=", which Mid removes. After upper-casing, $LX$, $LY$ and $LZ$
            ' become 468, 500 and 968. Val reads only a dot as the decimal separator, so a comma
            ' in the result's string form is turned into a dot first.
            If tmpEval.StartsWith("=") = True Then
                tmpEval = Mid(tmpEval, 2)
                tmpEval = Replace(UCase(tmpEval), "$LX$", 468, , , CompareMethod.Binary)
                tmpEval = Replace(UCase(tmpEval), "$LY$", 500, , , CompareMethod.Binary)
                tmpEval = Replace(UCase(tmpEval), "$LZ$", 968, , , CompareMethod.Binary)

                Dim tmpValue As Double = cabMath.solveEquation(tmpEval)
                tmpDepth = Val(Replace(tmpValue.ToString, ",", ".", , , CompareMethod.Binary))

            ElseIf item1.holeDepth <= 1 And item1.holeDepth > 0 Then
                tmpDepth = 19 * item1.holeDepth
            End If


            Dim tmpDiameter As Double = item1.holeDiameter
            Dim tmpEval2 As String = item1.holePosDiameterEval

            If tmpEval2.StartsWith("=") = True Then
                tmpEval2 = Mid(Replace(UCase(tmpEval2), "$LX$", 468, , , CompareMethod.Binary), 1)
                tmpEval2 = Mid(Replace(UCase(tmpEval2), "$LY$", 500, , , CompareMethod.Binary), 1)
                tmpEval2 = Mid(Replace(UCase(tmpEval2), "$LZ$", 968, , , CompareMethod.Binary), 1)

                ' After the $L..$ placeholders, bare X, Y and Z letters are also replaced with
                ' 468, 500 and 968.
                tmpEval2 = Mid(Replace(UCase(tmpEval2), "X", 468, , , CompareMethod.Binary), 1)
                tmpEval2 = Mid(Replace(UCase(tmpEval2), "Y", 500, , , CompareMethod.Binary), 1)
                tmpEval2 = Mid(Replace(UCase(tmpEval2), "Z", 968, , , CompareMethod.Binary), 1)


                Dim tmpValue As Double = cabMath.solveEquation(tmpEval2)
                tmpDiameter = Val(Replace(tmpValue.ToString, ",", ".", , , CompareMethod.Binary))

            ElseIf item1.holeDiameter <= 1 And item1.holeDiameter > 0 Then
                tmpDiameter = 468 * item1.holeDiameter
            End If

            ' A zero or negative result, e.g. an unset diameter, falls back to 100.
            If tmpDiameter <= 0 Then tmpDiameter = 100

            ' Types 5 to 10 are drawn as boxes. Their fractional depth is recomputed from the raw
            ' holeDepth, scaled by 468 for types 5 and 7, 480 for types 6 and 9 and 968 for types
            ' 8 and 10, which replaces any earlier formula result. The CreateBox arguments are the
            ' X, Y and Z sizes.
            If item1.holeType = 5 Then
                If item1.holeDepth <= 1 And item1.holeDepth > 0 Then tmpDepth = 468 * item1.holeDepth
                myBox = Mesh.CreateBox(tmpDepth, tmpDiameter, 19, Mesh.natureType.Plain)
            ElseIf item1.holeType = 6 Then
                If item1.holeDepth <= 1 And item1.holeDepth > 0 Then tmpDepth = 480 * item1.holeDepth
                myBox = Mesh.CreateBox(tmpDiameter, tmpDepth, 19, Mesh.natureType.Plain)
            ElseIf item1.holeType = 7 Then
                If item1.holeDepth <= 1 And item1.holeDepth > 0 Then tmpDepth = 468 * item1.holeDepth
                myBox = Mesh.CreateBox(tmpDepth, 19, tmpDiameter, Mesh.natureType.Plain)
            ElseIf item1.holeType = 8 Then
                If item1.holeDepth <= 1 And item1.holeDepth > 0 Then tmpDepth = 968 * item1.holeDepth
                myBox = Mesh.CreateBox(tmpDiameter, 19, tmpDepth, Mesh.natureType.Plain)
            ElseIf item1.holeType = 9 Then
                If item1.holeDepth <= 1 And item1.holeDepth > 0 Then tmpDepth = 480 * item1.holeDepth
                myBox = Mesh.CreateBox(19, tmpDepth, tmpDiameter, Mesh.natureType.Plain)
            ElseIf item1.holeType = 10 Then
                If item1.holeDepth <= 1 And item1.holeDepth > 0 Then tmpDepth = 968 * item1.holeDepth
                myBox = Mesh.CreateBox(19, tmpDiameter, tmpDepth, Mesh.natureType.Plain)
            Else
                ' Every other type is a cylinder of length |depth| along +Z. A direction of x = ±1
                ' turns it ±90 degrees about Y, and y = ±1 turns it ∓90 degrees about X. Only z =
                ' -1 flips it; any other direction leaves it along +Z.
                myBox = Mesh.CreateCylinder(tmpDiameter / 2, Math.Abs(tmpDepth), 8, Mesh.natureType.Plain)
                If Math.Abs(item1.holeDirection.x) = 1 Then
                    myBox.Rotate(item1.holeDirection.x * (Math.PI / 2), New Vector3D(0, 1, 0))
                ElseIf Math.Abs(item1.holeDirection.y) = 1 Then
                    myBox.Rotate(item1.holeDirection.y * (-Math.PI / 2), New Vector3D(1, 0, 0))
                ElseIf item1.holeDirection.z = -1 Then
                    myBox.Rotate(Math.PI, New Vector3D(0, 1, 0))
                End If
            End If

            Dim holeOffsetX As Double = item1.holePosX
            Dim tmpEval3 As String = item1.holePosXEval
            ' Mid(…, 2) drops the "=". Then $LX$ and $LX2D$ become 468 and $PDX$ becomes -19, and
            ' 19 is added to the solved value.
            If tmpEval3.StartsWith("=") = True Then
                tmpEval3 = Mid(Replace(UCase(tmpEval3), "$LX$", 468, , , CompareMethod.Binary), 2)
                tmpEval3 = Mid(Replace(UCase(tmpEval3), "$LX2D$", 468, , , CompareMethod.Binary), 1)


                tmpEval3 = Mid(Replace(UCase(tmpEval3), "$PDX$", -19, , , CompareMethod.Binary), 1)


                Dim tmpValue As Double = cabMath.solveEquation(tmpEval3)
                holeOffsetX = 19 + Val(Replace(tmpValue.ToString, ",", ".", , , CompareMethod.Binary))

            ElseIf item1.holePosX <= 1 And item1.holePosX > 0 Then
                holeOffsetX = 19 + 468 * item1.holePosX
            End If

            Dim holeOffsetY As Double = item1.holePosY
            Dim tmpEval4 As String = item1.holePosYEval
            ' $LY$ and $PLY$ become 500, and $PLF$ and $PLB$ become 37. A plain fraction scales by
            ' 500.
            If tmpEval4.StartsWith("=") = True Then
                tmpEval4 = Mid(Replace(UCase(tmpEval4), "$LY$", 500, , , CompareMethod.Binary), 2)
                tmpEval4 = Replace(UCase(tmpEval4), "$PLY$", 500, , , CompareMethod.Binary)
                tmpEval4 = Replace(UCase(tmpEval4), "$PLF$", 37, , , CompareMethod.Binary)
                tmpEval4 = Replace(UCase(tmpEval4), "$PLB$", 37, , , CompareMethod.Binary)

                Dim tmpValue As Double = cabMath.solveEquation(tmpEval4)
                holeOffsetY = 0 + Val(Replace(tmpValue.ToString, ",", ".", , , CompareMethod.Binary))


            ElseIf item1.holePosY <= 1 And item1.holePosY > 0 Then
                holeOffsetY = 0 + 500 * item1.holePosY
            End If

            Dim holeOffsetZ As Double = item1.holePosZ
            Dim tmpEval5 As String = item1.holePosZEval
            ' $LZ$ becomes 968 and $PDZ$ becomes 19. A plain fraction scales by 962, not the 968
            ' used in formulas.
            If tmpEval5.StartsWith("=") = True Then
                tmpEval5 = Mid(Replace(UCase(tmpEval5), "$LZ$", 968, , , CompareMethod.Binary), 2)

                tmpEval5 = Mid(Replace(UCase(tmpEval5), "$PDZ$", 19, , , CompareMethod.Binary), 1)

                Dim tmpValue As Double = cabMath.solveEquation(tmpEval5)
                holeOffsetZ = 0 + Val(Replace(tmpValue.ToString, ",", ".", , , CompareMethod.Binary))

            Else
                If item1.holePosZ <= 1 And item1.holePosZ > 0 Then holeOffsetZ = 0 + 962 * item1.holePosZ
            End If

            ' Rotation was applied around the origin first, so translating now moves the oriented
            ' hole to the reference point plus its offsets.
            myBox.Translate(markerPosX + holeOffsetX, markerPosY + holeOffsetY, markerPosZ + holeOffsetZ)
            ' The hole's index is stored in the entity data next to the "hole" tag.
            myBox.EntityData = New partDetails(0, currentCNCHole, "hole", 0, 0, 0, 0, 0, 0, 0, 0)

            ' The hole matching holeSelected is drawn yellow and all others aqua.
            If holeSelected = currentCNCHole Then ViewportLayout1.Entities.Add(myBox, 0, Color.Yellow) Else ViewportLayout1.Entities.Add(myBox, 0, Color.Aqua)

            currentCNCHole = currentCNCHole + 1
        Next

        ' The bounds check skips reselection when the list now has fewer holes than holeSelected.
        If holeSelected >= 0 And ViewportLayout1.Entities.Count > holeSelected + blockEntities Then
            ' Because holes were added in order after blockEntities, this index is the selected
            ' hole's entity.
            ViewportLayout1.Entities(holeSelected + blockEntities).Selected = True
            ListBox1.SelectedIndex = holeSelected
        End If
        ' Restores the flag to its value on entry instead of forcing it back off.
        listBoxChangeAcctive = listBoxWasActive

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ' The mode picks visible entities dynamically, and only the holes are selectable.
        ViewportLayout1.ActionMode = actionType.SelectVisibleByPickDynamic

        Try
            ' The view is fitted only on the first draw so later redraws keep the user's zoom. If
            ' ZoomFit throws, the error is swallowed and firstDraw stays True, so the fit is tried
            ' again next call.
            If firstDraw = True Then
                ViewportLayout1.ZoomFit()
                firstDraw = False
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
