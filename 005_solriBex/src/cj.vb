''' <summary>
''' Names of one single part (cabIndividualPartsList record) and the catalogue filters that find
''' its board, edges and part type (cabDrawing.drawEinzelteil).
''' </summary>
Public Class cj
    Public einzelName As String
    Public einzelEdgeL As String
    Public einzelEdgeO As String
    Public einzelEdgeR As String
    Public einzelEdgeU As String

    ''' <summary>Starts with the names of the previous record (or empty ones).</summary>
    Public Sub New(previous As cj)
        If previous IsNot Nothing Then
            einzelName = previous.einzelName
            einzelEdgeL = previous.einzelEdgeL
            einzelEdgeO = previous.einzelEdgeO
            einzelEdgeR = previous.einzelEdgeR
            einzelEdgeU = previous.einzelEdgeU
        End If
    End Sub

    Public Function paneLstfi(p As Panels) As Boolean
        Return p.panelName = einzelName
    End Function
    Public Function ediLstfi(e As Edges) As Boolean
        Return e.edgeName = einzelEdgeL
    End Function
    Public Function ediOstfi(e As Edges) As Boolean
        Return e.edgeName = einzelEdgeO
    End Function
    Public Function ediRstfi(e As Edges) As Boolean
        Return e.edgeName = einzelEdgeR
    End Function
    Public Function ediUstfi(e As Edges) As Boolean
        Return e.edgeName = einzelEdgeU
    End Function
    Public Function parType(pt As PartTypes) As Boolean
        Return pt.partTypeName = einzelName
    End Function
End Class
