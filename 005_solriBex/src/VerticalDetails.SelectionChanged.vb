Imports System.Data.OleDb
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports System.Drawing.Drawing2D
Imports devDept.Eyeshot.Labels
Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles clicks in the 3D viewport and switches between detail views. The selection handler
    ''' finds the part under the mouse cursor and acts on its name. It either advances a
    ''' per-location detail counter, or loads one overlap value into TextBoxX1 for editing, or fills
    ''' the hole and pattern editors from the connector, drawer, hinge or connection lists, and then
    ''' always calls redrawAll. The ButtonItem handlers pick a view: each clears the viewport's
    ''' entities, calls one draw routine and writes its own caption into ButtonX2. prepareConnectors
    ''' and prepareConnections also set which editors are visible and refill their combo lists
    ''' before drawing, and prepareConnections makes sure createConnection has at least one item for
    ''' the handler to index.
    ''' </summary>
    Private Sub ViewportLayout1_SelectionChanged(sender As Object, e As devDept.Eyeshot.Environment.SelectionChangedEventArgs) Handles ViewportLayout1.SelectionChanged
        Dim selectedEntity As Entity
        ' The hit comes from mousePos rather than the event arguments, so mousePos must already
        ' hold the cursor position when selection changes; a negative index means nothing is under
        ' the cursor, and then no state changes and nothing is redrawn.
        entSelected = ViewportLayout1.GetEntityUnderMouseCursor(mousePos, True)
        If entSelected >= 0 Then
            selectedEntity = ViewportLayout1.Entities(entSelected)
            ' A Nothing result means the entity is not one of the clickable parts, so the click is
            ' ignored; partNameprop decides which branch below runs.
            Dim partSelected As partDetails = findPartDetailsUnderMouse(entSelected)
            If partSelected IsNot Nothing Then
                ' Each corner detail counter steps up by one per click and wraps back to 0, so it
                ' cycles 0, 1, 2. The name checks are separate Ifs rather than ElseIf, so every
                ' test runs on each click even though only one can match.
                If partSelected.partNameprop = "detailBL" Then
                    detailBottomLeft += 1
                    If detailBottomLeft = 3 Then detailBottomLeft = 0
                End If
                If partSelected.partNameprop = "detailBR" Then
                    detailBottomRight += 1
                    If detailBottomRight = 3 Then detailBottomRight = 0
                End If
                If partSelected.partNameprop = "detailTL" Then
                    detailTopLeft += 1
                    If detailTopLeft = 3 Then detailTopLeft = 0
                End If
                If partSelected.partNameprop = "detailTR" Then
                    detailTopRight += 1
                    If detailTopRight = 3 Then detailTopRight = 0
                End If
                ' The middle top and middle bottom counters are linked. Reaching 2 on either one
                ' forces the other to 2, and reaching 3 resets both to 0. Example: with top 1 and
                ' bottom 0, clicking the top gives top 2 and bottom 2; clicking the bottom then
                ' gives bottom 3, and both become 0.
                If partSelected.partNameprop = "detailMT" Then
                    detailMiddleTop += 1
                    If detailMiddleTop = 2 Then
                        detailMiddleBottom = 2
                    ElseIf detailMiddleTop = 3 Then
                        detailMiddleBottom = 0
                        detailMiddleTop = 0
                    End If
                End If
                If partSelected.partNameprop = "detailMB" Then
                    detailMiddleBottom += 1
                    If detailMiddleBottom = 2 Then
                        detailMiddleTop = 2
                    ElseIf detailMiddleBottom = 3 Then
                        detailMiddleBottom = 0
                        detailMiddleTop = 0
                    End If
                End If
                ' The back detail has five states, 0 to 4, and wraps to 0 on the fifth click.
                If partSelected.partNameprop = "detailBACK" Then
                    detailBack += 1
                    If detailBack = 5 Then detailBack = 0
                End If
                ' The plinth and the left and right trims cycle through four states (0–3), the top
                ' trim through five (0–4) and the bottom trim through three (0–2), each wrapping
                ' to 0.
                If partSelected.partNameprop = "detailPLINTH" Then
                    detailPlinth += 1
                    If detailPlinth = 4 Then detailPlinth = 0
                End If
                If partSelected.partNameprop = "detailTRIML" Then
                    detailTrimL += 1
                    If detailTrimL = 4 Then detailTrimL = 0
                End If
                If partSelected.partNameprop = "detailTRIMR" Then
                    detailTrimR += 1
                    If detailTrimR = 4 Then detailTrimR = 0
                End If
                If partSelected.partNameprop = "detailTRIMT" Then
                    detailTrimT += 1
                    If detailTrimT = 5 Then detailTrimT = 0
                End If
                If partSelected.partNameprop = "detailTRIMB" Then
                    detailTrimB += 1
                    If detailTrimB = 3 Then detailTrimB = 0
                End If
                ' Outside drawID 11 the drawer counter cycles 0 to 3.
                If partSelected.partNameprop = "detailIDRAWER" Then
                    detailIDrawerB += 1
                    If detailIDrawerB = 4 Then detailIDrawerB = 0
                    If drawID = 11 Then
                        If detailIDrawerB > 4 Then
                            detailIDrawerB = 1
                        Else
                            detailIDrawerB = 4
                        End If
                    End If
                End If
                ' The front detail has five states, 0 to 4, before it wraps.
                If partSelected.partNameprop = "detailFRONT" Then
                    detailFront += 1
                    If detailFront = 5 Then detailFront = 0
                End If
                ' Arrow parts do not change any counter. They store the clicked arrow's name in
                ' arrowName and copy that arrow's current value into TextBoxX1. The text is
                ' selected and the box is focused, so typing replaces the old value.
                If partSelected.partNameprop = "arrowShelfF" Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = dimShelfF
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If partSelected.partNameprop = "arrowtopF" Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapTopFront
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If partSelected.partNameprop = "arrowtopB" Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapTopBack
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If partSelected.partNameprop = "arrowbottomF" Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapBottomFront
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If partSelected.partNameprop = "arrowbottomB" Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapBottomBack
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If partSelected.partNameprop = "arrowslF" Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapLeftFront
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If partSelected.partNameprop = "arrowslB" Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapLeftBack
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If partSelected.partNameprop = "arrowsrF" Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapRightFront
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If partSelected.partNameprop = "arrowsrB" Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapRightBack
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                ' Two arrow names share one overlap value here, so clicking either arrow loads
                ' overlapBottomRight; the same pairing holds for the next three blocks.
                If (partSelected.partNameprop = "arrowsrBO" Or partSelected.partNameprop = "arrowbottomRI") Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapBottomRight
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If (partSelected.partNameprop = "arrowsrTO" Or partSelected.partNameprop = "arrowtopRI") Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapTopRight
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If (partSelected.partNameprop = "arrowslBO" Or partSelected.partNameprop = "arrowbottomLE") Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapBottomLeft
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                If (partSelected.partNameprop = "arrowslTO" Or partSelected.partNameprop = "arrowtopLE") Then
                    arrowName = partSelected.partNameprop
                    TextBoxX1.Text = overlapTopLeft
                    TextBoxX1.SelectAll()
                    TextBoxX1.Focus()
                End If
                ' For holes, partIDprop is an index into a list chosen by drawID: createConnector
                ' when drawID is 9, createDrawer when it is 11 and createHinge when it is 12. With
                ' any other drawID a hole click only triggers the redraw.
                If partSelected.partNameprop = "hole" And drawID = 9 Then
                    holeSelected = partSelected.partIDprop
                    ' X2, X3 and X4 take the position, X5 the depth and X6 the diameter; VB
                    ' converts the numeric values to text on assignment.
                    TextBoxX2.Text = createConnector(holeSelected).holePosX
                    TextBoxX3.Text = createConnector(holeSelected).holePosY
                    TextBoxX4.Text = createConnector(holeSelected).holePosZ
                    TextBoxX5.Text = createConnector(holeSelected).holeDepth
                    TextBoxX6.Text = createConnector(holeSelected).holeDiameter
                    Dim holeDir As String
                    ' The direction is found by testing components in the order x, y, z for
                    ' exactly +1 or -1, and the first match wins. For example, (0, -1, 0) fails
                    ' both x tests and gives "y-". A vector with no component exactly ±1 leaves
                    ' holeDir as Nothing.
                    If createConnector(holeSelected).holeDirection.x = 1 Then
                        holeDir = "x+"
                    ElseIf createConnector(holeSelected).holeDirection.x = -1 Then
                        holeDir = "x-"
                    ElseIf createConnector(holeSelected).holeDirection.y = 1 Then
                        holeDir = "y+"
                    ElseIf createConnector(holeSelected).holeDirection.y = -1 Then
                        holeDir = "y-"
                    ElseIf createConnector(holeSelected).holeDirection.z = 1 Then
                        holeDir = "z+"
                    ElseIf createConnector(holeSelected).holeDirection.z = -1 Then
                        holeDir = "z-"
                    End If
                    ComboBoxEx1.Text = holeDir
                End If
                If partSelected.partNameprop = "hole" And drawID = 11 Then
                    holeSelected = partSelected.partIDprop
                    ' Same field layout as the connector branch, read from createDrawer.
                    TextBoxX2.Text = createDrawer(holeSelected).holePosX
                    TextBoxX3.Text = createDrawer(holeSelected).holePosY
                    TextBoxX4.Text = createDrawer(holeSelected).holePosZ
                    TextBoxX5.Text = createDrawer(holeSelected).holeDepth
                    TextBoxX6.Text = createDrawer(holeSelected).holeDiameter
                    Dim holeDir As String
                    If createDrawer(holeSelected).holeDirection.x = 1 Then
                        holeDir = "x+"
                    ElseIf createDrawer(holeSelected).holeDirection.x = -1 Then
                        holeDir = "x-"
                    ElseIf createDrawer(holeSelected).holeDirection.y = 1 Then
                        holeDir = "y+"
                    ElseIf createDrawer(holeSelected).holeDirection.y = -1 Then
                        holeDir = "y-"
                    ElseIf createDrawer(holeSelected).holeDirection.z = 1 Then
                        holeDir = "z+"
                    ElseIf createDrawer(holeSelected).holeDirection.z = -1 Then
                        holeDir = "z-"
                    End If
                    ComboBoxEx1.Text = holeDir
                    ' Reference IDs 0–4 and 20–24 map to the same five reference names, so 2 and
                    ' 22 both show "drawerboxbottom". Any other ID leaves ComboBoxEx2 showing its
                    ' previous text.
                    If createDrawer(holeSelected).holeReferenceID = 0 Or createDrawer(holeSelected).holeReferenceID = 20 Then
                        ComboBoxEx2.Text = "cabinetsides"
                    ElseIf createDrawer(holeSelected).holeReferenceID = 1 Or createDrawer(holeSelected).holeReferenceID = 21 Then
                        ComboBoxEx2.Text = "drawerboxfront"
                    ElseIf createDrawer(holeSelected).holeReferenceID = 2 Or createDrawer(holeSelected).holeReferenceID = 22 Then
                        ComboBoxEx2.Text = "drawerboxbottom"
                    ElseIf createDrawer(holeSelected).holeReferenceID = 3 Or createDrawer(holeSelected).holeReferenceID = 23 Then
                        ComboBoxEx2.Text = "drawerboxback"
                    ElseIf createDrawer(holeSelected).holeReferenceID = 4 Or createDrawer(holeSelected).holeReferenceID = 24 Then
                        ComboBoxEx2.Text = "drawerfront"
                    End If
                End If
                If partSelected.partNameprop = "hole" And drawID = 12 Then
                    holeSelected = partSelected.partIDprop
                    ' Same field layout again, read from createHinge.
                    TextBoxX2.Text = createHinge(holeSelected).holePosX
                    TextBoxX3.Text = createHinge(holeSelected).holePosY
                    TextBoxX4.Text = createHinge(holeSelected).holePosZ
                    TextBoxX5.Text = createHinge(holeSelected).holeDepth
                    TextBoxX6.Text = createHinge(holeSelected).holeDiameter
                    Dim holeDir As String
                    If createHinge(holeSelected).holeDirection.x = 1 Then
                        holeDir = "x+"
                    ElseIf createHinge(holeSelected).holeDirection.x = -1 Then
                        holeDir = "x-"
                    ElseIf createHinge(holeSelected).holeDirection.y = 1 Then
                        holeDir = "y+"
                    ElseIf createHinge(holeSelected).holeDirection.y = -1 Then
                        holeDir = "y-"
                    ElseIf createHinge(holeSelected).holeDirection.z = 1 Then
                        holeDir = "z+"
                    ElseIf createHinge(holeSelected).holeDirection.z = -1 Then
                        holeDir = "z-"
                    End If
                    ComboBoxEx1.Text = holeDir
                    ' Hinge holes recognise only reference IDs 0 and 1; any other value leaves
                    ' ComboBoxEx2 unchanged.
                    If createHinge(holeSelected).holeReferenceID = 0 Then
                        ComboBoxEx2.Text = "cabinetsides"
                    ElseIf createHinge(holeSelected).holeReferenceID = 1 Then
                        ComboBoxEx2.Text = "front"
                    End If
                End If
                ' Connector parts index the patterns of the first connection. The handler shows
                ' that pattern's name in ComboBoxEx1 and its insert value in TextBoxX3, so
                ' createConnection(0) must exist, which prepareConnections ensures.
                If partSelected.partNameprop = "connector" Then
                    patternSelected = partSelected.partIDprop
                    ComboBoxEx1.Text = createConnection(0).connectionPatterns(patternSelected).patternName
                    TextBoxX3.Text = createConnection(0).connectionInsertPY(patternSelected)
                End If
                ' redrawAll runs for every recognised part, even when no name matched, so each
                ' accepted click repaints with the updated counters.
                redrawAll()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other view buttons, this one also clears listArrows and calls drawArrows after
    ''' drawing. It does not call Refresh or Invalidate itself.
    ''' </summary>
    Private Sub ButtonItem1_Click(sender As Object, e As EventArgs) Handles ButtonItem1.Click
        listArrows.Clear()
        ViewportLayout1.Entities.Clear()
        drawCabinetDetails()
        drawArrows()
        ButtonX2.Text = ButtonItem1.Text
    End Sub
    ''' <summary>
    ''' The remaining view buttons follow one pattern: clear the entities, draw one detail set,
    ''' refresh and invalidate the viewport, and show the chosen view's caption in ButtonX2.
    ''' </summary>
    Private Sub ButtonItem2_Click(sender As Object, e As EventArgs) Handles ButtonItem2.Click
        ViewportLayout1.Entities.Clear()
        drawMiddlesideDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem2.Text
    End Sub
    Private Sub ButtonItem3_Click(sender As Object, e As EventArgs) Handles ButtonItem3.Click
        ViewportLayout1.Entities.Clear()
        drawBackDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem3.Text
    End Sub
    Private Sub ButtonItem4_Click(sender As Object, e As EventArgs) Handles ButtonItem4.Click
        ViewportLayout1.Entities.Clear()
        drawPlinthDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem4.Text
    End Sub
    Private Sub ButtonItem5_Click(sender As Object, e As EventArgs) Handles ButtonItem5.Click
        ViewportLayout1.Entities.Clear()
        drawTrimDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem5.Text
    End Sub
    Private Sub ButtonItem6_Click(sender As Object, e As EventArgs) Handles ButtonItem6.Click
        ViewportLayout1.Entities.Clear()
        drawShelfDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem6.Text
    End Sub
    ''' <summary>
    ''' The drawer view hides every editor, including TextBoxX1, so no overlap or hole values can be
    ''' edited here. It then fills ComboBoxEx3 with drawer names.
    ''' </summary>
    Private Sub ButtonItem7_Click(sender As Object, e As EventArgs) Handles ButtonItem7.Click
        TextBoxX1.Visible = False
        TextBoxX2.Visible = False
        TextBoxX3.Visible = False
        TextBoxX4.Visible = False
        TextBoxX5.Visible = False
        TextBoxX6.Visible = False
        TextBoxX7.Visible = False
        TextBoxX8.Visible = False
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
        CheckBoxX1.Visible = False
        CheckBoxX2.Visible = False
        ' The list is cleared before it is refilled, so clicking the button again does not add
        ' duplicate drawer names.
        ComboBoxEx3.Items.Clear()
        For Each iDrawer As cncDrawers In cabCNCDrawersList
            ComboBoxEx3.Items.Add(iDrawer.drawerName)
        Next
        ViewportLayout1.Entities.Clear()
        ' The two numbers are passed straight to drawIDrawerDetails.
        drawIDrawerDetails(500, 150)
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem7.Text
    End Sub
    Private Sub ButtonItem8_Click(sender As Object, e As EventArgs) Handles ButtonItem8.Click
        ViewportLayout1.Entities.Clear()
        drawFrontDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem8.Text
    End Sub
    Private Sub ButtonItem9_Click(sender As Object, e As EventArgs) Handles ButtonItem9.Click
        ' The work is in the public prepareConnectors, so the same setup can run without a button
        ' click.
        prepareConnectors()
    End Sub

    ''' <summary>
    ''' Shows the hole editors: TextBoxX2 to X6 for position, depth and diameter, ComboBoxEx1 for
    ''' direction and ComboBoxEx2 for patterns. It hides TextBoxX1 and the drawer list, then draws
    ''' the connector view.
    ''' </summary>
    Public Sub prepareConnectors()
        TextBoxX1.Visible = False
        TextBoxX2.Visible = True
        TextBoxX3.Visible = True
        TextBoxX4.Visible = True
        TextBoxX5.Visible = True
        TextBoxX6.Visible = True
        ComboBoxEx1.Visible = True
        ComboBoxEx2.Visible = True
        ComboBoxEx3.Visible = False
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
        ' The six direction strings are the same texts the selection handler writes for hole
        ' directions.
        ComboBoxEx1.Items.Clear()
        ComboBoxEx1.Items.Add("x+")
        ComboBoxEx1.Items.Add("x-")
        ComboBoxEx1.Items.Add("y+")
        ComboBoxEx1.Items.Add("y-")
        ComboBoxEx1.Items.Add("z+")
        ComboBoxEx1.Items.Add("z-")
        ComboBoxEx2.Items.Clear()
        For Each iPattern As cncPatterns In cabCNCPatternList
            ' Only patterns whose patternType is below 10 are listed; prepareConnections applies
            ' the same filter to its pattern list.
            If iPattern.patternType < 10 Then
                ComboBoxEx2.Items.Add(iPattern.patternName)
            End If
        Next
        ViewportLayout1.Entities.Clear()
        drawConnectorDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem9.Text
    End Sub
    Private Sub ButtonItem10_Click(sender As Object, e As EventArgs) Handles ButtonItem10.Click
        ' The work is in the public prepareConnections, so the same setup can run without a button
        ' click.
        prepareConnections()
    End Sub

    Public Sub prepareConnections()
        ' The ";" at the start lets each name be searched as ";name;", which matches whole names
        ' only. Example: after A and AB are added, listNames is ";A;AB;"; a second A finds ";A;"
        ' and is skipped, while AB never matches ";A;". The result is that ComboBoxEx3 lists each
        ' connection name once, in first-seen order.
        Dim listNames As String = ";"
        ' Only TextBoxX3 stays visible among the text boxes, because the connector branch of the
        ' selection handler writes only to it.
        TextBoxX1.Visible = False
        TextBoxX2.Visible = False
        TextBoxX3.Visible = True
        TextBoxX4.Visible = False
        TextBoxX5.Visible = False
        TextBoxX6.Visible = False
        TextBoxX7.Visible = False
        TextBoxX8.Visible = False
        ComboBoxEx1.Visible = True
        ComboBoxEx2.Visible = True
        ComboBoxEx3.Visible = True
        ButtonX5.Visible = True
        ButtonX6.Visible = True
        ButtonX7.Visible = True
        LabelX1.Visible = False
        LabelX2.Visible = True
        LabelX3.Visible = False
        LabelX4.Visible = False
        LabelX5.Visible = False
        LabelX6.Visible = False
        LabelX7.Visible = False
        CheckBoxX1.Visible = False
        ButtonX3.Visible = False
        ButtonX4.Visible = False
        ' ComboBoxEx1 is reused here for pattern names instead of hole directions, which is why
        ' the connector branch of the handler writes a pattern name into it.
        ComboBoxEx1.Items.Clear()
        For Each iPattern As cncPatterns In cabCNCPatternList
            If iPattern.patternType < 10 Then
                ComboBoxEx1.Items.Add(iPattern.patternName)
            End If
        Next
        ComboBoxEx3.Items.Clear()
        For Each iConnection As cncConnections In cabCNCConnectionList
            If InStr(listNames, ";" & iConnection.connectionName & ";") = 0 Then
                ComboBoxEx3.Items.Add(iConnection.connectionName)
                listNames = listNames & iConnection.connectionName & ";"
            End If
        Next
        ' ComboBoxEx2 is emptied here and left empty by this method.
        ComboBoxEx2.Items.Clear()
        ' A connection is created only when the list is empty, named from ComboBoxEx3's current
        ' text. This keeps createConnection(0) valid for the selection handler; an existing first
        ' connection is kept when the view is opened again.
        If createConnection.Count = 0 Then
            createConnection.Add(New cncConnections(ComboBoxEx3.Text))
        End If
        ViewportLayout1.Entities.Clear()
        drawConnectionDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem10.Text
    End Sub


End Class
