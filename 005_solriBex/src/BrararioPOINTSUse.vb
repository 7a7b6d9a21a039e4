''' <summary>
''' Asks whether points are used for an export (changeVarsUI.handleGoOnly): Label1 points
''' available, Label5 points needed; Button3 (yes) sets usePOINTSyn to "y", Button2 (no) leaves it.
''' </summary>
Public Class BrararioPOINTSUse
    Inherits Form

    Friend WithEvents Label1 As New Label
    Friend WithEvents Label2 As New Label
    Friend WithEvents Label3 As New Label
    Friend WithEvents Label5 As New Label
    Friend WithEvents Label6 As New Label
    Friend WithEvents Label7 As New Label
    Friend WithEvents Label8 As New Label
    Friend WithEvents Label9 As New Label
    Friend WithEvents LinkLabel1 As New LinkLabel
    Friend WithEvents Button2 As New Button
    Friend WithEvents Button3 As New Button

    Public Sub New()
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True
        Dim y As Integer = 12
        For Each l As Control In {Label1, Label2, Label3, Label5, Label6, Label7, Label8, Label9, LinkLabel1}
            l.SetBounds(12, y, 360, 20)
            y += 24
        Next
        Button3.SetBounds(216, y, 75, 26)
        Button2.SetBounds(297, y, 75, 26)
        Controls.AddRange({Label1, Label2, Label3, Label5, Label6, Label7, Label8, Label9, LinkLabel1, Button2, Button3})
        Me.ClientSize = New Size(384, y + 36)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        globalVars.usePOINTSyn = "y"
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        globalVars.usePOINTSyn = "n"
        Me.Close()
    End Sub
End Class
