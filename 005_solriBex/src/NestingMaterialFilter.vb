''' <summary>
''' The board material of a nesting export (partDisplay.writeBetternestMat) and the filter that
''' finds it in the board catalogue.
''' </summary>
Public Class NestingMaterialFilter
    Public materialName As String

    Public Function matchesMaterial(p As Panels) As Boolean
        Return p.panelName = materialName
    End Function
End Class
