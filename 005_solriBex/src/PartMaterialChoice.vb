''' <summary>
''' The material choice of the part window (partDisplay.drawTexture): the combo texts split at the
''' description separator, and the filters that find each in its catalogue by the key before it.
''' </summary>
Public Class PartMaterialChoice
    Public board As String()   ' ComboBoxEx2
    Public veneerInside As String()   ' ComboBoxEx3
    Public veneerOutside As String()   ' ComboBoxEx4
    Public surfaceInside As String()   ' ComboBoxEx6
    Public surfaceOutside As String()   ' ComboBoxEx5
    Public edgeFront As String()   ' ComboBoxEx8
    Public edgeBack As String()   ' ComboBoxEx7
    Public edgeLeft As String()   ' ComboBoxEx9
    Public edgeRight As String()   ' ComboBoxEx10

    Private Shared Function key(parts As String()) As String
        If parts Is Nothing OrElse parts.Length = 0 Then Return ""
        Return parts(0).Trim()
    End Function

    Public Function matchesBoard(p As Panels) As Boolean
        Return p.panelName = key(board)
    End Function
    Public Function matchesSurfaceInside(s As Surfaces) As Boolean
        Return s.surfaceName = key(surfaceInside)
    End Function
    Public Function matchesSurfaceOutside(s As Surfaces) As Boolean
        Return s.surfaceName = key(surfaceOutside)
    End Function
    Public Function matchesVeneerInside(v As Veneers) As Boolean
        Return v.veneerName = key(veneerInside)
    End Function
    Public Function matchesVeneerOutside(v As Veneers) As Boolean
        Return v.veneerName = key(veneerOutside)
    End Function
    Public Function matchesEdgeLeft(e As Edges) As Boolean
        Return e.edgeName = key(edgeLeft)
    End Function
    Public Function matchesEdgeRight(e As Edges) As Boolean
        Return e.edgeName = key(edgeRight)
    End Function
    Public Function matchesEdgeBack(e As Edges) As Boolean
        Return e.edgeName = key(edgeBack)
    End Function
    Public Function matchesEdgeFront(e As Edges) As Boolean
        Return e.edgeName = key(edgeFront)
    End Function
End Class
