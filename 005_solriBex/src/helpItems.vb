''' <summary>
''' Help document entry whose part name is always stored wrapped in semicolons.
''' </summary>
Public Class helpItems
    Public id As Integer
    Public partName As String
    Public docType As String
    Public docTitle As String
    Public docLink As String


    Public Sub New(ByVal idIN As Integer, ByVal partNameIN As String, ByVal docTitleIN As String, ByVal docTypeIN As String, ByVal docLinkIN As String)
        id = idIN
        partName = partNameIN
        docType = docTypeIN
        docTitle = docTitleIN
        docLink = docLinkIN

        ' Adds a missing semicolon at each end, so "door" becomes ";door;". An empty name becomes
        ' a single ";" because after the first step it already ends with one. A Nothing name
        ' throws here.
        If partName.StartsWith(";") = False Then partName = ";" & partName
        If partName.EndsWith(";") = False Then partName = partName & ";"
    End Sub
End Class
