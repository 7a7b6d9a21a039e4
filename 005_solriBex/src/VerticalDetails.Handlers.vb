Imports DevComponents.DotNetBar

' The handlers of VerticalDetails' controls that the form declares and no code handled yet: the drawer and hinge
' pages (drawDrawerDetails, drawID 11; drawHingeDetails, drawID 12), set up like the other pages of ButtonItem1-10,
' and the buttons ButtonX1 and ButtonX3 to ButtonX7, as DrawerDetails' buttons of the same names and the pages'
' visible buttons call for.
Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drawer page: ComboBoxEx5 lists the drawer names and ComboBoxEx4 their "depth/height"
    ''' sizes, which is what ComboBoxEx5's handler reads back; ComboBoxEx1 and ComboBoxEx2 list the
    ''' hole directions and references the selection handler shows.
    ''' </summary>
    Private Sub ButtonItem11_Click(sender As Object, e As EventArgs) Handles ButtonItem11.Click
        holeFields({"cabinetsides", "drawerboxfront", "drawerboxbottom", "drawerboxback", "drawerfront"})
        ComboBoxEx5.Items.Clear()
        ComboBoxEx4.Items.Clear()
        For Each iDrawer As cncDrawers In cabCNCDrawersList
            If Not ComboBoxEx5.Items.Contains(iDrawer.drawerName) Then ComboBoxEx5.Items.Add(iDrawer.drawerName)
            Dim sizeText As String = iDrawer.drawerMinDepth & "/" & iDrawer.drawerMinHeight
            If Not ComboBoxEx4.Items.Contains(sizeText) Then ComboBoxEx4.Items.Add(sizeText)
        Next
        ViewportLayout1.Entities.Clear()
        drawDrawerDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem11.Text
    End Sub

    ''' <summary>
    ''' Hinge page: ComboBoxEx5 lists the hinge names and ComboBoxEx4 the hinge types, item i for
    ''' type i + 1 (the designer's items), which is what ComboBoxEx5's handler reads back;
    ''' ComboBoxEx1 and ComboBoxEx2 list the hole directions and references.
    ''' </summary>
    Private Sub ButtonItem12_Click(sender As Object, e As EventArgs) Handles ButtonItem12.Click
        holeFields({"cabinetsides", "front"})
        ComboBoxEx5.Items.Clear()
        ComboBoxEx4.Items.Clear()
        For Each typeItem In {ComboItem19, ComboItem20, ComboItem21, ComboItem22, ComboItem23, ComboItem24} : ComboBoxEx4.Items.Add(typeItem.Text) : Next
        For Each iHinge As cncHinges In cabCNCHingesList
            If Not ComboBoxEx5.Items.Contains(iHinge.hingeName) Then ComboBoxEx5.Items.Add(iHinge.hingeName)
        Next
        ViewportLayout1.Entities.Clear()
        drawHingeDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem12.Text
    End Sub

    ''' <summary>
    ''' On the drawer page the chosen "depth/height" goes into TextBoxX8 and TextBoxX7; on the
    ''' hinge page the chosen hinge type is remembered. Both redraw.
    ''' </summary>
    Private Sub ComboBoxEx4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx4.SelectedIndexChanged
        If drawID = 11 Then
            Dim splitCombo As String() = Split(ComboBoxEx4.Text, "/")
            If splitCombo.Length > 1 Then
                TextBoxX8.Text = splitCombo(0)
                TextBoxX7.Text = splitCombo(1)
            End If
            redrawAll()
        ElseIf drawID = 12 Then
            hingeTypeSelected = ComboBoxEx4.SelectedIndex
            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Shows the hole editors, the page's lists and its buttons, as prepareConnectors does, and
    ''' fills the hole fields' lists: the directions, as prepareConnectors lists them, and the
    ''' page's references.
    ''' </summary>
    Private Sub holeFields(references As String())
        For Each c As Control In {TextBoxX2, TextBoxX3, TextBoxX4, TextBoxX5, TextBoxX6, ComboBoxEx1, ComboBoxEx2, ComboBoxEx4, ComboBoxEx5, ButtonX3, ButtonX4, ButtonX5} : c.Visible = True : Next
        ButtonX6.Visible = False
        ButtonX7.Visible = False
        ComboBoxEx1.Items.Clear()
        ComboBoxEx1.Items.AddRange({"x+", "x-", "y+", "y-", "z+", "z-"})
        ComboBoxEx2.Items.Clear()
        ComboBoxEx2.Items.AddRange(references)
    End Sub

    ''' <summary>
    ''' The hole list the page edits: connector (drawID 9), drawer (11) or hinge (12); Nothing on
    ''' the other pages.
    ''' </summary>
    Private Function pageHoles() As List(Of cncHoles)
        If drawID = 9 Then Return createConnector
        If drawID = 11 Then Return createDrawer
        If drawID = 12 Then Return createHinge
        Return Nothing
    End Function

    ''' <summary>
    ''' Closes the dialog, as DrawerDetails' ButtonX1.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a hole to the page's holes, as DrawerDetails' ButtonX3: position, depth and diameter
    ''' from TextBoxX2 to X6, the direction from ComboBoxEx1 and, on the drawer and hinge pages, the
    ''' reference from ComboBoxEx2 (a drawer hole with CheckBoxX1 is also mirrored, + 20).
    ''' </summary>
    Private Sub ButtonX3_Click(sender As Object, e As EventArgs) Handles ButtonX3.Click
        If pageHoles() Is Nothing Then Exit Sub
        Dim d As Integer = Array.IndexOf({"x+", "x-", "y+", "y-", "z+", "z-"}, ComboBoxEx1.Text)
        Dim dirVec As New vec3DTC(If(d = 0, 1, If(d = 1, -1, 0)), If(d = 2, 1, If(d = 3, -1, 0)), If(d = 4, 1, If(d = 5, -1, 0)))
        Dim referenceID As Integer = If(drawID = 9, 0, Math.Max(0, ComboBoxEx2.Items.IndexOf(ComboBoxEx2.Text)))
        If drawID = 11 And CheckBoxX1.Checked Then referenceID += 20
        pageHoles().Add(New cncHoles(valFromString(TextBoxX2.Text), valFromString(TextBoxX3.Text), valFromString(TextBoxX4.Text), valFromString(TextBoxX5.Text), valFromString(TextBoxX6.Text), dirVec, If(d = 0, 1, 2), If(d = 1, 1, 0), referenceID))
        redrawAll()
    End Sub

    ''' <summary>
    ''' Removes the selected hole from the page's holes, as DrawerDetails' ButtonX4.
    ''' </summary>
    Private Sub ButtonX4_Click(sender As Object, e As EventArgs) Handles ButtonX4.Click
        If pageHoles() IsNot Nothing AndAlso holeSelected > -1 Then
            pageHoles().RemoveAt(holeSelected)
            holeSelected = -1
            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Saves the page into the hardware library, as DrawerDetails' ButtonX5: the connector holes
    ''' into the pattern chosen in ComboBoxEx2 (connectionFound), the connection under the name in
    ''' ComboBoxEx3, the drawer holes into the drawer of ComboBoxEx5 with the size in TextBoxX8/X7,
    ''' the hinge holes and type into the hinge of ComboBoxEx5. An entry not found is added.
    ''' </summary>
    Private Sub ButtonX5_Click(sender As Object, e As EventArgs) Handles ButtonX5.Click
        If drawID = 9 Then
            Dim patterns As List(Of cncPatterns) = cabCNCPatternList.Where(Function(p) p.patternType < 10).ToList()
            If connectionFound = -1 Then
                cabCNCPatternList.Add(New cncPatterns(ComboBoxEx2.Text))
                patterns.Add(cabCNCPatternList.Last)
                connectionFound = patterns.Count - 1
            End If
            patterns(connectionFound).patternHoles = New List(Of cncHoles)(createConnector)
        ElseIf drawID = 10 Then
            Dim i As Integer = cabCNCConnectionList.FindIndex(Function(c) c.connectionName = ComboBoxEx3.Text)
            If i = -1 Then
                cabCNCConnectionList.Add(New cncConnections(ComboBoxEx3.Text))
                i = cabCNCConnectionList.Count - 1
            End If
            cabCNCConnectionList(i).connectionPatterns = New List(Of cncPatterns)(createConnection(0).connectionPatterns)
            cabCNCConnectionList(i).connectionInsertPY = New List(Of Double)(createConnection(0).connectionInsertPY)
            cabCNCConnectionList(i).connectionInsertPYEval = New List(Of String)(createConnection(0).connectionInsertPYEval)
        ElseIf drawID = 11 Then
            Dim drawer As cncDrawers = cabCNCDrawersList.LastOrDefault(Function(c) c.drawerName = ComboBoxEx5.Text And c.drawerMinDepth = Val(TextBoxX8.Text) And c.drawerMinHeight = Val(TextBoxX7.Text))
            If drawer Is Nothing Then
                drawer = New cncDrawers(ComboBoxEx5.Text) With {.drawerMinDepth = Val(TextBoxX8.Text), .drawerMinHeight = Val(TextBoxX7.Text)}
                cabCNCDrawersList.Add(drawer)
            End If
            drawer.drawerHoles = New List(Of cncHoles)(createDrawer)
        ElseIf drawID = 12 Then
            Dim hinge As cncHinges = cabCNCHingesList.LastOrDefault(Function(c) c.hingeName = ComboBoxEx5.Text)
            If hinge Is Nothing Then
                hinge = New cncHinges(ComboBoxEx5.Text, ComboBoxEx5.Text, hingeTypeSelected + 1)
                cabCNCHingesList.Add(hinge)
            End If
            hinge.hingeType = hingeTypeSelected + 1
            hinge.hingeHoles = New List(Of cncHoles)(createHinge)
        Else
            Exit Sub
        End If
        saveHardware()
        loadHardware()
    End Sub

    ''' <summary>
    ''' Connection page (drawID 10, where ButtonX3 and ButtonX4 are hidden): adds the pattern chosen
    ''' in ComboBoxEx1 (patternFound) at the insert position in TextBoxX3.
    ''' </summary>
    Private Sub ButtonX6_Click(sender As Object, e As EventArgs) Handles ButtonX6.Click
        If drawID = 10 And patternFound > -1 Then
            createConnection(0).connectionPatterns.Add(cabCNCPatternList.Where(Function(p) p.patternType < 10).ToList()(patternFound))
            createConnection(0).connectionInsertPY.Add(valFromString(TextBoxX3.Text))
            createConnection(0).connectionInsertPYEval.Add(If(TextBoxX3.Text.StartsWith("="), TextBoxX3.Text, ""))
            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Connection page: removes the selected pattern (patternSelected) and its insert position.
    ''' </summary>
    Private Sub ButtonX7_Click(sender As Object, e As EventArgs) Handles ButtonX7.Click
        If drawID = 10 And patternSelected > -1 Then
            createConnection(0).connectionPatterns.RemoveAt(patternSelected)
            createConnection(0).connectionInsertPY.RemoveAt(patternSelected)
            createConnection(0).connectionInsertPYEval.RemoveAt(patternSelected)
            patternSelected = -1
            redrawAll()
        End If
    End Sub

End Class
