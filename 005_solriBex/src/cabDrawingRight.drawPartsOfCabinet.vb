''' <summary>
''' The right end section of a corner cabinet, built like the left one (cabDrawingLeft) with the
''' right-hand routines where the module has them.
''' </summary>
Partial Module cabDrawingRight

    ''' <summary>
    ''' Side, top and bottom of the right end section: drawn for the whole section when the first
    ''' right area is divided and top or bottom are not divided per area.
    ''' </summary>
    Public Sub drawPartsOfCabinetRight()
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        If cab.firstAreaIDRight < 0 Or cab.firstAreaIDRight >= cab.cabAreaList.Count Then Exit Sub
        Dim startArea As cabArea = cab.cabAreaList(cab.firstAreaIDRight)
        If startArea.noDividersprop = 0 Then Exit Sub
        drawcabSideRightRight(startArea)
        If cab.cabDivideTop = False And cab.cabEndRightprop = 5 Then drawcabToppanelRight(startArea)
        If cab.cabDivideBottom = False And cab.cabEndRightprop = 5 Then drawcabBottompanelRight(startArea)
    End Sub

    ''' <summary>
    ''' Back, divided top and bottom, dividers, fronts and interiors of one area of the right end
    ''' section, in the order of drawPartsInCabinetLeft.
    ''' </summary>
    Public Sub drawPartsInCabinetRight(cabArea As cabArea)
        Dim cab As cabParameter = globalVars.cabParameterList(globalVars.cabParameterActive)
        If cabArea.idLevelprop = cab.cabDivideBackLevel Or (cabArea.idLevelprop = 0 And cab.cabParaNoVDprop = 0) Or (cabArea.idLevelprop = 1 And cab.cabParaNoHDprop = 0) Then
            If Not cabArea.cabAreaParameters.backDelete Then cabDrawingLeft.drawcabBackLeft(cabArea)
        End If
        If cab.cabDivideTop = True And cabArea.idLevelprop = 1 Then drawcabToppanelRight(cabArea)
        If cab.cabDivideBottom = True And cabArea.idLevelprop = 1 Then drawcabBottompanelRight(cabArea)
        If cabArea.lastInRowprop = False And cabArea.directionDividersprop = 1 Then
            drawcabVerticalDividerRight(cabArea)
        ElseIf cabArea.lastInRowprop = False And cabArea.directionDividersprop = 2 Then
            cabDrawingLeft.drawcabHorizontalDividerLeft(cabArea)
        End If
        If cabArea.cabAreaParameters.fronts.Count > 0 Then calcFrontPartsRight(cabArea)
        If cabArea.cabAreaParameters.interiors.Count > 0 Then calcInteriorPartsRight(cabArea)
    End Sub

    ''' <summary>
    ''' The right side panel of the right end section, made like the one of the middle section.
    ''' </summary>
    Public Sub drawcabSideRightRight(cabAreaIn As cabArea)
        cabDrawingMiddle.drawcabSideRightMiddle(cabAreaIn)
    End Sub

    Public Sub DrawInteriorAreaCubeRight(cabArea As cabArea, distSide As Double, distTop As Double)
        cabDrawingLeft.DrawInteriorAreaCubeLeft(cabArea, distSide, distTop)
    End Sub

End Module
