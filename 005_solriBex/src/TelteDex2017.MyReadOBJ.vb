' Loads an OBJ file through Eyeshot's ReadOBJ reader and, once reading finishes, appends the
' resulting entities to the shared TelteDex2017.Model1 and sets TelteDex2017.objWorkDone, so other
' code can tell the import has ended.
Imports System.Globalization.CultureInfo
Imports System.Deployment.Application
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.SuperGrid
Imports System.IO.Compression
Imports System.Web
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Control
Imports devDept.Serialization
Imports devDept.Graphics.Rendering
Imports System.Windows.Forms
Imports System.Net.Http
Imports Newtonsoft.Json
Imports RestSharp
Imports ccThemeDevComp
Imports ccTheme
Imports DevComponents.DotNetBar.Controls


Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

End Class

Friend Class MyReadOBJ
    Inherits ReadOBJ
    Public Sub New(ByVal fileName As String)
        MyBase.New(fileName)
    End Sub

    Protected Overrides Sub WorkCompleted(ByVal viewportLayout As devDept.Eyeshot.Environment)
        Dim ents = Me.Entities
        ' Entities can be Nothing when nothing was read; the flag below is still set, so
        ' completion is signalled either way.
        If ents IsNot Nothing Then
            TelteDex2017.Model1.Entities.AddRange(ents)
        End If
        TelteDex2017.objWorkDone = True
    End Sub

End Class
