' Turns the typed position, size and depth of a panel cutout into geometry, cuts it out of the top
' and bottom solid previews, and records it on the part. Control runs in a fixed order: formula
' evaluation, centre and edge-relative placement, an early exit for selector entries that only
' store a value, optional 180 degree handling, the top cut, the bottom cut, then the description
' string and a new cabParts.Cutout. The entered coordinates (dx1, dy1, dx2, dy2) feed the stored
' cutout, while the placed ones (xx1, yy1, xx2, yy2) feed the drawn geometry. Finally the part's
' cutout list is filed in cabPartsBackupList under the active parameter set, and reDrawAll
' rebuilds the view.
Imports System
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Serialization
Imports System.Collections.Generic
Imports System.Data
Imports System.Windows.Forms
Imports DevComponents
Imports DevComponents.DotNetBar
Imports devDept.Eyeshot.Entities
Imports System.Drawing

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless partCNC is set. ComboBoxEx1 picks the shape by index: from the curves
    ''' built below, entries 0 and 2 are circles and entries 1 and 3 are rectangles.
    ''' </summary>
    Private Sub ButtonX4_Click(sender As Object, e As EventArgs) Handles ButtonX4.Click
        ' Reused for the top outline and then the bottom outline, and cleared before each.
        Dim feature_curves As New List(Of ICurve)
        If Not partCNC Is Nothing Then

            Dim dx1 As Double
            Dim dy1 As Double
            Dim dx2 As Double
            Dim dy2 As Double
            ' Each field may hold a formula. replaceVarInString substitutes values using the
            ' part's area, the active parameter set and the part id, and solveEquation evaluates
            ' the result. dx2 and dy2 start as the size and become the far corner further down.
            dx1 = solveEquation(replaceVarInString(TextBoxX9.Text, partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
            dy1 = solveEquation(replaceVarInString(TextBoxX10.Text, partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
            dx2 = solveEquation(replaceVarInString(TextBoxX11.Text, partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
            dy2 = solveEquation(replaceVarInString(TextBoxX12.Text, partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
            Dim xx2 As Double
            Dim yy2 As Double
            ' The size fields are evaluated again so that xx2 and yy2 keep the raw size after dx2
            ' and dy2 are overwritten. The edge and fraction rules below subtract this size.
            xx2 = solveEquation(replaceVarInString(TextBoxX11.Text, partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
            yy2 = solveEquation(replaceVarInString(TextBoxX12.Text, partCNC.idParentAreaprop, cabParameterActive, partCNC.idPartprop))
            Dim z1 As Double
            ' Depth goes through Val, not the formula path. A depth of exactly 1 is later read as
            ' the full panel thickness.
            z1 = Val(TextBoxX25.Text)
            ' For entry 1, an X field ending in M (either case) treats the position as the
            ' rectangle centre. With X 300 and width 100, dx1 becomes 250.
            If ComboBoxEx1.Text = ComboBoxEx1.Items(1).ToString And UCase(TextBoxX9.Text).EndsWith("M") Then
                dx1 = dx1 - dx2 / 2
                dy1 = dy1 - dy2 / 2
            End If
            ' From here dx2 and dy2 are the opposite corner. A zero width or height makes the
            ' corners equal, and the click ends with nothing drawn or stored.
            dx2 = dx1 + dx2
            dy2 = dy1 + dy2
            If dx1 = dx2 Or dy1 = dy2 Then
                Exit Sub
            End If
            Dim xx1 As Double
            Dim yy1 As Double
            xx1 = dx1
            yy1 = dy1
            ' A negative X counts from the panel's right edge. For entry 1 the whole size is
            ' subtracted: with width 600, X -50 and size 100 the rectangle runs from 450 to 550,
            ' ending 50 from the edge. Other entries subtract half the size, giving 500.
            If xx1 < 0 Then
                If ComboBoxEx1.Text = ComboBoxEx1.Items(1).ToString Then
                    xx1 = psPartTop.BoxSize.X + xx1 - xx2
                Else
                    xx1 = psPartTop.BoxSize.X + xx1 - xx2 / 2
                End If
            ElseIf xx1 <= 1 And xx1 > 0 Then
                ' A value in (0, 1] is a fraction of the panel width, centred on the size. With
                ' width 600, 0.5 and size 100, the result is 250. Exactly 1 is read as the full
                ' width, not as the coordinate 1.
                xx1 = psPartTop.BoxSize.X * xx1 - xx2 / 2
            End If
            ' Y follows the same rules, except that a negative Y always subtracts the whole size,
            ' whatever the entry.
            If yy1 < 0 Then
                yy1 = psPartTop.BoxSize.Y + yy1 - yy2
            ElseIf yy1 <= 1 And yy1 > 0 Then
                yy1 = psPartTop.BoxSize.Y * yy1 - yy2 / 2
            End If
            ' xx2 and yy2 change from size to far corner only here, after xx1 and yy1 have been
            ' placed.
            xx2 = xx1 + xx2
            yy2 = yy1 + yy2

            ' Entries from index 2 + addIDComboTasche are not cut; they pass the X field's value
            ' to changeValInCab and keep one list line per entry. With more than 6 +
            ' addIDComboTasche entries, five indices are checked. The four-index ElseIf runs only
            ' for a shorter list, so a non-matching selection in a long list falls through to
            ' drawing.
            If ComboBoxEx1.Items.Count > 6 + addIDComboTasche Then
                If ComboBoxEx1.Text = ComboBoxEx1.Items(2 + addIDComboTasche).ToString Or ComboBoxEx1.Text = ComboBoxEx1.Items(3 + addIDComboTasche).ToString Or ComboBoxEx1.Text = ComboBoxEx1.Items(4 + addIDComboTasche).ToString Or ComboBoxEx1.Text = ComboBoxEx1.Items(5 + addIDComboTasche).ToString Or ComboBoxEx1.Text = ComboBoxEx1.Items(6 + addIDComboTasche).ToString Then
                    ' Only the X text is kept. The four ' / ' separators give the same field count
                    ' as a full cutout description.
                    Dim txDesc As String = ComboBoxEx1.Text & trennerDescription & TextBoxX9.Text & " / " & " / " & " / " & " / "
                    changeValInCab(txDesc, Val(TextBoxX9.Text))
                    Dim ind As Integer = -1
                    ' The loop keeps the last line that starts with the entry text, so only that
                    ' line is replaced; earlier ones stay.
                    For i As Integer = 0 To ListViewEx1.Items.Count - 1
                        If ListViewEx1.Items(i).Text.StartsWith(ComboBoxEx1.Text) Then
                            ind = i
                        End If
                    Next
                    If ind >= 0 And ind < ListViewEx1.Items.Count Then
                        ListViewEx1.Items.RemoveAt(ind)
                    End If
                    ListViewEx1.Items.Add(txDesc)
                    ' escPressed is reset before the redraw. The method returns here without
                    ' creating a Cutout or touching the backup list.
                    escPressed = False
                    reDrawAll(partCNC)
                    Exit Sub
                End If
            ElseIf ComboBoxEx1.Items.Count > 5 + addIDComboTasche AndAlso (ComboBoxEx1.Text = ComboBoxEx1.Items(2 + addIDComboTasche).ToString Or ComboBoxEx1.Text = ComboBoxEx1.Items(3 + addIDComboTasche).ToString Or ComboBoxEx1.Text = ComboBoxEx1.Items(4 + addIDComboTasche).ToString Or ComboBoxEx1.Text = ComboBoxEx1.Items(5 + addIDComboTasche).ToString) Then
                Dim txDesc As String = ComboBoxEx1.Text & trennerDescription & TextBoxX9.Text & " / " & " / " & " / " & " / "
                changeValInCab(txDesc, Val(TextBoxX9.Text))
                Dim ind As Integer = -1
                For i As Integer = 0 To ListViewEx1.Items.Count - 1
                    If ListViewEx1.Items(i).Text.StartsWith(ComboBoxEx1.Text) Then
                        ind = i
                    End If
                Next
                If ind >= 0 And ind < ListViewEx1.Items.Count Then
                    ListViewEx1.Items.RemoveAt(ind)
                End If
                ListViewEx1.Items.Add(txDesc)
                escPressed = False
                reDrawAll(partCNC)
                Exit Sub
            End If

            ' partGN turns on the 180 degree block below for a left door whose HingePosition reads
            ' exactly 2xxxxx, or a right door whose HingePosition reads exactly 1xxxxx.
            Dim partGN As Boolean = False
            Dim rotMatters As Boolean = False

            If partCNC.partName.StartsWith(nameDoorLeft) And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "2xxxxx" Then
                partGN = True
            ElseIf partCNC.partName.StartsWith(nameDoorRight) And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "1xxxxx" Then
                partGN = True
            ElseIf (partCNC.partName = nameDoorLeft Or partCNC.partName = nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUExxxxx" Then
                rotMatters = True
            ElseIf checkVersionOK(202410) And checkPartIsFront(partCNC) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                rotMatters = True
            End If

            ' The block is skipped for entry 2. For entries 0, 1 and 3 the mirror and the
            ' lenX/lenY steps cancel out: with width 600, xx1 100 and xx2 200, xx1 becomes 500,
            ' lenX -300, then xx1 becomes 400 and finally 100 again. xx2 and yy2 are never
            ' changed, so only other entries keep a mirrored xx1 and yy1.
            If ComboBoxEx1.Items.Count < 3 OrElse ComboBoxEx1.Text <> ComboBoxEx1.Items(2).ToString Then
                If INIRotate180 = "1" Or partGN Then
                    xx1 = psPartTop.BoxSize.X - xx1
                    yy1 = psPartTop.BoxSize.Y - yy1
                    If ComboBoxEx1.Text = ComboBoxEx1.Items(1).ToString Then
                        Dim lenX As Double = xx2 - xx1
                        Dim lenY As Double = yy2 - yy1
                        xx1 = psPartTop.BoxSize.X - xx1 - lenX
                        yy1 = psPartTop.BoxSize.Y - yy1 - lenY
                        xx1 = xx1 + lenX
                        yy1 = yy1 + lenY
                    ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(0).ToString Then
                        Dim lenX As Double = xx2 - xx1
                        Dim lenY As Double = yy2 - yy1
                        xx1 = psPartTop.BoxSize.X - xx1 - lenX
                        yy1 = psPartTop.BoxSize.Y - yy1 - lenY
                        xx1 = xx1 + lenX
                        yy1 = yy1 + lenY
                    ElseIf ComboBoxEx1.Items.Count >= 4 AndAlso ComboBoxEx1.Text = ComboBoxEx1.Items(3).ToString Then
                        Dim lenX As Double = xx2 - xx1
                        Dim lenY As Double = yy2 - yy1
                        xx1 = psPartTop.BoxSize.X - xx1 - lenX
                        yy1 = psPartTop.BoxSize.Y - yy1 - lenY
                        xx1 = xx1 + lenX
                        yy1 = yy1 + lenY
                    End If
                End If
            End If

            feature_curves.Clear()
            ' The top outline lies at z 0. Rectangles are closed loops walked corner to corner.
            ' Entry 0 is a circle whose radius is the size field; entry 2 uses half of it. This
            ' size comes from Val, not from the formula path.
            If ComboBoxEx1.Text = ComboBoxEx1.Items(1).ToString Then
                feature_curves.Add(New Entities.Line(xx1, yy1, 0, xx2, yy1, 0))
                feature_curves.Add(New Entities.Line(xx2, yy1, 0, xx2, yy2, 0))
                feature_curves.Add(New Entities.Line(xx2, yy2, 0, xx1, yy2, 0))
                feature_curves.Add(New Entities.Line(xx1, yy2, 0, xx1, yy1, 0))
            ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(0).ToString Then
                feature_curves.Add(New Entities.Circle(xx1, yy1, 0, Val(TextBoxX11.Text)))
            ElseIf ComboBoxEx1.Items.Count >= 3 Then
                ' Items(2) is read here only after the list has been checked for at least three
                ' entries.
                If ComboBoxEx1.Text = ComboBoxEx1.Items(2).ToString Then
                    feature_curves.Add(New Entities.Circle(xx1, yy1, 0, Val(TextBoxX11.Text) / 2))
                ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(3).ToString Then
                    feature_curves.Add(New Entities.Line(xx1, yy1, 0, xx2, yy1, 0))
                    feature_curves.Add(New Entities.Line(xx2, yy1, 0, xx2, yy2, 0))
                    feature_curves.Add(New Entities.Line(xx2, yy2, 0, xx1, yy2, 0))
                    feature_curves.Add(New Entities.Line(xx1, yy2, 0, xx1, yy1, 0))
                End If
            End If

            ' For doors, or for front parts when checkVersionOK(202410) holds, a FormatDoorFirst
            ' value of TRUExxxx flips the depth sign. A negative depth skips the top cut and meets
            ' the z1 < 0 test of the bottom cut.
            If (partCNC.partName = nameDoorLeft Or partCNC.partName = nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUExxxx" Then
                z1 = -1 * z1
            ElseIf checkVersionOK(202410) And checkPartIsFront(partCNC) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUExxxx" Then
                z1 = -1 * z1
            End If

            ' The top cut needs a positive depth and a built outline. A selection that built no
            ' curves cuts neither model.
            If z1 > 0 And feature_curves.Count > 0 Then
                Dim cutoutContour As New CompositeCurve(feature_curves)
                ' The contour is lifted by the top model's thickness, and the extrusion below runs
                ' from there by -z1 along Z.
                cutoutContour.Translate(New Vector3D(0, 0, psPartTop.BoxSize.Z))
                Dim solidRegion As New Entities.Region(cutoutContour)
                ' A depth of exactly 1 becomes a through cut. z1 keeps the new value for the
                ' bottom tests: with thickness 19 they see 19, not 1.
                If z1 = 1 Then
                    z1 = psPartTop.BoxSize.Z
                End If
                ' This shift mirrors the region across the panel's X centre. With width 600, xx1
                ' 100 and xx2 200, the shift is 300, so the cut lands at 400..500.
                If (partCNC.partName = nameDoorLeft Or partCNC.partName = nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                    solidRegion.Translate(New Vector3D(psPartTop.BoxSize.X - xx2 - xx1, 0, 0))
                ElseIf checkVersionOK(202410) And checkPartIsFront(partCNC) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                    solidRegion.Translate(New Vector3D(psPartTop.BoxSize.X - xx2 - xx1, 0, 0))
                End If
                ' Subtracts the extruded region from psPartTop with a tolerance of 0.1.
                psPartTop.ExtrudeRemove(solidRegion, New Vector3D(0, 0, -z1), 0.1, False)
                ' Any exception from adding the model to the viewport is swallowed, so the repaint
                ' still happens.
                Try
                    ViewportLayout1Detail.Entities.Add(psPartTop, 0, Color.LightGray)
                Catch ex As Exception
                End Try
                ViewportLayout1Detail.Invalidate()
                ViewportLayout1Detail.Refresh()
            End If

            ' The bottom outline mirrors X against the bottom model's width and offsets Y by its
            ' BoxMin.Y. As on the top, the circle takes the size field as radius, the drilling half of it.
            feature_curves.Clear()
            If ComboBoxEx1.Text = ComboBoxEx1.Items(1).ToString Then
                feature_curves.Add(New Entities.Line(psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy1, 0, psPartBottom.BoxSize.X - xx2, psPartBottom.BoxMin.Y + yy1, 0))
                feature_curves.Add(New Entities.Line(psPartBottom.BoxSize.X - xx2, psPartBottom.BoxMin.Y + yy1, 0, psPartBottom.BoxSize.X - xx2, psPartBottom.BoxMin.Y + yy2, 0))
                feature_curves.Add(New Entities.Line(psPartBottom.BoxSize.X - xx2, psPartBottom.BoxMin.Y + yy2, 0, psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy2, 0))
                feature_curves.Add(New Entities.Line(psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy2, 0, psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy1, 0))
            ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(0).ToString Then
                feature_curves.Add(New Entities.Circle(psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy1, 0, Val(TextBoxX11.Text)))
            ElseIf ComboBoxEx1.Items.Count >= 3 Then
                If ComboBoxEx1.Text = ComboBoxEx1.Items(2).ToString Then
                    feature_curves.Add(New Entities.Circle(psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy1, 0, Val(TextBoxX11.Text) / 2))
                ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(3).ToString Then
                    feature_curves.Add(New Entities.Line(psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy1, 0, psPartBottom.BoxSize.X - xx2, psPartBottom.BoxMin.Y + yy1, 0))
                    feature_curves.Add(New Entities.Line(psPartBottom.BoxSize.X - xx2, psPartBottom.BoxMin.Y + yy1, 0, psPartBottom.BoxSize.X - xx2, psPartBottom.BoxMin.Y + yy2, 0))
                    feature_curves.Add(New Entities.Line(psPartBottom.BoxSize.X - xx2, psPartBottom.BoxMin.Y + yy2, 0, psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy2, 0))
                    feature_curves.Add(New Entities.Line(psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy2, 0, psPartBottom.BoxSize.X - xx1, psPartBottom.BoxMin.Y + yy1, 0))
                End If
            End If

            ' And binds tighter than Or, so this reads as: z1 above the bottom model's thickness,
            ' z1 equal to 1, z1 negative, or a door with FormatDoorFirst TRUE and a raw depth
            ' above 1, and in every case a built outline. The raw field is used because z1 may
            ' already have been changed.
            If (z1 > psPartBottom.BoxSize.Z Or z1 = 1 Or z1 < 0 Or (partCNC.partName = nameDoorLeft Or partCNC.partName = nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" And Val(TextBoxX25.Text) > 1) And feature_curves.Count > 0 Then
                Dim cutoutContour As New CompositeCurve(feature_curves)
                cutoutContour.Translate(New Vector3D(0, 0, psPartBottom.BoxSize.Z))
                Dim solidRegion As New Entities.Region(cutoutContour)
                ' The extrusion vector here is +z1, so a depth made negative by the sign flip
                ' extrudes toward -Z from the lifted contour.
                If z1 = 1 Then
                    z1 = -psPartBottom.BoxSize.Z
                End If
                ' Doors shift the bottom region by the negative of the top shift, to match this
                ' outline's X mirror.
                If (partCNC.partName = nameDoorLeft Or partCNC.partName = nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                    solidRegion.Translate(New Vector3D(-1 * (psPartTop.BoxSize.X - xx2 - xx1), 0, 0))
                End If
                psPartBottom.ExtrudeRemove(solidRegion, New Vector3D(0, 0, z1), 0.1, False)
                Try
                    ViewportLayout1Detail.Entities.Add(psPartBottom, 0, Color.LightGray)
                Catch ex As Exception
                End Try
                ViewportLayout1Detail.Invalidate()
                ViewportLayout1Detail.Refresh()
            ElseIf checkVersionOK(202410) And ((z1 > psPartBottom.BoxSize.Z Or z1 = 1 Or z1 < 0 Or checkPartIsFront(partCNC) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" And Val(TextBoxX25.Text) > 1) And feature_curves.Count > 0) Then
                Dim cutoutContour As New CompositeCurve(feature_curves)
                cutoutContour.Translate(New Vector3D(0, 0, psPartBottom.BoxSize.Z))
                Dim solidRegion As New Entities.Region(cutoutContour)
                If z1 = 1 Then
                    z1 = -psPartBottom.BoxSize.Z
                End If
                If checkPartIsFront(partCNC) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                    solidRegion.Translate(New Vector3D(-1 * (psPartTop.BoxSize.X - xx2 - xx1), 0, 0))
                End If
                psPartBottom.ExtrudeRemove(solidRegion, New Vector3D(0, 0, z1), 0.1, False)
                Try
                    ViewportLayout1Detail.Entities.Add(psPartBottom, 0, Color.LightGray)
                Catch ex As Exception
                End Try
                ViewportLayout1Detail.Invalidate()
                ViewportLayout1Detail.Refresh()
            End If

            Dim tx As String = ""
            ' The description holds the entry text, trennerDescription, then the five fields as
            ' typed, separated by ' / '.
            tx = ComboBoxEx1.Text & trennerDescription & TextBoxX9.Text & " / " & TextBoxX10.Text & " / " & TextBoxX11.Text & " / " & TextBoxX12.Text & " / " & TextBoxX25.Text
            ' For a part rotated on the CNC, the first two values swap and the new first value is
            ' measured from the far Y side: bottom height 400 and Y 50 give 350. dx1 and dy1
            ' follow, so the stored first vertex matches the text.
            If partCNC.rotateOnCNC = 1 Then
                tx = ComboBoxEx1.Text & trennerDescription & ((psPartBottom.BoxSize.Y - valFromString(TextBoxX10.Text)).ToString) & " / " & TextBoxX9.Text & " / " & TextBoxX11.Text & " / " & TextBoxX12.Text & " / " & TextBoxX25.Text
                dx1 = psPartBottom.BoxSize.Y - valFromString(TextBoxX10.Text)
                dy1 = valFromString(TextBoxX9.Text)
            End If
            ' When FormatDoorFirst is TRUE123, both values are mirrored against the bottom model:
            ' the first becomes width minus the Y field, and the second becomes height minus the X
            ' field.
            If (partCNC.partName = nameDoorLeft Or partCNC.partName = nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE123" Then
                tx = ComboBoxEx1.Text & trennerDescription & ((psPartBottom.BoxSize.X - valFromString(TextBoxX10.Text)).ToString) & " / " & ((psPartBottom.BoxSize.Y - valFromString(TextBoxX9.Text)).ToString) & " / " & TextBoxX11.Text & " / " & TextBoxX12.Text & " / " & TextBoxX25.Text
                dx1 = psPartBottom.BoxSize.X - valFromString(TextBoxX10.Text)
                dy1 = psPartBottom.BoxSize.Y - valFromString(TextBoxX9.Text)
            ElseIf checkVersionOK(202410) And checkPartIsFront(partCNC) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE123" Then
                tx = ComboBoxEx1.Text & trennerDescription & ((psPartBottom.BoxSize.X - valFromString(TextBoxX10.Text)).ToString) & " / " & ((psPartBottom.BoxSize.Y - valFromString(TextBoxX9.Text)).ToString) & " / " & TextBoxX11.Text & " / " & TextBoxX12.Text & " / " & TextBoxX25.Text
                dx1 = psPartBottom.BoxSize.X - valFromString(TextBoxX10.Text)
                dy1 = psPartBottom.BoxSize.Y - valFromString(TextBoxX9.Text)
            End If
            ' The Cutout is appended before its type is known and is filled through Last. Only
            ' entries 0 to 3 fill it.
            partCNC.partCutouts.Add(New cabParts.Cutout)

            ' A circle is stored as type 1 with one vertex at the entered position, and the raw
            ' size field goes into cutoutCornerRadius.
            If ComboBoxEx1.Text = ComboBoxEx1.Items(0).ToString Then
                ListViewEx1.Items.Add(tx)
                partCNC.partCutouts.Last.cutoutString = tx
                partCNC.partCutouts.Last.cutoutType = 1
                partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx1, dy1, 0))
                partCNC.partCutouts.Last.cutoutCornerRadius = Val(TextBoxX11.Text)
                partCNC.partCutouts.Last.cutoutDepth = Val(TextBoxX25.Text)
            ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(1).ToString Then
                ' A rectangle is stored as type 2 with four corners from the entered coordinates,
                ' in the same order as the drawn outline.
                ListViewEx1.Items.Add(tx)
                partCNC.partCutouts.Last.cutoutString = tx
                partCNC.partCutouts.Last.cutoutType = 2
                partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx1, dy1, 0))
                partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx2, dy1, 0))
                partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx2, dy2, 0))
                partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx1, dy2, 0))
                ' The depth field may carry a corner radius after a colon: '18:5' gives radius 5,
                ' and because Val stops at the colon the depth is 18.
                Dim depthParts As String() = Split(TextBoxX25.Text, ":")
                If depthParts.Length > 1 Then
                    partCNC.partCutouts.Last.cutoutCornerRadius = Val(depthParts(1))
                Else
                    partCNC.partCutouts.Last.cutoutCornerRadius = 0
                End If
                partCNC.partCutouts.Last.cutoutDepth = Val(TextBoxX25.Text)
            ElseIf ComboBoxEx1.Items.Count >= 3 Then
                If ComboBoxEx1.Text = ComboBoxEx1.Items(2).ToString Then
                    ListViewEx1.Items.Add(tx)
                    partCNC.partCutouts.Last.cutoutString = tx
                    partCNC.partCutouts.Last.cutoutType = 1
                    ' Entry 2 stores the full size field as its radius, although it is drawn with
                    ' half of it.
                    partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx1, dy1, 0))
                    partCNC.partCutouts.Last.cutoutCornerRadius = Val(TextBoxX11.Text)
                    partCNC.partCutouts.Last.cutoutDepth = Val(TextBoxX25.Text)
                ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(3).ToString Then
                    ListViewEx1.Items.Add(tx)
                    partCNC.partCutouts.Last.cutoutString = tx
                    partCNC.partCutouts.Last.cutoutType = 2
                    partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx1, dy1, 0))
                    partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx2, dy1, 0))
                    partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx2, dy2, 0))
                    partCNC.partCutouts.Last.cutoutVertices.Add(New vec3DTC(dx1, dy2, 0))
                    ' Entry 3 stores a corner radius of 0, whatever the depth field holds.
                    partCNC.partCutouts.Last.cutoutCornerRadius = 0
                    partCNC.partCutouts.Last.cutoutDepth = Val(TextBoxX25.Text)
                End If
            End If
            ' Backup records are keyed by the active parameter set and the part id string. When
            ' several match, only the first is updated.
            Dim fndPartsSameCabParam As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(a) a.cabParameterActiveID = cabParameterActive And a.partIDStr = partCNC.idPartStr).ToList
            Dim newP As New cabPartsParameter
            newP.partIDStr = partCNC.idPartStr
            newP.cabParameterActiveID = cabParameterActive
            newP.cutoutsList = partCNC.partCutouts
            If fndPartsSameCabParam.Count = 0 Then
                ' With no record yet for this part and parameter set, cabPartsBackup files the new
                ' one.
                cabPartsBackup(newP)
            Else
                fndPartsSameCabParam(0).cutoutsList = partCNC.partCutouts
            End If
            ' Redraws the part from its updated cutout list.
            reDrawAll(partCNC)
        End If
    End Sub
End Class
