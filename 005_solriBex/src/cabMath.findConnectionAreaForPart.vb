Imports devDept.Geometry
Partial Module cabMath

    ''' <summary>
    ''' cabPC is the part whose neighbours are sought; its position, size, orientation and name
    ''' drive every test. partID2IN is used only as an index into cabPartList, to read thickness and
    ''' rotateYprop for the second slot, so its entry, not cabPC, supplies those two values. If
    ''' findByName is not empty, neighbours are limited to parts with exactly that partName. Nothing
    ''' is returned: the result is the set of areas appended to the active parameter set. Each
    ''' branch below ends in one Add or none, so a call adds at most one area per neighbour.
    ''' </summary>
    Public Sub findConnectionAreaForPart(cabPC As cabParts, partID2IN As Integer, Optional findByName As String = "")
        If cabPC.partName = nameCoverUp Then
            nameCoverUp = nameCoverUp
            Dim valArr As String() = Split(cabPC.partListArray(36), "_")
            Dim leng = valArr.Length
        End If
        ' partCounter tracks the For Each position so each neighbour can be addressed by index.
        ' partID1IN and partID2INx are working copies of the two slot indices, and several
        ' branches swap them.
        Dim partCounter = 0
        Dim partID1IN = 0
        Dim partID2INx = 0
        ' Parts are visited in list order. partCounter is raised once at the bottom of every pass,
        ' so any early exit added inside the loop, such as Continue For, would also have to raise
        ' it, or every later index would point at the wrong part.
        For Each cabP1 In cabParameterList(cabParameterActive).cabPartList
            ' Both working indices are reset at the top of each pass, so a swap made for one
            ' neighbour never carries into the next. This matters because several branches below
            ' swap without swapping back.
            partID1IN = partCounter
            partID2INx = partID2IN
            If cabPC.partName = nameCoverUp Then
                Dim valArr As String() = Split(cabP1.partListArray(36), "_")
                Dim leng = valArr.Length
            End If
            ' cabPC itself is skipped by comparing idPartCAD, not by index. The name filter works
            ' like this: with findByName empty, the right-hand term of the And is False, so the
            ' Not is True and every part passes; with findByName set, only parts whose partName
            ' equals it pass.
            If cabPC.idPartCAD <> cabP1.idPartCAD AndAlso Not (cabP1.partName <> findByName And findByName <> "") Then
                ' Only neighbours whose partType number is 900 or lower go on. The Count
                ' comparison guards the index lookup into cabPartList.
                If cabParameterList(cabParameterActive).cabPartList.Count > partID1IN AndAlso cabParameterList(cabParameterActive).cabPartList(partID1IN).partType <= 900 Then
                    ' Only pairs with differing orientation strings are examined, and any pair
                    ' where either part is named nameDrawerBox is skipped. The strings are
                    ' compared whole, so XY and XY- count as different and reach the Else branches
                    ' of the families below.
                    If cabPC.partOrientation <> cabP1.partOrientation And cabPC.partName <> nameDrawerBox And cabP1.partName <> nameDrawerBox Then
                        ' First family: cabPC lies in XY, and contact is decided on the Z axis in
                        ' both directions.
                        If cabPC.partOrientation = "XY" Or cabPC.partOrientation = "XY-" Then
                            ' Against an XZ or XZ- neighbour, the first test asks whether cabPC
                            ' starts where cabP1 ends in Z. The second asks whether cabP1 starts
                            ' where cabPC ends.
                            If cabP1.partOrientation = "XZ" Or cabP1.partOrientation = "XZ-" Then
                                ' rot1 is True for the positive orientation and becomes False when
                                ' cabP1's orientation ends with a minus sign, so XZ gives True and
                                ' XZ- gives False.
                                Dim rot1 = True
                                If cabP1.partOrientation.EndsWith("-") Then rot1 = False
                                ' Faces count as touching when the gap is under 0.1 model units.
                                ' Example: cabP1 at posZprop 0 with lengthZprop 18 and cabPC at
                                ' posZprop 18.05 give |18.05 - 18| = 0.05, so the rectangle is
                                ' placed on cabP1's top face at Z = 18 with angle argument 180.
                                If Math.Abs(cabPC.posZprop - (cabP1.posZprop + cabP1.lengthZprop)) < 0.1 Then
                                    ' Two cases build the same rectangle as the default but force
                                    ' the flag to True and pass the lengths as Y then X: angle
                                    ' 270, and a cover neighbour at any nonzero angle. The default
                                    ' passes rot1 and the lengths as X then Y.
                                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                        ' Argument layout used by every Add here: two opposite
                                        ' corners (x1, y1, z1, x2, y2, z2), then per slot the
                                        ' index, the partTypeThickness found by using that part's
                                        ' partType number as an index into the partType table, and
                                        ' its rotateYprop. After those come the angle argument, 0,
                                        ' the flag, the plane label, two lengths, 0 and 0.
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                180, 0, True, "XY", cabP1.lengthYprop, cabP1.lengthXprop, 0, 0))
                                    ElseIf cabP1.partName = nameCoverUp And cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                180, 0, True, "XY", cabP1.lengthYprop, cabP1.lengthXprop, 0, 0))
                                    Else
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                180, 0, rot1, "XY", cabP1.lengthXprop, cabP1.lengthYprop, 0, 0))
                                    End If
                                ElseIf Math.Abs(cabP1.posZprop - (cabPC.posZprop + cabPC.lengthZprop)) < 0.1 Then
                                    ' cabP1 rests on cabPC's top. The rectangle is cabP1's bottom
                                    ' face at its own posZprop, and the angle argument is 0
                                    ' instead of 180. A cover neighbour at a nonzero angle gets
                                    ' lengths Y then X; every other case gets X then Y. The flag
                                    ' is True in both.
                                    If cabP1.partName = nameCoverUp And cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                0, 0, True, "XY", cabP1.lengthYprop, cabP1.lengthXprop, 0, 0))
                                    Else
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                0, 0, True, "XY", cabP1.lengthXprop, cabP1.lengthYprop, 0, 0))
                                    End If
                                End If
                            Else
                                ' Every other neighbour orientation lands here: YZ, YZ-, and the
                                ' opposite-sign XY form. The same two Z tests apply, and the flag
                                ' follows the neighbour's minus sign in every case.
                                Dim rot1 = True
                                If cabP1.partOrientation.EndsWith("-") Then rot1 = False
                                ' cabP1 lies below cabPC, so the rectangle sits at cabP1's top Z
                                ' with angle argument 180. Lengths are X then Y only for a cover
                                ' neighbour at angle 270; every other case gets Y then X.
                                If Math.Abs(cabPC.posZprop - (cabP1.posZprop + cabP1.lengthZprop)) < 0.1 Then
                                    If cabP1.partName = nameCoverUp Then
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                    180, 0, rot1, "XY", cabP1.lengthXprop, cabP1.lengthYprop, 0, 0))
                                        Else
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                    180, 0, rot1, "XY", cabP1.lengthYprop, cabP1.lengthXprop, 0, 0))
                                        End If
                                    Else
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                180, 0, rot1, "XY", cabP1.lengthYprop, cabP1.lengthXprop, 0, 0))
                                    End If
                                ElseIf Math.Abs(cabP1.posZprop - (cabPC.posZprop + cabPC.lengthZprop)) < 0.1 Then
                                    ' cabP1 lies above cabPC, so the rectangle sits at
                                    ' cabP1.posZprop with angle argument 0. The length order
                                    ' follows the same rule: X then Y only for a cover neighbour
                                    ' at angle 270.
                                    If cabP1.partName = nameCoverUp Then
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                    cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                    0, 0, rot1, "XY", cabP1.lengthXprop, cabP1.lengthYprop, 0, 0))
                                        Else
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                    cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                    0, 0, rot1, "XY", cabP1.lengthYprop, cabP1.lengthXprop, 0, 0))
                                        End If
                                    Else
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2IN).rotateYprop,
                                                0, 0, rot1, "XY", cabP1.lengthYprop, cabP1.lengthXprop, 0, 0))
                                    End If
                                End If
                            End If
                        ElseIf cabPC.partOrientation = "XZ" Or cabPC.partOrientation = "XZ-" Then
                            ' Second family: cabPC lies in XZ. Against YZ neighbours, four
                            ' contacts are tried in order and the first that holds wins: cabPC's
                            ' low-Y face on cabP1's high-Y face, the reverse, cabP1 starting at
                            ' cabPC's high-X edge, and cabPC starting at cabP1's high-X edge.
                            If cabP1.partOrientation = "YZ" Or cabP1.partOrientation = "YZ-" Then
                                Dim rot1 = True
                                If cabP1.partOrientation.EndsWith("-") Then rot1 = False
                                ' Y contact with cabP1 on the low side: the rectangle lies in the
                                ' plane Y = cabP1.posYprop + cabP1.lengthYprop and carries the XZ
                                ' label.
                                If Math.Abs(cabPC.posYprop - (cabP1.posYprop + cabP1.lengthYprop)) < 0.1 Then
                                    ' When cabPC is the cover, the indices are swapped, so cabPC's
                                    ' index moves to the first slot and the neighbour's to the
                                    ' second. The rectangle then takes cabPC's X and Z extent,
                                    ' with lengths Z then X of cabPC.
                                    If cabPC.partName = nameCoverUp Then
                                        Dim tmpI = partID1IN
                                        partID1IN = partID2INx
                                        partID2INx = tmpI
                                        ' At angle 270 the angle argument is 0; any other
                                        ' cabAngleZprop gives 270 with the same rectangle.
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabPC.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabPC.posZprop,
                                                    cabPC.posXprop + cabPC.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    0, 0, rot1, "XZ", cabPC.lengthZprop, cabPC.lengthXprop, 0, 0))
                                        Else
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabPC.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabPC.posZprop,
                                                    cabPC.posXprop + cabPC.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    270, 0, rot1, "XZ", cabPC.lengthZprop, cabPC.lengthXprop, 0, 0))
                                        End If
                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                        ' Non-cover cabPC at angle 270: no swap, angle argument 0,
                                        ' lengths Z then Y of cabP1.
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                                cabP1.posXprop + cabPC.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                0, 0, rot1, "XZ", cabP1.lengthZprop, cabP1.lengthYprop, 0, 0))
                                    Else
                                        ' Default for this contact: cabP1's X and Z extent, angle
                                        ' argument 270, lengths Z then X.
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                270, 0, rot1, "XZ", cabP1.lengthZprop, cabP1.lengthXprop, 0, 0))
                                    End If
                                ElseIf Math.Abs(cabP1.posYprop - (cabPC.posYprop + cabPC.lengthYprop)) < 0.1 And cabP1.posXprop < (cabPC.posXprop + cabPC.lengthXprop) Then
                                    ' Reached when cabP1's low-Y face meets cabPC's high-Y face
                                    ' and cabP1 starts below cabPC's high-X edge. Example: cabPC
                                    ' spans X 0 to 600, so a neighbour at posXprop 600 fails 600 <
                                    ' 600 and is handled by the X-edge branch below. A cover cabPC
                                    ' against a non-cover neighbour swaps indices and picks the
                                    ' rectangle by cabAngleZprop.
                                    If cabPC.partName = nameCoverUp And cabP1.partName <> nameCoverUp Then
                                        Dim tmpI = partID1IN
                                        partID1IN = partID2INx
                                        partID2INx = tmpI
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                            ' At angle 270 the rectangle takes cabPC's X span and
                                            ' cabP1's Z span at Y = cabP1.posYprop. At angle 90,
                                            ' next, both spans come from cabPC. Both use angle
                                            ' argument 270.
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabPC.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                    cabPC.posXprop + cabPC.lengthXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    270, 0, rot1, "XZ", cabP1.lengthZprop, cabPC.lengthXprop, 0, 0))
                                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabPC.posXprop, cabP1.posYprop, cabPC.posZprop,
                                                    cabPC.posXprop + cabPC.lengthXprop, cabP1.posYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    270, 0, rot1, "XZ", cabPC.lengthZprop, cabPC.lengthXprop, 0, 0))
                                        Else
                                            ' Any other angle falls back to cabP1's own X and Z
                                            ' extent with angle argument 0, though the indices
                                            ' stay swapped.
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                    cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    0, 0, rot1, "XZ", cabP1.lengthZprop, cabP1.lengthXprop, 0, 0))
                                        End If
                                    Else
                                        ' Non-cover cabPC, or both parts covers: cabP1's X and Z
                                        ' extent at Y = cabP1.posYprop, angle argument 0, no swap.
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                0, 0, rot1, "XZ", cabP1.lengthZprop, cabP1.lengthXprop, 0, 0))
                                    End If
                                ElseIf Math.Abs(cabP1.posXprop - (cabPC.posXprop + cabPC.lengthXprop)) < 0.1 Then
                                    ' cabP1 begins where cabPC ends in X. The indices are swapped
                                    ' in every case here, so cabPC's index is first, and they are
                                    ' swapped back after the Add. The rectangle lies in the plane
                                    ' X = cabP1.posXprop and carries the YZ label.
                                    Dim tmpI = partID1IN
                                    partID1IN = partID2INx
                                    partID2INx = tmpI
                                    ' A cover cabPC at angle 90 takes cabP1's Y span with cabPC's
                                    ' Z span. Other angles, and non-cover parts, take cabPC's Y
                                    ' and Z extent. All three use angle argument 0 and lengths
                                    ' starting with cabPC's Z length.
                                    If cabPC.partName = nameCoverUp Then
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabPC.posZprop,
                                                    cabP1.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    0, 0, rot1, "YZ", cabPC.lengthZprop, cabP1.lengthYprop, 0, 0))
                                        Else
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabPC.posYprop, cabPC.posZprop,
                                                    cabP1.posXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    0, 0, rot1, "YZ", cabPC.lengthZprop, cabPC.lengthYprop, 0, 0))
                                        End If
                                    Else
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabPC.posYprop, cabPC.posZprop,
                                                cabP1.posXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                0, 0, rot1, "YZ", cabPC.lengthZprop, cabPC.lengthYprop, 0, 0))
                                    End If
                                    ' Restores the order from before this branch. The loop head
                                    ' would reset both indices on the next pass anyway.
                                    tmpI = partID1IN
                                    partID1IN = partID2INx
                                    partID2INx = tmpI
                                ElseIf Math.Abs(cabPC.posXprop - (cabP1.posXprop + cabP1.lengthXprop)) < 0.1 Then
                                    ' Mirror of the previous contact: cabPC begins where cabP1
                                    ' ends in X, so the rectangle sits at X = cabPC.posXprop.
                                    ' Indices are swapped as above and restored afterwards, and
                                    ' every area here carries angle argument 270.
                                    Dim tmpI = partID1IN
                                    partID1IN = partID2INx
                                    partID2INx = tmpI
                                    If cabPC.partName = nameCoverUp Then
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                            ' At angle 270 a cover cabPC connects only when the
                                            ' two Y spans overlap, ends included. Example: cabPC
                                            ' spans Y 0 to 500 and cabP1 spans 480 to 980, so 480
                                            ' <= 500 and 980 >= 0 hold and the area takes cabP1's
                                            ' Y span. A neighbour starting at 600 fails 600 <= 500
                                            ' and adds nothing.
                                            If cabP1.posYprop <= (cabPC.posYprop + cabPC.lengthYprop) And (cabP1.posYprop + cabP1.lengthYprop) >= cabPC.posYprop Then
                                                cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                    New connectionAreas(cabPC.posXprop, cabP1.posYprop, cabPC.posZprop,
                                                        cabPC.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                        partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                        partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                        270, 0, rot1, "YZ", cabPC.lengthZprop, cabP1.lengthYprop, 0, 0))
                                            End If
                                        Else
                                            ' At other angles a cover cabPC uses its full Y and Z
                                            ' extent without the overlap test.
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabPC.posXprop, cabPC.posYprop, cabPC.posZprop,
                                                    cabPC.posXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    270, 0, rot1, "YZ", cabPC.lengthZprop, cabPC.lengthYprop, 0, 0))
                                        End If
                                    ElseIf cabP1.partName = nameCoverUp Then
                                        ' A cover neighbour against a non-cover cabPC: at angle 90
                                        ' the rectangle takes cabP1's Y and Z extent at cabPC's X;
                                        ' other angles take cabPC's own extent.
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabPC.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                    cabPC.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    270, 0, rot1, "YZ", cabP1.lengthZprop, cabP1.lengthYprop, 0, 0))
                                        Else
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabPC.posXprop, cabPC.posYprop, cabPC.posZprop,
                                                    cabPC.posXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    270, 0, rot1, "YZ", cabPC.lengthZprop, cabPC.lengthYprop, 0, 0))
                                        End If
                                    Else
                                        ' Neither part is the cover: cabPC's Y and Z extent at its
                                        ' own X position, lengths Z then Y of cabPC.
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabPC.posXprop, cabPC.posYprop, cabPC.posZprop,
                                                cabPC.posXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                270, 0, rot1, "YZ", cabPC.lengthZprop, cabPC.lengthYprop, 0, 0))
                                    End If
                                    ' Restores the index order, so partID1IN again equals
                                    ' partCounter and partID2INx equals partID2IN.
                                    tmpI = partID1IN
                                    partID1IN = partID2INx
                                    partID2INx = tmpI
                                End If
                            ElseIf cabP1.partOrientation = "XY" Or cabP1.partOrientation = "XY-" Then
                                ' XY neighbour of an XZ cabPC: rot1 follows the neighbour's minus
                                ' sign, and contact is tested on Y in both directions.
                                Dim rot1 = True
                                If cabP1.partOrientation.EndsWith("-") Then rot1 = False
                                If cabParameterList(cabParameterActive).cabPartList(partID1IN).partType <= 990 Then
                                    ' cabP1's high-Y face meets cabPC. The rectangle sits at Y =
                                    ' cabP1.posYprop + cabP1.lengthYprop over cabP1's X and Z
                                    ' extent, with lengths X then Z.
                                    If Math.Abs(cabPC.posYprop - (cabP1.posYprop + cabP1.lengthYprop)) < 0.1 Then
                                        ' A cover neighbour against a part named nameRW gets angle
                                        ' argument 270; all other pairs get 180.
                                        If cabP1.partName = nameCoverUp And cabPC.partName = nameRW Then
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                                    cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    270, 0, rot1, "XZ", cabP1.lengthXprop, cabP1.lengthZprop, 0, 0))
                                        Else
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                                    cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    180, 0, rot1, "XZ", cabP1.lengthXprop, cabP1.lengthZprop, 0, 0))
                                        End If
                                    ElseIf Math.Abs(cabP1.posYprop - (cabPC.posYprop + cabPC.lengthYprop)) < 0.1 Then
                                        ' cabP1's low-Y face meets cabPC's high-Y face: the
                                        ' rectangle sits at cabP1.posYprop over cabP1's X and Z
                                        ' extent, with angle argument 0.
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                0, 0, rot1, "XZ", cabP1.lengthXprop, cabP1.lengthZprop, 0, 0))
                                    End If
                                End If
                            Else
                                ' Any other neighbour orientation of an XZ cabPC, such as XZ-
                                ' against XZ. The same two Y contacts apply, with the flag fixed
                                ' at True and lengths Z then X; angle argument 180 for the
                                ' low-side contact and 0 for the high side.
                                If Math.Abs(cabPC.posYprop - (cabP1.posYprop + cabP1.lengthYprop)) < 0.1 Then
                                    cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                        New connectionAreas(cabP1.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop,
                                            cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                            partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                            partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                            180, 0, True, "XZ", cabP1.lengthZprop, cabP1.lengthXprop, 0, 0))
                                ElseIf Math.Abs(cabP1.posYprop - (cabPC.posYprop + cabPC.lengthYprop)) < 0.1 Then
                                    cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                        New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                            cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop, cabP1.posZprop + cabP1.lengthZprop,
                                            partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                            partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                            0, 0, True, "XZ", cabP1.lengthZprop, cabP1.lengthXprop, 0, 0))
                                End If
                            End If
                        ElseIf cabPC.partOrientation = "YZ" Or cabPC.partOrientation = "YZ-" Then
                            ' Third family: cabPC lies in YZ. Against an XY neighbour, X contacts
                            ' are tried before Z contacts, and the first one that holds wins.
                            If cabP1.partOrientation = "XY" Or cabP1.partOrientation = "XY-" Then
                                ' cabPC starts at cabP1's high-X edge: the rectangle lies in the
                                ' plane X = cabP1.posXprop + cabP1.lengthXprop over cabP1's Y and
                                ' Z extent, with angle argument 180 and the YZ label.
                                If Math.Abs(cabPC.posXprop - (cabP1.posXprop + cabP1.lengthXprop)) < 0.1 Then
                                    cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                        New connectionAreas(cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop, cabP1.posZprop,
                                            cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                            partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                            partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                            180, 0, True, "YZ", cabP1.lengthYprop, cabP1.lengthZprop, 0, 0))
                                ElseIf Math.Abs(cabP1.posXprop - (cabPC.posXprop + cabPC.lengthXprop)) < 0.1 Then
                                    ' cabP1 starts at cabPC's high-X edge: the rectangle lies at X
                                    ' = cabP1.posXprop, with angle argument 0 and the XY label.
                                    cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                        New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                            cabP1.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                            partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                            partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                            0, 0, True, "XY", cabP1.lengthYprop, cabP1.lengthZprop, 0, 0))
                                ElseIf Math.Abs(cabPC.posZprop - (cabP1.posZprop + cabP1.lengthZprop)) < 0.1 Then
                                    ' Z contact with cabPC above cabP1. Only a cover cabPC swaps
                                    ' the indices and lets its own minus sign clear the flag; for
                                    ' other parts the flag stays True.
                                    Dim rot1 = True
                                    If cabPC.partName = nameCoverUp Then
                                        Dim tmpI = partID1IN
                                        partID1IN = partID2INx
                                        partID2INx = tmpI
                                        If cabPC.partOrientation.EndsWith("-") Then rot1 = False
                                    End If
                                    ' The rectangle lies at Z = cabPC.posZprop over cabPC's X and
                                    ' Y extent. Only cabAngleZprop 0, 270 and 90 add an area; any
                                    ' other value, such as 180, adds nothing for this contact.
                                    ' Angle 0 passes lengths Y then X; the other two pass X then
                                    ' Y.
                                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabPC.posXprop, cabPC.posYprop, cabPC.posZprop,
                                                cabPC.posXprop + cabPC.lengthXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                0, 0, rot1, "XY", cabPC.lengthYprop, cabPC.lengthXprop, 0, 0))
                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabPC.posYprop, cabPC.posZprop,
                                                cabP1.posXprop + cabPC.lengthXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                0, 0, rot1, "XY", cabPC.lengthXprop, cabPC.lengthYprop, 0, 0))
                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabPC.posXprop, cabPC.posYprop, cabPC.posZprop,
                                                cabPC.posXprop + cabPC.lengthXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                0, 0, rot1, "XY", cabPC.lengthXprop, cabPC.lengthYprop, 0, 0))
                                    End If
                                ElseIf Math.Abs(cabP1.posZprop - (cabPC.posZprop + cabPC.lengthZprop)) < 0.1 Then
                                    ' cabP1 above cabPC: the same swap and flag rule as the branch
                                    ' above. The rectangle is at Z = cabP1.posZprop over cabPC's X
                                    ' and Y extent, with angle argument 180.
                                    Dim rot1 = True
                                    If cabPC.partName = nameCoverUp Then
                                        Dim tmpI = partID1IN
                                        partID1IN = partID2INx
                                        partID2INx = tmpI
                                        If cabPC.partOrientation.EndsWith("-") Then rot1 = False
                                    End If
                                    ' As above, only angles 0, 270 and 90 produce an area: lengths
                                    ' Y then X at 0, and X then Y for the other two.
                                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabPC.posXprop, cabPC.posYprop, cabP1.posZprop,
                                                cabPC.posXprop + cabPC.lengthXprop, cabPC.posYprop + cabPC.lengthYprop, cabP1.posZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                180, 0, rot1, "XY", cabPC.lengthYprop, cabPC.lengthXprop, 0, 0))
                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabPC.posXprop, cabPC.posYprop, cabP1.posZprop,
                                                cabPC.posXprop + cabPC.lengthXprop, cabPC.posYprop + cabPC.lengthYprop, cabP1.posZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                180, 0, rot1, "XY", cabPC.lengthXprop, cabPC.lengthYprop, 0, 0))
                                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabPC.posXprop, cabPC.posYprop, cabP1.posZprop,
                                                cabPC.posXprop + cabPC.lengthXprop, cabPC.posYprop + cabPC.lengthYprop, cabP1.posZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                180, 0, rot1, "XY", cabPC.lengthXprop, cabPC.lengthYprop, 0, 0))
                                    End If
                                End If
                            ElseIf cabP1.partOrientation = "XZ" Or cabP1.partOrientation = "XZ-" Then
                                ' XZ neighbour of a YZ cabPC, with contact on X. When cabPC starts
                                ' at cabP1's high-X edge, the area lies in that plane with angle
                                ' argument 180 and flag True. It spans cabPC's Y extent and passes
                                ' minWert of the two Y lengths as its second length.
                                If Math.Abs(cabPC.posXprop - (cabP1.posXprop + cabP1.lengthXprop)) < 0.1 Then
                                    ' A cover neighbour against a part named nameSeiteLinks at
                                    ' angle 270 adds nothing for this contact.
                                    If Not (cabP1.partName = nameCoverUp And cabPC.partName = nameSeiteLinks And cabParameterList(cabParameterActive).cabAngleZprop = 270) Then
                                        ' A cover cabPC at angle 270 takes its own Z extent; every
                                        ' other pair takes cabP1's Z extent.
                                        If cabPC.partName = nameCoverUp And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop + cabP1.lengthXprop, cabPC.posYprop, cabPC.posZprop,
                                                    cabP1.posXprop + cabP1.lengthXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    180, 0, True, "YZ", cabPC.lengthZprop, minWert(cabP1.lengthYprop, cabPC.lengthYprop), 0, 0))
                                        Else
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop + cabP1.lengthXprop, cabPC.posYprop, cabP1.posZprop,
                                                    cabP1.posXprop + cabP1.lengthXprop, cabPC.posYprop + cabPC.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    180, 0, True, "YZ", cabP1.lengthZprop, minWert(cabP1.lengthYprop, cabPC.lengthYprop), 0, 0))
                                        End If
                                    End If
                                ElseIf Math.Abs(cabP1.posXprop - (cabPC.posXprop + cabPC.lengthXprop)) < 0.1 Then
                                    ' cabP1 starts at cabPC's high-X edge, so the rectangle lies
                                    ' at X = cabP1.posXprop. At angle 270 it spans cabPC's Y and
                                    ' cabP1's Z with angle argument 0. The later cases use 270,
                                    ' except the nameSeiteLinks case, which uses 90.
                                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabPC.posYprop, cabP1.posZprop,
                                                cabP1.posXprop, cabPC.posYprop + cabPC.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                0, 0, True, "YZ", cabP1.lengthZprop, cabP1.lengthXprop, 0, 0))
                                    ElseIf cabPC.partName = nameCoverUp Then
                                        ' Cover cabPC at other angles: at 90 the rectangle takes
                                        ' cabPC's Y and Z extent; at other angles it takes cabPC's
                                        ' Y and cabP1's Z.
                                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabPC.posYprop, cabPC.posZprop,
                                                    cabP1.posXprop, cabPC.posYprop + cabPC.lengthYprop, cabPC.posZprop + cabPC.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    270, 0, True, "YZ", cabPC.lengthZprop, cabPC.lengthYprop, 0, 0))
                                        Else
                                            cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                                New connectionAreas(cabP1.posXprop, cabPC.posYprop, cabP1.posZprop,
                                                    cabP1.posXprop, cabPC.posYprop + cabPC.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                    partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                    partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                    270, 0, True, "YZ", cabP1.lengthZprop, cabPC.lengthYprop, 0, 0))
                                        End If
                                    ElseIf cabP1.partName = nameCoverUp And cabPC.partName = nameSeiteLinks And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                        ' Cover neighbour against nameSeiteLinks at angle 0:
                                        ' cabP1's own Y and Z extent with angle argument 90, the
                                        ' only branch that passes 90.
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                cabP1.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                90, 0, True, "YZ", cabP1.lengthZprop, cabP1.lengthYprop, 0, 0))
                                    Else
                                        ' Default: the rectangle runs from cabP1's Y and Z start
                                        ' to cabPC's high-Y edge and cabP1's Z end, with angle
                                        ' argument 270.
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                cabP1.posXprop, cabPC.posYprop + cabPC.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                270, 0, True, "YZ", cabP1.lengthZprop, cabP1.lengthYprop, 0, 0))
                                    End If
                                End If
                            Else
                                ' Any other neighbour orientation of a YZ cabPC, such as YZ-
                                ' against YZ. Contact is tested on X in both directions, and rot1
                                ' follows the neighbour's minus sign.
                                Dim rot1 = True
                                If cabP1.partOrientation.EndsWith("-") Then rot1 = False
                                If cabParameterList(cabParameterActive).cabPartList(partID1IN).partType <= 900 Then
                                    ' cabPC starts at cabP1's high-X edge: angle argument 180 and
                                    ' the YZ label. The reverse contact, next, uses angle argument
                                    ' 0 and the XY label, both over cabP1's Y and Z extent.
                                    If Math.Abs(cabPC.posXprop - (cabP1.posXprop + cabP1.lengthXprop)) < 0.1 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop, cabP1.posZprop,
                                                cabP1.posXprop + cabP1.lengthXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                180, 0, rot1, "YZ", cabP1.lengthZprop, cabP1.lengthYprop, 0, 0))
                                    ElseIf Math.Abs(cabP1.posXprop - (cabPC.posXprop + cabPC.lengthXprop)) < 0.1 Then
                                        cabParameterList_cabConnectionAreas_Add(cabParameterActive,
                                            New connectionAreas(cabP1.posXprop, cabP1.posYprop, cabP1.posZprop,
                                                cabP1.posXprop, cabP1.posYprop + cabP1.lengthYprop, cabP1.posZprop + cabP1.lengthZprop,
                                                partID1IN, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1IN).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1IN).rotateYprop,
                                                partID2INx, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID2INx).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID2INx).rotateYprop,
                                                0, 0, rot1, "XY", cabP1.lengthZprop, cabP1.lengthYprop, 0, 0))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Raised on every pass, including passes that add nothing, so partCounter equals the
            ' list index of the part handled in the next pass.
            partCounter += 1
        Next
    End Sub
End Module
