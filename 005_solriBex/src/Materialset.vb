''' <summary>
''' Window of the material sets: ListBox1 lists the sets of the material library (fillAll, called
''' again after every import); the labels and buttons carry the texts language.3 sets.
''' </summary>
Public Class Materialset
    Inherits Form

    Friend WithEvents ListBox1 As New ListBox
    Friend WithEvents ButtonX1 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX3 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX7 As New DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX17 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX18 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX19 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX20 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX21 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX22 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX23 As New DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX24 As New DevComponents.DotNetBar.LabelX

    Public Sub New()
        Me.Text = "Materialset"
        Me.StartPosition = FormStartPosition.CenterParent
        ListBox1.SetBounds(10, 10, 300, 200)
        Controls.Add(ListBox1)
        Dim y As Integer = 220
        For Each c As Control In {LabelX24, LabelX17, LabelX1, LabelX18, LabelX19, LabelX20, LabelX21, LabelX22, LabelX23, ButtonX1, ButtonX3, ButtonX7}
            c.SetBounds(10, y, 300, 24)
            Controls.Add(c)
            y += 30
        Next
        Me.ClientSize = New Size(320, y + 10)
    End Sub

    ''' <summary>
    ''' Lists every material set of the library by name.
    ''' </summary>
    Public Sub fillAll()
        ListBox1.Items.Clear()
        For Each ms As Materialsets In globalVars.cabMaterialsetList
            ListBox1.Items.Add(ms.materialName)
        Next
    End Sub
End Class
