''' <summary>
''' Material picker: ListView1 lists the materials with their images (fillViewportMaterialNeu). Plain window: the controls stacked top to bottom.
''' </summary>
Public Class MaterialSelection
    Inherits Form

    Friend WithEvents ListView1 As New ListView

    Public Sub New()
        Me.Text = "MaterialSelection"
        Me.StartPosition = FormStartPosition.CenterParent
        Dim y As Integer = 10
        ListView1.Name = "ListView1" : ListView1.SetBounds(10, y, 300, 24) : Controls.Add(ListView1) : y += 30
        Me.ClientSize = New Size(320, y + 10)
    End Sub

End Class
