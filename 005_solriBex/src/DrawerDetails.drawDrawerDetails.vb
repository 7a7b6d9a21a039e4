' Draws the drawer-details preview in the Eyeshot viewport. It shows an optional translucent
' drawer front and one cylinder per hole in currentDrawer, with a mirrored copy for reference IDs
' of 20 and up, plus a small axis marker at the selected hole's reference origin.
' drawDrawerDetails first calls drawIDrawerDetails with two of the form's values. It then rebuilds
' ListBox1 so that list row n and the meshes tagged n in partDetails all stand for currentDrawer
' item n. The form fields markerPosX/Y/Z carry each hole's reference origin from the loop into
' drawMarker, so drawMarker must run right after the loop has set them for the matching hole.
Imports devDept.Eyeshot.Entities
Imports solriBex.My.Resources.Resources
Imports devDept.Geometry
Imports devDept.Graphics
Imports DevComponents
Imports devDept.Eyeshot
Imports csCanviaDimensioGroup
Imports System.IO.Compression
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.ExplorerBar
Imports devDept.Serialization
Imports devDept.Eyeshot.Translators
Partial Public Class DrawerDetails
    Inherits System.Windows.Forms.Form

    Public Sub drawDrawerDetails()
        drawIDrawerDetails(Val(TextBoxX8.Text), Val(TextBoxX7.Text))
        drawID = 11
        Dim zm As Mesh
        ' The front panel is only drawn when CheckBoxX2 is off. Its depth is the TextBoxX7 value
        ' plus 30, so 400 gives a 490 x 19 x 430 box moved to (5, -19, 415).
        If Not CheckBoxX2.Checked Then
            zm = Mesh.CreateBox(490, 19, Val(TextBoxX7.Text) + 30, CType(8, Mesh.natureType), CType(2, Mesh.edgeStyleType))
            zm.Translate(5, -19, 415)
            zm.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.[Entities].Add(zm, 0, Color.FromArgb(50, 255, 0, 0))
            ' Made unselectable so that picks in the viewport land only on hole meshes. Count - 1
            ' finds it because Add appends to the end of the list.
            ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
        End If
        Dim holeMeshAdded As Integer = 0
        ' count and drawerFX start equal, so the label prefix drawerFX - count runs 0, 1, 2 and so
        ' on, matching the hole's index in currentDrawer and holeMeshAdded.
        Dim count = ViewportLayout1.Entities.Count
        ' The list is refilled and holeSelected's row picked again with the list's handler held
        ' off, so the hole boxes keep what they show.
        Dim listBoxWasActive As Boolean = listBoxChangeAcctive
        listBoxChangeAcctive = True
        ListBox1.Items.Clear()
        Dim drawerFX = ViewportLayout1.Entities.Count
        ' Commas are swapped for dots because Val only reads a dot as the decimal separator, so
        ' "12,5" gives 12.5 instead of 12.
        Dim plx As Double = Val(Replace(TextBoxX9.Text, ",", "."))
        Dim ply As Double = Val(Replace(TextBoxX10.Text, ",", "."))
        Dim plz As Double = Val(Replace(TextBoxX11.Text, ",", "."))
        Dim lx As Double = Val(Replace(TextBoxX12.Text, ",", "."))
        Dim ly As Double = Val(Replace(TextBoxX13.Text, ",", "."))
        Dim red As Color = Color.FromArgb(150, 0, 255, 255)
        Dim markerDrawn As Boolean = False
        For Each zn In currentDrawer
            ' Each label field shows the hole's formula when one is stored and the plain value
            ' otherwise. The geometry below uses the numbers and the formulas separately from this
            ' text.
            Dim evalX As String = zn.holePosX
            If Not zn.holePosXEval = "" Then
                evalX = zn.holePosXEval
            End If
            Dim evalY As String = zn.holePosY
            If Not zn.holePosYEval = "" Then
                evalY = zn.holePosYEval
            End If
            Dim evalZ As String = zn.holePosZ
            If Not zn.holePosZEval = "" Then
                evalZ = zn.holePosZEval
            End If
            Dim evalH As String = zn.holeDepth
            If Not zn.holePosDepthEval = "" Then
                evalH = zn.holePosDepthEval
            End If
            Dim evalD As String = zn.holeDiameter
            If Not zn.holePosDiameterEval = "" Then
                evalD = zn.holePosDiameterEval
            End If
            Dim titol As String = (drawerFX - count) & " / " & evalX & " / " & evalY & " / " & evalZ & " / " & evalH & " / " & evalD
            ListBox1.Items.Add(titol)
            drawerFX = drawerFX + 1
            ' Picks the reference origin the hole is measured from. IDs n and n + 20 share an
            ' origin, and the higher one also gets a mirrored hole. For ID 3 with plx = 100 and
            ' plz = 10 the origin is (119, 42, 448). An ID outside these ranges keeps the marker
            ' position left by the previous hole or by the previous call.
            If (zn.holeReferenceID = 0 Or zn.holeReferenceID = 20) Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 411 + 14
            ElseIf (zn.holeReferenceID = 1 Or zn.holeReferenceID = 21) Then
                markerPosX = 50
                markerPosY = 0
                markerPosZ = 411 + 14
            ElseIf (zn.holeReferenceID = 2 Or zn.holeReferenceID = 22) Then
                markerPosX = 50
                markerPosY = 0
                markerPosZ = 411 + 14
            ElseIf (zn.holeReferenceID = 3 Or zn.holeReferenceID = 23) Then
                markerPosX = 19 + plx
                markerPosY = plz + 16 + 16
                markerPosZ = 411 + 14 + 23
            ElseIf (zn.holeReferenceID = 4 Or zn.holeReferenceID = 24) Then
                markerPosX = 250
                markerPosY = 0
                markerPosZ = 411 + 14
            ElseIf (zn.holeReferenceID = 5 Or zn.holeReferenceID = 25) Then
                markerPosX = 29
                markerPosY = 0
                markerPosZ = 411 + 14
            ElseIf (zn.holeReferenceID = 6 Or zn.holeReferenceID = 26) Then
                markerPosX = 19 + ply
                markerPosY = 0
                markerPosZ = 411 + 14 + 15
            ElseIf (zn.holeReferenceID = 7 Or zn.holeReferenceID = 27) Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19
            ElseIf (zn.holeReferenceID = 8 Or zn.holeReferenceID = 28) Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 962 + 19
            ElseIf (zn.holeReferenceID = 9 Or zn.holeReferenceID = 29) Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19
            End If
            ' A hole with a positive diameter and depth becomes a cylinder of radius diameter/2
            ' and height depth. Any other hole gets the large disc in the Else branch.
            If zn.holeDiameter > 0 And zn.holeDepth > 0 Then
                zm = Mesh.CreateCylinder((zn.holeDiameter) / 2, zn.holeDepth, 8, CType(8, Mesh.natureType))
                ' A missing direction is written back into the hole as -X, so it stays in
                ' currentDrawer after this draw.
                If zn.holeDirection Is Nothing Then
                    zn.holeDirection = New vec3DTC(-1, 0, 0)
                End If
                ' The cylinder is built along +Z and turned to the hole's direction about the
                ' world origin before it is moved. x is tested first, so a vector with both x and
                ' y at ±1 follows x. Direction z = +1 needs no turn, and z = -1 gives a half turn
                ' about X.
                If Math.Abs((zn.holeDirection.x)) = 1 Then
                    zm.Rotate(((Math.PI / 2) * zn.holeDirection.x), New Vector3D(0, 1, 0))
                ElseIf Math.Abs((zn.holeDirection.y)) = 1 Then
                    zm.Rotate(((-Math.PI / 2) * zn.holeDirection.y), New Vector3D(1, 0, 0))
                ElseIf zn.holeDirection.z = -1 Then
                    zm.Rotate(((-Math.PI) * zn.holeDirection.z), New Vector3D(1, 0, 0))
                End If
                ' Without a formula the position is the reference origin plus the stored offset.
                Dim finalX As Double = markerPosX + zn.holePosX
                Dim finalY As Double = markerPosY + zn.holePosY
                Dim finalZ As Double = markerPosZ + zn.holePosZ
                ' A formula starting with "=" gives an absolute coordinate instead. The "=" is
                ' dropped, $LX$ and $PLX$ become 468 and 0.5X becomes 234, and the string goes to
                ' cabMath.solveEquation. UCase makes the placeholders case-insensitive, so
                ' "=0.5x+10" becomes "234+10".
                If zn.holePosXEval.StartsWith("=") Then
                    Dim cncExpXX As String = Mid(Replace(UCase(zn.holePosXEval), "$LX$", 468), 2)
                    If zn.holeReferenceID = 6 Or zn.holeReferenceID = 26 Then
                        cncExpXX = Replace(UCase(cncExpXX), "$PLX$", 468)
                    Else
                        cncExpXX = Replace(UCase(cncExpXX), "$PLX$", 468)
                    End If
                    cncExpXX = Replace(UCase(cncExpXX), "0.5X", 468 / 2)
                    finalX = cabMath.solveEquation(cncExpXX)
                End If
                If zn.holePosYEval.StartsWith("=") Then
                    ' Here $PLY$ takes plz (TextBoxX11), $LY$ takes 500 and 0.5Y takes 250.
                    finalY = cabMath.solveEquation(Replace(UCase(Replace(UCase(Mid(Replace(UCase(zn.holePosYEval), "$PLY$", plz), 2)), "$LY$", 500)), "0.5Y", 250))
                End If
                If zn.holePosZEval.StartsWith("=") Then
                    ' $PLZ$ expands to the origin's Z plus the TextBoxX7 value, written as a sum.
                    ' With marker Z 425 and 300 entered it becomes "425+300"; $LZ$ is 1000 and
                    ' 0.5Z is 500.
                    Dim cncNme = Mid(Replace(UCase(zn.holePosZEval), "$LZ$", 1000), 2)
                    finalZ = cabMath.solveEquation(Replace(UCase(Replace(UCase(cncNme), "$PLZ$", markerPosZ.ToString & "+" & Val(Replace(TextBoxX7.Text, ",", ".")))), "0.5Z", 1000 / 2))
                End If
                zm.Translate(finalX, finalY, finalZ)
                ' The second partDetails value holds the hole's index, which ties the mesh to its
                ' list row and to holeSelected. A mirrored copy gets the same index, so it is
                ' highlighted with its original.
                zm.EntityData = New partDetails(0, holeMeshAdded, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
                If holeSelected = holeMeshAdded Then
                    ViewportLayout1.Entities.Add(zm, 0, Color.Yellow)
                Else
                    ViewportLayout1.Entities.Add(zm, 0, Color.Aqua)
                End If
                ' IDs of 20 and up add a copy mirrored across x = 250. Its X turn uses the
                ' opposite axis so it faces the other way, and its X is placed at 500 - finalX1,
                ' so 40 becomes 460. Y and Z are worked out as for the first hole.
                If zn.holeReferenceID >= 20 Then
                    zm = Mesh.CreateCylinder((zn.holeDiameter) / 2, zn.holeDepth, 8, CType(8, Mesh.natureType))
                    If Math.Abs((zn.holeDirection.x)) = 1 Then
                        zm.Rotate(((Math.PI / 2) * zn.holeDirection.x), New Vector3D(0, -1, 0))
                    ElseIf Math.Abs((zn.holeDirection.y)) = 1 Then
                        zm.Rotate(((-Math.PI / 2) * zn.holeDirection.y), New Vector3D(1, 0, 0))
                    ElseIf zn.holeDirection.z = -1 Then
                        zm.Rotate(((-Math.PI) * zn.holeDirection.z), New Vector3D(1, 0, 0))
                    End If
                    Dim finalX1 As Double = markerPosX + zn.holePosX
                    Dim finalY1 As Double = markerPosY + zn.holePosY
                    Dim finalZ1 As Double = markerPosZ + zn.holePosZ
                    If zn.holePosXEval.StartsWith("=") Then
                        Dim cncExpXX As String = Mid(Replace(UCase(zn.holePosXEval), "$LX$", 468), 2)
                        If zn.holeReferenceID = 6 Or zn.holeReferenceID = 26 Then
                            cncExpXX = Replace(UCase(cncExpXX), "$PLX$", 468)
                        Else
                            cncExpXX = Replace(UCase(cncExpXX), "$PLX$", 468)
                        End If
                        cncExpXX = Replace(UCase(cncExpXX), "0.5X", 468 / 2)
                        finalX1 = cabMath.solveEquation(cncExpXX)
                    End If
                    If zn.holePosYEval.StartsWith("=") Then
                        Dim cncExpYY As String = Mid(Replace(UCase(zn.holePosYEval), "$PLY$", plz), 2)
                        ' $LY$ becomes 500 for every reference, as on the original hole.
                        If zn.holeReferenceID = 6 Or zn.holeReferenceID = 26 Then
                            cncExpYY = Replace(UCase(cncExpYY), "$LY$", 500)
                        Else
                            cncExpYY = Replace(UCase(cncExpYY), "$LY$", 500)
                        End If
                        cncExpYY = Replace(UCase(cncExpYY), "0.5Y", 500 / 2)
                        finalY1 = cabMath.solveEquation(cncExpYY)
                    End If
                    If zn.holePosZEval.StartsWith("=") Then
                        Dim cncExpZZ As String = Replace(UCase((Mid(Replace(UCase(zn.holePosZEval), "$LZ$", 1000), 2))), "0.5Z", 1000 / 2)
                        finalZ1 = cabMath.solveEquation(Replace(UCase(cncExpZZ), "$PLZ$", markerPosZ.ToString & "+" & Val(Replace(TextBoxX7.Text, ",", "."))))
                    End If
                    zm.Translate(500 - finalX1, finalY1, finalZ1)
                    zm.EntityData = New partDetails(0, holeMeshAdded, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
                    If holeSelected = holeMeshAdded Then
                        ViewportLayout1.Entities.Add(zm, 0, Color.Yellow)
                    Else
                        ViewportLayout1.Entities.Add(zm, 0, Color.Aqua)
                    End If
                End If
            Else
                ' Without a usable size the hole is shown as a flat OrangeRed disc of radius 50
                ' and height 11 at the offset position, pointing along +Z by default. Formulas and
                ' the selection colour are not applied here.
                zm = Mesh.CreateCylinder(50, 11, 8, CType(8, Mesh.natureType))
                If zn.holeDirection Is Nothing Then
                    zn.holeDirection = New vec3DTC(0, 0, 1)
                End If
                If Math.Abs((zn.holeDirection.x)) = 1 Then
                    zm.Rotate(((Math.PI / 2) * zn.holeDirection.x), New Vector3D(0, 1, 0))
                ElseIf Math.Abs((zn.holeDirection.y)) = 1 Then
                    zm.Rotate(((-Math.PI / 2) * zn.holeDirection.y), New Vector3D(1, 0, 0))
                ElseIf zn.holeDirection.z = -1 Then
                    zm.Rotate(((-Math.PI) * zn.holeDirection.z), New Vector3D(1, 0, 0))
                End If
                Dim finalXC As Double = markerPosX + zn.holePosX
                Dim finalYC As Double = markerPosY + zn.holePosY
                Dim finalZC As Double = markerPosZ + zn.holePosZ
                zm.Translate(finalXC, finalYC, finalZC)
                zm.EntityData = New partDetails(0, holeMeshAdded, "hole", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(zm, 0, Color.OrangeRed)
            End If
            ' The marker is drawn once, for the first hole whose reference ID matches the selected
            ' hole's, while markerPos still holds that reference's origin.
            If holeSelected >= 0 AndAlso holeSelected <= currentDrawer.Count - 1 Then
                If currentDrawer.Item(holeSelected).holeReferenceID = zn.holeReferenceID And Not markerDrawn Then
                    drawMarker()
                    markerDrawn = True
                End If
            End If
            holeMeshAdded = holeMeshAdded + 1
        Next
        ' Rows exist only for holes in currentDrawer, so an out-of-range holeSelected leaves the
        ' list with no selection.
        If holeSelected >= 0 And ListBox1.Items.Count > holeSelected Then ListBox1.SelectedIndex = holeSelected
        listBoxChangeAcctive = listBoxWasActive
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ViewportLayout1.ActionMode = CType(9, actionType)
        ' ZoomFit runs on the first draw only, so later redraws keep the user's view.
        If firstDraw Then

            ViewportLayout1.ZoomFit()
            firstDraw = False
        End If
    End Sub
    ''' <summary>
    ''' Adds six small YellowGreen rods of radius 2 and length 7 around markerPosX/Y/Z, two per
    ''' axis, as a non-selectable marker of the current reference origin. It only reads the marker
    ''' fields set by drawDrawerDetails.
    ''' </summary>
    Private Sub drawMarker()
        Dim zm As Mesh
        Dim radi As Double = 2
        Dim llarg As Double = 7
        Dim nombrecares As Integer = 8
        Dim color As Color = Color.YellowGreen

        'Z-
        zm = Mesh.CreateCylinder(radi, llarg, nombrecares, CType(8, Mesh.natureType))
        ' Shifted 5 down, this rod spans Z - 5 to Z + 2, while the next spans Z to Z + 7, so
        ' together they cross the origin.
        zm.Translate(markerPosX, markerPosY, markerPosZ - 5)
        zm.EntityData = New partDetails(0, 0, "markerzm", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.[Entities].Add(zm, 0, color)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


        'zP
        zm = Mesh.CreateCylinder(radi, llarg, nombrecares, CType(8, Mesh.natureType))
        zm.Translate(markerPosX, markerPosY, markerPosZ)
        zm.EntityData = New partDetails(0, 0, "markerzp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.[Entities].Add(zm, 0, color)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


        'Yp
        zm = Mesh.CreateCylinder(radi, llarg, nombrecares, CType(8, Mesh.natureType))
        ' Rotate comes before Translate so the rod turns about the world origin and then lands on
        ' the marker. In the other order it would swing around the origin instead.
        zm.Rotate((Math.PI / 2), New Vector3D(1, 0, 0))
        zm.Translate(markerPosX, markerPosY, markerPosZ)
        zm.EntityData = New partDetails(0, 0, "markeryp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.[Entities].Add(zm, 0, color)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'Ym
        zm = Mesh.CreateCylinder(radi, llarg, nombrecares, CType(8, Mesh.natureType))
        zm.Rotate((Math.PI / 2), New Vector3D(1, 0, 0))
        ' The extra 5 in Y sets this rod apart from the previous one, which has the same turn.
        zm.Translate(markerPosX, markerPosY + 5, markerPosZ)
        zm.EntityData = New partDetails(0, 0, "markerym", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.[Entities].Add(zm, 0, color)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'Xp
        zm = Mesh.CreateCylinder(radi, llarg, nombrecares, CType(8, Mesh.natureType))

        zm.Rotate((Math.PI / 2), New Vector3D(0, 1, 0))
        zm.Translate(markerPosX, markerPosY, markerPosZ)

        zm.EntityData = New partDetails(0, 0, "markerxp", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.[Entities].Add(zm, 0, color)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False

        'Xm
        zm = Mesh.CreateCylinder(radi, llarg, nombrecares, CType(8, Mesh.natureType))
        zm.Rotate((Math.PI / 2), New Vector3D(0, 1, 0))
        ' After its quarter turn about Y the previous rod runs from X to X + 7. This one, moved 5
        ' back, spans X - 5 to X + 2.
        zm.Translate(markerPosX - 5, markerPosY, markerPosZ)
        zm.EntityData = New partDetails(0, 0, "markerxm", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.[Entities].Add(zm, 0, color)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False


    End Sub
End Class
