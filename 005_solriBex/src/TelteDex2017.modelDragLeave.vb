' Stops Timer1 whenever a drag operation leaves the Model1 control.
Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private Sub model1_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Model1.DragLeave
        Timer1.Stop()
    End Sub
End Class
