' Applies a cubic-mapped edge texture to a mesh only when renderStateID is 4, turning XY/YX parts
' a quarter turn for the mapping and back afterwards.
Imports System.Data.OleDb
Imports DevComponents.DotNetBar.Metro
Imports RestSharp
Imports DevComponents.WinForms
Imports DevComponents
Imports System.EventArgs
Imports ccNcadRemote
Imports devDept

Partial Public Class TelteDex2017
    Inherits MetroForm


    Private Sub pmAdd_ApplyMaterial(ByVal pmAdd As Eyeshot.Entities.Mesh, ByVal edgeTexture As String, ByVal partOrientation As String)      'Material aufbringen
        If renderStateID = 4 Then
            If partOrientation = "XY" Or partOrientation = "YX" Then            'bei XY muessen bei tripex die Kanten gedreht werden
                ' Rotates 90 degrees about an axis through the origin along negative Y, so the
                ' texture is mapped in the turned frame.
                pmAdd.Rotate(Math.PI / 2, New Geometry.Point3D(0, 0, 0), New Geometry.Point3D(0, -1, 0))
            End If
            Dim setData As String
            Dim edgeScale As Integer = 10

            setData = INI.Lesen("Display", "EdgeScale", iniTelteDex)
            ' Val yields 0 for empty or non-numeric text, so such values keep the default scale of
            ' 10.
            If Val(setData) > 0 Then
                edgeScale = Val(setData)
            End If
            pmAdd.ApplyMaterial(edgeTexture, Eyeshot.textureMappingType.Cubic, edgeScale, edgeScale)
            If partOrientation = "XY" Or partOrientation = "YX" Then            'bei XY muessen bei tripex die Kanten gedreht werden
                ' Undoes the rotation after mapping, returning the mesh to its original pose.
                pmAdd.Rotate(-Math.PI / 2, New Geometry.Point3D(0, 0, 0), New Geometry.Point3D(0, -1, 0))
            End If
        End If
    End Sub

End Class
