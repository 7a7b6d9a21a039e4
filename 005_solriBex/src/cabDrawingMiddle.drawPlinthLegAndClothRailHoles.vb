' Turns plinth-leg and clothes-rail hole patterns into drilling records on the panels of the
' active cabinet, cabParameterList(cabParameterActive), and adds the matching hardware to the part
' list. Each routine first works out which side, bottom or top panel IDs serve the given cabArea.
' It then walks the pattern holes and computes each hole's absolute start from a reference chosen
' by holeReferenceID. Each hole goes to
' changeVarsUI.cabParameterList_cabPartList_partDrillings_Add with the panel picked by its
' direction. Both routines read the shared active cabinet data, so the area's part ID lists and
' positions must be filled before they run.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Serialization
Imports DevComponents.DotNetBar
Imports System.IO.Compression
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography

Imports solriBex.cabConstants
Imports solriBex.cabParts
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar.Controls
Imports ccNcadRemote

Partial Module cabDrawingMiddle

#Region "BOHR Listen CNC"


    ''' <summary>
    ''' Adds one hardware entry for the leg, then one drilling per pattern hole, placed on the left
    ''' or right side panel for X-direction holes and on the chosen bottom panel, or a side panel,
    ''' for Z-direction holes. legPosition mirrors or swaps the pattern offsets, so a single pattern
    ''' serves legs at either side, front or back.
    ''' </summary>
    Public Sub drawPlinthLegHolesMiddle(cabAreaIn As cabArea, createPlinthLeg As cncPlinthLeg, referencePosZL1 As Double, referencePosZR1 As Double, referencePosZL2 As Double, referencePosZR2 As Double, referencePosY1 As Double, referencePosX1 As Double, legPosition As Integer)
        Dim positionZL, positionY, positionX, positionAngle As Double
        Dim bohrDepth As Double = 0
        Dim idRight, idLeft, idBottom, idBack As Integer

        ' A zero-width area gets no holes and no hardware entry.
        If cabAreaIn.widthprop = 0.0 Then
            Exit Sub
        End If
        ' These start values stay in use for any hole whose holeReferenceID matches none of the
        ' branches in the loop below.
        positionZL = referencePosZL1
        positionY = referencePosY1
        positionX = referencePosX1
        Dim cellCons As Integer = 0
        ' A missing side or bottom panel is marked -1, and the hole dispatch below skips any
        ' target that is -1.
        If cabAreaIn.idRightprop.Count > 0 Then
            idRight = cabAreaIn.idRightprop.Item(0)
        Else
            idRight = -1
        End If
        If cabAreaIn.idLeftprop.Count > 0 Then
            idLeft = cabAreaIn.idLeftprop.Item(0)
        Else
            idLeft = -1
        End If
        If cabAreaIn.idBottomprop.Count > 0 Then
            idBottom = cabAreaIn.idBottomprop.Item(0)
        Else
            idBottom = -1
        End If

        If cabAreaIn.idTopprop.Count > 0 Then
            idBack = cabAreaIn.idTopprop.Last
        End If
        Dim legName As String
        legName = createPlinthLeg.legName
        ' Without a stored leg name, the part list entry is built from family and height range,
        ' e.g. family "A", min 100 and height 150 give "A_100/150".
        If legName = "" Then
            legName = createPlinthLeg.legFamilyName & "_" & createPlinthLeg.legHeightMin & "/" & createPlinthLeg.legHeight
        End If
        addHWtoPartList(legName, createPlinthLeg.legPrice, createPlinthLeg.legDescription, 0, "", False)
        Dim bohrAdd As Integer
        Dim lengthC As Double
        Dim startPosX As Double
        ' With several bottoms, a part matches when its Z is within 2.0 of referencePosZL1 and its
        ' X span contains referencePosX1, e.g. posX 600 and length 400 match referencePosX1 700.
        ' Later matches overwrite earlier ones. A non-matching part named nameBodenUnten still
        ' replaces a current choice with another name.
        If cabAreaIn.idBottomprop.Count > 1 Then
            For Each cabPartID As Integer In cabAreaIn.idBottomprop
                If Math.Abs(cabParameterList(cabParameterActive).cabPartList(cabPartID).posZprop - referencePosZL1) < 2.0 And
                                cabParameterList(cabParameterActive).cabPartList(cabPartID).posXprop <= referencePosX1 And
                                (cabParameterList(cabParameterActive).cabPartList(cabPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(cabPartID).partLength) >= referencePosX1 Then
                    idBottom = cabPartID
                ElseIf cabParameterList(cabParameterActive).cabPartList(cabPartID).partName = nameBodenUnten And cabParameterList(cabParameterActive).cabPartList(idBottom).partName <> nameBodenUnten Then
                    idBottom = cabPartID
                End If
            Next
        ElseIf cabAreaIn.idBottomprop.Count = 1 Then
            Dim cabPartID As Integer = cabAreaIn.idBottomprop(0)
            If Math.Abs(cabParameterList(cabParameterActive).cabPartList(cabPartID).posZprop - referencePosZL1) < 2.0 And
                                cabParameterList(cabParameterActive).cabPartList(cabPartID).posXprop <= referencePosX1 And
                                (cabParameterList(cabParameterActive).cabPartList(cabPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(cabPartID).partLength) >= referencePosX1 Then
                idBottom = cabPartID
            ElseIf cabParameterList(cabParameterActive).cabPartList(cabPartID).posXprop > referencePosX1 Then
                If cabAreaIn.idLevelprop = 1 And cabAreaIn.idCAprop > 1 Then
                    For cellCons = cabAreaIn.idCAprop To 1 Step -1
                        If cabParameterList(cabParameterActive).cabAreaList(cellCons).idBottomprop.Count > 0 Then
                            cabPartID = cabParameterList(cabParameterActive).cabAreaList(cellCons).idBottomprop(0)
                            If Math.Abs(cabParameterList(cabParameterActive).cabPartList(cabPartID).posZprop - referencePosZL1) < 2.0 And
                                cabParameterList(cabParameterActive).cabPartList(cabPartID).posXprop <= referencePosX1 And
                                (cabParameterList(cabParameterActive).cabPartList(cabPartID).posXprop + cabParameterList(cabParameterActive).cabPartList(cabPartID).partLength) >= referencePosX1 Then
                                idBottom = cabPartID
                            End If
                        End If
                    Next
                End If
            End If
        End If
        ' For plinth type 4 with legs, the first part named nameSockelplatte overrides every
        ' bottom chosen above.
        If cabParameterList(cabParameterActive).cabPlinthType = 4 And cabParameterList(cabParameterActive).cabPlinthLegs Then
            For i = 0 To cabParameterList(cabParameterActive).cabPartList.Count - 1
                If cabParameterList(cabParameterActive).cabPartList(i).partName = nameSockelplatte Then
                    idBottom = i
                    Exit For
                End If
            Next
        End If
        startPosX = referencePosX1
        For Each bohr In createPlinthLeg.patternHoles
            ' Keeps the bottom chosen for the leg as a whole. A per-hole change made by the
            ' isHoleInPart search is reset at the end of each pass.
            Dim bottomID As Integer = idBottom
            ' holeReferenceID sets the hole's Z base and X reference. IDs 6 and 0 add
            ' referencePosZL2 to the cabinet Z, and 5 uses the cabinet Z alone. IDs 6 and 5 use
            ' the area's right edge as positionX and its left edge as referencePosX1.
            If bohr.holeReferenceID = 6 Then
                positionZL = referencePosZL2 + cabParameterList(cabParameterActive).cabPosZprop
                lengthC = cabParameterList(cabParameterActive).cabPosZprop
                positionX = cabAreaIn.posXprop + cabAreaIn.widthprop
                referencePosX1 = cabAreaIn.posXprop
            ElseIf bohr.holeReferenceID = 5 Then
                positionZL = cabParameterList(cabParameterActive).cabPosZprop
                lengthC = cabParameterList(cabParameterActive).cabPosZprop
                positionX = cabAreaIn.posXprop + cabAreaIn.widthprop
                referencePosX1 = cabAreaIn.posXprop
            ElseIf bohr.holeReferenceID = 0 Then
                positionZL = referencePosZL2 + cabParameterList(cabParameterActive).cabPosZprop
                positionX = startPosX
                lengthC = cabParameterList(cabParameterActive).cabPosZprop
                referencePosX1 = startPosX
            ElseIf bohr.holeReferenceID = 1 Then
                ' Reference 1 starts at the area floor, or on top of a plinth plate bottom, at
                ' posZ plus lengthZ, so that holes begin on the plate's upper face.
                positionZL = cabAreaIn.posZprop
                lengthC = cabAreaIn.posZprop
                If idBottom >= 0 Then
                    If cabParameterList(cabParameterActive).cabPartList(idBottom).partName = nameSockelplatte Then
                        positionZL = cabParameterList(cabParameterActive).cabPartList(idBottom).posZprop + cabParameterList(cabParameterActive).cabPartList(idBottom).lengthZprop
                        lengthC = cabParameterList(cabParameterActive).cabPartList(idBottom).posZprop
                        bohrDepth = cabParameterList(cabParameterActive).cabPartList(idBottom).lengthZprop
                    End If

                End If
                positionX = startPosX
                referencePosX1 = startPosX
            End If

            Dim bohrPosXc As Double = bohr.holePosX
            Dim bohrPosYc As Double = bohr.holePosY
            ' Only the X component of the direction is mirrored. A value of 0 marks a hole that is
            ' not horizontal in X, and for those some leg positions swap the X and Y offsets.
            Dim bohrDirection As Double = bohr.holeDirection.x

            ' Positions 6 and 5 negate the X offset and direction and measure from positionX. For
            ' non-X holes they swap offsets: with holePosX 30 and holePosY 50, position 6 gives X
            ' offset -50 and Y offset 30, and position 5 gives 50 and 30.
            If legPosition = 6 Then
                bohrDirection = -bohrDirection
                referencePosX1 = positionX
                bohrPosXc = -bohrPosXc
                If bohrDirection = 0 Then
                    bohrPosXc = -bohr.holePosY
                    bohrPosYc = bohr.holePosX
                End If
            ElseIf legPosition = 5 Then
                bohrPosXc = -bohrPosXc
                bohrDirection = -bohrDirection
                referencePosX1 = positionX
                If bohrDirection = 0 Then
                    bohrPosYc = bohr.holePosX
                    bohrPosXc = bohr.holePosY
                End If
            ElseIf legPosition = 2 Then
                bohrPosXc = -bohrPosXc
                bohrDirection = -bohrDirection
                referencePosX1 = cabAreaIn.posXprop + cabAreaIn.widthprop
            ElseIf legPosition = 3 Then
                bohrPosYc = -bohrPosYc
                bohrPosXc = -(bohrPosXc)
                bohrDirection = -bohrDirection
                referencePosX1 = cabAreaIn.posXprop + cabAreaIn.widthprop
            ElseIf legPosition = 4 Then
                bohrPosYc = -bohrPosYc
                referencePosX1 = cabAreaIn.posXprop
            ElseIf legPosition = 1 Then
                referencePosX1 = cabAreaIn.posXprop
                If bohrDirection = 0 And positionY < cabAreaIn.posYprop And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                    bohrPosYc = bohr.holePosX
                    bohrPosXc = bohr.holePosY
                End If
            ElseIf legPosition = 7 Then
                referencePosX1 = cabAreaIn.posXprop
                If bohrDirection = 0 And positionY < cabAreaIn.posYprop Then
                    bohrPosYc = -bohr.holePosX
                    bohrPosXc = -bohr.holePosY
                End If
            ElseIf legPosition = 8 Then
                referencePosX1 = cabAreaIn.posXprop
                If bohrDirection = 0 And positionY < cabAreaIn.posYprop Then
                    bohrPosYc = bohr.holePosX
                    bohrPosXc = bohr.holePosY
                End If
            End If


            ' The mirrored direction picks the panel: +1 drills from positionX into the right
            ' panel, and -1 drills from referencePosX1 into the left one. The end point is the
            ' start shifted by direction times the unscaled holeDepth.
            If Math.Abs(bohr.holeDirection.x) = 1 Then
                If bohrDirection = 1.0 And idRight >= 0 Then
                    bohrAdd = 1000
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRight, New Drilling(positionX + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ, positionX + bohrPosXc + bohrDirection * bohr.holeDepth, positionY + bohrPosYc, positionZL + bohr.holePosZ, bohr.holeDiameter, bohr.holeDepth, createPlinthLeg.legName & "_" & cellCons, bohrAdd))
                ElseIf bohrDirection = -1.0 And idLeft >= 0 Then
                    bohrAdd = 1001
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLeft, New Drilling(referencePosX1 + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ, referencePosX1 + bohrPosXc + bohrDirection * bohr.holeDepth, positionY + bohrPosYc, positionZL + bohr.holePosZ, bohr.holeDiameter, bohr.holeDepth, createPlinthLeg.legName & "_" & cellCons, bohrAdd))
                End If
            ElseIf (Math.Abs(bohr.holeDirection.z) = 1) Then
                Dim bohrGehrung As Double
                ' When the hole is not inside the chosen bottom according to isHoleInPart, the
                ' first panel in cabIDsBottomPanel that contains it is used for this hole only. If
                ' none does, the bottom stays as it was.
                If Not isHoleInPart(idBottom, bohrPosXc, bohrPosYc, referencePosX1, positionX, positionY, positionZL) Then
                    For Each cabPartID As Integer In cabParameterList(cabParameterActive).cabIDsBottomPanel
                        If isHoleInPart(cabPartID, bohrPosXc, bohrPosYc, referencePosX1, positionX, positionY, positionZL) Then
                            idBottom = cabPartID
                            Exit For
                        End If
                    Next
                End If

                ' A depth in (0, 1] is a fraction of the panel thickness, e.g. 0.5 on a 19 mm
                ' bottom gives 9.5.
                bohrGehrung = bohr.holeDepth
                If idBottom >= 0 AndAlso bohrGehrung > 0.0 And bohrGehrung <= 1.0 Then bohrGehrung = bohrGehrung * cabParameterList(cabParameterActive).cabPartList(idBottom).partThickness
                If bohr.holeDirection.z = 1.0 And idBottom >= 0 Then
                    ' Upward reference-5 holes go into the left side panel for legs at positions 1
                    ' or 4 and into the right side panel for positions 2 or 3, measured from
                    ' referencePosX1. Every other upward hole goes into the bottom from positionX.
                    If bohr.holeReferenceID = 5 And idLeft >= 0 And (legPosition = 1 Or legPosition = 4) Then
                        bohrAdd = 0
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLeft, New Drilling(referencePosX1 + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ, referencePosX1 + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ + bohr.holeDirection.z * bohrGehrung, bohr.holeDiameter, bohrGehrung, createPlinthLeg.legName & "_" & cellCons, bohrAdd))
                    ElseIf bohr.holeReferenceID = 5 And idRight >= 0 And (legPosition = 2 Or legPosition = 3) Then
                        bohrAdd = 0
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRight, New Drilling(referencePosX1 + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ, referencePosX1 + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ + bohr.holeDirection.z * bohrGehrung, bohr.holeDiameter, bohrGehrung, createPlinthLeg.legName & "_" & cellCons, bohrAdd))
                    Else
                        bohrAdd = 1001
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBottom, New Drilling(positionX + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ, positionX + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ + bohr.holeDirection.z * bohrGehrung, bohr.holeDiameter, bohrGehrung, createPlinthLeg.legName & "_" & cellCons, bohrAdd))
                    End If
                ElseIf bohr.holeDirection.z = -1.0 And idBottom >= 0 Then
                    bohrAdd = 1000
                    ' Rescales with lengthZ only when the thickness-scaled value still lies in (0,
                    ' 1].
                    If bohrGehrung > 0.0 And bohrGehrung <= 1.0 Then bohrGehrung = cabParameterList(cabParameterActive).cabPartList(idBottom).lengthZprop * bohrGehrung
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBottom, New Drilling(positionX + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ, positionX + bohrPosXc, positionY + bohrPosYc, positionZL + bohr.holePosZ + bohr.holeDirection.z * bohrGehrung, bohr.holeDiameter, bohrGehrung, createPlinthLeg.legName & "_" & cellCons, bohrAdd))
                End If


            End If

            ' Counts every pattern hole, including holes that produced no drilling, so the name
            ' suffix is the hole's index in the pattern.
            cellCons = cellCons + 1
            idBottom = bottomID
        Next
    End Sub
    ''' <summary>
    ''' Adds the clothes-rail hardware and drills each pattern hole into the left or right side
    ''' panel or the top panel found for the area. A holeReferenceID of 20 or more adds a second
    ''' hole mirrored from the area's right edge. Panel IDs come from the area itself, then from its
    ''' parent area, and otherwise fall back to 0.
    ''' </summary>
    Public Sub drawClothRailHolesMiddle(cabAreaIn As cabArea, createClothRail As cncClothRail, referencePosZL1 As Double, referencePosZR1 As Double, referencePosZL2 As Double, referencePosZR2 As Double, referencePosY1 As Double, referencePosX1 As Double)
        Dim positionZL, positionY, positionZR As Double
        Dim idLeft, idRight, idTop, bohrAdd As Integer
        positionZL = referencePosZL1
        positionZR = referencePosZR1
        positionY = referencePosY1
        Dim cellCons As Integer = 0
        If cabAreaIn.idLeftprop.Count > 0 Then
            idLeft = cabAreaIn.idLeftprop(0)
        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop.Count > 0 Then
            idLeft = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idLeftprop(0)
        Else
            idLeft = 0
        End If
        If cabAreaIn.idRightprop.Count > 0 Then
            idRight = cabAreaIn.idRightprop(0)
        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop.Count > 0 Then
            idRight = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idRightprop(0)
        Else
            idRight = 0
        End If


        ' A top panel matches when its Z is within 0.01 of referencePosZL1 plus clothRailDistTop
        ' and its X is within cabShelfDist + 0.01 of referencePosX1, and the last match wins. With
        ' no match and idCI above 0, the area's last top is used.
        If cabAreaIn.idTopprop.Count >= 1 Then
            For Each cabPartID As Integer In cabAreaIn.idTopprop
                If Math.Abs(cabParameterList(cabParameterActive).cabPartList(cabPartID).posZprop - (referencePosZL1 + createClothRail.clothRailDistTop)) < 0.01 And
                    Math.Abs(cabParameterList(cabParameterActive).cabPartList(cabPartID).posXprop - referencePosX1) < cabParameterList(cabParameterActive).cabShelfDist + 0.01 Then
                    idTop = cabPartID
                End If
            Next
            If idTop = 0 And cabAreaIn.idCI > 0 Then
                idTop = cabAreaIn.idTopprop.Last
            End If
        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Count > 0 Then
            idTop = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Last
        Else
            idTop = 0
        End If
        Dim panelNamePrice As String
        ' The price is kept as a string. A positive per-unit price on part type 18 replaces the
        ' rail's own price.
        panelNamePrice = createClothRail.clothRailPrice
        If cabParameterList(cabParameterActive).partType(18).partTypePanel.panelPricePerUnit > 0.0 Then
            panelNamePrice = cabParameterList(cabParameterActive).partType(18).partTypePanel.panelPricePerUnit
        End If
        Dim panelName As String
        panelName = createClothRail.clothRailName
        ' Outside interior type 3, a single rail entry with length 0 is added, and only when
        ' startPelraTo is off and part type 18 has no unit price. So nothing is added when
        ' startPelraTo is set.
        If Not startPelraTo AndAlso cabParameterList(cabParameterActive).partType(18).partTypePanel.panelPricePerUnit = 0 AndAlso cabAreaIn.cabAreaParameters.interiors(0).typeID <> 3 Then
            addHWtoPartList(createClothRail.clothRailName, createClothRail.clothRailPrice, createClothRail.clothRailDescription, 0, "", False)
        End If
        ' Interior type 3 books the rail with its cut length, the area width minus
        ' clothRailDistSide at both ends, e.g. 800 - 2 × 10 = 780. Without a startPelraTo or unit
        ' price, that length goes under nameClothRail, and the rail name itself is added a second
        ' time with length 0.
        If cabAreaIn.cabAreaParameters.interiors(0).typeID = 3 Then
            If startPelraTo Then
                addHWtoPartList(createClothRail.clothRailName, createClothRail.clothRailPrice, createClothRail.clothRailDescription, cabAreaIn.widthprop - createClothRail.clothRailDistSide * 2.0, cabAreaIn.widthprop - createClothRail.clothRailDistSide * 2.0, True)
            ElseIf cabParameterList(cabParameterActive).partType(18).partTypePanel.panelPricePerUnit > 0.0 Then
                addHWtoPartList(createClothRail.clothRailName, panelNamePrice, createClothRail.clothRailDescription, cabAreaIn.widthprop - createClothRail.clothRailDistSide * 2.0, "", False)

            Else
                addHWtoPartList(nameClothRail, panelNamePrice, createClothRail.clothRailDescription, cabAreaIn.widthprop - createClothRail.clothRailDistSide * 2.0, "", False)
                addHWtoPartList(createClothRail.clothRailName, createClothRail.clothRailPrice, createClothRail.clothRailDescription, 0, "", False)
            End If
        End If
        For Each bohr In createClothRail.patternHoles
            ' Reference 0 takes the second Z references and reference 1 the area floor. Any other
            ' ID keeps the previous hole's values, which start at the first Z references.
            If bohr.holeReferenceID = 0 Then
                positionZL = referencePosZL2
                positionZR = referencePosZR2
            ElseIf bohr.holeReferenceID = 1 Then
                positionZL = cabAreaIn.posZprop
                positionZR = cabAreaIn.posZprop
            End If
            ' Fractional depths scale by the thickness of the panel the hole points into: top for
            ' up, left for -X, right for +X. Downward holes keep the raw value, e.g. 0.6 into an
            ' 18 mm right side gives 10.8.
            Dim bohrGehrung As Double = bohr.holeDepth
            If bohrGehrung > 0.0 And bohrGehrung <= 1.0 Then
                If bohr.holeDirection.z = 1.0 And idTop >= 0 Then
                    bohrGehrung = bohrGehrung * cabParameterList(cabParameterActive).cabPartList(idTop).partThickness
                ElseIf bohr.holeDirection.x = -1 And idLeft >= 0 Then
                    bohrGehrung = bohrGehrung * cabParameterList(cabParameterActive).cabPartList(idLeft).partThickness
                ElseIf bohr.holeDirection.x = 1 And idRight >= 0 Then
                    bohrGehrung = bohrGehrung * cabParameterList(cabParameterActive).cabPartList(idRight).partThickness
                End If
            End If


            ' All primary holes start at referencePosX1 plus the pattern offset. +X goes into the
            ' right panel and -X into the left panel, and both Z directions go into the top panel.
            If Math.Abs(bohr.holeDirection.x) = 1 Then

                If bohr.holeDirection.x = 1.0 Then
                    bohrAdd = 1000
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRight, New Drilling(referencePosX1 + bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ, referencePosX1 + bohr.holePosX + bohr.holeDirection.x * bohrGehrung, positionY + bohr.holePosY, positionZL + bohr.holePosZ, bohr.holeDiameter, bohrGehrung, createClothRail.clothRailName & "_" & cellCons, bohrAdd))

                ElseIf bohr.holeDirection.x = -1.0 Then
                    bohrAdd = 1001
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idLeft, New Drilling(referencePosX1 + bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ, referencePosX1 + bohr.holePosX + bohr.holeDirection.x * bohrGehrung, positionY + bohr.holePosY, positionZL + bohr.holePosZ, bohr.holeDiameter, bohrGehrung, createClothRail.clothRailName & "_" & cellCons, bohrAdd))
                End If
            ElseIf (Math.Abs(bohr.holeDirection.z) = 1) Then
                If bohr.holeDirection.z = 1.0 Then
                    bohrAdd = 1001
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTop, New Drilling(referencePosX1 + bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ, referencePosX1 + bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ + bohr.holeDirection.z * bohrGehrung, bohr.holeDiameter, bohrGehrung, createClothRail.clothRailName & "_" & cellCons, bohrAdd))
                ElseIf bohr.holeDirection.z = -1.0 Then
                    bohrAdd = 1000
                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTop, New Drilling(referencePosX1 + bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ, referencePosX1 + bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ + bohr.holeDirection.z * bohrGehrung, bohr.holeDiameter, bohrGehrung, createClothRail.clothRailName & "_" & cellCons, bohrAdd))
                End If

            End If
            ' Extra mirrored hole: X is measured inward from the area's right edge, e.g. posX 0,
            ' width 800 and holePosX 20 give 780. The direction is reversed, so a -X pattern hole
            ' drills toward +X into the right panel at positionZR. A +X pattern hole adds no
            ' second hole.
            If bohr.holeReferenceID >= 20 Then
                If Math.Abs(bohr.holeDirection.x) = 1 Then
                    If bohr.holeDirection.x = -1.0 Then
                        bohrAdd = 1000
                        Dim minX As Double = cabAreaIn.posXprop + cabAreaIn.widthprop
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idRight, New Drilling(minX - bohr.holePosX, positionY + bohr.holePosY, positionZR + bohr.holePosZ, minX - bohr.holePosX - bohr.holeDirection.x * bohrGehrung, positionY + bohr.holePosY, positionZR + bohr.holePosZ, bohr.holeDiameter, bohrGehrung, createClothRail.clothRailName & "_" & cellCons, bohrAdd))
                    End If
                ElseIf Math.Abs(bohr.holeDirection.z) = 1 Then
                    If bohr.holeDirection.z = 1.0 Then
                        bohrAdd = 1001
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTop, New Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop - bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ, cabAreaIn.posXprop + cabAreaIn.widthprop - bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ + bohr.holeDirection.z * bohrGehrung, bohr.holeDiameter, bohrGehrung, createClothRail.clothRailName & "_" & cellCons, bohrAdd))
                    ElseIf bohr.holeDirection.z = -1.0 Then
                        bohrAdd = 1000
                        changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTop, New Drilling(cabAreaIn.posXprop + cabAreaIn.widthprop - bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ, cabAreaIn.posXprop + cabAreaIn.widthprop - bohr.holePosX, positionY + bohr.holePosY, positionZL + bohr.holePosZ + bohr.holeDirection.z * bohrGehrung, bohr.holeDiameter, bohrGehrung, createClothRail.clothRailName & "_" & cellCons, bohrAdd))

                    End If

                End If

            End If

            ' The primary and mirrored holes of one pattern entry share the same name suffix.
            cellCons = cellCons + 1
        Next

    End Sub

#End Region


End Module
