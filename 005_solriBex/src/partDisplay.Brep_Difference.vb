Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Drawing

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    Private Sub Brep_Difference(ByRef pb As Brep, ByVal pbc As Brep)
        Try
            ' The cutter is added before subtracting, so it stays visible even if the subtraction
            ' fails.
            Me.ViewportLayout1Detail.Entities.Add(pbc, Me.ViewportLayout1Detail.Layers(0).Name, Color.Green)
            ' An empty result makes First throw, and that error lands in the message box.
            pb = Brep.Difference(pb, pbc).First()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
