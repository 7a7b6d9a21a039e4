Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

    'Changed data
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
    End Sub

    'Changed cell / selected
    Private Sub DataGridView1_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If DataGridView1(0, e.RowIndex).Value Is Nothing Then Exit Sub ' Mono enters a row before its values are set (handle creation, Rows.Add): Settings_Load enters it once filled
        ' The area index is the first "_" part of hotspotSelected after "cubeArea" is removed,
        ' e.g. "cubeArea3_x" gives "3_x" and area 3; Val yields 0 for a non-numeric part, so area
        ' 0 is used then.
        Dim varW() As String = Split(Replace(hotspotSelected, "cubeArea", ""), "_")
        Dim currentArea As cabArea = cabParameterList(cabParameterActive).cabAreaList(CInt(Val(varW(0))))
        ' Both filter controls are hidden first, so only the free pattern branch shows them again.
        CheckedListBox1.Visible = False
        ComboBox1.Visible = False

        If DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(68).nameSetting Then   'Apply selection vs click
            ListBox1.Left = RichTextBox1.Left
            ListBox1.Width = RichTextBox1.Width
            ListBox1.Top = RichTextBox1.Top
            ListBox1.Height = RichTextBox1.Height
            RichTextBox1.Visible = False
            ' The click behaviour list is refilled and shown only when startPelraTo is False,
            ' copying the items of TelteDex2017.ComboBoxItem16.
            If startPelraTo = False Then
                ListBox1.Items.Clear()
                For Each strV In TelteDex2017.ComboBoxItem16.Items
                    ListBox1.Items.Add(strV)
                Next
                ListBox1.Visible = True
            End If
        ElseIf DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(69).nameSetting And cabMath.checkVersionOK(202047) Then  'Load automatically selected settings
            ListBox1.Left = RichTextBox1.Left
            ListBox1.Width = RichTextBox1.Width
            ListBox1.Top = RichTextBox1.Top
            ListBox1.Height = RichTextBox1.Height
            RichTextBox1.Visible = False
            ListBox1.Items.Clear()
            ' With an empty family name the list is shown empty; otherwise it lists every drawer
            ' whose family name equals that cell's text.
            If DataGridView1.Item(1, idNameDrawerFamily).Value <> "" Then
                Dim drawersMatchF As List(Of cncDrawers) = cabCNCDrawersList.Where(Function(a) a.drawerFamilyName = DataGridView1.Item(1, idNameDrawerFamily).Value).ToList
                If drawersMatchF.Count > 0 Then
                    For Each drawerA In drawersMatchF
                        ListBox1.Items.Add(drawerA.drawerName)
                    Next
                End If
            End If
            ListBox1.Visible = True
        ElseIf cabMath.checkVersionOK(202511) Then  'Connections
            If DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(70).nameSetting And cabMath.checkVersionOK(202511) Then  'Connections
                ListBox1.Left = RichTextBox1.Left
                ListBox1.Width = RichTextBox1.Width
                ListBox1.Top = RichTextBox1.Top
                ListBox1.Height = RichTextBox1.Height
                RichTextBox1.Visible = False
                ListBox1.Items.Clear()
                ' The leading empty entry lets the user pick no connection.
                ListBox1.Items.Add("")
                ' Only named connections whose connectionValidFrom is 10 or lower are offered.
                Dim connectionsMatch As List(Of cncConnections) = cabCNCConnectionList.Where(Function(a) a.connectionValidFrom <= 10 And a.connectionName <> "").ToList
                If connectionsMatch.Count > 0 Then
                    For Each drawerC In connectionsMatch
                        ListBox1.Items.Add(drawerC.connectionName)
                    Next
                End If
                ListBox1.Visible = True
            ElseIf DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(71).nameSetting And cabMath.checkVersionOK(202533) Then  'Free pattern
                CheckedListBox1.Left = RichTextBox1.Left
                CheckedListBox1.Width = RichTextBox1.Width
                CheckedListBox1.Top = RichTextBox1.Top
                CheckedListBox1.Height = RichTextBox1.Height
                RichTextBox1.Visible = False
                ListBox1.Visible = False

                CheckedListBox1.Items.Clear()
                If cabCNCFreePatternList.Count > 0 Then
                    For Each freePatternC In cabCNCFreePatternList
                        ' A pattern already present in the current area's freePatterns is added
                        ' pre-checked.
                        Dim had As Boolean = False
                        Dim davorMatches As List(Of cncFreePattern) = currentArea.cabAreaParameters.freePatterns.Where(Function(a) a.freePatternName = freePatternC.freePatternName).ToList
                        If davorMatches.Count > 0 Then had = True

                        ' A pattern is listed when its type equals the type filter or the filter
                        ' is empty; with startPelraTo True, types starting with "SCHLOSS" (any case)
                        ' are left out. ComboBox1.Text is read here, before the combo box is
                        ' refilled below.
                        If (freePatternC.freePatternType = ComboBox1.Text Or ComboBox1.Text = "") And (startPelraTo = False Or freePatternC.freePatternType.ToUpper.StartsWith("SCHLOSS") = False) Then
                            CheckedListBox1.Items.Add(freePatternC.freePatternName, had)
                        End If
                    Next
                End If

                'Fill combobox1
                Dim freePatternStringsVAll() As String = Split(INI.Lesen("Design", "FreePattern", iniTelteDex), ";")
                ' The filter choices come from the semicolon-separated FreePattern entry of the
                ' INI file, after a blank entry meaning no filter.
                ComboBox1.Items.Clear()
                ComboBox1.Items.Add("")
                For freePI As Integer = 0 To freePatternStringsVAll.Length - 1
                    ComboBox1.Items.Add(freePatternStringsVAll(freePI))
                Next

                CheckedListBox1.Visible = True
                ComboBox1.Visible = True
            Else
                ' Any other row shows the description text box instead of a list.
                RichTextBox1.Visible = True
                ListBox1.Visible = False
            End If
        Else
            RichTextBox1.Visible = True
            ListBox1.Visible = False
        End If

        ' The cabinet is redrawn on every cell entry, whichever branch ran.
        drawCabinet()
    End Sub

    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fillList()
        ' Adding, deleting and reordering are turned off so the rows filled above keep the
        ' positions the index-based lookups rely on.
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = False
        If DataGridView1.CurrentCell IsNot Nothing Then DataGridView1_CellEnter(DataGridView1, New DataGridViewCellEventArgs(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex))
    End Sub

    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        ' Cancel closes without calling fillParameter, so edits in the grid are not applied.
        Me.Close()
    End Sub

    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        ' Values are applied before closing; the form is closed only after fillParameter returns.
        fillParameter()
        Me.Close()
    End Sub
End Class
