' Builds small cabinet scenes in the Eyeshot viewport and keeps the settings grid in step with its
' helper controls. The three drawing methods add 19-thick panels as Aqua boxes on layer 0 and tag
' each with a partDetails name. Each then adds a red arrow at the panel edge or joint in question
' and sets the camera; none of them clears ViewportLayout1 first. Column-1 grid edits go through a
' key filter that, for a set of flag rows, commits one allowed character and redraws the cabinet.
' The list, checked-list and combo handlers either copy picks into fixed grid rows offset from
' idNameDrawerFamily or rebuild the free-pattern checklist for the selected area.
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Geometry
Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

#Region "CNC"
    ''top drill in front
    Private Sub drawOverlapHorizontalTopback()
        ' CreateBox starts at the origin and Translate moves its minimum corner, so this top spans
        ' x 250..1500 and z 981..1000. At 600 deep it extends 100 further along Y than the
        ' 500-deep panels below it.
        Dim box = Mesh.CreateBox(1250, 600, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 250)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 750)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ' The arrow starts at y 610, just past the 600-deep top's edge, and points +Y. Its z of
        ' 990 sits inside the top's 981..1000 thickness.
        Dim arrowMesh = Mesh.CreateArrow(New Point3D(750, 610, 990), New Vector3D(0, 1, 0), 20, 180, 30, 50, 12, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrowMesh, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Bottom)

    End Sub

    ''ms through horizontal bottom front
    Private Sub drawmsThroughTop()
        ' The top is split into x 250..1231 and x 1250..1500. This leaves a 19-wide gap at x
        ' 1231..1250, which the 19-wide ms panel added below fills, so that panel runs through the
        ' top.
        Dim box = Mesh.CreateBox(981, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(1250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 250)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 750)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        ' This vertical panel spans z 750..1000, so it reaches the top's upper face through the
        ' gap.
        box = Mesh.CreateBox(19, 500, 250, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(1231, 0, 750)
        box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        ' The arrow sits at x 1250 on the ms panel's outer face and starts 250 before the panels
        ' at y -250, pointing +Y toward them. Its z of 990 is within the top's thickness.
        Dim arrowMesh = Mesh.CreateArrow(New Point3D(1250, -250, 990), New Vector3D(0, 1, 0), 20, 180, 30, 50, 12, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrowMesh, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Dimetric)

    End Sub

    Private Sub drawmsThroughBottom()
        ' This mirrors drawmsThroughTop. The bottom is split into x 250..1231 and x 1250..1500,
        ' and the ms panel at z 0..250 fills the 19-wide gap between them.
        Dim box = Mesh.CreateBox(981, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(1250, 0, 0)
        box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 981)
        box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 250)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(1250, 500, 19, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(250, 0, 750)
        box.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        box = Mesh.CreateBox(19, 500, 250, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.Sharp)
        box.Translate(1231, 0, 0)
        box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        ' A z of 10 lies inside the bottom's 0..19 thickness, matching the joint the arrow marks.
        Dim arrowMesh = Mesh.CreateArrow(New Point3D(1250, -250, 10), New Vector3D(0, 1, 0), 20, 180, 30, 50, 12, Mesh.natureType.RichSmooth, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(arrowMesh, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Top)

    End Sub

#End Region
    ''' <summary>
    ''' This is a WithEvents field, so its KeyPress reaches txtmontant_keypress through the Handles
    ''' clause whenever it refers to a control.
    ''' </summary>
    Private WithEvents txtmontant As DataGridViewTextBoxEditingControl

    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        ' Editing in column 1 attaches the key filter to the editing control the grid supplies.
        ' For other columns the detach is attempted on txtmontant, and any exception from that
        ' call is swallowed.
        If DataGridView1.CurrentCell.ColumnIndex = 1 Then
            AddHandler CType(e.Control, DataGridViewTextBoxEditingControl).KeyPress, AddressOf txtmontant_keypress
        Else
            Try
                RemoveHandler txtmontant.KeyPress, AddressOf txtmontant_keypress
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub txtmontant_keypress(sender As Object, e As KeyPressEventArgs) Handles txtmontant.KeyPress
        Dim lAllowedChars As String = ""
        Dim setIndex As Integer = -1

        ' Rows 1123, 1124, 1125 and 261 accept only 0 or 1, and so does the row whose column-0
        ' name equals listSettings(40).nameSetting. Row 110 accepts 1 or 2, and every other row
        ' accepts digits, comma and period. setIndex stays -1 unless the listSettings(40) name
        ' matches, and since no row index is -1, it only takes part in the check below in that
        ' case.
        If DataGridView1.CurrentCell.RowIndex = 1123 Then
            lAllowedChars = "01" 'text
        ElseIf DataGridView1.CurrentCell.RowIndex = 1124 Then
            lAllowedChars = "01" 'datum
        ElseIf DataGridView1(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(40).nameSetting Then
            lAllowedChars = "01" 'datum
            setIndex = DataGridView1.CurrentCell.RowIndex
        ElseIf DataGridView1.CurrentCell.RowIndex = 1125 Then
            lAllowedChars = "01" 'datum
        ElseIf DataGridView1.CurrentCell.RowIndex = 261 Then
            lAllowedChars = "01" 'driverType
        ElseIf DataGridView1.CurrentCell.RowIndex = 110 Then
            lAllowedChars = "12" 'create parts ncam
        Else
            lAllowedChars = "0123456789,."
        End If
        ' Filtering only happens when the row is 190, 261, 1123, 1124, 1125 or setIndex; keys in
        ' any other row pass through unchanged. Row 190, for example, uses the digits-comma-period
        ' set unless its name matches listSettings(40).
        If Not (Not DataGridView1.CurrentCell.RowIndex = 190 And
            Not DataGridView1.CurrentCell.RowIndex = 261 And
            Not DataGridView1.CurrentCell.RowIndex = 1125 And
            Not DataGridView1.CurrentCell.RowIndex = 1124 And
            Not DataGridView1.CurrentCell.RowIndex = setIndex And
            Not DataGridView1.CurrentCell.RowIndex = 1123) Then
            ' InStr returns 0 when the key is not in the set, and Chr(0) cancels the key. For
            ' example, 'x' typed in row 261 is dropped.
            If InStr(lAllowedChars, e.KeyChar) = 0 Then
                e.KeyChar = Chr(0)
            Else
                ' An allowed key replaces the whole cell value and commits the edit at once, so
                ' one keystroke sets a flag. Example: if row 261 holds "0", pressing '1' sets it
                ' to "1", ends the edit and calls drawCabinet; pressing '0' only ends the edit.
                If DataGridView1.CurrentCell.Value <> (e.KeyChar) Then
                    DataGridView1.CurrentCell.Value = (e.KeyChar)
                    DataGridView1.EndEdit()
                    drawCabinet()
                Else
                    DataGridView1.EndEdit()
                End If
            End If
        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' The current row's column-0 name chooses the target row: idNameDrawerFamily, +1 or +2, in
        ' column 1, which need not be the current row. When no name matches, the grid is left
        ' untouched.
        Select Case DataGridView1(0, DataGridView1.CurrentCell.RowIndex).Value
            Case listSettings(68).nameSetting
                DataGridView1(1, idNameDrawerFamily).Value = ListBox1.SelectedItem
            Case listSettings(69).nameSetting
                DataGridView1(1, idNameDrawerFamily + 1).Value = ListBox1.SelectedItem
            Case listSettings(70).nameSetting
                DataGridView1(1, idNameDrawerFamily + 2).Value = ListBox1.SelectedItem
        End Select
    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Select Case DataGridView1(0, DataGridView1.CurrentCell.RowIndex).Value
            Case listSettings(71).nameSetting
                ' Only the number of items checked at the moment the selection changes is stored,
                ' in the row three past idNameDrawerFamily.
                DataGridView1(1, idNameDrawerFamily + 3).Value = CheckedListBox1.CheckedItems.Count
        End Select
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' For a hotspotSelected value such as "cubeArea2_5", removing "cubeArea" and splitting on
        ' "_" gives "2" and "5", and Val takes 2 as the area index. Split always returns at least
        ' one element, and Val gives 0 for text that does not start with a number.
        Dim splitNumbers() As String = Split(Replace(hotspotSelected, "cubeArea", ""), "_")
        Dim areaNumber As Integer = Val(splitNumbers(0))
        Dim currentArea As cabArea = cabParameterList(cabParameterActive).cabAreaList(areaNumber)
        Dim selectedFreePattern As List(Of cncFreePattern)
        ' When cabCNCFreePatternList is empty, the checklist is not cleared and keeps its previous
        ' items.
        If cabCNCFreePatternList.Count > 0 Then
            CheckedListBox1.Items.Clear()
            For Each freePattern As cncFreePattern In cabCNCFreePatternList
                Dim checked As Boolean = False
                ' A pattern is pre-checked when the current area already holds a free pattern with
                ' the same name; the match is made on name alone.
                selectedFreePattern = (From f In currentArea.cabAreaParameters.freePatterns Where f.freePatternName = freePattern.freePatternName).ToList
                If selectedFreePattern.Count > 0 Then checked = True
                ' An empty combo text shows every type. When startPelraTo is set, types starting
                ' with "SCHLOSS" in any case are hidden.
                If (freePattern.freePatternType = ComboBox1.Text Or ComboBox1.Text = "") And (Not startPelraTo Or Not freePattern.freePatternType.ToUpper.StartsWith("SCHLOSS")) Then
                    ' Items are added by pattern name, together with the checked state found
                    ' above.
                    CheckedListBox1.Items.Add(freePattern.freePatternName, checked)
                End If
            Next

        End If
    End Sub
End Class
