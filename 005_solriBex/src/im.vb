''' <summary>
''' The board material of a nesting export (partDisplay.writeBetternestMat) and the filter that
''' finds it in the board catalogue.
''' </summary>
Public Class im
    Public bpm As String

    Public Function bpn(p As Panels) As Boolean
        Return p.panelName = bpm
    End Function
End Class
