''' <summary>
''' Names of one single part (cabIndividualPartsList record) and the catalogue filters that find
''' its board, edges and part type (cabDrawing.drawEinzelteil).
''' </summary>
Public Class IndividualPartFilter
    Public einzelName As String
    Public einzelEdgeL As String
    Public einzelEdgeO As String
    Public einzelEdgeR As String
    Public einzelEdgeU As String

    ''' <summary>Starts with the names of the previous record (or empty ones).</summary>
    Public Sub New(previous As IndividualPartFilter)
        If previous IsNot Nothing Then
            einzelName = previous.einzelName
            einzelEdgeL = previous.einzelEdgeL
            einzelEdgeO = previous.einzelEdgeO
            einzelEdgeR = previous.einzelEdgeR
            einzelEdgeU = previous.einzelEdgeU
        End If
    End Sub

    Public Function matchesPanel(p As Panels) As Boolean
        Return p.panelName = einzelName
    End Function
    Public Function matchesEdgeL(e As Edges) As Boolean
        Return e.edgeName = einzelEdgeL
    End Function
    Public Function matchesEdgeO(e As Edges) As Boolean
        Return e.edgeName = einzelEdgeO
    End Function
    Public Function matchesEdgeR(e As Edges) As Boolean
        Return e.edgeName = einzelEdgeR
    End Function
    Public Function matchesEdgeU(e As Edges) As Boolean
        Return e.edgeName = einzelEdgeU
    End Function
    Public Function matchesPartType(pt As PartTypes) As Boolean
        Return pt.partTypeName = einzelName
    End Function
End Class
