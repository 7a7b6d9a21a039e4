' The handler of SettingsFront's pick list that no code handled yet, as SettingsArea does it: the chosen entry goes into
' the value cell of the row that opened the list (DataGridView1_CellEnter), and CellValueChanged takes it from there.
Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If DataGridView1.CurrentCell Is Nothing Or ListBox1.SelectedItem Is Nothing Then Exit Sub
        DataGridView1(1, DataGridView1.CurrentCell.RowIndex).Value = ListBox1.SelectedItem.ToString
    End Sub

End Class
