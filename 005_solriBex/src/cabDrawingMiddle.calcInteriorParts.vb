' Lays out the interiors of one middle cabinet area from bottom to top and hands each one to
' drawcabInteriorMiddle with its start position, height and depth. Fixed heights and, when
' startPelraTo is set, each interior's bottom and top gaps are taken off the usable height first.
' What is left is split into ratio units. The loop then keeps a running position in panelDepth
' that moves up after each interior, with separate rules for typeID 2.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports devDept.Serialization
Imports RestSharp
Imports System.Net.Http
Imports Newtonsoft.Json

Partial Module cabDrawingMiddle
    ''' <summary>
    ''' Both fields are set to -1 at the start of each layout pass.
    ''' </summary>
    Dim lastIDPanelDistLeft As Integer
    Dim lastIDPanelDistRight As Integer

    Sub calcInteriorPartsMiddle(ByVal cabArea As cabArea)

        Dim tmpSpaceDown As Double = 0

        Dim distBack As Double = 20

        Dim tmpVolume As Double
        Dim interiorID As String = cabArea.cabAreaParameters.areaIDString
        Dim anzahlObj As Double = cabArea.cabAreaParameters.interiors.Count

        Dim startZuPosUp As Double
        Dim startZuPosDown As Double

        Dim panelWidth As Double
        Dim panelHeight As Double
        Dim panelDepth As Double
        Dim compareValue As Double
        Dim tmpVal As Double

        Dim calcHeight As Double
        Dim calcHeightAlt As Double

        startZuPosUp = 0

        tmpVolume = 0

        ' Reading interiors(0) means the area must hold at least one interior, or this throws.
        startZuPosDown = cabArea.cabAreaParameters.interiors(0).distBottom
        If globalVars.startPelraTo Then
            startZuPosDown = 0
            If globalVars.startPelraTo Then
                For Each elem In cabArea.cabAreaParameters.interiors
                    ' Under startPelraTo a drawer taller than 10 is turned into a fixed height in
                    ' the stored fitting, so the sum below counts it as fixed.
                    If elem.heightFix = 0 And elem.drawerHeight > 10 Then elem.heightFix = elem.drawerHeight
                Next
            End If
        End If
        panelHeight = cabArea.heightprop - startZuPosDown
        panelWidth = 0
        ' panelWidth is 0 here, so the running position starts at posZprop.
        panelDepth = cabArea.posZprop - panelWidth
        If startZuPosUp > 0 Then
            panelDepth = cabArea.heightprop - startZuPosUp
        End If

        ' Flexible interiors add their ratio to tmpVolume, and fixed ones add their height to
        ' tmpSpaceDown; under startPelraTo both kinds also reserve their bottom and top gaps.
        For Each elem In cabArea.cabAreaParameters.interiors
            If elem.heightFix = 0 Then
                tmpVolume += elem.heightRatio
                If globalVars.startPelraTo Then tmpSpaceDown += elem.distBottom
                If globalVars.startPelraTo Then tmpSpaceDown += elem.distTop
            Else
                tmpSpaceDown += elem.heightFix
                If globalVars.startPelraTo Then tmpSpaceDown += elem.distBottom
                If globalVars.startPelraTo Then tmpSpaceDown += elem.distTop
            End If
        Next

        ' One unit is the space left per ratio point: height 1000, reserved 200 and two ratio-1
        ' items give (1000-200)/2 = 400. With no flexible items the unit falls back to the
        ' reserved sum.
        If tmpVolume > 0 Then
            calcHeight = (panelHeight - tmpSpaceDown) / tmpVolume
        Else
            calcHeight = tmpSpaceDown
        End If

        lastIDPanelDistLeft = -1
        lastIDPanelDistRight = -1

        calcHeightAlt = calcHeight
        For i = 0 To cabArea.cabAreaParameters.interiors.Count - 1
            ' The & is applied after i + 1, so the first interior gets the suffix "_i1".
            interiorID = cabArea.cabAreaParameters.areaIDString & "_i" & i + 1

            If i > 0 Then
                ' A run of typeID 2 interiors restarts from the area's base position when the
                ' previous interior was another type.
                If cabArea.cabAreaParameters.interiors(i).typeID = 2 And cabArea.cabAreaParameters.interiors(i - 1).typeID <> 2 Then
                    panelDepth = cabArea.posZprop - panelWidth
                End If
            End If

            ' A ratio of 0 is stored back as 1, so later passes see 1 as well.
            If cabArea.cabAreaParameters.interiors(i).heightRatio = 0 Then
                cabArea.cabAreaParameters.interiors(i).heightRatio = 1
            End If
            ' For ratio 1 this gives one unit, e.g. unit 100 at i = 2 gives 100.
            If cabArea.cabAreaParameters.interiors(i).heightRatio = 1 Then calcHeight = calcHeightAlt

            ' Keeps the position from before drawing, so typeID 2 steps can be measured from it.
            tmpVal = panelDepth
            If cabArea.cabAreaParameters.interiors(i).drawerHeight = 0 And cabArea.cabAreaParameters.interiors(i).heightRatio <= 1 Then
                ' Interiors without a drawer height and with a ratio of at most 1 get exactly one
                ' unit. The depth passed is depthprop less 20, e.g. 600 gives 580.
                drawcabInteriorMiddle(cabArea, cabArea.cabAreaParameters.interiors(i), panelDepth, calcHeightAlt, cabArea.depthprop - distBack, interiorID, i)
            Else
                drawcabInteriorMiddle(cabArea, cabArea.cabAreaParameters.interiors(i), panelDepth, (cabArea.cabAreaParameters.interiors(i).heightRatio * calcHeight), cabArea.depthprop - distBack, interiorID, i)
            End If

            If cabArea.cabAreaParameters.interiors(i).typeID = 2 Then
                ' The last interior and plain ratio-1 typeID 2 items without gaps or drawer height
                ' leave the position unchanged.
                If (cabArea.cabAreaParameters.interiors(i).heightRatio <> 1 Or cabArea.cabAreaParameters.interiors(i).distBottom <> 0 Or cabArea.cabAreaParameters.interiors(i).drawerHeight <> 0) And i < cabArea.cabAreaParameters.interiors.Count - 1 Then
                    If cabArea.cabAreaParameters.interiors(i).heightFix > 0 Then
                        If globalVars.startPelraTo Then
                            panelDepth = tmpVal + cabArea.cabAreaParameters.interiors(i).distBottom + cabArea.cabAreaParameters.interiors(i).heightFix + cabArea.cabAreaParameters.interiors(i).distTop
                        End If
                    Else
                        If cabArea.cabAreaParameters.interiors(i).distBottom = 0 And cabArea.cabAreaParameters.interiors(i + 1).distBottom = 0 Then
                            compareValue = panelDepth - tmpVal
                            ' Subtracting compareValue brings the position back to tmpVal before
                            ' adding ratio units: tmpVal 100, ratio 2 and unit 400 give 900.
                            panelDepth = panelDepth - compareValue + cabArea.cabAreaParameters.interiors(i).heightRatio * calcHeightAlt
                        End If
                    End If
                End If
            Else
                ' Other types step up by their bottom gap when one is set, otherwise by ratio
                ' times unit, e.g. 1 x 400 = 400.
                If cabArea.cabAreaParameters.interiors(i).distBottom > 0 Then
                    panelDepth = panelDepth + cabArea.cabAreaParameters.interiors(i).distBottom
                Else
                    panelDepth = panelDepth + (cabArea.cabAreaParameters.interiors(i).heightRatio * calcHeight)
                End If
            End If
        Next

    End Sub
End Module
