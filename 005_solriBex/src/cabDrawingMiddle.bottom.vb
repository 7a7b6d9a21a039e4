''' <summary>
''' The bottom panel of the main (middle) section, laid like its top panel (drawcabToppanelMiddle):
''' the row runs along x, the depth along y from the front (posY) to the back.
''' </summary>
Partial Module cabDrawingMiddle

    ''' <summary>
    ''' One bottom panel under cabAreaIn: under area 0 (undivided bottom, or no verticals) it spans the
    ''' whole inside, under a level-1 area (divided bottom) only that area. As in the side sections
    ''' (drawcabBottompanelLeft) the panel reaches behind a back divided at this level by the back's
    ''' thickness plus its distance (less the thickness again for an incised back), the area's bottom
    ''' offsets move its front and back edge, and with bottom detail 2 ("bottom through") it runs under
    ''' the side it meets, plus that side's overlap. Nothing is drawn for a removed bottom or an area
    ''' whose typeOfBottom is 0.
    ''' </summary>
    Public Sub drawcabBottompanelMiddle(cabAreaIn As cabArea)
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        If cab.bottomDeleted Or cabAreaIn.cabAreaParameters.typeOfBottom = 0 Then Exit Sub

        Dim thickness As Double = cab.partType(cabConstants.bottompanel).partTypeThickness
        Dim backY As Double = 0
        If cab.cabDivideBackLevel >= cabAreaIn.idLevelprop Then
            backY = cab.partType(cabConstants.backpanelRear).partTypeThickness + cab.cabDistanceBack
        End If
        If cab.cabDetailBack = 3 Then backY -= cab.partType(cabConstants.backpanelRear).partTypeThickness

        Dim inside As cabArea = cab.cabAreaList(0)
        Dim x As Double = cabAreaIn.posXprop
        Dim width As Double = cabAreaIn.widthprop
        If cab.cabDetailBottomLeftprop = 2 And cab.cabPlinthType <> 1 And x <= inside.posXprop Then
            x -= cab.partType(cabConstants.SidePanelLeft).partTypeThickness + cab.cabOverlapBottomLeft
            width += cab.partType(cabConstants.SidePanelLeft).partTypeThickness + cab.cabOverlapBottomLeft
        End If
        If cab.cabDetailBottomRightprop = 2 And cab.cabPlinthType <> 1 And cabAreaIn.posXprop + cabAreaIn.widthprop >= inside.posXprop + inside.widthprop Then
            width += cab.partType(cabConstants.SidePanelRight).partTypeThickness + cab.cabOverlapBottomRight
        End If
        ' A negative back offset lengthens the panel by its size, e.g. -5 adds 5 (as in the side sections).
        Dim offsetBack As Double = If(cabAreaIn.cabAreaParameters.offsetBack < 0, -cabAreaIn.cabAreaParameters.offsetBack, 0)
        Dim front As Double = cabAreaIn.cabAreaParameters.offsetBottomFront
        Dim back As Double = cabAreaIn.cabAreaParameters.offsetBottomBack

        cabDrawing.drawPart(x, cabAreaIn.posYprop + front, cabAreaIn.posZprop - thickness,
                            width, cabAreaIn.depthprop - front + back + backY + offsetBack, thickness,
                            cabAreaIn.idCAprop, cabConstants.nameBodenUnten, "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
    End Sub

End Module
