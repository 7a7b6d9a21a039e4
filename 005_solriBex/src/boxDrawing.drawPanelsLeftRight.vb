' Draws a cabinet side wall as one or more panel parts and picks a spacer-profile routine by panel
' thickness. drawPanelsLeftRight settles the raw board length and compares the usable part
' (rawLength - saumMass) with the wall length useLY. If one board is too short, it lays boards
' along Y with 2-unit gaps and a pair of connector parts at each joint. Both methods read the
' active cabParameterList entry's part type 7. Each new part is registered by reading
' cabPartList.Count - 1 right after drawPart.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Partial Module boxDrawing
    Public Sub drawPanelsLeftRight(usePosX As Double, usePosY As Double, usePosZ As Double, thicknessFrame As Double, useLY As Double, useLZ As Double, cabAreaIn As cabArea, namePart As String)
        ' The third dash-separated field of the panel name is a fallback raw length.
        Dim lengthRawMat() As String = Split(cabParameterList(cabParameterActive).partType(7).partTypePanel.panelName, "-")
        Dim rawLength As Double = 0
        Dim minLenght As Double = 250
        ' The configured length is used only when both length and width are positive. Otherwise
        ' the name field is used, and then the INI value.
        If cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawLength > 0 And cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawWidth > 0 Then
            rawLength = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelRawLength
        Else
            If lengthRawMat.Length > 2 Then
                rawLength = Val(lengthRawMat(2))
            Else
                rawLength = Val(INI.Lesen("Material", "RawLength", iniTelteDex))
            End If
        End If

        'Sonderloesung--------------------------------------
        Dim panelList = (From sp In cabPanelList Where sp.panelName = cabParameterList(cabParameterActive).partType(7).partTypePanel.panelName Select sp).ToList

        ' The first cabPanelList entry with the same name overrides every earlier source.
        If panelList.Count > 0 Then
            rawLength = panelList(0).panelRawLength
        End If
        'Sonderloesung--------------------------------------

        If rawLength - saumMass > useLY Then
            ' One board is used only when its usable length is strictly greater than useLY. For
            ' example, with 1200 usable and useLY 1200 the wall still splits: numberPanels is 1
            ' and the remainder is -2, so the board becomes 948 and the last piece 250.
            drawPart(usePosX, usePosY, usePosZ, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, useLY, useLZ, cabAreaIn.idCAprop, namePart, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
        Else
            Dim connectorWidth As Integer = 2
            Dim rest As Double = useLY Mod (rawLength - saumMass)
            ' Int truncates, so numberPanels counts only whole usable boards.
            Dim numberPanels As Integer = Int(useLY / (rawLength - saumMass))
            Dim useLengthM As Double = rawLength - saumMass
            ' Each joint leaves a 2-unit gap, so the remainder is what is left after the full
            ' boards and their gaps. For example, useLY 3000 with 1200 usable gives numberPanels 2 and
            ' useLengthR 3000 - 2*1202 = 596.
            Dim useLengthR As Double = useLY - (numberPanels * (connectorWidth + rawLength - saumMass))
            Dim useLengthS As Double = rawLength - saumMass
            ' On the inner-left side the remainder piece comes first and full boards follow,
            ' because useLengthS is reset to useLengthM after each piece.
            Dim lengthShortfall As Double = 0
            If namePart.StartsWith(cabConstants.nameSeiteInnenLinks) Then
                ' A remainder below minLenght is made up from the board after it.
                If useLengthR < minLenght Then
                    lengthShortfall = minLenght - useLengthR
                    useLengthR = minLenght
                End If
                useLengthS = useLengthR
            End If
            ' The loop draws numberPanels + 1 pieces. Outside the inner-left side, the remainder
            ' is the last piece.
            For j = 0 To numberPanels
                If j = numberPanels Then
                    useLengthS = useLengthR
                ElseIf j = numberPanels - 1 Then
                    ' A remainder below minLenght, even zero or negative, is made up from the
                    ' board before it. For example, useLengthR 96 shortens that board by 154 to 1046,
                    ' and the last piece becomes 250.
                    If useLengthR < minLenght Then
                        useLengthS = useLengthS - (minLenght - useLengthR)
                        useLengthR = minLenght
                    End If
                End If
                ' Connectors sit only at joints, so none follow the final piece.
                If j < numberPanels Then
                    ' distHProfil is not local, so this change outlasts the call. It grows until
                    ' useLY - distHProfil is a multiple of 100. For example, useLY 3000 and
                    ' distHProfil 30 give 70, so distHProfil becomes 100.
                    Dim usePosYa As Double = ((useLY - distHProfil) Mod 100)
                    distHProfil = distHProfil + usePosYa
                    ' Connectors are centred on the 2-unit gap, one outside and one past the panel
                    ' thickness. They are inset by distHProfil/2 top and bottom.
                    drawPart(usePosX - thicknessConnectorPalette, usePosY + useLengthS + 1 - widthHProfil / 2, usePosZ + distHProfil / 2, thicknessConnectorPalette, widthHProfil, useLZ - distHProfil, cabAreaIn.idCAprop, cabConstants.nameHandle, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    drawPart(usePosX + cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, usePosY + useLengthS + 1 - widthHProfil / 2, usePosZ + distHProfil / 2, thicknessConnectorPalette, widthHProfil, useLZ - distHProfil, cabAreaIn.idCAprop, cabConstants.nameHerd, "XZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If
                drawPart(usePosX, usePosY, usePosZ, cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes, useLengthS, useLZ, cabAreaIn.idCAprop, namePart, "YZ", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                ' The 2 added here matches connectorWidth used in the remainder formula.
                usePosY = usePosY + useLengthS + 2
                If namePart.StartsWith(cabConstants.nameSeiteInnenLinks) Then
                    ' Inner-left pieces are registered as back parts and all others as front
                    ' parts.
                    cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                    ' Only the board after the remainder loses the shortfall, because
                    ' lengthShortfall is cleared next.
                    useLengthR = useLengthM - lengthShortfall
                    useLengthS = useLengthR
                    lengthShortfall = 0
                Else
                    cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 0, cabParameterList(cabParameterActive).cabPartList.Count - 1)
                End If
            Next
        End If

    End Sub
    Public Sub drawFProfile(posXF As Double, posYF As Double, posZF As Double, lengthF As Double, directionF As Vector3D)
        Dim fProfileLines As New List(Of ICurve)
        Dim nameFPro As String = cabConstants.nameAbstandhalter
        Dim dist_FProfil As Integer = Val(INI.Lesen("Box", "dist_FProfil", iniTelteDex))
        ' Under FixClip, a profile running only along Z is shortened by the INI value
        ' dist_FProfil.
        If nameBoxClip = "FixClip" And directionF.X = 0 And directionF.Y = 0 Then
            lengthF = lengthF - dist_FProfil
        End If
        ' Any thickness other than 15 uses the 12 routine.
        If cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes = 15 Then
            drawFProfile15(posXF, posYF, posZF, lengthF, directionF, nameFPro)
        ElseIf cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes = 12 Then
            drawFProfile12(posXF, posYF, posZF, lengthF, directionF, nameFPro)
        Else
            drawFProfile12(posXF, posYF, posZF, lengthF, directionF, nameFPro)
        End If
    End Sub
End Module
