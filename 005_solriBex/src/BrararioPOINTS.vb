''' <summary>
''' Window for topping up points: Label2 asks for the code, TextBox1 takes it, Button1 closes it.
''' It is shown without waiting (Show), so the export that asked for points is not held up.
''' </summary>
Public Class BrararioPOINTS
    Inherits Form

    Friend WithEvents Label2 As New Label
    Friend WithEvents TextBox1 As New TextBox
    Friend WithEvents Button1 As New Button

    Public Sub New()
        Me.Text = "BrararioPOINTS"
        Me.StartPosition = FormStartPosition.CenterScreen
        Label2.SetBounds(12, 12, 360, 20)
        TextBox1.SetBounds(12, 36, 360, 22)
        Button1.SetBounds(297, 66, 75, 26)
        Button1.Text = "OK"
        Controls.AddRange({Label2, TextBox1, Button1})
        Me.ClientSize = New Size(384, 102)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
