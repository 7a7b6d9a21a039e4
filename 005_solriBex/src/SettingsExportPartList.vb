''' <summary>
''' Options of the part-list export; language.3 names its controls. Plain window: the controls stacked top to bottom.
''' </summary>
Public Class SettingsExportPartList
    Inherits Form

    Friend WithEvents ButtonX2 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX3 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX4 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX6 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckBoxX1 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX2 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX3 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX4 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX5 As New DevComponents.DotNetBar.Controls.CheckBoxX

    Public Sub New()
        Me.Text = "SettingsExportPartList"
        Me.StartPosition = FormStartPosition.CenterParent
        Dim y As Integer = 10
        ButtonX2.Name = "ButtonX2" : ButtonX2.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX2) : y += 30
        ButtonX3.Name = "ButtonX3" : ButtonX3.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX3) : y += 30
        ButtonX4.Name = "ButtonX4" : ButtonX4.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX4) : y += 30
        ButtonX6.Name = "ButtonX6" : ButtonX6.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX6) : y += 30
        CheckBoxX1.Name = "CheckBoxX1" : CheckBoxX1.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX1) : y += 30
        CheckBoxX2.Name = "CheckBoxX2" : CheckBoxX2.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX2) : y += 30
        CheckBoxX3.Name = "CheckBoxX3" : CheckBoxX3.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX3) : y += 30
        CheckBoxX4.Name = "CheckBoxX4" : CheckBoxX4.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX4) : y += 30
        CheckBoxX5.Name = "CheckBoxX5" : CheckBoxX5.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX5) : y += 30
        Me.ClientSize = New Size(320, y + 10)
    End Sub

End Class
