''' <summary>
''' Settings of the verticals; language.3 names its buttons. Plain window: the controls stacked top to bottom.
''' </summary>
Public Class SettingsVerticals
    Inherits Form

    Friend WithEvents ButtonX1 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX2 As New DevComponents.DotNetBar.ButtonX

    Public Sub New()
        Me.Text = "SettingsVerticals"
        Me.StartPosition = FormStartPosition.CenterParent
        Dim y As Integer = 10
        ButtonX1.Name = "ButtonX1" : ButtonX1.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX1) : y += 30
        ButtonX2.Name = "ButtonX2" : ButtonX2.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX2) : y += 30
        Me.ClientSize = New Size(320, y + 10)
    End Sub

End Class
