' Computes the Z positions of a door's hinge holes and passes each one to drawDoorHolesRight.
' First, a hinge layer name and hinge type index are chosen from the hinge position code and from
' how far the door edge sits from the cabinet area. The usable door height is then clipped against
' the top part, the bottom part and the polygon of the last part that is not a buffer. When the
' hole row uses a pitch of 32, the bottom and top hinge distances, the hinge spacing and each
' hinge are snapped onto that grid. All geometry is read from
' cabParameterList(cabParameterActive); the code writes back cabArea.firstHolePosZ,
' frontUsed.doorHingeDistInternalDrawer and a default cabHingeMaxDist.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

Partial Module cabDrawingRight

    ''' <summary>
    ''' Code 102 computes its own top height and is then treated as code 2, with hingeIndex 1. Codes
    ''' other than 1, 2 and 102 skip the hinge selection entirely, so layerName keeps its default
    ''' and hingeIndex stays 0.
    ''' </summary>
    Public Sub drawDoorRight(ByVal cabAreaIn As cabArea, ByVal doorHeight As Double, ByVal doorPosZ As Double, ByVal doorPosY As Double, ByVal doorPosX1 As Double, ByVal doorPosX2 As Double,
                             ByVal doorHingePos As Integer, ByVal frontUsed As cabAreaParameter.front, Optional ByVal angleFront As Double = 0)

        ' doorHingePos = 1 --> HingePos_right.bottom  (behind right bottom Hinge: Hinge right hand) or
        ' doorHingePos = 2 --> HingePos_right.Top  (behind right Top Hinge)
        ' doorHingePos = 3 --> HingePos_left.Top  (behind left Top Hinge)
        ' doorHingePos = 4 --> HingePos_left.bottom  (behind left bottom Hinge)
        ' doorHingePos = 41 --> wie doorHingePos = 4 jedoch in deep 0 (C1)

        Dim layerName As String

        Dim cabArea As cabArea = cabAreaIn

        Dim outDoorHeigth As Double
        Dim xPart As Integer

        ' Priority is the parameter-set default, then the front's own hingeName when non-empty;
        ' the area-specific names chosen in the branches below override both.
        layerName = cabParameterList(cabParameterActive).cabHingeOnlayName
        If frontUsed.hingeName <> "" Then
            layerName = frontUsed.hingeName
        End If

        'Prüfe ob door > cabArea.posZprop+ height +100
        'Falls Ja: doorheight ist ggf oberer Bereich
        'Falls Nein: doorheight = doorheight - (topPartList(i).posprop - Topprop(i).posZprop

        ' Prüfen ob Front durch einen Boden unterstützt nurnOneBottom
        ' ist unterer Teil der Front durch irgendwas unterbrochen???
        ' ist unterer Teil der Front nicht durch irgendwas unterbrochen
        'Bei links --> Topprop.jposprop + topProp.listheightprop (letzter eintrag) - doorPosZ + Front_gLenghtZ (posprop)
        ' Wenn Door Height > cabArea.height + 100 dann kann doorHeight eh nicht höher werden


        Dim doorTopHeigth As Double
        Dim doorTopPos As Double
        Dim doorBottomPos As Double

        Dim noOfCNCHinges As Integer
        Dim indexTopPartList As Integer
        ' zPosHingeTop is also reused as a scratch value for grid offsets in the snapping block.
        Dim hingeDistBottomOriginal, hingeDistTopOriginal, zPosHingeBottom, zPosHingeTop, zModHinges As Double
        Dim useTopBottomHingeDistOriginal As Boolean
        Dim firstHolePosZ As Double
        Dim partLength As Double
        Dim hingeIndex As Integer
        Dim holePosY As Double
        Dim holeHingePos As Integer

        'ermitteln Höhe der Fronterklaerung
        '"doorHeight" = Höhe der kompletten Front
        '"door.gLenghtZ" = Höhe unterer Teil
        '"door.Front_gLenghtZ" = Höhe oberer Teil

        ' Die Front hängt in der oberen Hälfte der Fronterklärung (4. Quadrant) 
        ' Hinweis: Es kann keine Tür in den zweiten Quadranten geben ....
        If (doorHingePos = 102) Then  ' right Door  

            ' The Count is used as a Boolean, so an empty list leaves doorTopHeigth at 0.
            If cabArea.idFrontprop.Count Then
                If cabArea.idFrontprop(0) >= 0 Then
                    ' Height from doorPosZ up to the top of the first left part, plus the second
                    ' front part's height when there are two, capped at cabHeight. For example,
                    ' posZ 100, lengthZ 700 and doorPosZ 120 give 680.
                    doorTopHeigth = cabParameterList(cabParameterActive).cabPartList(cabArea.idLeftprop(0)).posZprop +
                                    cabParameterList(cabParameterActive).cabPartList(cabArea.idLeftprop(0)).lengthZprop - doorPosZ
                    If cabArea.idFrontprop.Count = 2 Then
                        doorTopHeigth = doorTopHeigth + cabParameterList(cabParameterActive).cabPartList(cabArea.idFrontprop(1)).lengthZprop
                    End If
                    If doorTopHeigth > cabHeight Then doorTopHeigth = cabHeight
                Else
                    doorTopHeigth = cabHeight
                End If
            End If
            ' Remapping doorHingePos to 2 makes the later height clipping and holeHingePos treat
            ' this door like code 2.
            hingeIndex = 1
            doorHingePos = 2

        ElseIf doorHingePos = 1 Then   ' right door Hinge bottom

            ' With no front parts nothing is drawn; this also guards the idFrontprop(0) lookups
            ' below.
            If cabArea.idFrontprop.Count = 0 Then Exit Sub

            Dim angleFrontprop As Boolean = False


            If cabParameterList(cabParameterActive).cabPartList(cabArea.idFrontprop(0)).angleFrontprop <> 0 Then
                angleFrontprop = True
            End If

            If cabArea.idFrontprop.Count > 0 Then
                ' For code 1 the reference height is the first front part's lengthZ.
                doorTopHeigth = cabParameterList(cabParameterActive).cabPartList(cabArea.idFrontprop(0)).lengthZprop
            Else
                doorTopHeigth = doorHeight
            End If

            ' The hinge type comes from how far doorPosX1 sits left of the area. More than 9 left
            ' gives type 1 (4 for an angled front); 0 to 9 left gives type 2; right of it with
            ' typeID > 10 gives type 6; otherwise right of it gives type 3. With posXprop 500,
            ' doorPosX1 488 is below 491, so type 1 applies. Exactly equal to posXprop matches no
            ' branch, leaving hingeIndex 0.
            If doorPosX1 < cabArea.posXprop - 9 Then
                If cabArea.cabAreaParameters.areaHingeOnlayName <> "" Then
                    layerName = cabArea.cabAreaParameters.areaHingeOnlayName
                End If
                hingeIndex = 1
                If angleFrontprop = True Then
                    hingeIndex = 4
                End If
            ElseIf doorPosX1 < cabArea.posXprop Then
                If cabArea.cabAreaParameters.areaHingeHalfOnlayName <> "" Then
                    layerName = cabArea.cabAreaParameters.areaHingeHalfOnlayName
                End If
                hingeIndex = 2
            ElseIf (doorPosX1 > cabArea.posXprop) And (frontUsed.typeID > 10) Then
                If cabArea.cabAreaParameters.areaHingeOnlayName <> "" Then
                    layerName = cabArea.cabAreaParameters.areaHingeOnlayName
                End If
                hingeIndex = 6
            ElseIf doorPosX1 > cabArea.posXprop Then
                If cabArea.cabAreaParameters.areaHingeInlayName <> "" Then
                    layerName = cabArea.cabAreaParameters.areaHingeInlayName
                End If
                hingeIndex = 3
            End If

        ElseIf doorHingePos = 2 Then  ' left door Hinge Top

            'Verändert Veränderbarkeit top und bottom

            Dim topPartListNo As Integer = cabArea.idBackprop.Count
            Dim angleFrontprop As Boolean = False

            ' AndAlso stops idBackprop(0) from being read when the list is empty.
            If cabArea.idBackprop.Count AndAlso
                cabParameterList(cabParameterActive).cabPartList(cabArea.idBackprop(0)).angleFrontprop <> 0 Then
                angleFrontprop = True
            End If

            ' Code 2 mirrors code 1 using the back parts: cabHeight when there are none, otherwise
            ' the first back part's lengthZ.
            If (cabArea.idBackprop.Count = 0) Then
                doorTopHeigth = cabHeight
            ElseIf (cabArea.idBackprop.Count > 0) Then
                doorTopHeigth = cabParameterList(cabParameterActive).cabPartList(cabArea.idBackprop(0)).lengthZprop
            Else
                doorTopHeigth = doorHeight
            End If


            ' Fronttype 2 forces the inlay layer and type 3 regardless of the door position.
            If cabArea.cabAreaParameters.Fronttype = 2 Then

                If cabArea.cabAreaParameters.areaHingeInlayName <> "" Then
                    layerName = cabArea.cabAreaParameters.areaHingeInlayName
                End If
                hingeIndex = 3

            ElseIf (doorPosX2 > cabArea.posXprop + cabArea.widthprop + 8) Then
                If cabArea.cabAreaParameters.areaHingeOnlayName <> "" Then
                    layerName = cabArea.cabAreaParameters.areaHingeOnlayName
                End If
                hingeIndex = 1
                If angleFrontprop = True Then
                    hingeIndex = 4
                End If
            ElseIf doorPosX2 > cabArea.posXprop + cabArea.widthprop Then
                If cabArea.cabAreaParameters.areaHingeHalfOnlayName <> "" Then
                    layerName = cabArea.cabAreaParameters.areaHingeHalfOnlayName
                End If
                hingeIndex = 2
            ElseIf (doorPosX2 < cabArea.posXprop + cabArea.widthprop) And (frontUsed.typeID > 10) Then
                If cabArea.cabAreaParameters.areaHingeOnlayName <> "" Then
                    layerName = cabArea.cabAreaParameters.areaHingeOnlayName
                End If
                hingeIndex = 6
            ElseIf doorPosX2 < cabArea.posXprop + cabArea.widthprop Then
                If cabArea.cabAreaParameters.areaHingeInlayName <> "" Then
                    layerName = cabArea.cabAreaParameters.areaHingeInlayName
                End If
                hingeIndex = 3
            End If

        End If

        '################ Bestimmung der Oberhöhe
        ' netto Horizontalhöhe
        outDoorHeigth = doorHeight

        ' Prüfen ob oberes Bauteil niedriger ist und dann das kleinste Bauteil verwenden
        ' oder differenz zwischen Ober und UnterHöhe "nach Fackeln".. 


        If frontUsed.gapTop < 0 Or cabArea.cabAreaParameters.overlapFrontTop > 0 Then
            ' A negative top gap or any top overlap limits the height to the smaller of the
            ' computed top height and doorHeight. For codes that never set doorTopHeigth it is
            ' still 0 here.
            outDoorHeigth = cabMath.minWert(doorTopHeigth, doorHeight)
        End If

        ' Ermittle obere Höhe:
        If cabArea.idTopprop.Count > 0 Then
            ' Top limit is the top of area 0 plus the first top part's thickness. For a rail, its
            ' lengthZ is taken off and its thickness added back: area 0 at 100 with height 700 and
            ' thickness 19 gives 819, and a rail of length 80 gives 758.
            doorTopPos = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop +
                            cabParameterList(cabParameterActive).cabPartList(cabArea.idTopprop(0)).partThickness
            If (cabParameterList(cabParameterActive).cabPartList(cabArea.idTopprop(0)).partName) = nameRail Then  ' oder rail
                doorTopPos = doorTopPos - cabParameterList(cabParameterActive).cabPartList(cabArea.idTopprop(0)).lengthZprop + cabParameterList(cabParameterActive).cabPartList(cabArea.idTopprop(0)).partThickness
                partLength = cabParameterList(cabParameterActive).cabPartList(cabArea.idTopprop(0)).lengthZprop
            End If


            ' Child areas with a valid cabIDLevel1 index shift the limit by that area's zDiffTop;
            ' the range check keeps the index inside cabAreaList.
            If ((cabArea.idCAprop > 0) And (cabArea.cabAreaParameters.cabIDLevel1 > 0) And
             (cabArea.cabAreaParameters.cabIDLevel1 < cabParameterList(cabParameterActive).cabAreaList.Count)) Then
                doorTopPos = doorTopPos + cabParameterList(cabParameterActive).cabAreaList(cabArea.cabAreaParameters.cabIDLevel1).cabAreaParameters.zDiffTop
            End If

            ' Trims any part of the door above doorTopPos. For example, doorPosZ 100 with height
            ' 800 against 850 loses 50, giving 750.
            If doorPosZ + outDoorHeigth > doorTopPos Then
                outDoorHeigth = outDoorHeigth - ((doorPosZ + outDoorHeigth) - doorTopPos)
            End If

        Else
            ' Without a top part, the thickness of partType(1) is assumed above area 0.
            doorTopPos = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop +
                            cabParameterList(cabParameterActive).partType(1).partTypeThickness

        End If

        '############ Bestimme unteres Ende

        If cabArea.idBottomprop.Count > 0 Then
            ' Bottom limit is the bottom of area 0 minus the first bottom part's thickness; the
            ' block below runs only when the door starts below it.
            doorBottomPos = cabParameterList(cabParameterActive).cabAreaList(0).posZprop - cabParameterList(cabParameterActive).cabPartList(cabArea.idBottomprop(0)).partThickness


            ' Die Unterkante darf nicht höher als die Oberkante .... sein..
            If doorPosZ < doorBottomPos Then

                '################ verkleinere die Front bei Bodenteil
                Dim WorkOver As Boolean = False

                ' Shrinks by the overhang only when the height still exceeds the smaller reference
                ' height; WorkOver records this so the single-front adjustment below is skipped.
                If outDoorHeigth > cabMath.minWert(doorTopHeigth, doorHeight) Then
                    outDoorHeigth = outDoorHeigth - (doorBottomPos - doorPosZ)
                    WorkOver = True
                End If

                ' Ist das Ende der Front oberhalb der Abdeckkante --> KappHöhe verkleinern bis zur Decke
                If doorPosZ + outDoorHeigth > doorTopPos Then
                    ' A door still reaching past doorTopPos is cut back to it first.
                    outDoorHeigth = outDoorHeigth - (doorPosZ + outDoorHeigth - doorTopPos)

                ElseIf WorkOver = False And cabArea.cabAreaParameters.fronts.Count = 1 And (doorBottomPos - doorPosZ <> 0) Then  ' erweitere die Kante nach unten
                    ' Since doorPosZ is below doorBottomPos, this subtracts the gap: bottom 100,
                    ' doorPosZ 80 and height 700 give 680.
                    outDoorHeigth = outDoorHeigth - doorBottomPos + doorPosZ
                End If

            End If
        End If

        Dim cabTop1, CabBottom1 As Double

        ' 9999 makes the comparisons at the polygon clipping fail unless a polygon supplies real
        ' values.
        cabTop1 = 9999
        CabBottom1 = 9999

        ' Starts at the last part and steps back over trailing parts named calcAnschlagpufferText;
        ' the loop runs only when the last part carries that name.
        xPart = cabParameterList(cabParameterActive).cabPartList.Count - 1

        If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabPartList.Count - 1).partName = calcAnschlagpufferText Then
            While cabParameterList(cabParameterActive).cabPartList(xPart).partName = calcAnschlagpufferText
                xPart -= 1
            End While
        End If

        If cabParameterList(cabParameterActive).cabPartList.Count > 0 Then
            ' Reads cabTop1 from the polygon's second-to-last point and CabBottom1 from its point
            ' at index 2, so the polygon needs at least three points.
            If Not cabParameterList(cabParameterActive).cabPartList(xPart).partPolygonBottom Is Nothing Then
                cabTop1 = cabParameterList(cabParameterActive).cabPartList(xPart).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(xPart).partPolygonBottom.Count - 2).z
                CabBottom1 = cabParameterList(cabParameterActive).cabPartList(xPart).partPolygonBottom(2).z
            End If
        End If

        'Bei direktem Rahmen weicht Einhängeposition
        indexTopPartList = xPart
        ' With a front frame, the reference part is four entries further back; this index is also
        ' handed to drawDoorHolesRight.
        If cabParameterList(cabParameterActive).cabFrontFrame = True Then
            indexTopPartList = indexTopPartList - 4  ' neue Berechnung
            cabTop1 = cabParameterList(cabParameterActive).cabPartList(indexTopPartList).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(indexTopPartList).partPolygonBottom.Count - 2).z
            CabBottom1 = cabParameterList(cabParameterActive).cabPartList(indexTopPartList).partPolygonBottom(2).z
        End If

        ' Codes 1 and 3 clip the height to cabTop1 and codes 2, 4 and 41 to CabBottom1, overriding
        ' the earlier clipping when the distance is below doorHeight. For example, cabTop1 900
        ' with doorPosZ 150 gives 750.
        If ((cabTop1 - doorPosZ < doorHeight) And ((doorHingePos = 1) Or (doorHingePos = 3))) Then
            outDoorHeigth = cabTop1 - doorPosZ
        ElseIf ((CabBottom1 - doorPosZ < doorHeight) And ((doorHingePos = 2) Or (doorHingePos = 4) Or (doorHingePos = 41))) Then
            outDoorHeigth = CabBottom1 - doorPosZ
        End If

        hingeDistBottomOriginal = cabParameterList(cabParameterActive).cabHingeDistBottom
        hingeDistTopOriginal = cabParameterList(cabParameterActive).cabHingeDistTop
        useTopBottomHingeDistOriginal = True

        ' Row types 2 and 3 with horizontal dividers skip the grid snapping of the hinge
        ' distances; those hinges are aligned per divider area inside the loop instead.
        If (((cabParameterList(cabParameterActive).cabRowOfHolesType = 2) Or (cabParameterList(cabParameterActive).cabRowOfHolesType = 3)) And (cabArea.cabAreaParameters.noHDivider > 0)) Then
            useTopBottomHingeDistOriginal = False
        End If

        ' Teste Position des oberen Scharniers
        firstHolePosZ = -1

        ' Snapping happens only for row types 1 to 3 with pitch exactly 32, a front distance
        ' strictly between 30 and 40, and holes allowed in the area.
        If (((cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Or (cabParameterList(cabParameterActive).cabRowOfHolesType = 2) Or (cabParameterList(cabParameterActive).cabRowOfHolesType = 3)) And
             (cabParameterList(cabParameterActive).cabRowOfHolesDist = 32) And (cabParameterList(cabParameterActive).cabRowOfHolesDistFront < 40) And
             (cabParameterList(cabParameterActive).cabRowOfHolesDistFront > 30) And (cabArea.cabAreaParameters.noHoles = False) And (useTopBottomHingeDistOriginal = True)) Then

            ' Teste ob innerhalb der Front Bohrungen sind --> Einteilung in 32 sind

            Dim RowOfHolesDistBottom As Double = cabParameterList(cabParameterActive).cabAreaList(0).posZprop +
                cabParameterList(cabParameterActive).cabRowOfHolesDistBottom

            ' Row limits are first measured in area 0, and the hole count below comes from these
            ' values even when type 2 replaces them.
            Dim RowOfHolesDistTop As Double = cabParameterList(cabParameterActive).cabAreaList(0).posZprop +
                cabParameterList(cabParameterActive).cabAreaList(0).heightprop -
                cabParameterList(cabParameterActive).cabRowOfHolesDistTop

            Dim distAbs As Double = cabParameterList(cabParameterActive).cabRowOfHolesDist

            ' Number of holes that fit, as floor(span / pitch) + 1. For example, bottom 137 and
            ' top 837 give 700 / 32 = 21.875, so 22 holes.
            Dim lastHoleSide As Integer = Int((RowOfHolesDistTop - RowOfHolesDistBottom) / distAbs) + 1

            If (cabParameterList(cabParameterActive).cabRowOfHolesType = 2) Then
                ' Type 2 measures the row within this area rather than area 0.
                RowOfHolesDistBottom = cabArea.posZprop + cabParameterList(cabParameterActive).cabRowOfHolesDistBottom
                RowOfHolesDistTop = cabArea.posZprop + cabArea.heightprop - cabParameterList(cabParameterActive).cabRowOfHolesDistTop
            End If

            If cabParameterList(cabParameterActive).cabRowOfHolesEqualDist And
                    ((cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Or
                        (cabParameterList(cabParameterActive).cabRowOfHolesType = 2) Or
                        (cabParameterList(cabParameterActive).cabRowOfHolesType = 3)) Then

                ' Centres the row by splitting the leftover span. For example, 700 - 21 * 32 = 28
                ' leaves 14 at each end, so the first hole sits 14 above the bottom distance.
                Dim DiffTopBottom As Double = (RowOfHolesDistTop - (RowOfHolesDistBottom + (lastHoleSide - 1) * distAbs)) / 2
                cabArea.firstHolePosZ = RowOfHolesDistBottom + DiffTopBottom

                RowOfHolesDistBottom = cabArea.firstHolePosZ
                ' Type 1 uses the parent area's first hole when it is non-zero, so child areas
                ' share the parent's grid.
                If ((cabParameterList(cabParameterActive).cabRowOfHolesType = 1) And
                    (cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).firstHolePosZ <> 0)) Then
                    RowOfHolesDistBottom = cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).firstHolePosZ
                End If

            End If

            ' Despite its name, this is the topmost hole, lastHoleSide - 1 pitches above the row
            ' start; it stays -1 when snapping is skipped, which later branches test.
            firstHolePosZ = RowOfHolesDistBottom + ((lastHoleSide - 1) * distAbs)

            ' VB Mod keeps the dividend's sign. Subtracting the offset and adding half a pitch
            ' puts the bottom hinge midway between holes: doorPosZ 100 with distance 100 and row
            ' start 137 gives 63 Mod 32 = 31, so 100 - 31 + 16 = 85.
            zPosHingeTop = ((doorPosZ + hingeDistBottomOriginal) - RowOfHolesDistBottom) Mod 32
            If hingeDistBottomOriginal > cabParameterList(cabParameterActive).cabRowOfHolesDistBottom Then ' Scharnier oberhalb der Bohrung
                hingeDistBottomOriginal = hingeDistBottomOriginal - zPosHingeTop + (cabParameterList(cabParameterActive).cabRowOfHolesDist / 2)
            End If

            ' Offset of the top hinge from the bottom hinge on the grid.
            zPosHingeTop = ((doorPosZ + outDoorHeigth - hingeDistTopOriginal) - (doorPosZ + hingeDistBottomOriginal)) Mod 32
            If startPelraTo = True Then
                ' When the topmost hole is above the top hinge, the top distance is snapped by the
                ' grid offset. It falls back to cabHingeDistTop if the result plus the offset ends
                ' up smaller than that.
                If (firstHolePosZ > doorPosZ + outDoorHeigth - hingeDistTopOriginal) Then
                    zPosHingeTop = (doorPosZ + outDoorHeigth - hingeDistTopOriginal - firstHolePosZ) Mod 32
                    hingeDistTopOriginal = hingeDistTopOriginal + zPosHingeTop - (cabParameterList(cabParameterActive).cabRowOfHolesDist / 2)

                    If cabParameterList(cabParameterActive).cabHingeDistTop > hingeDistTopOriginal + zPosHingeTop Then  ' Falls zu klein der Einhängeposition vorher nach unten anpassen bis zum Ende
                        hingeDistTopOriginal = cabParameterList(cabParameterActive).cabHingeDistTop
                    End If
                Else
                    ' Otherwise the distance from the door top to the topmost hole plus half a
                    ' pitch is stepped down by one pitch while staying at or above
                    ' cabHingeDistTop. For example, top 900 and hole 837 give 79, then 47, which
                    ' stops above 40.
                    zPosHingeTop = doorPosZ + outDoorHeigth - firstHolePosZ
                    hingeDistTopOriginal = zPosHingeTop + (cabParameterList(cabParameterActive).cabRowOfHolesDist / 2)

                    While (hingeDistTopOriginal - 32) >= cabParameterList(cabParameterActive).cabHingeDistTop
                        hingeDistTopOriginal = hingeDistTopOriginal - cabParameterList(cabParameterActive).cabRowOfHolesDist
                    End While
                End If
            Else
                ' Same snapping without startPelraTo, but it falls back to cabRowOfHolesDistTop.
                If hingeDistTopOriginal > cabParameterList(cabParameterActive).cabRowOfHolesDistTop Then
                    hingeDistTopOriginal = hingeDistTopOriginal + zPosHingeTop - (cabParameterList(cabParameterActive).cabRowOfHolesDist / 2)

                    If cabParameterList(cabParameterActive).cabHingeDistTop > hingeDistTopOriginal + zPosHingeTop Then  ' Falls zu klein der Einhängeposition vorher nach unten anpassen bis zum Ende
                        hingeDistTopOriginal = cabParameterList(cabParameterActive).cabRowOfHolesDistTop
                    End If
                Else ' Scharnier unterhalb Bohrung
                    useTopBottomHingeDistOriginal = False
                End If

            End If


            ' A snapped bottom distance below the configured minimum moves up one pitch, so 85
            ' becomes 117 against a minimum of 100.
            If hingeDistBottomOriginal < cabParameterList(cabParameterActive).cabHingeDistBottom Then
                hingeDistBottomOriginal = hingeDistBottomOriginal + cabParameterList(cabParameterActive).cabRowOfHolesDist
            Else ' Falls zu klein der Einhängeposition unten vorher nach oben anpassen bis zum Anfang
                If doorPosZ + hingeDistBottomOriginal < RowOfHolesDistBottom Then
                    useTopBottomHingeDistOriginal = False
                End If
            End If

        End If

        holePosY = doorPosY
        ' Carries the remapped code, so a 102 door draws with code 2.
        holeHingePos = doorHingePos

        Dim countLoop As Integer


        ' A zero maximum spacing is replaced by 600 in the shared parameter set, so later calls
        ' see it too.
        If cabParameterList(cabParameterActive).cabHingeMaxDist = 0 Then
            cabParameterList(cabParameterActive).cabHingeMaxDist = 600
        End If

        Dim hingeDistIndeside_doorD As Double

        ' Reset so the value stays 0 when no matching hinge exists.
        frontUsed.doorHingeDistInternalDrawer = 0

        ' Hinges matching both the chosen layer name and the type index; when none match, no holes
        ' are drawn.
        Dim cabCNCHingesListFiltered As List(Of cncHinges) = (From c In globalVars.cabCNCHingesList
                                                              Where ((c.hingeName = layerName) And
                                                             (c.hingeType = hingeIndex))).ToList

        ' Number of intermediate hinges is the free span divided by the maximum spacing, floored.
        ' For example, 1800 - 100 - 100 = 1600 and 1600 / 600 gives 2. A door wider than
        ' cabHingeMaxWidth adds one.
        noOfCNCHinges = Int((outDoorHeigth - hingeDistBottomOriginal - hingeDistTopOriginal) / cabParameterList(cabParameterActive).cabHingeMaxDist)

        If (doorPosX2 - doorPosX1) > cabParameterList(cabParameterActive).cabHingeMaxWidth And
             cabParameterList(cabParameterActive).cabHingeMaxWidth <> 0 Then noOfCNCHinges += 1

        ' Int floors negative values, so a free span below zero gives a count under 0 and skips
        ' drawing unless the width bonus lifts it back to 0.
        If ((noOfCNCHinges) > -1) Then


            ' Even spacing across the count plus one gaps, so 1600 / 3 = 533.33.
            hingeDistIndeside_doorD = (outDoorHeigth - hingeDistBottomOriginal - hingeDistTopOriginal) / (noOfCNCHinges + 1)

            zPosHingeBottom = doorPosZ + hingeDistBottomOriginal
            ' Doors starting more than 50 below area 0 measure the bottom hinge from area 0, or
            ' from the last bottom part of area 0 when it has one.
            If doorPosZ < cabParameterList(cabParameterActive).cabAreaList(0).posZprop - 50 Then
                zPosHingeBottom = cabParameterList(cabParameterActive).cabPosZprop + hingeDistBottomOriginal
                zPosHingeBottom = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + hingeDistBottomOriginal
                If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
                    zPosHingeBottom = cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Last).posZprop + hingeDistBottomOriginal
                End If
            End If

            If ((cabParameterList(cabParameterActive).cabRowOfHolesType = 1) Or (cabParameterList(cabParameterActive).cabRowOfHolesType = 2) Or (cabParameterList(cabParameterActive).cabRowOfHolesType = 3)) And
                 (cabParameterList(cabParameterActive).cabRowOfHolesDist = 32) And (cabParameterList(cabParameterActive).cabRowOfHolesDistFront < 40) And
                 (cabParameterList(cabParameterActive).cabRowOfHolesDistFront > 30) Then
                ' Spacing is rounded down to a multiple of 32, so 533.33 becomes 512.
                Dim hingeDistMod As Double = hingeDistIndeside_doorD Mod 32
                hingeDistIndeside_doorD = hingeDistIndeside_doorD - hingeDistMod
            End If

            If cabCNCHingesListFiltered.Count > 0 Then

                frontUsed.doorHingeDistInternalDrawer = cabCNCHingesListFiltered(0).hingeDistForInternalDrawer

                ' The loop places the count plus two hinges: index 0 at the bottom and the last
                ' index as the top hinge. The test below drops any beyond index 9, matching the
                ' nine-entry shift lookup.
                For countLoop = 0 To noOfCNCHinges + 1
                    If countLoop < 10 Then

                        Dim rowOfHolesOffset As Double = 0

                        ' If the hinge lies inside a no-holes area, its offset from that area's
                        ' grid, which starts at half a pitch above the row start, is computed. A
                        ' non-zero remainder is moved to the range -32 to 0 so subtracting it
                        ' lifts the hinge onto the grid. For example, z 500, area 300 and distance
                        ' 37 give 147 Mod 32 = 19, so -13 lifts z to 513. The last matching area
                        ' wins.
                        If (cabParameterList(cabParameterActive).cabRowOfHolesType = 2 Or
                             cabParameterList(cabParameterActive).cabRowOfHolesType = 3) And
                            (cabArea.cabAreaParameters.noHDivider > 0) Then
                            Dim cabAreaList As List(Of cabArea) =
                                (From c In cabParameterList(cabParameterActive).cabAreaList
                                 Where c.cabAreaParameters.noHoles = True).ToList

                            For Each cab As cabArea In cabAreaList
                                If (cab.posZprop < (zPosHingeBottom + (hingeDistIndeside_doorD * countLoop))) And
                                    (cab.posZprop + cab.heightprop > (zPosHingeBottom + (hingeDistIndeside_doorD * countLoop))) Then

                                    rowOfHolesOffset =
                                        (zPosHingeBottom + (hingeDistIndeside_doorD * countLoop) -
                                         (cab.posZprop +
                                         cabParameterList(cabParameterActive).cabRowOfHolesDistBottom + 16)) Mod 32
                                    If rowOfHolesOffset <> 0 Then
                                        rowOfHolesOffset = rowOfHolesOffset - 32
                                    End If
                                End If
                            Next
                        End If

                        Dim doorHingeDist_Y As Integer

                        ' Bestimme z-Werte

                        doorHingeDist_Y = frontUsed.doorHingeDistMoveZ(countLoop)
                        If countLoop = noOfCNCHinges + 1 Then
                            ' wenn Anzeige der realen Hinge unten ist --> Abstand in DoorHingeDistInternalDrawer übergeben
                            doorHingeDist_Y = cabMath.valFromString(frontUsed.doorHingeDistMoveZ(9).ToString)
                        End If

                        ' Base position is the shift plus bottom hinge plus index times spacing,
                        ' corrected onto the divider grid.
                        zModHinges = doorHingeDist_Y + (zPosHingeBottom + (hingeDistIndeside_doorD * countLoop)) - rowOfHolesOffset

                        If (hingeDistTopOriginal < cabParameterList(cabParameterActive).cabRowOfHolesDistTop) And
                                countLoop = noOfCNCHinges + 1 Then
                            ' Only the last of these three assignments takes effect, so the top
                            ' hinge starts cabHingeDistTop below the door top.
                            zModHinges = cabArea.posZprop + cabArea.heightprop - hingeDistTopOriginal
                            zModHinges = doorPosZ + outDoorHeigth - hingeDistTopOriginal
                            zModHinges = doorPosZ + outDoorHeigth - cabParameterList(cabParameterActive).cabHingeDistTop

                            'Prüfe ob Bohrung über Scharnier, dann Verschiebung des Einhängeschrankes nach oben
                            If zPosHingeBottom - hingeDistBottomOriginal > doorPosZ Then

                                'Verschiebe die Front nach oben um (zPosHingeBottom - hingeDistBottomOriginal) , maximal auf Decke
                                zModHinges = (zPosHingeBottom - hingeDistBottomOriginal) + (outDoorHeigth - cabArea.cabAreaParameters.overlapFrontBottom) - cabParameterList(cabParameterActive).cabHingeDistTop
                            End If

                            'prüfe Bohrung unterhalb/innerhalb hoeherer Area -> Lageverschiebung nicht Moeglich, Bohrloch nach unten
                            If ((cabArea.posZprop + cabArea.heightprop > zPosHingeBottom + outDoorHeigth + doorHingeDist_Y) And
                                 (Not (cabParameterList(cabParameterActive).cabRowOfHolesType = 3))) Then
                                ' When the area extends above the door (except row type 3), or the
                                ' bottom hinge lies below area 0, the top hinge falls back to its
                                ' regular spacing position.
                                zModHinges = zPosHingeBottom + (hingeDistIndeside_doorD * countLoop) - rowOfHolesOffset
                            ElseIf ((doorPosZ + hingeDistBottomOriginal) < cabParameterList(cabParameterActive).cabAreaList(0).posZprop) Then
                                zModHinges = zPosHingeBottom + (hingeDistIndeside_doorD * countLoop) - rowOfHolesOffset
                            End If

                            ' wenn die Kappbohrung zwischen den Scharnieren liegt: eine Bohrung nach oben, um Kennung stimmt...
                            If zModHinges < firstHolePosZ And zModHinges > firstHolePosZ - 32 Then
                                ' A position within one pitch below the topmost hole moves to half
                                ' a pitch below it.
                                zModHinges = firstHolePosZ - cabParameterList(cabParameterActive).cabRowOfHolesDist / 2
                            End If

                            ' The shift is added again after the choices above.
                            zModHinges = zModHinges + doorHingeDist_Y

                        End If

                        ' Hier sollen nur die Sch´ätze der type 1,2,3 erscheinen....

                        If startPelraTo = True And (firstHolePosZ > 0) Then

                            ' Distance to the half-pitch point below the topmost hole, modulo 32.
                            ' Adding it aligns the hinge, and the top hinge drops one more pitch
                            ' when the remainder exceeds 1. For example, hole 837 and z 700 give
                            ' 121 Mod 32 = 25, so 725, or 693 for the top hinge.
                            Dim Diff_M3 As Double = (firstHolePosZ - (cabParameterList(cabParameterActive).cabRowOfHolesDist / 2) - zModHinges) Mod 32

                            If countLoop = noOfCNCHinges + 1 And Diff_M3 > 1 Then
                                zModHinges = zModHinges + Diff_M3 - 32
                            Else
                                zModHinges = zModHinges + Diff_M3
                            End If


                            ' A top hinge more than 16 below the cup limit climbs by pitches while
                            ' staying at or below it. For example, with limit 860, 693 climbs to
                            ' 853.
                            Dim minHcupDist As Double = doorPosZ + outDoorHeigth - cabParameterList(cabParameterActive).cabHingeDistTop
                            If (countLoop = noOfCNCHinges + 1) And zModHinges < (minHcupDist - 16) Then

                                While (zModHinges + 32 <= (minHcupDist))
                                    zModHinges = zModHinges + 32
                                End While
                            End If
                        Else
                            ' Without startPelraTo, grid alignment applies only to doors starting
                            ' below the bottom limit. The bottom hinge stays put; the top hinge
                            ' moves up one pitch when misaligned by more than 1.
                            If doorPosZ < doorBottomPos Then ' nur bei den Schraenken unten...

                                Dim Diff_M3 As Double = (firstHolePosZ - (cabParameterList(cabParameterActive).cabRowOfHolesDist / 2) - zModHinges) Mod 32

                                If countLoop = noOfCNCHinges + 1 And firstHolePosZ <> -1 And Math.Abs(Diff_M3) > 1 Then
                                    zModHinges = zModHinges + Diff_M3 + 32
                                ElseIf firstHolePosZ <> -1 And countLoop > 0 Then
                                    zModHinges = zModHinges + Diff_M3
                                End If


                                Dim minHcupDist As Double = doorPosZ + outDoorHeigth - cabParameterList(cabParameterActive).cabHingeDistTop

                                If (countLoop = noOfCNCHinges + 1) And zModHinges < (minHcupDist - 16) Then

                                    While (zModHinges + 32 <= (minHcupDist))
                                        zModHinges = zModHinges + 32
                                    End While
                                ElseIf (countLoop = noOfCNCHinges + 1) And firstHolePosZ < zModHinges And firstHolePosZ <> -1 Then
                                    ' A top hinge above the topmost hole is placed cabHingeDistTop
                                    ' below doorTopPos.
                                    zModHinges = doorTopPos - cabParameterList(cabParameterActive).cabHingeDistTop
                                End If

                            End If

                        End If

                        ' Passes the area's left and right edges, the remapped code, the reference
                        ' part index and the loop index so each hinge is drawn at its final Z.
                        drawDoorHolesRight(cabArea, cabCNCHingesListFiltered(0), doorPosX1, doorPosX2, cabArea.posXprop, cabArea.posXprop + cabArea.widthprop, holePosY, zModHinges, holeHingePos, indexTopPartList, angleFront, countLoop)
                    End If


                Next
            End If

        End If

    End Sub

End Module
