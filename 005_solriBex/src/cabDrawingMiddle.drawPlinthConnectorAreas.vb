' Records connection areas between the plinth pieces of the active cabinet parameter set, but only
' when its plinth is not mitred. The routine receives four indices into cabPartList, where a
' negative index means that piece is absent. It reads each piece's axis-aligned box from its
' position and length properties and adds one connectionAreas entry per joint through
' cabParameterList_cabConnectionAreas_Add. idPB is joined on its X faces to idPL and idPR, then
' idPL, idPR and the parts listed between them and idPF are joined on their minimum Y face to idPF
' and sometimes on their maximum Y face to idPB. idP and Z are reused across every step, so the
' order of the steps matters.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot

Partial Module cabDrawingMiddle


    ''' <summary>
    ''' Every index that is zero or more must be a valid position in the active cabPartList. In each
    ''' area added, idP is the part whose box is loaded and Z is its partner.
    ''' </summary>
    Sub drawPlinthConnectorAreas(idPL As Integer, idPR As Integer, idPF As Integer, idPB As Integer)
        Dim idP As Integer
        Dim Z As Integer
        Dim minX, minY, minZ, maxX, maxY, maxZ As Double

        ' Thickness of partType entry 11, passed unchanged as the plinthThickness argument of
        ' every area below.
        Dim plinthThickness As Double = cabParameterList(cabParameterActive).partType(11).partTypeThickness

        If cabParameterList(cabParameterActive).cabPlinthMitre = False Then
            ' Plinth type 5 skips these X-face joints and instead joins idPB at the maximum Y
            ' faces of the other parts further down.
            If idPB >= 0 And cabParameterList(cabParameterActive).cabPlinthType <> 5 Then
                idP = idPB
                ' The box's min corner is the position and its max corner is position plus length
                ' on each axis.
                minX = cabParameterList(cabParameterActive).cabPartList(idP).posXprop
                minY = cabParameterList(cabParameterActive).cabPartList(idP).posYprop
                minZ = cabParameterList(cabParameterActive).cabPartList(idP).posZprop
                maxX = minX + cabParameterList(cabParameterActive).cabPartList(idP).lengthXprop
                maxY = minY + cabParameterList(cabParameterActive).cabPartList(idP).lengthYprop
                maxZ = minZ + cabParameterList(cabParameterActive).cabPartList(idP).lengthZprop
                If idPL >= 0 Then
                    Z = idPL
                    ' The area starts at the Z value maxWert picks from the two bases, while maxZ
                    ' stays the top of idPB, so the depth maxZ - minZ shrinks when idPL's base is
                    ' higher. For example, bases 0 and 20 with idPB 100 tall give a depth of 80.
                    minZ = maxWert(cabParameterList(cabParameterActive).cabPartList(idP).posZprop, cabParameterList(cabParameterActive).cabPartList(Z).posZprop)
                    If cabParameterList(cabParameterActive).cabPartList(idPL).partName = nameSockel Then
                        ' Both corners share X = minX, so the area is idPB's minimum X face across
                        ' its full Y depth, typed "ZY" at 90. It is added only when idPL's
                        ' partName equals nameSockel.
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(minX, minY, minZ, minX, maxY, maxZ, idP, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idP).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idP).rotateYprop, Z, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(Z).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(Z).rotateYprop, 90, 0, False, "ZY", maxZ - minZ, plinthThickness, 0, 0))
                    End If
                End If
                If idPR >= 0 Then
                    Z = idPR
                    ' Far Y edge of idPR. If it ends before idPB's minimum Y, the two pieces do
                    ' not meet and no area is added.
                    Dim maxYR As Double = cabParameterList(cabParameterActive).cabPartList(Z).posYprop + cabParameterList(cabParameterActive).cabPartList(Z).lengthYprop
                    ' minZ is recomputed from idPB's own base, so the value set for idPL does not
                    ' carry over.
                    minZ = maxWert(cabParameterList(cabParameterActive).cabPartList(idP).posZprop, cabParameterList(cabParameterActive).cabPartList(Z).posZprop)
                    If maxYR >= minY Then
                        If cabParameterList(cabParameterActive).cabPartList(idPR).partName = nameSockel Then
                            ' Same as the idPL joint but on idPB's maximum X face, with angle 270.
                            cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(maxX, minY, minZ, maxX, maxY, maxZ, idP, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idP).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idP).rotateYprop, Z, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(Z).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(Z).rotateYprop, 270, 0, False, "ZY", maxZ - minZ, plinthThickness, 0, 0))
                        End If
                    End If
                End If
            End If

            ' Everything from here joins other parts to idPF, so Z starts as idPF.
            If idPF >= 0 Then
                Z = idPF
                ' An index equal to idPF is skipped so a part is never joined to itself.
                If idPL >= 0 And idPF <> idPL Then
                    idP = idPL
                    minX = cabParameterList(cabParameterActive).cabPartList(idP).posXprop
                    minY = cabParameterList(cabParameterActive).cabPartList(idP).posYprop
                    minZ = cabParameterList(cabParameterActive).cabPartList(idP).posZprop
                    maxX = minX + cabParameterList(cabParameterActive).cabPartList(idP).lengthXprop
                    maxY = minY + cabParameterList(cabParameterActive).cabPartList(idP).lengthYprop
                    maxZ = minZ + cabParameterList(cabParameterActive).cabPartList(idP).lengthZprop
                    ' Both corners share Y = minY, so the area is idPL's minimum Y face over its
                    ' full X width, typed "ZX" at 90 with the flag True. No nameSockel check
                    ' applies here.
                    cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(minX, minY, minZ, maxX, minY, maxZ, idP, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idP).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idP).rotateYprop, Z, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(Z).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(Z).rotateYprop, 90, 0, True, "ZX", maxZ - minZ, plinthThickness, 0, 0))
                    ' Only for plinth type 5, which skipped the X-face joints above, idPL's
                    ' maximum Y face is also joined to idPB at 270.
                    If cabParameterList(cabParameterActive).cabPlinthType = 5 And idPB >= 0 Then
                        Z = idPB
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(minX, maxY, minZ, maxX, maxY, maxZ, idP, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idP).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idP).rotateYprop, Z, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(Z).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(Z).rotateYprop, 270, 0, True, "ZX", maxZ - minZ, plinthThickness, 0, 0))
                        ' Z goes back to idPF because the idPR joint below passes Z as its
                        ' partner. Without this reset, idPR would be joined to idPB.
                        Z = idPF
                    End If
                End If
                If idPR >= 0 And idPF <> idPR Then
                    idP = idPR
                    minX = cabParameterList(cabParameterActive).cabPartList(idP).posXprop
                    minY = cabParameterList(cabParameterActive).cabPartList(idP).posYprop
                    minZ = cabParameterList(cabParameterActive).cabPartList(idP).posZprop
                    maxX = minX + cabParameterList(cabParameterActive).cabPartList(idP).lengthXprop
                    maxY = minY + cabParameterList(cabParameterActive).cabPartList(idP).lengthYprop
                    maxZ = minZ + cabParameterList(cabParameterActive).cabPartList(idP).lengthZprop
                    ' Matches the idPL joint except that the flag passed is False.
                    cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(minX, minY, minZ, maxX, minY, maxZ, idP, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idP).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idP).rotateYprop, Z, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(Z).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(Z).rotateYprop, 90, 0, False, "ZX", maxZ - minZ, plinthThickness, 0, 0))
                    If cabParameterList(cabParameterActive).cabPlinthType = 5 And idPB >= 0 Then
                        Z = idPB
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(minX, maxY, minZ, maxX, maxY, maxZ, idP, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idP).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idP).rotateYprop, Z, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(Z).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(Z).rotateYprop, 270, 0, True, "ZX", maxZ - minZ, plinthThickness, 0, 0))
                        Z = idPF
                    End If
                End If
                ' The loop's lower bound comes from these three indices, so at least one of them
                ' must be present.
                If idPL >= 0 Or idPR >= 0 Or idPB >= 0 Then
                    Dim i As Integer
                    ' Parts stored between the highest of idPL, idPR and idPB and idPF are
                    ' checked, so this relies on list order. For example, idPL 3, idPR 4, idPB -1
                    ' and idPF 8 visit indices 5, 6 and 7. If idPF is not at least two above that
                    ' highest index, the loop body does not run.
                    For i = CInt(maxWert(CInt(maxWert(idPL, idPR)), idPB)) + 1 To idPF - 1
                        idP = i
                        ' Z is reset on every pass because the inner idPB joint leaves it pointing
                        ' at idPB.
                        Z = idPF
                        minX = cabParameterList(cabParameterActive).cabPartList(idP).posXprop
                        minY = cabParameterList(cabParameterActive).cabPartList(idP).posYprop
                        minZ = cabParameterList(cabParameterActive).cabPartList(idP).posZprop
                        maxX = minX + cabParameterList(cabParameterActive).cabPartList(idP).lengthXprop
                        maxY = minY + cabParameterList(cabParameterActive).cabPartList(idP).lengthYprop
                        maxZ = minZ + cabParameterList(cabParameterActive).cabPartList(idP).lengthZprop
                        ' Only parts whose partOrientation differs from idPF's get joints.
                        If cabParameterList(cabParameterActive).cabPartList(idP).partOrientation <> cabParameterList(cabParameterActive).cabPartList(Z).partOrientation Then
                            cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(minX, minY, minZ, maxX, minY, maxZ, idP, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idP).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idP).rotateYprop, Z, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(Z).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(Z).rotateYprop, 90, 0, False, "ZX", maxZ - minZ, plinthThickness, 0, 0))
                            ' Unlike the idPL and idPR cases, this maximum Y joint to idPB is
                            ' added for any plinth type, with the flag False.
                            If idPB >= 0 Then
                                Z = idPB
                                cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(minX, maxY, minZ, maxX, maxY, maxZ, idP, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idP).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idP).rotateYprop, Z, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(Z).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(Z).rotateYprop, 270, 0, False, "ZX", maxZ - minZ, plinthThickness, 0, 0))
                            End If
                        End If
                    Next i
                    If idPR >= 0 Then
                        Z = idPF
                        ' Here maxYR is idPF's far Y edge, and it is compared with minY of the box
                        ' loaded last.
                        Dim maxYR As Double = cabParameterList(cabParameterActive).cabPartList(Z).posYprop + cabParameterList(cabParameterActive).cabPartList(Z).lengthYprop
                        ' idP, minX, minY, maxY and maxZ are not reloaded. They keep the values of
                        ' the last part handled above: the final loop index if the loop ran,
                        ' otherwise the part from the earlier block.
                        minZ = maxWert(cabParameterList(cabParameterActive).cabPartList(idP).posZprop, cabParameterList(cabParameterActive).cabPartList(Z).posZprop)
                        If maxYR >= minY Then
                            If cabParameterList(cabParameterActive).cabPartList(idPR).partName = nameSockel Then
                                ' The area lies on the minimum X face of that box at 270 and is
                                ' added only when idPR's partName equals nameSockel.
                                cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(minX, minY, minZ, minX, maxY, maxZ, idP, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idP).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idP).rotateYprop, Z, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(Z).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(Z).rotateYprop, 270, 0, False, "ZY", maxZ - minZ, plinthThickness, 0, 0))
                            End If
                        End If
                    End If
                End If

            End If
        End If
    End Sub


End Module
