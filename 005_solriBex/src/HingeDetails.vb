''' <summary>
''' Hinge library window; language.3 names its controls. Plain window: the controls stacked top to bottom.
''' </summary>
Public Class HingeDetails
    Inherits Form

    Friend WithEvents ButtonX1 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX5 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX9 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckBoxX1 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX4 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As New DevComponents.DotNetBar.LabelX

    Public Sub New()
        Me.Text = "HingeDetails"
        Me.StartPosition = FormStartPosition.CenterParent
        Dim y As Integer = 10
        ButtonX1.Name = "ButtonX1" : ButtonX1.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX1) : y += 30
        ButtonX5.Name = "ButtonX5" : ButtonX5.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX5) : y += 30
        ButtonX9.Name = "ButtonX9" : ButtonX9.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX9) : y += 30
        CheckBoxX1.Name = "CheckBoxX1" : CheckBoxX1.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX1) : y += 30
        LabelX4.Name = "LabelX4" : LabelX4.SetBounds(10, y, 300, 24) : Controls.Add(LabelX4) : y += 30
        LabelX5.Name = "LabelX5" : LabelX5.SetBounds(10, y, 300, 24) : Controls.Add(LabelX5) : y += 30
        LabelX7.Name = "LabelX7" : LabelX7.SetBounds(10, y, 300, 24) : Controls.Add(LabelX7) : y += 30
        Me.ClientSize = New Size(320, y + 10)
    End Sub

End Class
