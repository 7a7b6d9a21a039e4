''' <summary>
''' Asks for the four name fields (TextBoxX1 to TextBoxX4) under which a saved layout and its
''' picture (PictureBox1) are sent to the competition upload; ButtonX1 agrees (uploadRaldeNix).
''' </summary>
Public Class SHOPData
    Inherits Form

    Friend WithEvents PictureBox1 As New PictureBox
    Friend WithEvents LabelX1 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxX1 As New DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX2 As New DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX3 As New DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxX4 As New DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonX1 As New DevComponents.DotNetBar.ButtonX

    Public Sub New()
        Me.StartPosition = FormStartPosition.CenterScreen
        PictureBox1.SetBounds(12, 12, 400, 300)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        LabelX1.SetBounds(12, 318, 400, 40)
        Dim y As Integer = 364
        For Each pair In {Tuple.Create(CType(LabelX2, Control), CType(TextBoxX1, Control)), Tuple.Create(CType(LabelX3, Control), CType(TextBoxX2, Control)),
                          Tuple.Create(CType(LabelX4, Control), CType(TextBoxX3, Control)), Tuple.Create(CType(LabelX5, Control), CType(TextBoxX4, Control))}
            pair.Item1.SetBounds(12, y, 150, 22)
            pair.Item2.SetBounds(170, y, 242, 22)
            y += 28
        Next
        ButtonX1.SetBounds(337, y, 75, 26)
        ButtonX1.Text = "OK"
        Controls.AddRange({PictureBox1, LabelX1, LabelX2, LabelX3, LabelX4, LabelX5, TextBoxX1, TextBoxX2, TextBoxX3, TextBoxX4, ButtonX1})
        Me.ClientSize = New Size(424, y + 36)
    End Sub

    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        globalVars.uploadRaldeNix = True
        Me.Close()
    End Sub
End Class
