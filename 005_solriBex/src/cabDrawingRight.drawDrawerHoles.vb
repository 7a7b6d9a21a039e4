' Turns a drawer definition's hole list into drillings on the cabinet's panels. The drawer is
' first added to the part list as hardware. Each hole is then placed relative to a reference
' chosen by its holeReferenceID: the cabinet area itself, or the front, back, drawer-front or
' bottom panel. Holes with an ID of 20 or more get a second drilling measured back from the right
' reference X. Every drilling is appended to the partDrillings of a part in
' cabParameterList(cabParameterActive).cabPartList, the shared state this code writes into.
Imports solriBex.cabDrawing
Imports solriBex.cabUpdate
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Math

Partial Module cabDrawingRight

    ''' <summary>
    ''' The panel ids index the active parameter set's cabPartList and must be valid there for the
    ''' hole IDs that use them. The passed reference positions only serve as starting coordinates
    ''' until a hole's reference ID selects new ones.
    ''' </summary>
    Public Sub drawDrawerHolesRight(cabAreaIn As cabArea, createDrawer As cncDrawers, _
                               referencePosXL1 As Double, referencePosXL2 As Double, referencePosXR1 As Double, referencePosXR2 As Double,
                               referencePosY1 As Double, referencePosZ1 As Double, _
                                  idPanelBack As Integer, idPanelFront As Integer, idPanelSideLeft As Integer, idPanelSideRight As Integer, idPanelBottom As Integer, _
                                        idPanelDrawerFront As Integer)


        ' These start at the passed-in references and are overwritten by each matching reference
        ' branch. A hole whose ID matches no branch reuses whatever the previous hole left, or
        ' these parameters for the first hole.
        Dim referencePosX1L As Double = referencePosXL1
        Dim referencePosX1R As Double = referencePosXR1
        Dim refPosY1 As Double = referencePosY1
        Dim refPosZ1 As Double = referencePosZ1
        Dim idPart As Integer
        ' Copy of the drawer-front id; y-direction holes without a panel fall back to it.
        Dim idpanelDrawerfront2 As Integer = idPanelDrawerFront
        Dim idPart2practical As Integer
        ' -1 means no panel has been chosen for the current hole yet; the drilling branches
        ' replace it with a fallback part.
        Dim idPartConnection As Integer = -1
        Dim drillingAngle As Integer
        ' Counter appended to the drawer name, so both drillings of one hole share the same
        ' suffix.
        Dim idDrilling As Integer = 0

        ' Picks the default parts for holes without a panel. When idCI is 0, these are the area's
        ' own first back and front ids, each left at 0 when its list is empty. Otherwise it takes
        ' the parent area's first back id, indexed without a Count check, and uses 0 as the front
        ' fallback.
        If cabAreaIn.idCI = 0 Then
            If cabAreaIn.idBackprop.Count <> 0 Then
                idPart = cabAreaIn.idBackprop(0)
            End If
            If cabAreaIn.idFrontprop.Count <> 0 Then
                idPart2practical = cabAreaIn.idFrontprop(0)
            End If
        Else
            idPart = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idBackprop(0)
            idPart2practical = 0
        End If

        ' Restores the drawer-front id from its copy before the loop; nothing in between changes
        ' it.
        idPanelDrawerFront = idpanelDrawerfront2


        'addpart to list
        addHWtoPartList(createDrawer.drawerName, createDrawer.drawerPrice, createDrawer.drawerDescription, 0, "", False)

        'connetionholes
        For Each createHoleDrawer In createDrawer.drawerHoles

            ' Reset for every hole so that one hole's panel does not carry over to the next,
            ' although the coordinates do carry over.
            idPartConnection = -1

            ' This branch takes Z from referencePosZ1. It sets no panel, so the fallbacks below
            ' choose the panel.
            If createHoleDrawer.holeReferenceID = 0 Or createHoleDrawer.holeReferenceID = 20 Then
                refPosZ1 = referencePosZ1
                ' Example: with posYprop 100 and depthprop 500, the left X is 100 and the right X
                ' is 600.
                referencePosX1L = cabAreaIn.posYprop
                referencePosX1R = cabAreaIn.posYprop + cabAreaIn.depthprop
                refPosY1 = cabAreaIn.posXprop
            ElseIf createHoleDrawer.holeReferenceID = 1 Or createHoleDrawer.holeReferenceID = 21 Then
                ' IDs 1/21 and 2/22 resolve identically to the front panel. In every panel branch
                ' the right X adds the back panel's partWidth and Y adds the back panel's
                ' partThickness, whichever panel gives the position.
                referencePosX1L = cabParameterList(cabParameterActive).cabPartList(idPanelFront).posYprop
                referencePosX1R = cabParameterList(cabParameterActive).cabPartList(idPanelFront).posYprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partWidth
                refPosY1 = cabParameterList(cabParameterActive).cabPartList(idPanelFront).posXprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partThickness
                refPosZ1 = cabParameterList(cabParameterActive).cabPartList(idPanelFront).posZprop
                idPartConnection = idPanelFront
            ElseIf createHoleDrawer.holeReferenceID = 2 Or createHoleDrawer.holeReferenceID = 22 Then
                referencePosX1L = cabParameterList(cabParameterActive).cabPartList(idPanelFront).posYprop
                referencePosX1R = cabParameterList(cabParameterActive).cabPartList(idPanelFront).posYprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partWidth
                refPosY1 = cabParameterList(cabParameterActive).cabPartList(idPanelFront).posXprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partThickness
                refPosZ1 = cabParameterList(cabParameterActive).cabPartList(idPanelFront).posZprop
                idPartConnection = idPanelFront
            ElseIf createHoleDrawer.holeReferenceID = 3 Or createHoleDrawer.holeReferenceID = 23 Then
                referencePosX1L = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posYprop
                referencePosX1R = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posYprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partWidth
                refPosY1 = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posXprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partThickness
                refPosZ1 = cabParameterList(cabParameterActive).cabPartList(idPanelBack).posZprop
                idPartConnection = idPanelBack
            ElseIf createHoleDrawer.holeReferenceID = 4 Or createHoleDrawer.holeReferenceID = 24 Then
                referencePosX1L = cabParameterList(cabParameterActive).cabPartList(idPanelDrawerFront).posYprop
                referencePosX1R = cabParameterList(cabParameterActive).cabPartList(idPanelDrawerFront).posYprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partWidth
                refPosY1 = cabParameterList(cabParameterActive).cabPartList(idPanelDrawerFront).posXprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partThickness
                refPosZ1 = cabParameterList(cabParameterActive).cabPartList(idPanelDrawerFront).posZprop
                idPartConnection = idPanelDrawerFront

            ElseIf createHoleDrawer.holeReferenceID = 5 Or createHoleDrawer.holeReferenceID = 25 Then
                referencePosX1L = cabParameterList(cabParameterActive).cabPartList(idPanelBottom).posYprop
                referencePosX1R = cabParameterList(cabParameterActive).cabPartList(idPanelBottom).posYprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partWidth
                refPosY1 = cabParameterList(cabParameterActive).cabPartList(idPanelBottom).posXprop + cabParameterList(cabParameterActive).cabPartList(idPanelBack).partThickness
                refPosZ1 = cabParameterList(cabParameterActive).cabPartList(idPanelBottom).posZprop
                idPartConnection = idPanelBottom

            End If


            ' The x axis is checked first, so a hole with x of ±1 never reaches the y branch. Only
            ' a component of exactly -1 adds a drilling; +1, or a direction with neither component
            ' at magnitude 1, adds nothing.
            If Abs(createHoleDrawer.holeDirection.x) = 1 Then
                If createHoleDrawer.holeDirection.x = -1 Then
                    drillingAngle = 1001
                    If idPartConnection = -1 Then
                        ' Without a panel reference (IDs 0 and 20, or an unmatched ID), x holes go
                        ' on the front part chosen before the loop.
                        idPartConnection = idPart2practical
                    End If
                    ' The hole's Y offset fills the first coordinate and its X offset the second.
                    ' The end point moves the second coordinate by x*depth, so with the example
                    ' left X 100, holePosX 37 and depth 12, the start is 137 and the end is 125.
                    cabParameterList(cabParameterActive).cabPartList(idPartConnection).partDrillings.Add(New cabParts.Drilling(refPosY1 + createHoleDrawer.holePosY, referencePosX1L + createHoleDrawer.holePosX, refPosZ1 + createHoleDrawer.holePosZ, refPosY1 + createHoleDrawer.holePosY, referencePosX1L + createHoleDrawer.holePosX + createHoleDrawer.holeDirection.x * createHoleDrawer.holeDepth, refPosZ1 + createHoleDrawer.holePosZ, createHoleDrawer.holeDiameter, createHoleDrawer.holeDepth, createDrawer.drawerName & "_" & idDrilling, drillingAngle))
                End If
            ElseIf Abs(createHoleDrawer.holeDirection.y) = 1 Then
                If createHoleDrawer.holeDirection.y = -1 Then
                    drillingAngle = 1001
                    If idPartConnection = -1 Then
                        ' y holes without a panel go on the drawer front instead.
                        idPartConnection = idpanelDrawerfront2
                    End If
                    ' Here the depth runs along the first coordinate, and the second stays fixed
                    ' at the left X.
                    cabParameterList(cabParameterActive).cabPartList(idPartConnection).partDrillings.Add(New cabParts.Drilling(refPosY1 + createHoleDrawer.holePosY, referencePosX1L + createHoleDrawer.holePosX, refPosZ1 + createHoleDrawer.holePosZ, refPosY1 + createHoleDrawer.holePosY + createHoleDrawer.holeDirection.y * createHoleDrawer.holeDepth, referencePosX1L + createHoleDrawer.holePosX, refPosZ1 + createHoleDrawer.holePosZ, createHoleDrawer.holeDiameter, createHoleDrawer.holeDepth, createDrawer.drawerName & "_" & idDrilling, drillingAngle))
                End If
            End If

            'row 2 right
            If createHoleDrawer.holeReferenceID >= 20 Then
                ' Second pass for IDs 20 and up, measuring X back from the right reference instead
                ' of forward from the left one.
                If Abs(createHoleDrawer.holeDirection.x) = 1 Then
                    If createHoleDrawer.holeDirection.x = -1 Then
                        drillingAngle = 1000
                        ' idPartConnection still holds the first drilling's part. If that part
                        ' equals idPart2practical and the ID is not in 21–25, the drilling moves
                        ' to idPart. Example: for ID 20 with x = -1, the first drilling went on
                        ' idPart2practical and this one goes on idPart. For IDs 21–25 the chosen
                        ' panel is kept even when it equals idPart2practical.
                        If idPartConnection = -1 Or (idPartConnection = idPart2practical And (createHoleDrawer.holeReferenceID < 21 Or createHoleDrawer.holeReferenceID > 25)) Then
                            idPartConnection = idPart
                        End If
                        ' Subtracting both holePosX and x*depth flips the direction. With the
                        ' example right X 600, holePosX 37 and depth 12, the start is 563 and the
                        ' end is 575, mirroring the first pass's 137 to 125.
                        cabParameterList(cabParameterActive).cabPartList(idPartConnection).partDrillings.Add(New cabParts.Drilling(refPosY1 + createHoleDrawer.holePosY, referencePosX1R - createHoleDrawer.holePosX, refPosZ1 + createHoleDrawer.holePosZ, refPosY1 + createHoleDrawer.holePosY, referencePosX1R - createHoleDrawer.holePosX - createHoleDrawer.holeDirection.x * createHoleDrawer.holeDepth, refPosZ1 + createHoleDrawer.holePosZ, createHoleDrawer.holeDiameter, createHoleDrawer.holeDepth, createDrawer.drawerName & "_" & idDrilling, drillingAngle))
                    End If
                ElseIf Abs(createHoleDrawer.holeDirection.y) = 1 Then

                    If createHoleDrawer.holeDirection.y = -1 Then
                        drillingAngle = 1001
                        If idPartConnection = -1 Then
                            ' Normally already set by the first pass, since any hole with y = -1
                            ' got a part there.
                            idPartConnection = idpanelDrawerfront2
                        End If
                        ' Only X is mirrored; the Y end still adds y*depth as in the first pass.
                        cabParameterList(cabParameterActive).cabPartList(idPartConnection).partDrillings.Add(New cabParts.Drilling(refPosY1 + createHoleDrawer.holePosY, referencePosX1R - createHoleDrawer.holePosX, refPosZ1 + createHoleDrawer.holePosZ, refPosY1 + createHoleDrawer.holePosY + createHoleDrawer.holeDirection.y * createHoleDrawer.holeDepth, referencePosX1R - createHoleDrawer.holePosX, refPosZ1 + createHoleDrawer.holePosZ, createHoleDrawer.holeDiameter, createHoleDrawer.holeDepth, createDrawer.drawerName & "_" & idDrilling, drillingAngle))
                    End If
                End If
            End If

            ' Incremented once per hole, even when no drilling was added.
            idDrilling += 1
        Next

    End Sub

End Module
