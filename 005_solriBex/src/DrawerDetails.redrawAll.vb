Partial Public Class DrawerDetails

    ''' <summary>
    ''' Full rebuild of the drawer scene, as in the other hardware windows: clear, then draw.
    ''' </summary>
    Public Sub redrawAll()
        ViewportLayout1.Entities.Clear()
        drawDrawerDetails()
    End Sub

End Class
