' The handlers of SettingsFront that no code handled yet, as SettingsArea does them: the chosen entry of the pick list goes
' into the value cell of the row that opened the list (DataGridView1_CellEnter), and CellValueChanged takes it from there;
' the value column's editing box gets a key filter, so the numeric cells refuse letters.
Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If DataGridView1.CurrentCell Is Nothing Or ListBox1.SelectedItem Is Nothing Then Exit Sub
        DataGridView1(1, DataGridView1.CurrentCell.RowIndex).Value = ListBox1.SelectedItem.ToString
    End Sub

    Private WithEvents txtmontant As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' The grid reuses one editing box for every cell: the filter is taken off before it is put on, so it runs once a key,
    ''' and only while a value (column 1) is edited.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        RemoveHandler CType(e.Control, DataGridViewTextBoxEditingControl).KeyPress, AddressOf txtmontant_keypress
        If DataGridView1.CurrentCell.ColumnIndex = 1 Then
            AddHandler CType(e.Control, DataGridViewTextBoxEditingControl).KeyPress, AddressOf txtmontant_keypress
        End If
    End Sub

    ''' <summary>
    ''' The name rows (listSettings 46 to 49: drawer, drawer list, hinge, handle material) take any text. Every other value
    ''' is a number as fillParameter reads it: digits, "," or ".", "-" (no handle, -1) and "/" (gap/Frontblende, the frame
    ''' divider, the drawer's extras); any other key but Backspace and the like is dropped.
    ''' </summary>
    Private Sub txtmontant_keypress(sender As Object, e As KeyPressEventArgs) Handles txtmontant.KeyPress
        Select Case DataGridView1(0, DataGridView1.CurrentCell.RowIndex).Value
            Case listSettings(46).nameSetting, listSettings(47).nameSetting, listSettings(48).nameSetting, listSettings(49).nameSetting
            Case Else
                If Not Char.IsControl(e.KeyChar) And InStr("0123456789,.-/", e.KeyChar) = 0 Then e.KeyChar = ChrW(0)
        End Select
    End Sub

End Class
