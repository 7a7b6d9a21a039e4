' Draws the CNC free patterns assigned to a cabinet area, and works out a part's bounding box and
' a hole depth. drawcabAreaPattern looks up each pattern type listed in the area, plus the
' optional tip pattern, in the global free pattern list and passes the first match to
' drawFreePatternHoles. getPartXYZMinMax reads one part from the active parameter set's part list
' and returns its bounds and depth through ByRef arguments.
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry
Imports System.Math
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot
Imports System.Reflection

Partial Module cabDrawingMiddle
#Region "Classes"


    '####################################################################################
    '####################################################################################
    '#########################   FREE PATTERNS  ##############################
    '####################################################################################

    ''' <summary>
    ''' drawcabAreaPattern draws the cabArea.cabAreaParameters.freePatterns and cabArea.cabAreaParameters.areaTipOn
    ''' </summary>
    ''' <param name="cabAreaIN">The cabArea to be checked from.</param>
    Public Sub drawcabAreaPattern(ByVal cabAreaIN As cabArea)
        '#######################  FREE PATTERNS ######################
        For Each freePat As cncFreePattern In cabAreaIN.cabAreaParameters.freePatterns
            ' Every entry of the global list is tested against a new search built from this
            ' pattern's typeProp, so the result may hold several matches or none.
            Dim foundfreePat As List(Of cncFreePattern) = globalVars.cabCNCFreePatternList.Where(Function(freePatItem) New AppearanceSearch(freePat.typeProp).foundPartAppearance(freePatItem)).ToList
            If foundfreePat.Count > 0 Then
                ' Patterns with no match are skipped without notice; when several match, only the
                ' first in list order is drawn.
                drawFreePatternHoles(cabAreaIN, foundfreePat(0), False, -1, -1)
            End If
        Next
        'drawcabAreaPattern tip
        If Not cabAreaIN.cabAreaParameters.areaTipOn = "" Then
            ' The tip lookup runs only when areaTipOn is not empty, and it follows the same
            ' first-match rule as the loop above.
            Dim foundTipPat As List(Of cncFreePattern) = globalVars.cabCNCFreePatternList.Where(Function(tipPatItem) New AppearanceSearch(cabAreaIN.cabAreaParameters.areaTipOn).foundPartAppearance(tipPatItem)).ToList
            If foundTipPat.Count > 0 Then
                drawFreePatternHoles(cabAreaIN, foundTipPat(0), False, -1, -1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' get the Min Max XYZ values of the Part
    ''' </summary>
    Private Sub getPartXYZMinMax(ByRef partXMin As Double, ByRef partYMin As Double, ByRef partZMin As Double, _
                                 ByRef partXMax As Double, ByRef partYMax As Double, ByRef partZMax As Double, _
                                 ByRef useHoleDepth As Double, _
                                 ByVal partC As Integer, ByVal holeC As cncHoles)
        'X
        partXMin = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).posXprop
        'Y
        partYMin = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).posYprop

        partZMin = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).posZprop
        'X
        partXMax = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).posXprop _
        + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).lengthXprop
        'Y
        partYMax = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).posYprop _
        + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).lengthYprop


        ' Each max is the position plus the length on that axis, for example posX 100 and lengthX
        ' 600 give an X range of 100 to 700.
        partZMax = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).posZprop _
        + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).lengthZprop

        ' The six bounds are handed to rotatePartBackToWallMiddle with a last argument of 0 before
        ' the caller gets them back.
        cabDrawing.rotatePartBackToWallMiddle(partXMin, partYMin, partZMin, _
                                    partXMax, partYMax, partZMax, 0)
        ' A depth above 0 and up to 1 counts as a fraction of the part's thickness, for example
        ' 0.5 on an 18 thick part gives 9. Any other depth leaves useHoleDepth as the caller
        ' passed it.
        If holeC.holeDepth <= 1 And holeC.holeDepth > 0 Then
            useHoleDepth = holeC.holeDepth _
            * globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partC).partThickness

        End If

    End Sub


#End Region
End Module
