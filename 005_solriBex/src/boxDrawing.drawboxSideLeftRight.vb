Partial Module boxDrawing

    ''' <summary>
    ''' Left side wall of the box: a board of the box wall thickness (part type 7) left of area 0,
    ''' over its full depth and height (the height starts above the plinth like the back).
    ''' </summary>
    Sub drawboxSideLeft(ByVal cabAreaIn As cabArea)
        Dim t As Double = cabParameterList(cabParameterActive).partType(7).partTypeThickness
        drawBoxSide(cabAreaIn, cabAreaIn.posXprop - t, t, cabConstants.nameSeiteLinks)
    End Sub

    ''' <summary>
    ''' Right side wall of the box, right of area 0.
    ''' </summary>
    Sub drawboxSideRight(ByVal cabAreaIn As cabArea)
        Dim t As Double = cabParameterList(cabParameterActive).partType(7).partTypeThickness
        drawBoxSide(cabAreaIn, cabAreaIn.posXprop + cabAreaIn.widthprop, t, cabConstants.nameSeiteRechts)
    End Sub

    Private Sub drawBoxSide(cabAreaIn As cabArea, posX As Double, thickness As Double, sideName As String)
        Dim plinthHeight As Double = 0
        If cabParameterList(cabParameterActive).cabPlinthType <> 0 Then plinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight
        cabDrawing.drawPart(posX, cabAreaIn.posYprop, cabAreaIn.posZprop + plinthHeight, thickness, cabAreaIn.depthprop, cabAreaIn.heightprop - plinthHeight,
                            cabAreaIn.idCAprop, sideName, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
    End Sub

End Module
