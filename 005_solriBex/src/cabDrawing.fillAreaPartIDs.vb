' Links the part most recently appended to the active cabinet's part list to the areas it bounds.
' It adds the part's index to the areas' top, bottom, left, right, front or back ID lists and, for
' some panels, to the cabinet's bottom, top and side panel lists. The panel name picks one branch,
' and the positions of the part and the areas, compared along X or Y, decide which areas are
' touched. Many branches also copy the first linked part of the area's parent area, so the
' parent's lists are expected to be filled first. Profile names instead cut rectangular grooves
' into the neighbouring side parts, and right sides copy hole rows from an existing right part.
Imports System.Data
Imports devDept.Eyeshot
Imports devDept.Geometry

Partial Module cabDrawing
    ''' <summary>
    ''' Only the nameSeite, nameMittelSeite and profile branches read posX, posY and posZ; the other
    ''' branches take positions from the part record itself. posZ is ByVal, so the shifts the
    ''' profile branch applies to it stay local to this call. panelAreaID indexes cabAreaList
    ''' directly, and several branches also read panelAreaID + 1, which must then exist in
    ''' cabAreaList.
    ''' </summary>
    Public Sub fillAreaPartIDs(ByVal posX As Double, ByVal panelName As String, ByVal panelAreaID As Integer, ByVal posY As Double, ByVal posZ As Double)
        ' partCount ends up 0, 1 or 2 and is added to panelAreaID to address the area after this
        ' one. With 2, the sub-area that directly follows is stepped over.
        Dim partCount As Integer = 0
        Dim partName As String = panelName
        Dim prtID As Integer = lastDrawnPartID + 1
        If partName = nameRW Then
            partName = partName
        End If
        ' prtID becomes the last index of cabPartList, so the part being registered is the one
        ' most recently appended. This call must therefore come right after that part has been
        ' added.
        prtID = cabParameterList(cabParameterActive).cabPartList.Count - 1
        ' Parts with orientation "XZR" are linked to no area, because the whole body is skipped
        ' for them.
        If cabParameterList(cabParameterActive).cabPartList(prtID).partOrientation <> "XZR" Then
            If cabParameterList(cabParameterActive).cabAreaList.Count >= panelAreaID Then
                partCount += 1
            Else
                ' When the next area is a sub-area (idSubAreaprop of 10 or more) and this one is
                ' not, the offset becomes 2 so the neighbour addressed later skips that sub-area.
                ' Example: panelAreaID 3 with area 4 at idSubAreaprop 10 makes the neighbour index
                ' 3 + 2 = 5.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).idSubAreaprop >= 10 And cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop < 10 Then
                    partCount += 2
                ElseIf cabParameterList(cabParameterActive).cabAreaList.Count > 1 Then
                    partCount += 1
                End If
            End If
            ' Rail variants with the suffix __VV, __HH or __BB are treated exactly like the plain
            ' rail. Only partName changes; panelName keeps the suffix for the prefix tests near
            ' the end.
            If panelName = nameRail & "__VV" Or panelName = nameRail & "__HH" Or panelName = nameRail & "__BB" Then
                partName = nameRail
            End If

            ' nameBodenOben and rails become the top of their area. For sub-areas 1 and 2 only
            ' that area gets the link. For any other idSubAreaprop the part also goes to area 0,
            ' and it goes to panelAreaID itself only when that area's idLevelprop is 1.
            If partName = nameBodenOben Or partName = nameRail Then
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 1 Then
                    cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID, prtID)
                ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 2 Then
                    cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID, prtID)
                Else
                    cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, 0, prtID)
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idLevelprop = 1 Then
                        cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID, prtID)
                    End If
                End If

                ' A part whose Z equals the plinth height is listed as a bottom panel, and any
                ' other part as a top panel, in both cases only when its orientation is "XY". The
                ' test is an exact Double equality, so a match needs posZprop to carry exactly the
                ' value of cabPlinthHeight.
                If cabParameterList(cabParameterActive).cabPartList(prtID).posZprop = cabParameterList(cabParameterActive).cabPlinthHeight Then
                    If cabParameterList(cabParameterActive).cabPartList(prtID).partOrientation = "XY" Then cabParameterList(cabParameterActive).cabIDsBottomPanel.Add(prtID)
                Else
                    If cabParameterList(cabParameterActive).cabPartList(prtID).partOrientation = "XY" Then cabParameterList(cabParameterActive).cabIDsTopPanel.Add(prtID)
                End If

                ' For sub-area 0 the part is then linked as top to each area from 1 to
                ' cabParaNoVDprop + 1 that it overlaps along X. The Count test skips indices past
                ' the end of cabAreaList.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 0 Then
                    For i = 1 To cabParameterList(cabParameterActive).cabParaNoVDprop + 1

                        If cabParameterList(cabParameterActive).cabAreaList.Count > i Then
                            ' An area matches if its start plus 1 lies strictly inside the board,
                            ' or if it starts left of the board and reaches past the board's
                            ' start. Example: for a board at X 0 with length 600, an area at X 0
                            ' gives 1, which is inside (0, 600), so it matches. An area at X 600
                            ' gives 601, which is not below 600, and 600 is not left of 0, so it
                            ' does not match. The +1 lets an area flush with the board's start
                            ' match while one starting at its end does not.
                            If cabParameterList(cabParameterActive).cabAreaList(i).posXprop + 1 > cabParameterList(cabParameterActive).cabPartList(prtID).posXprop And cabParameterList(cabParameterActive).cabAreaList(i).posXprop + 1 < cabParameterList(cabParameterActive).cabPartList(prtID).posXprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthXprop Then
                                cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, i, prtID)
                            ElseIf cabParameterList(cabParameterActive).cabAreaList(i).posXprop < cabParameterList(cabParameterActive).cabPartList(prtID).posXprop And cabParameterList(cabParameterActive).cabAreaList(i).posXprop + cabParameterList(cabParameterActive).cabAreaList(i).widthprop > cabParameterList(cabParameterActive).cabPartList(prtID).posXprop Then
                                cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, i, prtID)
                            End If
                        End If

                    Next
                ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 1 Then
                    ' Sub-areas 1 and 2 run along Y rather than X, so the test uses posYprop and
                    ' lengthYprop over the range firstAreaIDLeft to lastAreaIDLeft. Only the
                    ' start-plus-1 test applies here, without the second overlap case that
                    ' sub-area 0 uses.
                    For i = cabParameterList(cabParameterActive).firstAreaIDLeft To cabParameterList(cabParameterActive).lastAreaIDLeft
                        If cabParameterList(cabParameterActive).cabAreaList(i).posYprop + 1 > cabParameterList(cabParameterActive).cabPartList(prtID).posYprop And cabParameterList(cabParameterActive).cabAreaList(i).posYprop + 1 < cabParameterList(cabParameterActive).cabPartList(prtID).posYprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthYprop Then
                            cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, i, prtID)
                        End If
                    Next
                ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 2 Then
                    ' Sub-area 2 applies the same Y test over the range firstAreaIDRight to
                    ' lastAreaIDRight.
                    For i = cabParameterList(cabParameterActive).firstAreaIDRight To cabParameterList(cabParameterActive).lastAreaIDRight
                        If cabParameterList(cabParameterActive).cabAreaList(i).posYprop + 1 > cabParameterList(cabParameterActive).cabPartList(prtID).posYprop And cabParameterList(cabParameterActive).cabAreaList(i).posYprop + 1 < cabParameterList(cabParameterActive).cabPartList(prtID).posYprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthYprop Then
                            cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, i, prtID)
                        End If
                    Next
                End If
            ElseIf partName = nameZwischenBoden & "xxxxxxx" Then
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idLeftprop.Count > 0 Then
                    cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idLeftprop(0))
                End If
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idRightprop.Count = 0 And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idSubAreaprop = 10 Then
                    cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop - 1).idRightprop(0))
                Else
                    cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idRightprop(0))
                End If
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).firstInRowprop = True Then
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(0))
                End If
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).lastInRowprop = False Then
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idLeftprop.Count > 0 Then
                        cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idLeftprop(0))
                    End If
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idRightprop.Count = 0 And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idSubAreaprop = 10 Then
                        cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop - 1).idRightprop(0))
                    Else
                        cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idRightprop(0))
                    End If
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID + partCount, prtID)
                    cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID, prtID)
                Else
                    Exit Sub
                End If
            ElseIf partName = cabConstants.nameZwischenBoden Then
                ' When the parent area has a back part, its first entry is copied into this area.
                ' If this area is not last in its row and the next area is, that next area
                ' receives the same back part.
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBackprop.Count > 0 Then
                    cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBackprop(0))
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).lastInRowprop = False And cabParameterList(cabParameterActive).cabAreaList.Count > panelAreaID Then
                        If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).lastInRowprop = True Then
                            cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, panelAreaID + 1, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBackprop(0))
                        End If
                    End If
                End If
                ' A shelf lying on the plinth is kept in the bottom-panel list. When the list
                ' already holds entries, the shelf is inserted before the first panel that starts
                ' further right, or appended when none does, so the list stays ordered by X. The
                ' sub then ends.
                If cabParameterList(cabParameterActive).cabPartList(prtID).posZprop = cabParameterList(cabParameterActive).cabPlinthHeight Then
                    ' With an empty list there is nothing to order, and the part is added only if
                    ' it is "XY". A shelf that is not on the plinth never enters cabIDsBottomPanel
                    ' and simply reaches the end of the sub.
                    If cabParameterList(cabParameterActive).cabIDsBottomPanel.Count = 0 Then
                        If cabParameterList(cabParameterActive).cabPartList(prtID).partOrientation = "XY" Then cabParameterList(cabParameterActive).cabIDsBottomPanel.Add(prtID)
                    Else
                        ' Example: the list holds parts at X 0 and 800 and the new shelf sits at X
                        ' 400. Index 0 (X 0) is not greater, but index 1 (X 800) is, so the shelf
                        ' is inserted at index 1, giving 0, 400, 800. Exit For is needed because
                        ' after Insert the next index again holds the part at 800, and the shelf
                        ' would otherwise be inserted a second time.
                        For i = 0 To cabParameterList(cabParameterActive).cabIDsBottomPanel.Count - 1
                            If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabIDsBottomPanel(i)).posXprop > cabParameterList(cabParameterActive).cabPartList(prtID).posXprop Then
                                cabParameterList(cabParameterActive).cabIDsBottomPanel.Insert(i, prtID)
                                Exit For
                            End If
                        Next
                        If Not cabParameterList(cabParameterActive).cabIDsBottomPanel.Contains(prtID) Then cabParameterList(cabParameterActive).cabIDsBottomPanel.Add(prtID)
                        Exit Sub
                    End If
                End If
            ElseIf partName = nameBodenUnten Then
                ' nameBodenUnten becomes the bottom of its area. Sub-areas 1 and 2 link just that
                ' area. Any other idSubAreaprop links both area 0 and panelAreaID, with no
                ' idLevelprop condition, unlike the top panel.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 1 Then
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID, prtID)
                ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 2 Then
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID, prtID)
                Else
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, 0, prtID)
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID, prtID)
                End If
                ' Every "XY" bottom panel in this branch is appended to cabIDsBottomPanel whatever
                ' its Z, without the X ordering that the shelf branch keeps.
                If cabParameterList(cabParameterActive).cabPartList(prtID).partOrientation = "XY" Then cabParameterList(cabParameterActive).cabIDsBottomPanel.Add(prtID)
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 0 Then
                    Dim actualPartID As Integer = 0
                    ' actualPartID is the area index that receives the link. It advances by one
                    ' per pass like i, plus one more whenever a matched area is followed by an
                    ' area with idSubAreaprop 10 or more. Example: i = 1 matches and area 2 is a
                    ' sub-area, so actualPartID becomes 2, and on the next pass 3, while the
                    ' position test still reads area i = 2.
                    For i = 1 To cabParameterList(cabParameterActive).cabParaNoVDprop + 1
                        actualPartID += 1
                        Dim boardParameterStart = cabParameterList(cabParameterActive).cabPartList(prtID).posXprop
                        Dim boardParameterEnd = cabParameterList(cabParameterActive).cabPartList(prtID).posXprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthXprop
                        If cabParameterList(cabParameterActive).cabAreaList.Count > i Then
                            Dim areaParameterPosX = cabParameterList(cabParameterActive).cabAreaList(i).posXprop + 1
                            ' At cabAngleZprop 270 the board runs along Y, so its span is
                            ' roomDepth1 plus its Y start up to roomDepth1 plus its Y end, while
                            ' the area position is still read from posXprop. Example: roomDepth1
                            ' 600, posY 0 and lengthY 900 give the span 600 to 1500.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                boardParameterStart = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(prtID).posYprop
                                boardParameterEnd = cabDimensions.roomDepth1 + cabParameterList(cabParameterActive).cabPartList(prtID).posYprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthYprop
                            End If
                            If areaParameterPosX > boardParameterStart And areaParameterPosX < boardParameterEnd Then
                                cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, actualPartID, prtID)
                                If cabParameterList(cabParameterActive).cabAreaList.Count > actualPartID + 1 AndAlso cabParameterList(cabParameterActive).cabAreaList(actualPartID + 1).idSubAreaprop >= 10 Then
                                    actualPartID += 1
                                End If
                            End If
                        End If
                    Next
                    ' Areas whose idCAprop is at least idSubAreaprop * 100 + 9 are also checked.
                    ' idSubAreaprop is 0 in this branch, so the limit is 0 * 100 + 9 = 9, and
                    ' areas with idCAprop 9 and up are tested. Each matching area is addressed by
                    ' its idCAprop when the link is added.
                    Dim cabinetAreas As List(Of cabArea) = cabParameterList(cabParameterActive).cabAreaList.Where(Function(x) x.idCAprop >= cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop * 100 + 9).ToList
                    If cabinetAreas.Count > 0 Then
                        For Each bottomArea In cabinetAreas
                            Dim boardParameterStart = cabParameterList(cabParameterActive).cabPartList(prtID).posXprop
                            ' At cabAngleZprop 90 the board start becomes the negated Y end while
                            ' the end stays the X end. For example, posY 100 and lengthY 500 give
                            ' a start of -600. The same strict start-plus-1 test then decides the
                            ' match.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then boardParameterStart = -1 * (cabParameterList(cabParameterActive).cabPartList(prtID).posYprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthYprop)
                            Dim boardParameterEnd = cabParameterList(cabParameterActive).cabPartList(prtID).posXprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthXprop
                            Dim areaParameterPosX = bottomArea.posXprop + 1
                            If areaParameterPosX > boardParameterStart And areaParameterPosX < boardParameterEnd Then
                                cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, bottomArea.idCAprop, prtID)
                            End If
                        Next
                    End If

                    ' The three sub-area cases end the sub once linking is done. A bottom panel
                    ' with any other idSubAreaprop reaches the end of the branch with only the
                    ' direct links made above.
                    Exit Sub
                ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 1 Then
                    For i = cabParameterList(cabParameterActive).firstAreaIDLeft To cabParameterList(cabParameterActive).lastAreaIDLeft
                        If cabParameterList(cabParameterActive).cabAreaList(i).posYprop + 1 > cabParameterList(cabParameterActive).cabPartList(prtID).posYprop And cabParameterList(cabParameterActive).cabAreaList(i).posYprop + 1 < cabParameterList(cabParameterActive).cabPartList(prtID).posYprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthYprop Then
                            cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, i, prtID)
                        End If
                    Next
                    Exit Sub
                ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 2 Then
                    For i = cabParameterList(cabParameterActive).firstAreaIDRight To cabParameterList(cabParameterActive).lastAreaIDRight
                        If cabParameterList(cabParameterActive).cabAreaList(i).posYprop + 1 > cabParameterList(cabParameterActive).cabPartList(prtID).posYprop And cabParameterList(cabParameterActive).cabAreaList(i).posYprop + 1 < cabParameterList(cabParameterActive).cabPartList(prtID).posYprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthYprop Then
                            cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, i, prtID)
                        End If
                    Next
                    Exit Sub
                End If
            ElseIf partName = nameSeiteLinks Then
                ' A left side with "XZ" orientation is linked as the front of its area, and any
                ' other orientation as its left. The two angle cases differ only in that, at
                ' cabAngleZprop 0, an "XZ" side in area 0 is also the front of area 1. Every left
                ' side handled here is appended to cabIDsSideLeftPanel.
                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                    If cabParameterList(cabParameterActive).cabPartList(prtID).partOrientation = "XZ" Then
                        cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, panelAreaID, prtID)
                        If panelAreaID = 0 Then cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 1, prtID)
                    Else
                        cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID, prtID)
                    End If
                Else
                    If cabParameterList(cabParameterActive).cabPartList(prtID).partOrientation = "XZ" Then
                        cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, panelAreaID, prtID)
                    Else
                        cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID, prtID)
                    End If
                End If
                cabParameterList(cabParameterActive).cabIDsSideLeftPanel.Add(prtID)
            ElseIf partName = nameMittelSeite Then
                ' A middle side is the back of sub-areas 1 and 2 and the right of any other area.
                ' Its links to the neighbouring areas follow.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 1 Then
                    cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, panelAreaID, prtID)
                ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 2 Then
                    cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, panelAreaID, prtID)
                Else
                    cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, prtID)
                End If
                ' When the next area is a sub-area and this one is not, that sub-area gets the
                ' part as its right. The area past it, at panelAreaID + partCount + 1, gets the
                ' part as its left.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).idSubAreaprop >= 10 And cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop < 10 Then
                    cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID + 1, prtID)
                    cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID + partCount + 1, prtID)
                Else
                    ' Otherwise the neighbour's first left part is removed only if it ends in Y at
                    ' or before the neighbour's Y start, and the new part is then appended either
                    ' way. Example: with the neighbour at Y 300, an old part at Y 0 with length
                    ' 300 ends at 300, so it is removed and the new side becomes the first entry.
                    ' With length 400 the old part stays first and the new one follows it. A
                    ' neighbour with no left part gets no link here.
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idLeftprop.Count > 0 Then
                        Dim oldPartID = cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idLeftprop(0)
                        Dim boardParameterTotalEnd = cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).posYprop
                        Dim boardParameterStart = cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).posYprop
                        Dim boardParameterEnd = cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).depthprop
                        Dim boardParameterPartStart = cabParameterList(cabParameterActive).cabPartList(oldPartID).posYprop
                        Dim boardParameterPartEnd = cabParameterList(cabParameterActive).cabPartList(oldPartID).posYprop + cabParameterList(cabParameterActive).cabPartList(oldPartID).lengthYprop
                        If boardParameterPartEnd <= boardParameterTotalEnd Then
                            cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idLeftprop.RemoveAt(0)
                        End If
                        cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID + partCount, prtID)
                    End If
                End If

                ' For areas outside sub-areas 1 and 2, when the area after the neighbour exists
                ' and is a sub-area, it gets the part as its left. The exception is when the part,
                ' placed at posY, ends before that sub-area starts. Example: posY 0 and lengthY
                ' 500 against a sub-area at Y 600 give 500 < 600, so no link is made; against a
                ' sub-area at Y 400 the link is made.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop <> 1 AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop <> 2 AndAlso panelAreaID + partCount + 1 < cabParameterList(cabParameterActive).cabAreaList.Count Then
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount + 1).idSubAreaprop >= 10 And cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop < 10 Then
                        If Not cabParameterList(cabParameterActive).cabPartList(prtID).lengthYprop + posY < cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount + 1).posYprop Then
                            cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID + partCount + 1, prtID)
                        End If
                    End If
                End If
                ' This is the same parent back-part inheritance as for nameZwischenBoden,
                ' including the hand-over to the next area when that area closes the row.
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBackprop.Count > 0 Then
                    cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBackprop(0))
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).lastInRowprop = False And cabParameterList(cabParameterActive).cabAreaList.Count > panelAreaID Then
                        If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).lastInRowprop = True Then
                            cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, panelAreaID + 1, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBackprop(0))
                        End If
                    End If
                End If
                ' With several parent top parts, each one that overlaps this area along X is
                ' copied, and the right-edge test is inclusive. With a single parent top part, it
                ' is copied only if the area does not list it yet.
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop.Count > 1 Then
                    For i = 0 To cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop.Count - 1
                        Dim partID = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop(i)
                        ' Example: an area at X 600 with width 400 ends at 1000. A part at X 1000
                        ' with length 500 passes both 1000 <= 1000 and 1500 > 600, so it is copied
                        ' as a top.
                        If cabParameterList(cabParameterActive).cabPartList(partID).posXprop <= cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posXprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).widthprop And cabParameterList(cabParameterActive).cabPartList(partID).posXprop + cabParameterList(cabParameterActive).cabPartList(partID).lengthXprop > cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posXprop Then
                            cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID, partID)
                        End If
                    Next

                ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop.Count <> 0 Then
                    If Not cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idTopprop.Contains(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop(0)) Then
                        cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop(0))
                    End If
                End If
                ' Bottom parts use the same overlap rule but with a strict right edge. In the
                ' example above, the part starting at X 1000 is copied as a top but not as a
                ' bottom.
                If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop.Count > 1 Then
                    For i = 0 To cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop.Count - 1
                        Dim partID = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(i)
                        If cabParameterList(cabParameterActive).cabPartList(partID).posXprop < cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posXprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).widthprop And cabParameterList(cabParameterActive).cabPartList(partID).posXprop + cabParameterList(cabParameterActive).cabPartList(partID).lengthXprop > cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posXprop Then
                            cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID, partID)
                        End If
                    Next

                ElseIf cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop.Count <> 0 Then
                    If Not cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idBottomprop.Contains(cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(0)) Then
                        cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(0))
                    End If
                End If
                ' This step reads this area's first bottom part, so it must follow the inheritance
                ' just above. It passes that bottom on to a directly following sub-area.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).idSubAreaprop >= 10 And cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop < 10 Then
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, 1 + panelAreaID, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idBottomprop(0))
                End If
                ' A first-in-row area takes the parent's first left part. The Count test keeps an
                ' empty parent list from being indexed.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).firstInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idLeftprop.Count > 0 Then
                    cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idLeftprop(0))
                End If
                ' For an area that is not last in its row, the neighbour at panelAreaID +
                ' partCount is completed from the parent. It gets the parent's first bottom when
                ' it has no bottom, or when its own first bottom is not a nameBodenUnten part.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).lastInRowprop = False Then
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idBottomprop.Count = 0 Then
                        If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop.Count > 0 Then
                            cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID + partCount, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(0))
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idBottomprop(0)).partName <> nameBodenUnten Then
                        cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID + partCount, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(0))
                    End If
                    ' Top parts follow the same rule, with nameBodenOben in place of
                    ' nameBodenUnten. A neighbour whose only top is a nameBodenOben ending left of
                    ' the neighbour's X start gets a scan of its parent's other top parts instead.
                    If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop.Count <> 0 Then
                        If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop.Count = 0 Then
                            cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID + partCount, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop(0))
                        ElseIf cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop(0)).partName <> cabConstants.nameBodenOben Then
                            cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID + partCount, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop(0))
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop.Count = 1 And cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop(0)).partName = cabConstants.nameBodenOben Then
                            If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop(0)).posXprop + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop(0)).lengthXprop < cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).posXprop Then
                                ' The scan starts at index 1 and adds each top part that overlaps
                                ' the neighbour along X, strictly on both edges. Example: a top at
                                ' X 0 with length 500 against a neighbour at X 600 gives 500 <
                                ' 600, so the scan runs.
                                For i = 1 To cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idParentCAprop).idTopprop.Count - 1
                                    Dim partID = cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idParentCAprop).idTopprop(i)
                                    If cabParameterList(cabParameterActive).cabPartList(partID).posXprop < cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).posXprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).widthprop And cabParameterList(cabParameterActive).cabPartList(partID).posXprop + cabParameterList(cabParameterActive).cabPartList(partID).lengthXprop > cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).posXprop Then
                                        cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID + partCount, partID)
                                    End If
                                Next
                            End If
                        End If
                    End If

                    ' A neighbour that closes the row also inherits the parent's first right part.
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).lastInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idRightprop.Count > 0 Then
                        cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID + partCount, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idRightprop(0))
                    End If
                End If
            ElseIf partName = nameSeite Then
                ' A plain side whose posX is strictly greater than the area's X closes the area on
                ' the right, or at the back for sub-area 1. Otherwise it is the area's left, or
                ' its front for sub-area 1. Example: with the area at X 0, a side at X 582 is a
                ' right side and a side at X 0 is a left one.
                If partName = nameSeite And posX > cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posXprop Then
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 1 Then
                        cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, panelAreaID, prtID)
                    Else
                        cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, prtID)
                    End If

                    ' A neighbour that closes the row inherits the parent's first right part, as
                    ' in the middle-side branch.
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).lastInRowprop = True And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idRightprop.Count > 0 Then
                        cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID + partCount, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idRightprop(0))
                    End If
                Else
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 1 Then
                        cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, panelAreaID, prtID)
                    Else
                        cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID, prtID)
                    End If
                    ' A left-standing side is also the left of a directly following sub-area.
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).idSubAreaprop >= 10 And cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop < 10 Then
                        cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID + 1, prtID)
                    End If
                End If
                ' The parent's first bottom goes to this area, not to the neighbour, when the
                ' neighbour has no bottom or its first bottom is not nameBodenUnten. The parent
                ' must already hold at least one bottom part for this step.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idBottomprop.Count = 0 Then
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(0))
                ElseIf cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idBottomprop(0)).partName <> nameBodenUnten Then
                    cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(0))
                End If
                ' The parent's first top goes to this area when the neighbour's first top is not
                ' nameBodenOben. A neighbour with no top gives no link here.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop.Count <> 0 Then
                    If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop(0)).partName <> nameBodenOben Then
                        cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop(0))
                    End If
                End If
                ' A directly following sub-area receives the parent's first top, which must exist
                ' at this point.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).idSubAreaprop >= 10 And cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop < 10 Then
                    cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, 1 + panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop(0))
                End If
                ' A first-in-row area takes the parent's first left part, which the parent must
                ' already hold.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).firstInRowprop = True Then
                    cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idLeftprop(0))
                End If
                ' For an area that is not last in its row, the neighbour gets the parent's first
                ' bottom and top under the same name tests. A following sub-area then gets this
                ' area's first bottom, which the steps above have filled.
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).lastInRowprop = False Then
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idBottomprop.Count = 0 Then
                        cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID + partCount, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(0))
                    ElseIf cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idBottomprop(0)).partName <> nameBodenUnten Then
                        cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID + partCount, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idBottomprop(0))
                    End If
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop.Count <> 0 Then
                        If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID + partCount).idTopprop(0)).partName <> nameBodenOben Then
                            cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, panelAreaID + partCount, cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idParentCAprop).idTopprop(0))
                        End If
                    End If
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).idSubAreaprop >= 10 And cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop < 10 Then
                        cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, panelAreaID + 1, cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idBottomprop(0))
                    End If
                End If
            ElseIf partName = nameSeiteRechts Then
                ' A right side mirrors the left side. "XZ" orientation makes it a front, and at
                ' angle 0 in area 0 also the front of area 1; any other orientation makes it the
                ' right of its area. It is then appended to cabIDsSideRightPanel.
                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                    If cabParameterList(cabParameterActive).cabPartList(prtID).partOrientation = "XZ" Then
                        cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, panelAreaID, prtID)
                        If panelAreaID = 0 Then cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, 1, prtID)
                    Else
                        cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, prtID)
                    End If
                Else
                    If cabParameterList(cabParameterActive).cabPartList(prtID).partOrientation = "XZ" Then
                        cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, panelAreaID, prtID)
                    Else
                        cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, prtID)
                    End If
                End If
                cabParameterList(cabParameterActive).cabIDsSideRightPanel.Add(prtID)
                'Sichtrückwand generieren
                If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idRightprop.Count > 0 AndAlso (cabParameterList(cabParameterActive).cabEndRightprop = 5 Or cabParameterList(cabParameterActive).cabEndRightprop = 6) AndAlso cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idRightprop(0)).partDrillings.Count > 0 Then
                    ' lastDrillPosY holds the Y of the first "RowOfHole" drilling, with -9999
                    ' meaning none has been seen yet. Drillings sharing that Y form the first row,
                    ' and every other one is treated as the second row.
                    Dim lastDrillPosY As Double = -9999
                    For Each drilling As cabParts.Drilling In cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idRightprop(0)).partDrillings
                        ' Only drillings whose pattern name is "RowOfHole" are copied; other
                        ' patterns on the source part are passed over.
                        If drilling.drillPatternName = "RowOfHole" Then
                            If lastDrillPosY = -9999 Then
                                lastDrillPosY = drilling.drillPosY
                            End If
                            If lastDrillPosY = drilling.drillPosY Then
                                ' Each copy starts as a field-by-field clone and is then moved
                                ' onto the new part. First-row holes sit at the part's X plus
                                ' cabRowOfHolesDistFront, with X1 equal to X so the hole has no
                                ' extent along X. Y runs from the part's Y plus thickness minus
                                ' depth up to the part's Y plus thickness. Example: posY 0,
                                ' thickness 19 and depth 10 give 9 to 19.
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Add(New cabParts.Drilling(drilling.drillPosX, drilling.drillPosY, drilling.drillPosZ, drilling.drillPosX1, drilling.drillPosY1, drilling.drillPosZ1, drilling.drillDiameter, drilling.drilldepth, drilling.drillPatternName, drilling.drillRepeatX, drilling.drillRepeatY, drilling.drillRepeatZ, drilling.drillRepeatDistX, drilling.drillRepeatDistY, drilling.drillRepeatDistZ, drilling.drillFace))
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosX = cabParameterList(cabParameterActive).cabPartList(prtID).posXprop + cabParameterList(cabParameterActive).cabRowOfHolesDistFront
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosX1 = cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosX
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosY = cabParameterList(cabParameterActive).cabPartList(prtID).posYprop + cabParameterList(cabParameterActive).cabPartList(prtID).partThickness - drilling.drilldepth
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosY1 = cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosY + drilling.drilldepth
                            Else
                                ' Drillings with any other Y end up at the area's right end,
                                ' meaning its X plus width, minus cabRowOfHolesDistBack. They use
                                ' the same Y span as the first row.
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Add(New cabParts.Drilling(drilling.drillPosX, drilling.drillPosY, drilling.drillPosZ, drilling.drillPosX1, drilling.drillPosY1, drilling.drillPosZ1, drilling.drillDiameter, drilling.drilldepth, drilling.drillPatternName, drilling.drillRepeatX, drilling.drillRepeatY, drilling.drillRepeatZ, drilling.drillRepeatDistX, drilling.drillRepeatDistY, drilling.drillRepeatDistZ, drilling.drillFace))
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosX = cabParameterList(cabParameterActive).cabPartList(prtID).posXprop + cabParameterList(cabParameterActive).cabPartList(prtID).lengthXprop - cabParameterList(cabParameterActive).cabRowOfHolesDistBack
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosX = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posXprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).widthprop - cabParameterList(cabParameterActive).cabRowOfHolesDistBack
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosX1 = cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosX
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosY = cabParameterList(cabParameterActive).cabPartList(prtID).posYprop + cabParameterList(cabParameterActive).cabPartList(prtID).partThickness - drilling.drilldepth
                                cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosY1 = cabParameterList(cabParameterActive).cabPartList(prtID).partDrillings.Last.drillPosY + drilling.drilldepth
                            End If
                        End If
                    Next
                End If
            Else
                ' For all remaining names the prefix of panelName decides. Parts starting with
                ' "front" or "blind\" become fronts of their area.
                If panelName.StartsWith("front") = True Then
                    cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, panelAreaID, prtID)
                ElseIf panelName.StartsWith("blind\") = True Then
                    cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, panelAreaID, prtID)
                ElseIf panelName.StartsWith("profileE") Then
                ElseIf panelName.StartsWith("profile") = True Then
                    ' Names starting with "profileE" are tested just before this and do nothing,
                    ' so they never reach this branch. For other profiles the groove width starts
                    ' as cabProfileWidth.
                    Dim drillingHorizontalPlace As Double = cabParameterList(cabParameterActive).cabProfileWidth
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idRightprop.Count > 0 Then
                        Dim lastPartID = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idRightprop(0)
                        ' The right neighbour part gets a groove. If the profile's top (posZ plus
                        ' width) stays below that part's top and cabProfileWidthMiddle is set, the
                        ' middle width is used instead. Example: a part from Z 0 with length 720,
                        ' a profile at Z 300 and width 30 give 330 < 720. If that new width then
                        ' reaches above the area's top and the next area has no fronts, the
                        ' profile part's own Z length is used.
                        If posZ + drillingHorizontalPlace < cabParameterList(cabParameterActive).cabPartList(lastPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(lastPartID).lengthZprop And cabParameterList(cabParameterActive).cabProfileWidthMiddle > 0 Then
                            drillingHorizontalPlace = cabParameterList(cabParameterActive).cabProfileWidthMiddle
                            If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posZprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop < posZ + drillingHorizontalPlace AndAlso cabParameterList(cabParameterActive).cabAreaList.Count > panelAreaID + 1 AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).cabAreaParameters.fronts.Count = 0 Then
                                drillingHorizontalPlace = cabParameterList(cabParameterActive).cabPartList(prtID).lengthZprop
                            End If
                        End If
                        ' A new empty cutout is appended and then filled, with the INI entry
                        ' FormatCutoutsOnlyAsPocket choosing the form. With "-1", or with an angle
                        ' other than 0, 90 or 270 outside the pocket form, the cutout stays
                        ' without vertices.
                        cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Add(New cabParts.Cutout)
                        If INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) = "1" Then
                            ' In the pocket form posZ is made relative to the right part's Z. A
                            ' negative result means the profile starts below the part, so the
                            ' width is shortened by the overhang and the start clamped to 0.
                            ' Example: posZ 10 on a part at Z 19 gives -9, so a width of 30
                            ' becomes 21, starting at 0.
                            posZ = posZ - cabParameterList(cabParameterActive).cabPartList(lastPartID).posZprop
                            If posZ < 0 Then
                                drillingHorizontalPlace += posZ
                                posZ = 0
                            End If
                            Dim drillingStart As Double = 0
                            Dim drillingDepth = cabParameterList(cabParameterActive).partType(31).partTypeThickness
                            ' The cutout string is built from the current values, so at this point
                            ' it carries a start of 0.
                            Dim groovePanelName As String = "Rechteck - " & posZ & " / " & drillingStart.ToString & " / " & drillingHorizontalPlace & " / " & cabParameterList(cabParameterActive).partType(31).partTypeThickness & " / 1 / Profile"
                            ' Sub-areas (idSubAreaprop 10 or more) take the groove from the far
                            ' face. The start is the part's Y length, or its X length when
                            ' cabAngleZprop is not 0, and the depth is negated so the rectangle
                            ' runs back into the part. Example: lengthY 560 and a thickness of 19
                            ' give a span from 560 down to 541.
                            If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop >= 10 Then
                                drillingStart = cabParameterList(cabParameterActive).cabPartList(lastPartID).lengthYprop
                                If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then drillingStart = cabParameterList(cabParameterActive).cabPartList(lastPartID).lengthXprop
                                drillingDepth *= -1
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ, drillingStart, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ + drillingHorizontalPlace, drillingStart, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ + drillingHorizontalPlace, drillingStart + drillingDepth, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ, drillingStart + drillingDepth, 0))
                                ' The string is rebuilt here so it carries the updated
                                ' drillingStart. In the other case it keeps the start of 0 it was
                                ' built with.
                                groovePanelName = "Rechteck - " & posZ & " / " & drillingStart.ToString & " / " & drillingHorizontalPlace & " / " & cabParameterList(cabParameterActive).partType(31).partTypeThickness & " / 1 / Profile"
                            Else
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ, drillingStart, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ + drillingHorizontalPlace, drillingStart, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ + drillingHorizontalPlace, drillingStart + drillingDepth, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ, drillingStart + drillingDepth, 0))
                            End If
                            cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutString = groovePanelName
                            ' The pocket form sets cutoutType 2 and a cutout depth equal to the
                            ' right part's full thickness.
                            cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutType = 2
                            cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutDepth = cabParameterList(cabParameterActive).cabPartList(lastPartID).partThickness
                            ' posZ is turned back into an absolute value so the left-part block
                            ' below starts from the same height. After a clamp it becomes the
                            ' right part's Z rather than the original value, and the width stays
                            ' shortened.
                            posZ += cabParameterList(cabParameterActive).cabPartList(lastPartID).posZprop
                        ElseIf INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) <> "-1" Then
                            ' Otherwise the cutout is a vertical rectangle in cabinet coordinates,
                            ' as wide as partType(31)'s thickness and drillingHorizontalPlace
                            ' high. At angle 0 it lies in the plane X = 0, starting at posY. At 90
                            ' and 270 it sits at a fixed posY, starting at posX along X.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(0, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(0, posY + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(0, posY + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posZ + drillingHorizontalPlace))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(0, posY, posZ + drillingHorizontalPlace))
                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posY, posZ + drillingHorizontalPlace))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX, posY, posZ + drillingHorizontalPlace))
                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                ' The 270 case lists the same four corners as the 90 case with the
                                ' two X values swapped, which reverses the order of the points.
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX, posY, posZ + drillingHorizontalPlace))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posY, posZ + drillingHorizontalPlace))
                            End If
                        End If
                    End If

                    ' The left neighbour is handled the same way, starting from the groove width
                    ' the right-hand block left behind.
                    If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idLeftprop.Count > 0 Then
                        Dim lastPartID = cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idLeftprop(0)
                        If posZ + drillingHorizontalPlace < cabParameterList(cabParameterActive).cabPartList(lastPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(lastPartID).lengthZprop And cabParameterList(cabParameterActive).cabProfileWidthMiddle > 0 Then
                            drillingHorizontalPlace = cabParameterList(cabParameterActive).cabProfileWidthMiddle
                            If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).posZprop + cabParameterList(cabParameterActive).cabAreaList(panelAreaID).heightprop < posZ + drillingHorizontalPlace AndAlso cabParameterList(cabParameterActive).cabAreaList.Count > panelAreaID + 1 AndAlso cabParameterList(cabParameterActive).cabAreaList(panelAreaID + 1).cabAreaParameters.fronts.Count = 0 Then
                                drillingHorizontalPlace = cabParameterList(cabParameterActive).cabPartList(prtID).lengthZprop
                            End If
                        End If
                        ' A nameMittelSeite on the left that already carries a cutout gets no
                        ' further one, and the sub ends.
                        If cabParameterList(cabParameterActive).cabPartList(lastPartID).partName = nameMittelSeite And cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count > 0 Then
                            cabParameterList(cabParameterActive).cabPartList(lastPartID).partName = cabConstants.nameMittelSeite
                            Exit Sub
                        End If
                        cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Add(New cabParts.Cutout)
                        ' The pocket form repeats the right-hand steps, except that a negative
                        ' relative posZ is not clamped here. The sub ends once the cutout is
                        ' filled.
                        If INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) = "1" Then
                            posZ = posZ - cabParameterList(cabParameterActive).cabPartList(lastPartID).posZprop
                            Dim drillingStart As Double = 0
                            Dim drillingDepth = cabParameterList(cabParameterActive).partType(31).partTypeThickness
                            Dim groovePanelName As String = "Rechteck - " & posZ & " / " & drillingStart.ToString & " / " & drillingHorizontalPlace & " / " & cabParameterList(cabParameterActive).partType(31).partTypeThickness & " / 1 / Profile"
                            If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop >= 10 Then
                                drillingStart = cabParameterList(cabParameterActive).cabPartList(lastPartID).lengthYprop
                                If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then drillingStart = cabParameterList(cabParameterActive).cabPartList(lastPartID).lengthXprop
                                drillingDepth *= -1
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ, drillingStart, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ + drillingHorizontalPlace, drillingStart, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ + drillingHorizontalPlace, drillingStart + drillingDepth, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ, drillingStart + drillingDepth, 0))
                                groovePanelName = "Rechteck - " & posZ & " / " & drillingStart.ToString & " / " & drillingHorizontalPlace & " / " & cabParameterList(cabParameterActive).partType(31).partTypeThickness & " / 1 / Profile"
                            Else
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ, drillingStart, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ + drillingHorizontalPlace, drillingStart, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ + drillingHorizontalPlace, drillingStart + drillingDepth, 0))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posZ, drillingStart + drillingDepth, 0))
                            End If
                            cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutString = groovePanelName
                            cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutType = 2
                            cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutDepth = cabParameterList(cabParameterActive).cabPartList(lastPartID).partThickness
                            posZ += cabParameterList(cabParameterActive).cabPartList(lastPartID).posZprop
                            Exit Sub
                        ElseIf INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) <> "-1" Then
                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(0, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(0, posY + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(0, posY + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posZ + drillingHorizontalPlace))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(0, posY, posZ + drillingHorizontalPlace))
                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posY, posZ + drillingHorizontalPlace))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX, posY, posZ + drillingHorizontalPlace))
                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX, posY, posZ))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX, posY, posZ + drillingHorizontalPlace))
                                cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts(cabParameterList(cabParameterActive).cabPartList(lastPartID).partCutouts.Count - 1).cutoutVertices.Add(New vec3DTC(posX + cabParameterList(cabParameterActive).partType(31).partTypeThickness, posY, posZ + drillingHorizontalPlace))
                            End If
                        End If
                    End If
                Else
                    ' nameSichtRückwand and nameRW parts follow one rule: the left of sub-area 1,
                    ' the right of sub-area 2, and the back of any other area.
                    If partName = nameSichtRückwand Then
                        If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 1 Then
                            cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID, prtID)
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 2 Then
                            cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, prtID)
                        Else
                            cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, panelAreaID, prtID)
                        End If
                    ElseIf partName = nameRW Then
                        If cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 1 Then
                            cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, panelAreaID, prtID)
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(panelAreaID).idSubAreaprop = 2 Then
                            cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, panelAreaID, prtID)
                        Else
                            cabParameterList_cabAreaList_idBackprop_Add(cabParameterActive, panelAreaID, prtID)
                        End If
                    ElseIf partName = nameFaceFrame Then
                        cabParameterList_cabAreaList_idFrontprop_Add(cabParameterActive, panelAreaID, prtID)
                    End If
                End If
            End If
        End If
    End Sub

End Module
