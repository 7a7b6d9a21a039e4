' Adds "Hole_AP" drillings and one hardware list entry per hole for a front part of the active
' cabinet parameter set, cabParameterList(cabParameterActive). drawPufferMiddle first reads the
' puffer settings and widens its X and Z insets for matching third-party edge profiles and for
' profile overlaps of neighbouring fronts. frontParttype then selects a layout: right-side holes,
' left-side holes, both sides, or pairs controlled by the part ID string. Each hole's X and Z are
' clamped against the neighbouring parts of cabAreaIn and a target part is chosen. A Drilling is
' then stored on that part. The bore start Y, end Y, depth and boreBuild code are shared locals
' that reverse and sub-area holes change, so resetPufferBore restores them before every further
' hole.
Partial Module cabDrawingMiddle

    ''' <summary>
    ''' frontParttype picks the hole layout: 12, 13, 14 or 53, plus the case of a type 1 first front
    ''' with cabEndLeftprop 5. Any other value runs only the shared setup and adds no drilling.
    ''' bohrPosHandleX1 and bohrPosHandleX2 are the left and right X candidates and bohrPosHandleZ1
    ''' is the starting Z. These ByVal parameters are overwritten as scratch values. hfrontYPos plus
    ''' frontPartThickness gives the Y of the front face, and cabAreaIn supplies the neighbouring
    ''' parts used for clamping.
    ''' </summary>
    Sub drawPufferMiddle(ByVal frontParttype As Integer, ByVal frontPartID As Integer, ByVal bohrPosHandleX1 As Double, ByVal bohrPosHandleX2 As Double, _
                         ByVal bohrPosHandleZ1 As Double, ByVal hfrontYPos As Double, ByVal frontPartThickness As Double, ByVal cabAreaIn As cabArea)
        Dim partID As Integer
        Dim pufferY As Double
        ' Working Z for the type 14 and type 53 layouts, which keep bohrPosHandleZ1 as a fixed
        ' base and build every hole height in this copy.
        Dim bohrPosHandleZ2 = bohrPosHandleZ1

        ' Cleared on every call, even when a guard below ends the method early, before the value
        ' is passed to addHWtoPartList for each hole.
        calcAnschlagpufferPrice = 0
        ' The front ID must index cabPartList, from 0 to Count-1. Otherwise nothing is drilled.
        If Not (frontPartID < 0 Or frontPartID > cabParameterList(cabParameterActive).cabPartList.Count - 1) Then
            ' Int rounds toward negative infinity, so a depth of 0.4 counts as zero and is
            ' skipped, while -0.4 becomes -1 and still drills.
            If Int(cabParameterList(cabParameterActive).cabPufferDepth) <> 0 Then
                If cabParameterList(cabParameterActive).cabPufferDrill = True Then
                    ' The drilling flag must be on and the front must have a bottom polygon,
                    ' because the clamps below read its points.
                    If Not cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom Is Nothing Then
                        Dim pufferX = cabParameterList(cabParameterActive).cabPufferDist
                        Dim pufferDist As Double = cabParameterList(cabParameterActive).cabPufferDist
                        ' pufferY is the Z inset from the front's top or bottom edge used by the
                        ' type 53 layout; the edge-profile loop may raise it.
                        pufferY = cabParameterList(cabParameterActive).cabPufferDistY
                        ' pufferYViewNr is the inset used only by the type 14 upper right hole;
                        ' the Minirolla rule and the edge loop adjust it.
                        Dim pufferYViewNr As Double = cabParameterList(cabParameterActive).cabPufferDistY
                        Dim pufferDepth As Double = cabParameterList(cabParameterActive).cabPufferDepth
                        Dim pufferDiameter As Double = cabParameterList(cabParameterActive).cabPufferDia
                        partID = -1
                        ' Bore start Y is the outer face of the front. Example: hfrontYPos 0 and
                        ' thickness 19 give 19.
                        Dim posY As Double = hfrontYPos + frontPartThickness
                        ' Bore end Y lies pufferDepth behind the face: with the numbers above and
                        ' depth 10 it is 9. A negative depth would put the end in front of the
                        ' face, which is why the reverse branches rebuild both values.
                        Dim depthUse As Double = hfrontYPos + frontPartThickness - pufferDepth
                        ' Signed depth; the reverse and sub-area branches replace it with the
                        ' negated pufferDepth.
                        Dim depth As Double = pufferDepth
                        ' posY, depthUse, depth and boreBuild are set once here and changed in
                        ' place by the branches below. Before each further hole they are set
                        ' back to their start values.
                        ' boreBuild starts at 1000 and becomes 90 for reverse bores and 1001 for
                        ' sub-areas from 10 up.
                        Dim boreBuild As Integer = 1000
                        ' Y shift for a front drawn open. It stays 0 when openFront is off, when
                        ' the front's open angle is not 0, or when cabAngleZprop is not 0, 90 or
                        ' 270.
                        Dim openFrontTrans As Double = 0

                        If openFront Then
                            'gedrehte Front Setzbohrung
                            If cabParameterList(cabParameterActive).cabPartList(frontPartID).partFrontOpenAngle = 0 Then
                                ' The shift comes from the open-axis position: its y at angle 0,
                                ' and its negated x at 90 and 270.
                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                    openFrontTrans = cabParameterList(cabParameterActive).cabPartList(frontPartID).partFrontOpenAxis.y
                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                    openFrontTrans = -cabParameterList(cabParameterActive).cabPartList(frontPartID).partFrontOpenAxis.x
                                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                    openFrontTrans = -cabParameterList(cabParameterActive).cabPartList(frontPartID).partFrontOpenAxis.x
                                End If
                            End If
                        End If
                        ' Both bore ends move by the same amount, so the bore length along Y is
                        ' unchanged.
                        posY += openFrontTrans
                        depthUse += openFrontTrans
                        ' Start values after the open-front shift, copied back by resetPufferBore
                        ' before each further hole. Reverse holes do not use them; they start from
                        ' hfrontYPos without the shift.
                        Dim posYStart As Double = posY
                        Dim depthUseStart As Double = depthUse

                        ' Kept because the type 13 lower hole tests the original part for a
                        ' filling, after frontPartID may already have been moved for the upper
                        ' hole.
                        Dim frontPartIDStart As Integer = frontPartID
                        Dim parallPufferZ As Double = 0
                        If Not cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom Is Nothing Then
                            ' For polygons with fewer than six points, which must then hold at
                            ' least four, parallPufferZ is the drop from the part top (posZprop +
                            ' lengthZprop) to the fourth bottom-polygon point. Example: posZ 100,
                            ' length 700 and point z 790 give 10.
                            If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count < 6 Then
                                parallPufferZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).z
                                Dim frontPartPosX = cabParameterList(cabParameterActive).cabPartList(frontPartID).posXprop
                                Dim frontpartLengthX = cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthXprop
                                Dim bottomprofileX = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).x

                                If Not (cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).z < cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z) Then
                                    Dim bottomprofileZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).z
                                    Dim upperProfileZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z

                                End If
                            End If
                        End If
                        If parallPufferZ > 5 Then
                            pufferY = pufferY
                        End If

                        'bei Kastenschubladen mit Minirolla muessen die Setzungen der Bohrungen verschoben werden.
                        If cabParameterList(cabParameterActive).cabPartList(frontPartID).partListArray(10) IsNot Nothing AndAlso (cabParameterList(cabParameterActive).cabPartList(frontPartID).partListArray(9).Contains(nameHandle) And Val(cabParameterList(cabParameterActive).cabPartList(frontPartID).partListArray(10)) < 10) Then
                            ' Example: an entry of "4" raises pufferYViewNr from 30 to 34. pufferY
                            ' is not touched, and a matching edge profile for entry 9 below
                            ' overwrites this value.
                            pufferYViewNr += Val(cabParameterList(cabParameterActive).cabPartList(frontPartID).partListArray(10))
                        End If

                        'pufferY ist fuer die Drittanbieter-Kante zwischen Topprofil und Frontprofil
                        'pufferYViewNr ist fuer die Drittanbieter-Kante zwischen Frontprofil und Gehaeusekante
                        Dim profilAYP = pufferY
                        ' profilAYP and profilAYPlinks are the upper and lower Z insets. Overlaps
                        ' and edge profiles may enlarge each one separately.
                        Dim profilAYPlinks = pufferY

                        ' Both X insets start at cabPufferDist. kantenStaerkeX is subtracted where
                        ' holes are pulled in from the right, and kantenStaerkeXObenProfileRight
                        ' is added where they are pushed in from the left.
                        Dim kantenStaerkeX = pufferDist
                        Dim kantenStaerkeXObenProfileRight = pufferDist

                        'Drittanbieter kanten beruecksichtigen
                        If startPelraTo Then
                            For Each kantenProfil As PelraTo.m3KantenProfil In PelraTo.m3KantenProfile
                                Dim profilStaerke As Double = kantenProfil.APZ
                                ' APZ values in (0, 1] are read as a fraction of the front's
                                ' thickness: 0.5 on a 19 mm front gives 9.5. Larger values are
                                ' used as they are.
                                If profilStaerke <= 1 And profilStaerke > 0 Then
                                    profilStaerke *= cabParameterList(cabParameterActive).cabPartList(frontPartID).partThickness
                                End If
                                ' Entry 6 widens the left-side X inset: cabPufferDist 50 with a 2
                                ' mm profile gives 52.
                                If kantenProfil.NamePartlist = cabParameterList(cabParameterActive).cabPartList(frontPartID).partListArray(6) Then
                                    Dim profilDistYRechts As Double = cabParameterList(cabParameterActive).cabPufferDistY
                                    kantenStaerkeXObenProfileRight = cabParameterList(cabParameterActive).cabPufferDist + profilStaerke
                                End If
                                ' Entry 9 sets all three upper Y insets from the base value, which
                                ' discards any Minirolla shift made to pufferYViewNr above.
                                If kantenProfil.NamePartlist = cabParameterList(cabParameterActive).cabPartList(frontPartID).partListArray(9) Then
                                    profilAYP = cabParameterList(cabParameterActive).cabPufferDistY + profilStaerke
                                    pufferYViewNr = cabParameterList(cabParameterActive).cabPufferDistY + profilStaerke
                                    pufferY = cabParameterList(cabParameterActive).cabPufferDistY + profilStaerke
                                End If
                                ' Entry 12 widens kantenStaerkeX, the inset used on the right
                                ' side.
                                If kantenProfil.NamePartlist = cabParameterList(cabParameterActive).cabPartList(frontPartID).partListArray(12) Then
                                    Dim profilDistYLinks As Double = cabParameterList(cabParameterActive).cabPufferDistY
                                    kantenStaerkeX = cabParameterList(cabParameterActive).cabPufferDist + profilStaerke
                                End If
                                ' Entry 15 widens only the lower inset profilAYPlinks.
                                If kantenProfil.NamePartlist = cabParameterList(cabParameterActive).cabPartList(frontPartID).partListArray(15) Then
                                    profilAYPlinks = cabParameterList(cabParameterActive).cabPufferDistY + profilStaerke
                                End If
                            Next
                        End If

                        ' The last character of idPartStr, read as a number, minus 1 gives this
                        ' front's index in the area's fronts list. Example: an ID ending in "3"
                        ' gives 2. A non-digit ending gives Val 0 and so -1, which the range
                        ' checks below treat as no index.
                        Dim cabareaPufferhoehe As Integer = Val(Mid(cabParameterList(cabParameterActive).cabPartList(frontPartID).idPartStr, cabParameterList(cabParameterActive).cabPartList(frontPartID).idPartStr.Length)) - 1

                        ' Profile overlaps are added only when this version check passes.
                        If checkVersionOK(202533) Then
                            ' The next front must exist, so the index runs from 0 to Count-2.
                            If cabareaPufferhoehe >= 0 And cabareaPufferhoehe < cabAreaIn.cabAreaParameters.fronts.Count - 1 Then
                                ' If the next front has typeID 90 and is not the last front, the
                                ' upper inset grows by the middle overlap; if it is the last, it
                                ' grows by cabProfileOverlap. Example with four fronts: index 1
                                ' with a type 90 front 2 takes the middle overlap, and index 2
                                ' with a type 90 front 3 takes cabProfileOverlap.
                                If cabAreaIn.cabAreaParameters.fronts(cabareaPufferhoehe + 1).typeID = 90 And cabAreaIn.cabAreaParameters.fronts.Count - 1 > cabareaPufferhoehe + 1 Then
                                    profilAYP += cabParameterList(cabParameterActive).cabProfileOverlapMiddle
                                ElseIf cabAreaIn.cabAreaParameters.fronts(cabareaPufferhoehe + 1).typeID = 90 Then
                                    profilAYP += cabParameterList(cabParameterActive).cabProfileOverlap
                                End If
                            End If

                            ' The lower inset grows by the middle overlap when the previous front
                            ' has typeID 90. The index must be at least 2, so front 0 is never the
                            ' one checked.
                            If cabareaPufferhoehe > 1 AndAlso cabAreaIn.cabAreaParameters.fronts.Count > cabareaPufferhoehe - 1 AndAlso cabAreaIn.cabAreaParameters.fronts(cabareaPufferhoehe - 1).typeID = 90 Then
                                profilAYPlinks += cabParameterList(cabParameterActive).cabProfileOverlapMiddle
                            End If
                        End If

                        '222ER MIDDLE
                        '222er Mittendeckel Puffer knapp unter Mittendeckel
                        If Not (checkVersionOK(202619) And cabareaPufferhoehe >= 0) OrElse cabAreaIn.cabAreaParameters.fronts(cabareaPufferhoehe).pufferOnOff <> -1 Then
                            ' Reached unless the newer version check passes, the index is valid
                            ' and that front's pufferOnOff is -1, which turns the holes off. With
                            ' index -1, OrElse stops before fronts(-1) is read. And binds tighter
                            ' than Or, so this layout runs for every type 12 front, or for a type
                            ' 1 first front when cabEndLeftprop is 5.
                            If frontParttype = 12 Or cabAreaIn.cabAreaParameters.fronts(0).typeID = 1 And cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
                                ' Right-side layout: X comes from the right candidate minus the
                                ' right inset. Example: X2 600 with inset 50 gives 550. Both holes
                                ' of this layout share this X unless a clamp moves it.
                                bohrPosHandleX1 = bohrPosHandleX2 - kantenStaerkeX
                                ' Upper hole Z is the part top minus the upper inset: posZ 100,
                                ' length 700 and profilAYP 30 give 770.
                                bohrPosHandleZ1 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop - profilAYP

                                'zwischenboden frontpartplatten
                                If cabParameterList(cabParameterActive).cabPartList(frontPartID).partName = nameFilling Then
                                    ' For a filling part, the hole is measured on the part two
                                    ' entries earlier in cabPartList. frontPartID stays moved for
                                    ' the lower hole.
                                    frontPartID -= 2
                                    bohrPosHandleZ1 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop - profilAYP
                                End If

                                ' Keeps the upper hole below the top. The limit starts at the area
                                ' top plus the top part's thickness and may be lowered to the
                                ' front's own polygon outline.
                                If cabAreaIn.idTopprop.Count > 0 Then
                                    Dim partTopZ = cabAreaIn.posZprop + cabAreaIn.heightprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partThickness

                                    ' The polygon must hold at least three points because point 2
                                    ' is read; the interpolation further in also needs point 3.
                                    If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count >= 3 Then
                                        ' When the top part is an intermediate shelf, the limit is
                                        ' the top of area 0 plus partType(1)'s thickness instead.
                                        If cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partName = nameZwischenBoden Then
                                            partTopZ = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                                        ElseIf cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z < partTopZ And cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count <= 6 Then
                                            partTopZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z
                                            If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count > 3 Then
                                                ' Linear interpolation: slope times the X distance
                                                ' from point 2. Example: point 2 at (0, 800) and
                                                ' point 3 at (600, 830) with X 550 give 0.05 × 550 =
                                                ' 27.5, so the limit becomes 827.5.
                                                Dim deltaXZ = (cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).z - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z) / _
                                                    (cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).x - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).x) * (bohrPosHandleX1 - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).x)
                                                partTopZ += deltaXZ
                                            End If
                                        End If
                                    End If
                                    ' Only a hole above the limit moves, and then to the limit
                                    ' minus the upper inset; a hole already below it keeps its
                                    ' height.
                                    If bohrPosHandleZ1 > partTopZ Then
                                        bohrPosHandleZ1 = partTopZ - profilAYP
                                    End If
                                End If

                                ' Keeps the hole left of the right neighbour. The limit is the
                                ' area's right edge plus the right part's thickness.
                                If cabAreaIn.idRightprop.Count > 0 Then
                                    Dim partRightX = cabAreaIn.posXprop + cabAreaIn.widthprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partThickness
                                    ' The clamp is skipped when cabEndLeftprop is 6 and one of
                                    ' these holds: idCAprop is below 2, the parent area index is
                                    ' at most 1, or cabParaNoVDprop and the parent index are both
                                    ' 0. Inside the brackets, And binds tighter than Or.
                                    If Not (cabParameterList(cabParameterActive).cabEndLeftprop = 6 And (cabAreaIn.idCAprop < 2 Or cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop).idParentCAprop <= 1 _
                                                Or cabParameterList(cabParameterActive).cabParaNoVDprop = 0 And cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idCAprop).idParentCAprop = 0)) Then
                                        '160er: 50mm Puffer vom Schrankende: Frontbeschlag geht auf Bohrung drauf
                                        If bohrPosHandleX1 > partRightX Then
                                            ' Example: a right limit of 1200 and a hole at 1230
                                            ' with inset 50 move the hole to 1150.
                                            bohrPosHandleX1 = partRightX - kantenStaerkeX
                                        End If
                                    End If
                                End If
                                'bohrungen an der rechten seite
                                '####################################################
                                partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX1, bohrPosHandleZ1)

                                ' findIDPartHitByHole gives the part at the hole's X and Z, or -1
                                ' for none. A hit with a negative pufferDepth makes a reverse bore
                                ' from hfrontYPos, without the open-front shift. Example:
                                ' pufferDepth -8 and hfrontYPos 0 give depth 8, start 0 and end 8,
                                ' with boreBuild 90.
                                If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                    depth = 0 - pufferDepth
                                    posY = hfrontYPos
                                    depthUse = hfrontYPos + depth
                                    boreBuild = 90
                                Else
                                    ' Without a reverse bore, the hole goes into a front part
                                    ' rather than the part that was hit.
                                    If cabAreaIn.idFrontprop.Count <> 0 Then
                                        ' With several fronts at cabAngleZprop 0, a hole right of
                                        ' the first front's start X goes into the second front. It
                                        ' goes into the third front when the first front has
                                        ' typeID 93 and there are exactly three fronts.
                                        If bohrPosHandleX1 > cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posXprop And cabAreaIn.idFrontprop.Count > 1 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                            frontPartID = cabAreaIn.idFrontprop(1)

                                            If cabAreaIn.cabAreaParameters.fronts(0).typeID = 93 And cabAreaIn.idFrontprop.Count = 3 Then
                                                frontPartID = cabAreaIn.idFrontprop(2)
                                            End If
                                        End If
                                    End If
                                    ' This overwrites the looked-up ID. Outside the reverse case,
                                    ' the hit part only decides whether a reverse bore applies.
                                    partID = frontPartID
                                End If

                                ' In sub-areas from 10 up, the bore starts one part thickness
                                ' further back and the depth sign flips. With pufferDepth 10 and a
                                ' 19 mm part, start 19 becomes 0 and depth becomes -10, while
                                ' depthUse keeps its value.
                                If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                    posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                    depth = 0 - pufferDepth
                                    boreBuild = 1001
                                End If

                                ' Each hole adds one hardware entry with calcAnschlagpufferText
                                ' and the current calcAnschlagpufferPrice, then stores its
                                ' Drilling on partID.
                                Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                ' Start and end points share X and Z and differ only in Y, from
                                ' posY to depthUse, so the bore runs straight through the front's
                                ' thickness direction.
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX1, posY, bohrPosHandleZ1, bohrPosHandleX1, depthUse, bohrPosHandleZ1, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))

                                ' With a type 93 first front and exactly three fronts, a second
                                ' hole is added at the same height, at partID's left edge plus the
                                ' left inset.
                                If cabAreaIn.cabAreaParameters.fronts(0).typeID = 93 And cabAreaIn.idFrontprop.Count = 3 Then
                                    Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(cabParameterList(cabParameterActive).cabPartList(partID).posXprop + kantenStaerkeXObenProfileRight, posY, bohrPosHandleZ1, cabParameterList(cabParameterActive).cabPartList(partID).posXprop + kantenStaerkeXObenProfileRight, depthUse, bohrPosHandleZ1, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))
                                End If

                                'bohrungen an der unteren beschlagseite
                                '#############################################################################################
                                bohrPosHandleZ1 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + profilAYPlinks
                                ' Lower hole Z is frontPartID's bottom plus the lower inset.
                                ' frontPartID is whatever the upper hole left it as: a later front
                                ' or the filling-shifted part. The hole is only raised, never
                                ' lowered, against the bottom part.
                                If cabAreaIn.idBottomprop.Count > 0 Then
                                    Dim bottomZ = cabAreaIn.posZprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partThickness
                                    ' Example: area bottom 100 and bottom part 19 give 81. With
                                    ' inset 30 the floor is 111, so a hole at 100 moves to 111 and
                                    ' one at 120 stays.
                                    If bohrPosHandleZ1 < bottomZ + profilAYPlinks Then
                                        bohrPosHandleZ1 = bottomZ + profilAYPlinks
                                    End If
                                End If

                                '222er Frontbohrungen nicht AUF schublade drauf, sondern knapp unter normale Schublade gedrueckt

                                Call resetPufferBore(posY, depthUse, depth, boreBuild, posYStart, depthUseStart, pufferDepth)
                                ' The bore values were restored just before this lookup, so the
                                ' reverse and sub-area steps start from the start values rather
                                ' than from those of the upper hole.
                                partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX1, bohrPosHandleZ1)
                                If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                    depth = 0 - pufferDepth
                                    posY = hfrontYPos
                                    depthUse = hfrontYPos + depth
                                    boreBuild = 90
                                Else
                                    ' No front re-selection here: the lower hole uses the front
                                    ' chosen for the upper one.
                                    partID = frontPartID
                                End If

                                If partID = -1 Then
                                    partID = frontPartID
                                End If
                                ' The sub-area shift is applied again on the restored values, so
                                ' it is never applied twice.
                                If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                    posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                    depth = 0 - pufferDepth
                                    boreBuild = 1001
                                End If

                                ' For a closed front at angle 0, a hole past the right end of
                                ' partID is pulled back to that end minus the right inset.
                                If Not openFront And bohrPosHandleX1 > cabParameterList(cabParameterActive).cabPartList(partID).posXprop + cabParameterList(cabParameterActive).cabPartList(partID).lengthXprop And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                    bohrPosHandleX1 = cabParameterList(cabParameterActive).cabPartList(partID).posXprop + cabParameterList(cabParameterActive).cabPartList(partID).lengthXprop - kantenStaerkeX
                                End If
                                Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX1, posY, bohrPosHandleZ1, bohrPosHandleX1, depthUse, bohrPosHandleZ1, pufferDiameter,
                                                      depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))

                                ' Matching second lower hole for a type 93 first front with three
                                ' fronts, again at partID's left edge plus the left inset.
                                If cabAreaIn.cabAreaParameters.fronts(0).typeID = 93 And cabAreaIn.idFrontprop.Count = 3 Then
                                    Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(cabParameterList(cabParameterActive).cabPartList(partID).posXprop + kantenStaerkeXObenProfileRight, posY, bohrPosHandleZ1, cabParameterList(cabParameterActive).cabPartList(partID).posXprop + kantenStaerkeXObenProfileRight, depthUse, bohrPosHandleZ1, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))
                                End If

                            ElseIf frontParttype = 13 Then
                                ' Left-side layout: X is the left candidate pushed in by the left
                                ' inset. The upper and lower holes share this X unless a clamp
                                ' moves it.
                                bohrPosHandleX1 += kantenStaerkeXObenProfileRight
                                '#############################################################################################
                                'Oberer Puffer
                                bohrPosHandleZ1 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop - profilAYP

                                'zwischenboden frontpartplatten
                                If cabParameterList(cabParameterActive).cabPartList(frontPartID).partName = nameFilling Then
                                    ' Filling: the upper hole is measured on the part two entries
                                    ' earlier.
                                    frontPartID -= 2
                                    bohrPosHandleZ1 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop - profilAYP
                                End If

                                ' The top limit here follows the front polygon more closely.
                                ' Points 2 and 3 are read, and point 4 for six-point polygons, so
                                ' the polygon must hold enough points.
                                If cabAreaIn.idTopprop.Count > 0 Then
                                    Dim partTopZ = cabAreaIn.posZprop + cabAreaIn.heightprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partThickness

                                    ' partKnotenZmax starts as the higher of points 2 and 3.
                                    Dim partKnotenZmax = maxWert(cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).z, cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z)
                                    ' partPolyZ and partPolyX are the rise and run from point 2 to
                                    ' point 3.
                                    Dim partPolyZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).z - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z
                                    Dim partPolyX = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).x - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).x
                                    ' profilKWo is how far the edge drops from point 3 back to the
                                    ' hole's X. Example: point 2 at (0, 800), point 3 at (600,
                                    ' 830) and hole X 50 give slope 0.05 and profilKWo = 550 ×
                                    ' 0.05 = 27.5.
                                    Dim profilKWo = (cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).x - bohrPosHandleX1) * (partPolyZ / partPolyX)
                                    ' A flat edge on a six-point polygon takes its rise from point
                                    ' 3 to point 4 instead. profilKWo keeps the value computed
                                    ' from the flat edge.
                                    If partPolyZ = 0 And cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count = 6 Then
                                        partPolyZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(4).z - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).z
                                    End If
                                    ' Rising edge: the maximum drops to the edge height at the
                                    ' hole, 830 − 27.5 = 802.5 in the example. Falling edge: the
                                    ' negative rise is added, so a maximum of 830 with a rise of
                                    ' −30 gives 800.
                                    If partPolyZ > 0 Then
                                        partKnotenZmax -= profilKWo
                                    ElseIf partPolyZ < 0 Then
                                        partKnotenZmax += partPolyZ
                                    End If
                                    ' With four or more points the limit is chosen in this order.
                                    ' Six or more points below the limit: the part's own top.
                                    ' Fewer than six with a falling edge: the part top lowered by
                                    ' the fall. Otherwise the edge value, if it is below
                                    ' cabHandlePosHandleZMax and the limit. Failing that, under an
                                    ' intermediate shelf, the top of area 0 plus partType(1)'s
                                    ' thickness.
                                    If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count >= 4 Then
                                        If partKnotenZmax < partTopZ And cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count >= 6 Then
                                            partTopZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop
                                        ElseIf partKnotenZmax < partTopZ And cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count < 6 And partPolyZ < 0 Then
                                            partTopZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop + partPolyZ
                                        ElseIf partKnotenZmax < cabParameterList(cabParameterActive).cabHandlePosHandleZMax And partTopZ > partKnotenZmax Then
                                            partTopZ = partKnotenZmax
                                        ElseIf cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partName = nameZwischenBoden Then
                                            partTopZ = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                                        End If
                                    End If

                                    ' On a rising edge the upper hole is set from the limit even
                                    ' when it was already lower. Otherwise it moves only when it
                                    ' lies above the limit.
                                    If partPolyZ > 0 Then
                                        bohrPosHandleZ1 = partTopZ - profilAYP
                                    Else
                                        If bohrPosHandleZ1 > partTopZ Then
                                            bohrPosHandleZ1 = partTopZ - profilAYP
                                        End If
                                    End If
                                End If
                                'bei Zonen andere bohrposx richtung verschieben
                                '#############################################################################################
                                If cabAreaIn.idLeftprop.Count > 0 Then
                                    ' Left clamp: a hole left of the area's left edge minus the
                                    ' left part's thickness moves to that edge plus the left
                                    ' inset, unless the first front has typeID 3.
                                    Dim partLeftX = cabAreaIn.posXprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partThickness
                                    If bohrPosHandleX1 < partLeftX And Not cabAreaIn.cabAreaParameters.fronts(0).typeID = 3 Then
                                        bohrPosHandleX1 = partLeftX + kantenStaerkeXObenProfileRight
                                    End If
                                End If
                                ' The lookup uses the clamped position; the reverse rule is the
                                ' same as in the right-side layout.
                                partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX1, bohrPosHandleZ1)

                                If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                    depth = 0 - pufferDepth
                                    posY = hfrontYPos
                                    depthUse = hfrontYPos + depth
                                    boreBuild = 90
                                Else
                                    ' With several fronts at angle 0, a hole left of the first
                                    ' front's X goes into front 0, or into front 1 when front 0's
                                    ' name lacks "_front".
                                    If cabAreaIn.idFrontprop.Count <> 0 Then
                                        If bohrPosHandleX1 < cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posXprop And cabAreaIn.idFrontprop.Count > 1 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                            'sicherstellen, dass die front-partid immer von der kleinsten x-position genommen wird:
                                            frontPartID = cabAreaIn.idFrontprop(0)
                                            If Not cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partName.Contains("_front") Then
                                                frontPartID = cabAreaIn.idFrontprop(1)
                                            End If
                                        End If
                                    End If
                                    ' As in the right-side layout, this replaces the hit part with
                                    ' the chosen front.
                                    partID = frontPartID
                                End If

                                ' The sub-area shift uses the thickness of the front just chosen.
                                If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                    posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                    depth = 0 - pufferDepth
                                    boreBuild = 1001
                                End If

                                ' Closed front at angle 0: a hole left of partID's start is pushed
                                ' in to that start plus the left inset.
                                If bohrPosHandleX1 < cabParameterList(cabParameterActive).cabPartList(partID).posXprop And cabParameterList(cabParameterActive).cabAngleZprop = 0 And Not openFront Then
                                    bohrPosHandleX1 = cabParameterList(cabParameterActive).cabPartList(partID).posXprop + kantenStaerkeXObenProfileRight
                                End If
                                Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX1, posY, bohrPosHandleZ1, bohrPosHandleX1, depthUse, bohrPosHandleZ1, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))

                                ' schublade
                                If cabAreaIn.cabAreaParameters.fronts(0).typeID = 93 And cabAreaIn.idFrontprop.Count = 2 Then
                                    ' For a type 93 first front with exactly two fronts, a second
                                    ' upper hole goes near the right end of partID, inset by
                                    ' kantenStaerkeX. Example: posX 0, length 500 and inset 50
                                    ' give 450.
                                    Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(cabParameterList(cabParameterActive).cabPartList(partID).posXprop + cabParameterList(cabParameterActive).cabPartList(partID).lengthXprop - kantenStaerkeX, posY, bohrPosHandleZ1, cabParameterList(cabParameterActive).cabPartList(partID).posXprop + cabParameterList(cabParameterActive).cabPartList(partID).lengthXprop - kantenStaerkeX, depthUse, bohrPosHandleZ1, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))
                                End If
                                '#############################################################################################
                                'Unterer Puffer
                                bohrPosHandleZ1 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + profilAYPlinks
                                'zwischenboden frontpartplatten
                                If cabParameterList(cabParameterActive).cabPartList(frontPartIDStart).partName = nameFilling Then
                                    frontPartID = frontPartIDStart - 3
                                    bohrPosHandleZ1 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + profilAYPlinks
                                End If

                                ' Same bottom clamp as the right-side layout: the hole is raised
                                ' to the bottom part's underside plus the lower inset if it lies
                                ' lower.
                                If cabAreaIn.idBottomprop.Count > 0 Then
                                    Dim bottomZ = cabAreaIn.posZprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partThickness
                                    If bohrPosHandleZ1 < bottomZ + profilAYPlinks Then
                                        bohrPosHandleZ1 = bottomZ + profilAYPlinks
                                    End If
                                End If

                                ' Restores the start values that a reverse or sub-area upper hole
                                ' may have changed.
                                Call resetPufferBore(posY, depthUse, depth, boreBuild, posYStart, depthUseStart, pufferDepth)
                                partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX1, bohrPosHandleZ1)
                                ' A reverse bore here again needs a hit at the new, lower
                                ' position.
                                If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                    depth = 0 - pufferDepth
                                    posY = hfrontYPos
                                    depthUse = hfrontYPos + depth
                                    boreBuild = 90
                                Else
                                    ' The lower hole goes into frontPartID, which may be the front
                                    ' chosen during the upper hole's lookup.
                                    partID = frontPartID
                                End If

                                If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                    posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                    depth = 0 - pufferDepth
                                    boreBuild = 1001
                                End If

                                ' Unlike the upper hole, no X clamp to partID is applied here; the
                                ' X from the upper hole is reused.
                                Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX1, posY, bohrPosHandleZ1, bohrPosHandleX1, depthUse, bohrPosHandleZ1, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))
                                'schublade
                                If cabAreaIn.cabAreaParameters.fronts(0).typeID = 93 And cabAreaIn.idFrontprop.Count = 2 Then
                                    ' Matching lower hole near partID's right end for a type 93
                                    ' first front with two fronts.
                                    Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(cabParameterList(cabParameterActive).cabPartList(partID).posXprop + cabParameterList(cabParameterActive).cabPartList(partID).lengthXprop - kantenStaerkeX, posY, bohrPosHandleZ1, cabParameterList(cabParameterActive).cabPartList(partID).posXprop + cabParameterList(cabParameterActive).cabPartList(partID).lengthXprop - kantenStaerkeX, depthUse, bohrPosHandleZ1, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))
                                End If
                                '#############################################################################################
                                'Kleiderstange Frontbohrungen
                            ElseIf frontParttype = 14 Then
                                ' Both-sides layout: upper and lower holes on the right at
                                ' bohrPosHandleX2 pulled in by the right inset, then upper and
                                ' lower on the left at bohrPosHandleX1. bohrPosHandleZ1 stays the
                                ' base and every Z is built in bohrPosHandleZ2. The upper Z is
                                ' base plus front length minus profilAYP, for example 100 + 700 −
                                ' 30 = 770.
                                bohrPosHandleX2 -= kantenStaerkeX

                                'Puffer rechts :  oberer Puffer
                                bohrPosHandleZ2 = bohrPosHandleZ1 + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop - profilAYP

                                ' Right clamp: X2 beyond the area's right edge plus the right
                                ' part's thickness moves to that limit minus the right inset.
                                If cabAreaIn.idRightprop.Count > 0 Then
                                    Dim parttopRightX = cabAreaIn.posXprop + cabAreaIn.widthprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).partThickness
                                    'Kleiderstange: 50mm Puffer vom Schrankende: Frontbeschlag geht auf Bohrung drauf
                                    If bohrPosHandleX2 > parttopRightX Then
                                        bohrPosHandleX2 = parttopRightX - kantenStaerkeX
                                    End If
                                End If

                                ' Left clamp for X1 against the area's left edge minus the left
                                ' part's thickness. A clamped X1 is set to that edge plus the left
                                ' inset here, and the left inset is added once more before the
                                ' left holes.
                                If cabAreaIn.idLeftprop.Count > 0 Then
                                    Dim posTopX = cabAreaIn.posXprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idLeftprop(0)).partThickness
                                    If bohrPosHandleX1 < posTopX Then
                                        bohrPosHandleX1 = posTopX + kantenStaerkeXObenProfileRight
                                    End If
                                End If

                                ' The top limit starts at the area top plus the top part's
                                ' thickness; partlowerBarZ is the top of area 0.
                                If cabAreaIn.idTopprop.Count > 0 Then
                                    Dim partTopZ = cabAreaIn.posZprop + cabAreaIn.heightprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partThickness
                                    Dim partlowerBarZ = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop

                                    ' Polygon point 2 is read, so at least three points are
                                    ' required before the limit is adjusted.
                                    If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count >= 3 Then
                                        'Kleiderstange Puffer waehrend Saeule bohren schauen obs ein loch im profilBA drinnen geht
                                        If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z < partTopZ Then
                                            ' When point 2 lies below the limit, the limit becomes
                                            ' point 2's Z, but the edge slope is added to the
                                            ' hole's Z, not to the limit.
                                            partTopZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z
                                            If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count > 3 Then
                                                Dim deltaXZ = (cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).z - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z) / _
                                                    (cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).x - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).x) * (bohrPosHandleX2 - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).x)
                                                ' When points 2 and 3 coincide, the slope term is
                                                ' 0/0, giving NaN, and the hole height is left as it
                                                ' is.
                                                If Not Double.IsNaN(deltaXZ) Then
                                                    bohrPosHandleZ2 += deltaXZ
                                                End If
                                            End If
                                        ElseIf cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z > partlowerBarZ And cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z < partlowerBarZ + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes Then
                                            ' If point 2 lies strictly inside the band from area
                                            ' 0's top up to partType(1)'s total thickness above
                                            ' it, the limit becomes point 2's Z, without slope.
                                            partTopZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z
                                        End If
                                    End If
                                    'Verschieben von oberen Bohrungen auf die Frontplatte, nur wenn gewollt
                                    If bohrPosHandleZ2 > partTopZ Then
                                        ' The upper right hole uses pufferYViewNr as its inset
                                        ' here, while the upper left hole uses profilAYP.
                                        bohrPosHandleZ2 = partTopZ - pufferYViewNr
                                    End If
                                End If

                                ' The lookup and reverse rule follow the other layouts; the hole
                                ' goes into frontPartID unless a reverse bore applies.
                                partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX2, bohrPosHandleZ2)

                                If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                    depth = 0 - pufferDepth
                                    posY = hfrontYPos
                                    depthUse = hfrontYPos + depth
                                    boreBuild = 90
                                Else
                                    partID = frontPartID
                                End If

                                ' The sub-area shift here uses the same front thickness as the
                                ' other holes of this layout.
                                If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                    posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                    depth = 0 - pufferDepth
                                    boreBuild = 1001
                                End If

                                ' First hole of this layout, so the bore values still hold their
                                ' start values without a reset.
                                Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX2, posY, bohrPosHandleZ2, bohrPosHandleX2, depthUse, bohrPosHandleZ2, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))

                                ' Lower right: base plus the lower inset, raised to the bottom
                                ' part's underside plus the inset if it lies lower.
                                bohrPosHandleZ2 = bohrPosHandleZ1 + profilAYPlinks
                                If cabAreaIn.idBottomprop.Count > 0 Then
                                    Dim posBottomZ = cabAreaIn.posZprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partThickness
                                    If bohrPosHandleZ2 < posBottomZ + profilAYPlinks Then
                                        bohrPosHandleZ2 = posBottomZ + profilAYPlinks
                                    End If
                                End If

                                ' A reset comes before each of the remaining three holes, since
                                ' the previous hole may have changed the bore values.
                                Call resetPufferBore(posY, depthUse, depth, boreBuild, posYStart, depthUseStart, pufferDepth)
                                partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX2, bohrPosHandleZ2)

                                If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                    depth = 0 - pufferDepth
                                    posY = hfrontYPos
                                    depthUse = hfrontYPos + depth
                                    boreBuild = 90
                                Else
                                    partID = frontPartID
                                End If

                                If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                    posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                    depth = 0 - pufferDepth
                                    boreBuild = 1001
                                End If

                                Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX2, posY, bohrPosHandleZ2, bohrPosHandleX2, depthUse, bohrPosHandleZ2, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))

                                'Puffer links : oberer Puffer
                                bohrPosHandleX1 += kantenStaerkeXObenProfileRight
                                ' Upper left Z is rebuilt from the base. The clamp repeats the
                                ' right side's but interpolates at X1 and subtracts profilAYP.
                                bohrPosHandleZ2 = bohrPosHandleZ1 + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop - profilAYP

                                If cabAreaIn.idTopprop.Count > 0 Then
                                    Dim partTopZ = cabAreaIn.posZprop + cabAreaIn.heightprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partThickness
                                    Dim partlowerBarZ = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop
                                    If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count >= 3 Then
                                        'Kleiderstange Puffer waehrend Saeule bohren schauen obs ein loch im profilBA drinnen geht
                                        If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z < partTopZ Then
                                            partTopZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z
                                            If cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom.Count > 3 Then
                                                Dim deltaXZ = (cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).z - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z) / _
                                                    (cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(3).x - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).x) * (bohrPosHandleX1 - cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).x)
                                                ' As on the right, a NaN slope from coinciding
                                                ' points leaves the hole height unchanged.
                                                If Not Double.IsNaN(deltaXZ) Then
                                                    bohrPosHandleZ2 += deltaXZ
                                                End If
                                            End If
                                        ElseIf cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z > partlowerBarZ And cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z < partlowerBarZ + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes Then
                                            partTopZ = cabParameterList(cabParameterActive).cabPartList(frontPartID).partPolygonBottom(2).z
                                        End If
                                    End If
                                    'Verschieben von oberen Bohrungen auf die Frontplatte, nur wenn gewollt
                                    If bohrPosHandleZ2 > partTopZ Then
                                        bohrPosHandleZ2 = partTopZ - profilAYP
                                    End If
                                End If

                                ' Restores the values changed by the lower right hole before the
                                ' upper left lookup.
                                Call resetPufferBore(posY, depthUse, depth, boreBuild, posYStart, depthUseStart, pufferDepth)
                                partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX1, bohrPosHandleZ2)

                                If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                    depth = 0 - pufferDepth
                                    posY = hfrontYPos
                                    depthUse = hfrontYPos + depth
                                    boreBuild = 90
                                Else
                                    partID = frontPartID
                                End If

                                If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                    posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                    depth = 0 - pufferDepth
                                    boreBuild = 1001
                                End If

                                Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX1, posY, bohrPosHandleZ2, bohrPosHandleX1, depthUse, bohrPosHandleZ2, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))

                                'Puffer links. Unterer Puffer
                                bohrPosHandleZ2 = bohrPosHandleZ1 + profilAYPlinks
                                ' Lower left uses the same bottom clamp as the lower right hole.
                                If cabAreaIn.idBottomprop.Count > 0 Then
                                    Dim posBottomZ = cabAreaIn.posZprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partThickness
                                    If bohrPosHandleZ2 < posBottomZ + profilAYPlinks Then
                                        bohrPosHandleZ2 = posBottomZ + profilAYPlinks
                                    End If
                                End If


                                ' Reset once more so the last hole does not inherit reverse or
                                ' sub-area values from the upper left hole.
                                Call resetPufferBore(posY, depthUse, depth, boreBuild, posYStart, depthUseStart, pufferDepth)
                                partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX1, bohrPosHandleZ2)

                                If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                    depth = 0 - pufferDepth
                                    posY = hfrontYPos
                                    depthUse = hfrontYPos + depth
                                    boreBuild = 90
                                Else
                                    partID = frontPartID
                                End If

                                If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                    posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                    depth = 0 - pufferDepth
                                    boreBuild = 1001
                                End If

                                Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX1, posY, bohrPosHandleZ2, bohrPosHandleX1, depthUse, bohrPosHandleZ2, pufferDiameter,
                                                          depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))

                                '###################################################################################################################################################
                                'kragarm front bohren
                            ElseIf frontParttype = 53 Then
                                ' Paired layout. The upper hole of each side exists only when
                                ' idPartStr contains "LIDu", and the lower hole only for "LIDo".
                                ' An ID with both gets four holes; an ID with neither gets none.
                                ' Upper Z is the part top minus pufferY; lower Z is the part
                                ' bottom plus pufferY.
                                bohrPosHandleX2 -= kantenStaerkeX
                                'Puffer rechts
                                If cabParameterList(cabParameterActive).cabPartList(frontPartID).idPartStr.Contains("LIDu") Then
                                    'topprofile oben
                                    bohrPosHandleZ2 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop - pufferY

                                    ' Upper right clamp: a hole above the area top plus the top
                                    ' part's thickness is set to that top minus pufferY.
                                    If cabAreaIn.idTopprop.Count > 0 Then
                                        Dim partTopZ = cabAreaIn.posZprop + cabAreaIn.heightprop + cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idTopprop(0)).partThickness
                                        If bohrPosHandleZ2 > partTopZ Then
                                            bohrPosHandleZ2 = partTopZ - pufferY
                                        End If
                                    End If

                                    ' When present, this is the first hole of the layout, so no
                                    ' reset is needed before it.
                                    partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX2, bohrPosHandleZ2)

                                    If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                        depth = 0 - pufferDepth
                                        posY = hfrontYPos
                                        depthUse = hfrontYPos + depth
                                        boreBuild = 90
                                    Else
                                        ' No front re-selection happens in this layout;
                                        ' non-reverse holes go into frontPartID as passed in.
                                        partID = frontPartID
                                    End If

                                    If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                        posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                        depth = 0 - pufferDepth
                                        boreBuild = 1001
                                    End If

                                    Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX2, posY, bohrPosHandleZ2, bohrPosHandleX2, depthUse, bohrPosHandleZ2, pufferDiameter,
                                                              depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))
                                End If

                                'bottomprofile unten
                                If cabParameterList(cabParameterActive).cabPartList(frontPartID).idPartStr.Contains("LIDo") Then
                                    ' Lower right: the part bottom plus pufferY, for example 100 +
                                    ' 30 = 130.
                                    bohrPosHandleZ2 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + pufferY

                                    If cabAreaIn.idBottomprop.Count > 0 Then
                                        Dim partbottomZ = cabAreaIn.posZprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partThickness
                                        ' The test compares against the bottom part's underside
                                        ' plus profilAYPlinks, while a moved hole is set with
                                        ' pufferY.
                                        If bohrPosHandleZ2 < partbottomZ + profilAYPlinks Then
                                            bohrPosHandleZ2 = partbottomZ + pufferY
                                        End If
                                    End If

                                    ' Reset, because the upper right hole may have switched to
                                    ' reverse or sub-area values.
                                    Call resetPufferBore(posY, depthUse, depth, boreBuild, posYStart, depthUseStart, pufferDepth)
                                    partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX2, bohrPosHandleZ2)

                                    If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                        depth = 0 - pufferDepth
                                        posY = hfrontYPos
                                        depthUse = hfrontYPos + depth
                                        boreBuild = 90
                                    Else
                                        partID = frontPartID
                                    End If

                                    If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                        posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                        depth = 0 - pufferDepth
                                        boreBuild = 1001
                                    End If

                                    Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX2, posY, bohrPosHandleZ2, bohrPosHandleX2, depthUse, bohrPosHandleZ2, pufferDiameter,
                                                              depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))
                                End If

                                'Puffer links
                                bohrPosHandleX1 += kantenStaerkeXObenProfileRight
                                'topprofile oben
                                If cabParameterList(cabParameterActive).cabPartList(frontPartID).idPartStr.Contains("LIDu") Then
                                    ' Upper left uses the same Z formula as the upper right hole
                                    ' but has no top clamp.
                                    bohrPosHandleZ2 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + cabParameterList(cabParameterActive).cabPartList(frontPartID).lengthZprop - pufferY


                                    ' Reset before the upper left hole in case either right hole
                                    ' changed the bore values.
                                    Call resetPufferBore(posY, depthUse, depth, boreBuild, posYStart, depthUseStart, pufferDepth)
                                    partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX1, bohrPosHandleZ2)

                                    If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                        depth = 0 - pufferDepth
                                        posY = hfrontYPos
                                        depthUse = hfrontYPos + depth
                                        boreBuild = 90
                                    Else
                                        partID = frontPartID
                                    End If

                                    If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                        posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                        depth = 0 - pufferDepth
                                        boreBuild = 1001
                                    End If

                                    Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX1, posY, bohrPosHandleZ2, bohrPosHandleX1, depthUse, bohrPosHandleZ2, pufferDiameter,
                                                              depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))
                                End If

                                'bottomprofile unten
                                If cabParameterList(cabParameterActive).cabPartList(frontPartID).idPartStr.Contains("LIDo") Then
                                    ' Lower left: the part bottom plus pufferY, with the same
                                    ' bottom clamp as the lower right hole.
                                    bohrPosHandleZ2 = cabParameterList(cabParameterActive).cabPartList(frontPartID).posZprop + pufferY


                                    If cabAreaIn.idBottomprop.Count > 0 Then
                                        Dim partbottomZ = cabAreaIn.posZprop - cabParameterList(cabParameterActive).cabPartList(cabAreaIn.idBottomprop(0)).partThickness
                                        If bohrPosHandleZ2 < partbottomZ + profilAYPlinks Then
                                            bohrPosHandleZ2 = partbottomZ + pufferY
                                        End If
                                    End If

                                    ' Reset before the last hole; the upper left hole may have
                                    ' switched to reverse or sub-area values.
                                    Call resetPufferBore(posY, depthUse, depth, boreBuild, posYStart, depthUseStart, pufferDepth)
                                    partID = findIDPartHitByHole(cabAreaIn, bohrPosHandleX1, bohrPosHandleZ2)

                                    If Not partID = -1 And pufferDepth < 0 Then '==================reverse
                                        depth = 0 - pufferDepth
                                        posY = hfrontYPos
                                        depthUse = hfrontYPos + depth
                                        boreBuild = 90
                                    Else
                                        partID = frontPartID
                                    End If

                                    If Not partID = -1 And cabAreaIn.idSubAreaprop >= 10 Then
                                        posY -= cabParameterList(cabParameterActive).cabPartList(partID).partThickness
                                        depth = 0 - pufferDepth
                                        boreBuild = 1001
                                    End If

                                    Call addHWtoPartList(calcAnschlagpufferText, calcAnschlagpufferPrice, "", 0, "", False)
                                    changeVarsUI.cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, partID, New Drilling(bohrPosHandleX1, posY, bohrPosHandleZ2, bohrPosHandleX1, depthUse, bohrPosHandleZ2, pufferDiameter,
                                                              depth, "Hole_AP", 0, 0, 1, 0, 0, 0, boreBuild))
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Restores the four shared bore values by reference. Start and end Y come from the
    ''' open-front-adjusted start values, depth from the signed pufferDepth, and the code returns to
    ''' 1000. This way a reverse (90) or sub-area (1001) hole does not carry over to the next one.
    ''' </summary>
    Private Sub resetPufferBore(ByRef posY As Double, ByRef depthUse As Double, ByRef depth As Double, ByRef boreBuild As Integer, _
                                ByVal posYStart As Double, ByVal depthUseStart As Double, ByVal pufferDepth As Double)
        posY = posYStart
        depthUse = depthUseStart
        ' depth goes back to pufferDepth with its sign, so a negative setting is negative again
        ' until a reverse branch negates it.
        depth = pufferDepth
        boreBuild = 1000
    End Sub

End Module
