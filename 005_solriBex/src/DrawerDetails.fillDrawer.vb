Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

Partial Public Class DrawerDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks the picked part with green arrows pointing out of its faces. Front and back arrows are
    ''' always drawn. Parts sl and sr also get bottom and top arrows, and parts bottom and top get
    ''' left and right arrows, each only when the tested vertices meet the tested coordinate. Arrows
    ''' from an earlier pick are removed first, so at most one part carries arrows.
    ''' </summary>
    Private Sub drawArrows()
        ' Guards against an index past the end of the entity list, for example after the entities
        ' were cleared.
        If entSelected < ViewportLayout1.Entities.Count Then
            Dim pickedEnt As Entities.Entity = ViewportLayout1.Entities(entSelected)
            Dim pickedPartDetails As partDetails = findPartDetailsUnderMouse(entSelected)

            ' Picking an entity without part data, an existing arrow or a detail entity only
            ' clears the arrows, so arrows are never placed on arrows.
            If pickedPartDetails Is Nothing OrElse pickedPartDetails.partNameprop.StartsWith("arrow") OrElse pickedPartDetails.partNameprop.StartsWith("detail") Then
                If listArrows.Count > 0 Then
                    ' Removes the contiguous block of arrow entities in one call, which holds only
                    ' while no other entity has been added after them.
                    ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                    listArrows.Clear()
                End If
                Exit Sub
            Else
                ' A real part was picked, so the previous part's arrows are cleared before new
                ' ones are drawn.
                If listArrows.Count > 0 Then
                    ViewportLayout1.Entities.RemoveRange(listArrows(0), listArrows.Count)
                    listArrows.Clear()
                End If
            End If
            Dim arrowEnt As devDept.Eyeshot.Entities.Mesh
            ' Front arrow: the same arrow mesh is built each time, then given a quarter turn about
            ' Z and moved to the centre of the part's minimum-Y face.
            arrowEnt = Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Flat)
            arrowEnt.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
            arrowEnt.Translate(pickedEnt.BoxMin.X + pickedEnt.BoxSize.X / 2, pickedEnt.BoxMin.Y, pickedEnt.BoxMin.z + pickedEnt.BoxSize.z / 2)
            ' Named arrow plus part name plus F, so a later pick of this arrow is caught by the
            ' arrow prefix check and ignored.
            arrowEnt.EntityData = New partDetails(0, 0, "arrow" & pickedPartDetails.partNameprop & "F", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(arrowEnt, 0, Color.FromArgb(255, 0, 255, 0))
            ' The entity just added is the last one, so Count - 1 is its index.
            listArrows.Add(ViewportLayout1.Entities.Count - 1)

            arrowEnt = Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Flat)
            ' Back arrow: the opposite quarter turn from the front arrow, placed at the centre of
            ' the maximum-Y face, BoxMin.Y + BoxSize.Y.
            arrowEnt.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
            arrowEnt.Translate(pickedEnt.BoxMin.X + pickedEnt.BoxSize.X / 2, pickedEnt.BoxMin.Y + pickedEnt.BoxSize.Y, pickedEnt.BoxMin.z + pickedEnt.BoxSize.z / 2)
            arrowEnt.EntityData = New partDetails(0, 0, "arrow" & pickedPartDetails.partNameprop & "B", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(arrowEnt, 0, Color.FromArgb(255, 0, 255, 0))
            listArrows.Add(ViewportLayout1.Entities.Count - 1)

            ' Side parts sl and sr get extra arrows below and above, each only when both tested
            ' vertices lie exactly on the given Z value. Because equality is exact, a value such
            ' as 999.9999 adds no top arrow.
            If pickedPartDetails.partNameprop = "sl" Or pickedPartDetails.partNameprop = "sr" Then
                If pickedEnt.Vertices(0).z = 0 And pickedEnt.Vertices(1).z = 0 Then
                    arrowEnt = Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Flat)
                    ' Bottom arrow: turned about Y and placed at the centre of the face at
                    ' BoxMin.Z.
                    arrowEnt.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
                    arrowEnt.Translate(pickedEnt.BoxMin.X + pickedEnt.BoxSize.X / 2, pickedEnt.BoxMin.Y + pickedEnt.BoxSize.Y / 2, pickedEnt.BoxMin.z)
                    arrowEnt.EntityData = New partDetails(0, 0, "arrow" & pickedPartDetails.partNameprop & "BO", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(arrowEnt, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If
                ' Top arrow: vertices 4 and 5 must both be at z = 1000. The arrow is then turned
                ' the other way about Y and sits at BoxMin.Z + BoxSize.Z.
                If pickedEnt.Vertices(4).z = 1000 And pickedEnt.Vertices(5).z = 1000 Then
                    arrowEnt = Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Flat)
                    arrowEnt.Rotate(-Math.PI / 2, New Vector3D(0, 1, 0))
                    arrowEnt.Translate(pickedEnt.BoxMin.X + pickedEnt.BoxSize.X / 2, pickedEnt.BoxMin.Y + pickedEnt.BoxSize.Y / 2, pickedEnt.BoxMin.z + pickedEnt.BoxSize.z)
                    arrowEnt.EntityData = New partDetails(0, 0, "arrow" & pickedPartDetails.partNameprop & "TO", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(arrowEnt, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If
            ElseIf pickedPartDetails.partNameprop = "bottom" Or pickedPartDetails.partNameprop = "top" Then
                ' Parts bottom and top get left and right arrows, tested on the x values of their
                ' vertices instead of z.
                If pickedEnt.Vertices(3).x = 0 And pickedEnt.Vertices(4).x = 0 Then
                    arrowEnt = Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Flat)
                    ' A half turn about Z makes this arrow point opposite to the right arrow,
                    ' which keeps its default orientation through a zero rotation.
                    arrowEnt.Rotate(Math.PI, New Vector3D(0, 0, 1))
                    arrowEnt.Translate(pickedEnt.BoxMin.X, pickedEnt.BoxMin.Y + pickedEnt.BoxSize.Y / 2, pickedEnt.BoxMin.z + pickedEnt.BoxSize.z / 2)
                    arrowEnt.EntityData = New partDetails(0, 0, "arrow" & pickedPartDetails.partNameprop & "LE", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(arrowEnt, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If
                If pickedEnt.Vertices(2).x = 500 And pickedEnt.Vertices(5).x = 500 Then
                    arrowEnt = Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Flat)
                    arrowEnt.Rotate(0, New Vector3D(0, 0, 1))
                    ' The right arrow sits on the maximum-X face through BoxMax.X rather than
                    ' BoxMin plus size.
                    arrowEnt.Translate(pickedEnt.BoxMax.X, pickedEnt.BoxMin.Y + pickedEnt.BoxSize.Y / 2, pickedEnt.BoxMin.z + pickedEnt.BoxSize.z / 2)
                    arrowEnt.EntityData = New partDetails(0, 0, "arrow" & pickedPartDetails.partNameprop & "RI", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(arrowEnt, 0, Color.FromArgb(255, 0, 255, 0))
                    listArrows.Add(ViewportLayout1.Entities.Count - 1)
                End If
            End If


            ' Redraw so the added or removed arrows appear at once.
            ViewportLayout1.Refresh()
            ViewportLayout1.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Returns the partDetails stored in EntityData of the entity at the given index, or Nothing
    ''' when the data is missing or of another type. It reads only the index passed in, not the
    ''' mouse position.
    ''' </summary>
    Private Function findPartDetailsUnderMouse(ByVal entityIndex As Integer) As partDetails
        Dim detailsUnderMouse As partDetails = Nothing
        Dim entUnderMouse As Entities.Entity = ViewportLayout1.Entities(entityIndex)
        If TypeOf entUnderMouse.EntityData Is partDetails Then
            detailsUnderMouse = entUnderMouse.EntityData
        End If
        Return detailsUnderMouse
    End Function

    ''' <summary>
    ''' Stores the press location for the pick in SelectionChanged.
    ''' </summary>
    Private Sub ViewportLayout1_MouseDown1(sender As Object, e As MouseEventArgs) Handles ViewportLayout1.MouseDown
        mousePos = e.Location
    End Sub

    ''' <summary>
    ''' On a selection change, finds the entity under the stored press point. For a hole pick with
    ''' drawID 11 it copies the hole's values into the edit fields and sets the marker from the
    ''' hole's reference ID, then redraws everything. Picks without partDetails are ignored.
    ''' </summary>
    Private Sub ViewportLayout1_SelectionChanged(sender As Object, e As devDept.Eyeshot.Environment.SelectionChangedEventArgs) Handles ViewportLayout1.SelectionChanged
        entSelected = ViewportLayout1.GetEntityUnderMouseCursor(mousePos, True)


        If entSelected >= 0 Then
            Dim pickedEnt As Entities.Entity = ViewportLayout1.Entities(entSelected)
            Dim pickedPartDetails As partDetails
            Dim holePos As String
            pickedPartDetails = findPartDetailsUnderMouse(entSelected)
            If pickedPartDetails Is Nothing Then
                Exit Sub
            Else
                ' Trace from fillDrawer's reset: 1 becomes 2 and is set back to 1. With drawID 11
                ' that 1 then becomes 2, since it is not above 2.
                If pickedPartDetails.partNameprop = "detailIDRAWER" Then
                    detailIDrawerB = detailIDrawerB + 1
                    If detailIDrawerB = 2 Then
                        detailIDrawerB = 1
                    End If
                    If drawID = 11 Then
                        If detailIDrawerB > 2 Then
                            detailIDrawerB = 1
                        Else
                            detailIDrawerB = 2
                        End If
                    End If
                End If
                If pickedPartDetails.partNameprop = "hole" And drawID = 11 Then
                    ' The partIDprop of a hole entity is taken as its position in currentDrawer.
                    holeSelected = pickedPartDetails.partIDprop
                    ' Each coordinate shows the number first and is replaced by its expression
                    ' text when one is stored. In Visual Basic a Nothing expression compares equal
                    ' to an empty string, so it also keeps the number.
                    TextBoxX2.Text = currentDrawer(holeSelected).holePosX
                    If currentDrawer(holeSelected).holePosXEval <> "" Then
                        TextBoxX2.Text = currentDrawer(holeSelected).holePosXEval
                    End If
                    TextBoxX3.Text = currentDrawer(holeSelected).holePosY
                    If currentDrawer(holeSelected).holePosYEval <> "" Then
                        TextBoxX3.Text = currentDrawer(holeSelected).holePosYEval
                    End If
                    TextBoxX4.Text = currentDrawer(holeSelected).holePosZ
                    If currentDrawer(holeSelected).holePosZEval <> "" Then
                        TextBoxX4.Text = currentDrawer(holeSelected).holePosZEval
                    End If
                    TextBoxX5.Text = currentDrawer(holeSelected).holeDepth
                    TextBoxX6.Text = currentDrawer(holeSelected).holeDiameter
                    ' The direction becomes combo text by checking x, then y, then z for exactly
                    ' +1 or -1. The first match wins, and if no component is exactly 1 or -1,
                    ' holePos is left unset.
                    If currentDrawer(holeSelected).holeDirection.x = 1 Then
                        holePos = "x+"
                    ElseIf currentDrawer(holeSelected).holeDirection.x = -1 Then
                        holePos = "x-"
                    ElseIf currentDrawer(holeSelected).holeDirection.y = 1 Then
                        holePos = "y+"
                    ElseIf currentDrawer(holeSelected).holeDirection.y = -1 Then
                        holePos = "y-"
                    ElseIf currentDrawer(holeSelected).holeDirection.z = 1 Then
                        holePos = "z+"
                    ElseIf currentDrawer(holeSelected).holeDirection.z = -1 Then
                        holePos = "z-"
                    End If
                    ComboBoxEx1.Text = holePos
                    showHoleReference()

                    ' The marker position uses the same pairing of IDs n and n + 20, and the
                    ' values are set here before redrawAll runs.
                    If currentDrawer(holeSelected).holeReferenceID = 0 Or currentDrawer(holeSelected).holeReferenceID = 20 Then
                        markerPosX = 19 'materialstaerke seite
                        markerPosY = 0
                        markerPosZ = 425
                    ElseIf currentDrawer(holeSelected).holeReferenceID = 1 Or currentDrawer(holeSelected).holeReferenceID = 21 Then
                        markerPosX = 50 'startdistanz
                        markerPosY = 0
                        markerPosZ = 425
                    ElseIf currentDrawer(holeSelected).holeReferenceID = 2 Or currentDrawer(holeSelected).holeReferenceID = 22 Then
                        markerPosX = 50 'startdistanz
                        markerPosY = 0
                        markerPosZ = 425
                    ElseIf currentDrawer(holeSelected).holeReferenceID = 3 Or currentDrawer(holeSelected).holeReferenceID = 23 Then
                        ' Only this reference reads form fields. Commas are turned into dots so
                        ' Val can parse them, for example TextBoxX9 = 12,5 gives 19 + 12.5 = 31.5.
                        ' Text that Val cannot parse counts as 0.
                        markerPosX = 19 + Val(Replace(TextBoxX9.Text, ",", ".")) 'startdistanz
                        markerPosY = Val(Replace(TextBoxX11.Text, ",", ".")) + 32
                        markerPosZ = 448
                    ElseIf currentDrawer(holeSelected).holeReferenceID = 4 Or currentDrawer(holeSelected).holeReferenceID = 24 Then
                        markerPosX = 250 'startdistanz
                        markerPosY = 0
                        markerPosZ = 425
                    ElseIf currentDrawer(holeSelected).holeReferenceID = 5 Or currentDrawer(holeSelected).holeReferenceID = 25 Then
                        markerPosX = 29
                        markerPosY = 0
                        markerPosZ = 425
                    ElseIf currentDrawer(holeSelected).holeReferenceID = 6 Or currentDrawer(holeSelected).holeReferenceID = 26 Then
                        markerPosX = 19
                        markerPosY = 0
                        markerPosZ = 425
                    ElseIf currentDrawer(holeSelected).holeReferenceID = 7 Or currentDrawer(holeSelected).holeReferenceID = 27 Then
                        markerPosX = 19
                        markerPosY = 0
                        markerPosZ = 19
                    ElseIf currentDrawer(holeSelected).holeReferenceID = 8 Or currentDrawer(holeSelected).holeReferenceID = 28 Then
                        markerPosX = 19
                        markerPosY = 0
                        markerPosZ = 981
                    ElseIf currentDrawer(holeSelected).holeReferenceID = 9 Or currentDrawer(holeSelected).holeReferenceID = 29 Then
                        markerPosX = 19
                        markerPosY = 0
                        markerPosZ = 19
                    End If
                End If

                ' The redraw runs for every pick that has part details, not only for hole picks.
                redrawAll()

            End If
        End If

    End Sub
    ''' <summary>
    ''' Shows the picked hole's reference part in ComboBoxEx2, for a pick in the view and in the
    ''' hole list alike.
    ''' </summary>
    Private Sub showHoleReference()
        ' Reference IDs n and n + 20 give the same part name for n from 0 to 9, and
        ' IDs 1 and 2 both show the drawer box front.
        If currentDrawer(holeSelected).holeReferenceID = 0 Or currentDrawer(holeSelected).holeReferenceID = 20 Then
            ComboBoxEx2.Text = cabConstants.nameSeite
        ElseIf currentDrawer(holeSelected).holeReferenceID = 1 Or currentDrawer(holeSelected).holeReferenceID = 21 Then
            ComboBoxEx2.Text = cabConstants.nameDrawerboxFront
        ElseIf currentDrawer(holeSelected).holeReferenceID = 2 Or currentDrawer(holeSelected).holeReferenceID = 22 Then
            ComboBoxEx2.Text = cabConstants.nameDrawerboxFront
        ElseIf currentDrawer(holeSelected).holeReferenceID = 3 Or currentDrawer(holeSelected).holeReferenceID = 23 Then
            ComboBoxEx2.Text = cabConstants.nameDrawerboxBack
        ElseIf currentDrawer(holeSelected).holeReferenceID = 4 Or currentDrawer(holeSelected).holeReferenceID = 24 Then
            ComboBoxEx2.Text = cabConstants.nameDrawerFront
        ElseIf currentDrawer(holeSelected).holeReferenceID = 5 Or currentDrawer(holeSelected).holeReferenceID = 25 Then
            ComboBoxEx2.Text = cabConstants.nameDrawerboxSideLeft
        ElseIf currentDrawer(holeSelected).holeReferenceID = 6 Or currentDrawer(holeSelected).holeReferenceID = 26 Then
            ComboBoxEx2.Text = cabConstants.nameDrawerboxBottom
        ElseIf currentDrawer(holeSelected).holeReferenceID = 7 Or currentDrawer(holeSelected).holeReferenceID = 27 Then
            ComboBoxEx2.Text = cabConstants.nameBodenUnten
        ElseIf currentDrawer(holeSelected).holeReferenceID = 8 Or currentDrawer(holeSelected).holeReferenceID = 28 Then
            ComboBoxEx2.Text = cabConstants.nameBodenOben
        ElseIf currentDrawer(holeSelected).holeReferenceID = 9 Or currentDrawer(holeSelected).holeReferenceID = 29 Then
            ComboBoxEx2.Text = cabConstants.nameDrawerFront & " : " & globalVars.useLanguage.SettingsFreePattern_UntenLinks
        End If
    End Sub
    ''' <summary>
    ''' Switches the dialog to the interior drawer layout. Of the controls set here, only TextBoxX1,
    ''' TextBoxX13 and LabelX12 are shown. ComboBoxEx3 lists every drawer by name, and the scene is
    ''' rebuilt from scratch.
    ''' </summary>
    Public Sub fillInteriorDrawer()

        TextBoxX1.Visible = True
        TextBoxX2.Visible = False
        TextBoxX3.Visible = False
        TextBoxX4.Visible = False
        TextBoxX5.Visible = False
        TextBoxX6.Visible = False
        TextBoxX7.Visible = False
        TextBoxX8.Visible = False
        TextBoxX13.Visible = True

        ComboBoxEx1.Visible = False
        ComboBoxEx2.Visible = False
        ComboBoxEx3.Visible = False

        ButtonX3.Visible = False
        ButtonX4.Visible = False
        ButtonX5.Visible = False
        ButtonX6.Visible = False
        ButtonX7.Visible = False

        LabelX1.Visible = False
        LabelX2.Visible = False
        LabelX3.Visible = False
        LabelX4.Visible = False
        LabelX5.Visible = False
        LabelX6.Visible = False
        LabelX12.Visible = True

        CheckBoxX1.Visible = False
        CheckBoxX2.Visible = False

        ' Items are cleared first so repeated calls do not add names twice. Every drawer entry is
        ' listed, including repeated names.
        ComboBoxEx3.Items.Clear()
        For Each drawerDetail As cncDrawers In globalVars.cabCNCDrawersList
            ComboBoxEx3.Items.Add(drawerDetail.drawerName)
        Next

        ' Entities are cleared before drawing so the scene holds only the interior drawer.
        ViewportLayout1.Entities.Clear()

        drawIDrawerDetails(500, 150)

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub
    ''' <summary>
    ''' Switches the dialog to the full drawer editor. It shows every edit control except ButtonX7,
    ''' fills the direction, reference part, family and drawer kind lists with defaults, resets
    ''' detailIDrawerB and redraws the drawer scene.
    ''' </summary>
    Public Sub fillDrawer()

        ' Semicolon-delimited record of family names already added. Starting it with a single
        ' semicolon lets every name be searched as ;name;.
        Dim drawerFamilyNameChosen As String = ";"

        TextBoxX1.Visible = True
        TextBoxX2.Visible = True
        TextBoxX3.Visible = True
        TextBoxX4.Visible = True
        TextBoxX5.Visible = True
        TextBoxX6.Visible = True
        TextBoxX7.Visible = True
        TextBoxX8.Visible = True
        TextBoxX9.Visible = True
        TextBoxX10.Visible = True
        TextBoxX11.Visible = True
        TextBoxX12.Visible = True
        TextBoxX13.Visible = True

        ComboBoxEx1.Visible = True
        ComboBoxEx2.Visible = True
        ComboBoxEx3.Visible = True
        ComboBoxEx4.Visible = True
        ComboBoxEx5.Visible = True

        ButtonX3.Visible = True
        ButtonX4.Visible = True
        ButtonX5.Visible = True
        ButtonX6.Visible = True
        ButtonX7.Visible = False

        LabelX1.Visible = True
        LabelX2.Visible = True
        LabelX3.Visible = True
        LabelX4.Visible = True
        LabelX5.Visible = True
        LabelX6.Visible = True
        LabelX7.Visible = True
        LabelX8.Visible = True
        LabelX9.Visible = True
        LabelX10.Visible = True
        LabelX11.Visible = True
        LabelX12.Visible = True

        CheckBoxX1.Visible = True
        CheckBoxX2.Visible = True
        CheckBoxX3.Visible = True

        ' The direction choices match the text SelectionChanged builds from a hole's direction
        ' vector, and x- is the default.
        ComboBoxEx1.Items.Clear()
        ComboBoxEx1.Items.Add("x+")
        ComboBoxEx1.Items.Add("x-")
        ComboBoxEx1.Items.Add("y+")
        ComboBoxEx1.Items.Add("y-")
        ComboBoxEx1.Items.Add("z+")
        ComboBoxEx1.Items.Add("z-")
        ComboBoxEx1.Text = "x-"
        ' Reference part names, with the side as the default.
        ComboBoxEx2.Items.Clear()
        ComboBoxEx2.Items.Add(cabConstants.nameSeite)
        ComboBoxEx2.Items.Add(cabConstants.nameDrawerboxBack)
        ComboBoxEx2.Items.Add(cabConstants.nameDrawerFront)
        ComboBoxEx2.Items.Add(cabConstants.nameDrawerboxSideLeft)
        ComboBoxEx2.Items.Add(cabConstants.nameDrawerboxBottom)
        ComboBoxEx2.Items.Add(cabConstants.nameBodenUnten)
        ComboBoxEx2.Items.Add(cabConstants.nameBodenOben)
        ComboBoxEx2.Items.Add(cabConstants.nameDrawerFront & " : " & globalVars.useLanguage.SettingsFreePattern_UntenLinks)
        ComboBoxEx2.Text = cabConstants.nameSeite

        ComboBoxEx3.Items.Clear()
        For Each drawerDetail As cncDrawers In globalVars.cabCNCDrawersList
            ' Trace for families A, B, A: ;A; is not found in ; so A is added and the record
            ' becomes ;A;. B then makes it ;A;B;. The second A is found and skipped, leaving A and
            ' B in first-seen order.
            If InStr(drawerFamilyNameChosen, ";" & drawerDetail.drawerFamilyName & ";") = 0 Then
                ComboBoxEx3.Items.Add(drawerDetail.drawerFamilyName)
                drawerFamilyNameChosen = drawerFamilyNameChosen & drawerDetail.drawerFamilyName & ";"
            End If
        Next

        ComboBoxEx4.Items.Clear()
        ' Drawer kinds are numbered 1 and 2 in front of their localised names.
        ComboBoxEx4.Items.Add("1 - " & globalVars.useLanguage.Holzschubkasten)
        ComboBoxEx4.Items.Add("2 - " & globalVars.useLanguage.Zargensystem)

        ' Reset before drawDrawerDetails so each fill starts the counter at 1.
        detailIDrawerB = 1

        ViewportLayout1.Entities.Clear()

        drawDrawerDetails()

        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub

    Private Sub TextBoxX1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBoxX1.KeyDown

    End Sub

    ''' <summary>
    ''' Closes the dialog.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonX1.Click
        Me.Close()
    End Sub
End Class
