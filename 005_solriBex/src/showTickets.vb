''' <summary>
''' List and entry window used for the start-file choice (ListBox1, the choice goes to Label1) and
''' for a hotline ticket (TextBox1 contact, RichTextBox1 text). Button1 closes it with OK.
''' </summary>
Public Class showTickets
    Inherits Form

    Friend WithEvents Label1 As New Label
    Friend WithEvents ComboBox1 As New ComboBox
    Friend WithEvents TextBox1 As New TextBox
    Friend WithEvents RichTextBox1 As New RichTextBox
    Friend WithEvents ListBox1 As New ListBox
    Friend WithEvents Button1 As New Button

    Public Sub New()
        Me.StartPosition = FormStartPosition.CenterScreen
        Label1.SetBounds(12, 12, 400, 20)
        ComboBox1.SetBounds(12, 36, 400, 22)
        TextBox1.SetBounds(12, 62, 400, 22)
        RichTextBox1.SetBounds(12, 88, 400, 200)
        ListBox1.SetBounds(12, 88, 400, 200)
        ListBox1.Visible = False
        Button1.SetBounds(337, 296, 75, 26)
        Button1.DialogResult = DialogResult.OK
        Controls.AddRange({Label1, ComboBox1, TextBox1, RichTextBox1, ListBox1, Button1})
        Me.ClientSize = New Size(424, 332)
        Me.AcceptButton = Button1
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedItem IsNot Nothing Then Label1.Text = ListBox1.SelectedItem.ToString
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
