''' <summary>
''' Finds the catalogue pattern (cabCNCFreePatternList) an area names, by its name.
''' </summary>
Public Class AppearanceSearch
    Private ReadOnly searchName As String

    Public Sub New(patternName As String)
        searchName = patternName
    End Sub

    Public Function foundPartAppearance(pattern As cncFreePattern) As Boolean
        Return pattern.freePatternName = searchName
    End Function
End Class
