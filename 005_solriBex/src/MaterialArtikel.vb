''' <summary>
''' Article data of a material; language.3 names its controls. Plain window: the controls stacked top to bottom.
''' </summary>
Public Class MaterialArtikel
    Inherits Form

    Friend WithEvents ButtonX1 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX3 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckBoxX1 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX2 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX3 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX4 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX5 As New DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX24 As New DevComponents.DotNetBar.LabelX

    Public Sub New()
        Me.Text = "MaterialArtikel"
        Me.StartPosition = FormStartPosition.CenterParent
        Dim y As Integer = 10
        ButtonX1.Name = "ButtonX1" : ButtonX1.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX1) : y += 30
        ButtonX3.Name = "ButtonX3" : ButtonX3.SetBounds(10, y, 300, 24) : Controls.Add(ButtonX3) : y += 30
        CheckBoxX1.Name = "CheckBoxX1" : CheckBoxX1.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX1) : y += 30
        CheckBoxX2.Name = "CheckBoxX2" : CheckBoxX2.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX2) : y += 30
        CheckBoxX3.Name = "CheckBoxX3" : CheckBoxX3.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX3) : y += 30
        CheckBoxX4.Name = "CheckBoxX4" : CheckBoxX4.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX4) : y += 30
        CheckBoxX5.Name = "CheckBoxX5" : CheckBoxX5.SetBounds(10, y, 300, 24) : Controls.Add(CheckBoxX5) : y += 30
        LabelX1.Name = "LabelX1" : LabelX1.SetBounds(10, y, 300, 24) : Controls.Add(LabelX1) : y += 30
        LabelX2.Name = "LabelX2" : LabelX2.SetBounds(10, y, 300, 24) : Controls.Add(LabelX2) : y += 30
        LabelX3.Name = "LabelX3" : LabelX3.SetBounds(10, y, 300, 24) : Controls.Add(LabelX3) : y += 30
        LabelX4.Name = "LabelX4" : LabelX4.SetBounds(10, y, 300, 24) : Controls.Add(LabelX4) : y += 30
        LabelX5.Name = "LabelX5" : LabelX5.SetBounds(10, y, 300, 24) : Controls.Add(LabelX5) : y += 30
        LabelX7.Name = "LabelX7" : LabelX7.SetBounds(10, y, 300, 24) : Controls.Add(LabelX7) : y += 30
        LabelX8.Name = "LabelX8" : LabelX8.SetBounds(10, y, 300, 24) : Controls.Add(LabelX8) : y += 30
        LabelX24.Name = "LabelX24" : LabelX24.SetBounds(10, y, 300, 24) : Controls.Add(LabelX24) : y += 30
        Me.ClientSize = New Size(320, y + 10)
    End Sub

End Class
