Partial Public Class FreePattern

    ''' <summary>
    ''' Full rebuild of the pattern scene, as in the other hardware windows: clear, then draw.
    ''' </summary>
    Public Sub redrawAll()
        ViewportLayout1.Entities.Clear()
        drawHingeDetails()
    End Sub

    ''' <summary>
    ''' Rebuilds and repaints the scene after a value was typed, as the other hardware windows do.
    ''' </summary>
    Public Sub takeTextFromTextBox(ByVal valFromText As Double)
        redrawAll()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub
End Class
