' Finds where one panel, given by its box part1XS..part1ZE and its index partID1, meets other
' board parts of the active cabinet, and records each meeting face as a connectionAreas entry in
' cabParameterList(cabParameterActive).cabConnectionAreas. Each routine makes two LINQ passes over
' the active part list. A pass picks thin parts by a flush or overlapping face, runs their box
' corners through rotatePartBackToWallMiddle, drops parts by name, tests overlap with the panel
' box and builds the area from the shared range. Every add goes through
' cabParameterList_cabConnectionAreas_Add and is followed by rotateConnectionAreaToWall on the
' last index when the area count grew, so the add must come before the rotation.
Imports System.Data.SqlClient
Imports devDept.Eyeshot.Translators

Partial Module cabDrawing
    ''' <summary>
    ''' Records areas in two passes. The first pass takes parts whose Z range reaches into the
    ''' panel's and places each area in the plane Z = part1ZE with the value 180. The second takes
    ''' parts whose Z end equals part1ZE or whose Z start equals part1ZS and places each area in the
    ''' plane Z = part1ZS with the value 0. In both passes X spans the panel from part1XS to
    ''' part1XE, and Y is the overlap of the two Y ranges.
    ''' </summary>
    Public Sub calcConnectorAreasYZShort(ByVal cabPart As cabParts, ByVal panelNameUsed As String, ByVal partID1 As Integer, ByVal part1XS As Double, ByVal part1XE As Double, ByVal part1YS As Double, ByVal part1YE As Double, ByVal part1ZS As Double, ByVal part1ZE As Double, ByVal areaMinX As Double, ByVal areaMaxX As Double, ByVal areaMinY As Double, ByVal areaMaxY As Double, ByVal areaMinZ As Double, ByVal areaMaxZ As Double)

        ' Only parts thinner in Y than three times their type thickness qualify. Their Z start
        ' must lie in [part1ZS, part1ZE) or their Z end in (part1ZS, part1ZE]. Rounding to 6
        ' places keeps float noise from breaking these comparisons. A part that starts below and
        ' ends above the panel matches neither test. Hardware rows (part type 990 and above) are
        ' no boards and have no part type entry, so they are left out.
        Dim cabPartList = (From cabpart1 In cabParameterList(cabParameterActive).cabPartList Where cabpart1.partType < 990 AndAlso cabpart1.lengthYprop < cabParameterList(cabParameterActive).partType(cabpart1.partType).partTypeThickness * 3 And cabpart1.lengthYprop > 0 And ((Math.Round(cabpart1.posZprop, 6) >= Math.Round(part1ZS, 6) And Math.Round(cabpart1.posZprop, 6) < Math.Round(part1ZE, 6)) Or (Math.Round(cabpart1.posZprop + cabpart1.lengthZprop, 6) > Math.Round(part1ZS, 6) And Math.Round(cabpart1.posZprop + cabpart1.lengthZprop, 6) <= Math.Round(part1ZE, 6))) Select cabpart1).ToList()

        ' These position variables are shared by both loops and are set again from the part's own
        ' properties on each iteration, before the rotation call.
        Dim idPart As Integer
        Dim posX As Double
        Dim posY As Double
        Dim posZ As Double

        Dim posXe As Double
        Dim posYE As Double
        Dim posZE As Double
        For Each cabPart1 In cabPartList

            idPart = cabPart1.idPartprop

            posX = cabPart1.posXprop
            posY = cabPart1.posYprop
            posZ = cabPart1.posZprop

            posXe = cabPart1.posXprop + cabPart1.lengthXprop
            posYE = cabPart1.posYprop + cabPart1.lengthYprop
            posZE = cabPart1.posZprop + cabPart1.lengthZprop

            ' The six corner values go to rotatePartBackToWallMiddle with 180, the same value this
            ' pass later gives the connectionAreas constructor, and the overlap tests below read
            ' these variables after the call.
            rotatePartBackToWallMiddle(posX, posY, posZ, posXe, posYE, posZE, 180)

            ' so, here we have a view from YZ. Therefore we need the z-position for the connector
            Dim isBenchtop As Boolean = False
            ' Only a BlendeOben lying in the XY plane counts here; the filter below lets such a
            ' part through and drops a BlendeOben of any other orientation.
            If cabPart1.partName = nameBlendeOben And cabPart1.partOrientation = "XY" Then
                isBenchtop = True
            End If

            ' Besides the listed names and the panel's own name, the filter drops every part when
            ' the panel is SeiteLinks or SeiteRechts and that side's top detail value is not 3. It
            ' also drops "Befestigung" while startPelraTo is set, and rails against inner side
            ' panels. The panel's X start must lie in [posX, posXe) and the Y ranges must overlap,
            ' where touching at part1YE = posY still counts.
            If cabPart1.partName <> nameSichtseiteLinks And cabPart1.partName <> nameSichtseiteRechts And Not (panelNameUsed = nameSeiteLinks And cabParameterList(cabParameterActive).cabDetailTopLeftprop <> 3) And Not (panelNameUsed = nameSeiteRechts And cabParameterList(cabParameterActive).cabDetailTopRightprop <> 3) And cabPart1.partName <> nameBenchtop And cabPart1.partName <> nameFachBoden And cabPart1.partName <> nameSockelplatte And Not (cabPart1.partName = nameBlendeOben And Not (isBenchtop)) And cabPart1.partName <> nameBlendeRechts And cabPart1.partName <> nameBlendeLinks And
                    Not (cabPart1.partName = "Befestigung" And startPelraTo) And cabPart1.partName <> panelNameUsed _
                    And Not (cabPart1.partName = nameRail And (panelNameUsed = nameSeiteInnenLinks Or panelNameUsed = nameSeiteInnenRechts)) And
                    part1XS >= posX And part1XS < posXe And part1YE >= posY And part1YS < posYE Then

                ' Y of the area is the intersection of both Y ranges. Example: panel Y 0 to 560
                ' and part Y 18 to 37 give areaYStart 18 and areaYEnd 37, an area 19 wide.
                Dim areaYStart = maxWert(part1YS, posY)
                Dim areaYEnd = minWert(part1YE, posYE)

                ' Comparing the count before and after the add means the rotation runs only when
                ' the add actually changed the list.
                Dim areaCountBefore = cabParameterList(cabParameterActive).cabConnectionAreas.Count

                ' In this pass rotate90 starts False and becomes True only for a BodenOben meeting
                ' a SeiteLinks panel.
                Dim rotate90 As Boolean = False
                If panelNameUsed = nameSeiteLinks And cabPart1.partName = nameBodenOben Then

                    rotate90 = Not rotate90
                End If


                ' The area is flat at Z = part1ZE, with equal start and end Z. Panel partID1 is
                ' the first member and candidate idPart the second, each with its type thickness
                ' and rotateYprop, and the angle is the panel's negated angleRightprop. The length
                ' arguments are the Y overlap, then the panel's X width.
                cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, areaYStart, part1ZE, part1XE, areaYEnd, part1ZE, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idPart, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPart).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idPart).rotateYprop, 180, -cabParameterList(cabParameterActive).cabPartList(partID1).angleRightprop, rotate90, "XY", areaYEnd - areaYStart, part1XE - part1XS, 0, 0))
                Dim areaCountAfter = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                If areaCountBefore <> areaCountAfter Then
                    ' The rotation targets the last index, the entry by which the add has just
                    ' grown the list.
                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            End If

        Next

        ' The second pass takes thin-in-Y parts flush with the panel: the rounded Z end equals
        ' part1ZE or the Z start equals part1ZS. A part flush at the top also met the first query,
        ' so one part may yield an area in each pass.
        Dim cabPartList2 = (From cabpart1 In cabParameterList(cabParameterActive).cabPartList Where
                           cabpart1.partType < 990 AndAlso cabpart1.lengthYprop < cabParameterList(cabParameterActive).partType(cabpart1.partType).partTypeThickness * 3 And cabpart1.lengthYprop > 0 And
                           ((Math.Round(cabpart1.posZprop + cabpart1.lengthZprop, 6) = Math.Round(part1ZE, 6)) Or
                           (Math.Round(cabpart1.posZprop, 6) = Math.Round(part1ZS, 6)))
                           Select cabpart1
                           ).ToList()

        For Each cabPart1 In cabPartList2

            idPart = cabPart1.idPartprop

            posX = cabPart1.posXprop
            posY = cabPart1.posYprop
            posZ = cabPart1.posZprop

            posXe = cabPart1.posXprop + cabPart1.lengthXprop
            posYE = cabPart1.posYprop + cabPart1.lengthYprop
            posZE = cabPart1.posZprop + cabPart1.lengthZprop

            ' Here the rotation gets 0, matching the value given to connectionAreas in this pass.
            rotatePartBackToWallMiddle(posX, posY, posZ, posXe, posYE, posZE, 0)

            ' This pass skips the top-detail and BlendeOben rules of the first pass. Instead it
            ' excludes Sockel and BlendeUnten against the outer side panels SeiteLinks and
            ' SeiteRechts.
            If cabPart1.partName <> nameSichtseiteLinks And cabPart1.partName <> nameSichtseiteRechts And cabPart1.partName <> nameBenchtop And cabPart1.partName <> nameFachBoden And cabPart1.partName <> nameSockelplatte And
                        cabPart1.partName <> panelNameUsed And
                        Not (cabPart1.partName = nameSockel And panelNameUsed = nameSeiteLinks) And
                        Not (cabPart1.partName = nameSockel And panelNameUsed = nameSeiteRechts) And
                        Not (cabPart1.partName = nameBlendeUnten And panelNameUsed = nameSeiteLinks) And
                        Not (cabPart1.partName = nameBlendeUnten And panelNameUsed = nameSeiteRechts) Then

                ' First case: the panel's X start and Y start both lie inside the part's rotated
                ' range, so the panel begins within the part in Y.
                If part1XS >= posX And part1XS < posXe And
                    part1YS >= posY And part1YS < posYE Then


                    Dim areaYStart = (maxWert(part1YS, posY))
                    Dim areaYEnd = (minWert(part1YE, posYE))
                    Dim areaCountBefore = cabParameterList(cabParameterActive).cabConnectionAreas.Count

                    ' Here rotate90 defaults to True and is turned off only for a BodenUnten
                    ' against a SeiteRechts panel.
                    Dim rotate90 As Boolean = True
                    If cabPart1.partName = nameBodenUnten And panelNameUsed = nameSeiteRechts Then

                        rotate90 = Not rotate90
                    End If



                    ' The two length arguments are ordered longer first. Example: a Y overlap of
                    ' 19 and a panel width of 560 take the Else branch and pass 560, then 19. With
                    ' equal lengths the Else branch puts X first, which gives the same pair.
                    If areaYEnd - areaYStart > part1XE - part1XS Then

                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, areaYStart, part1ZS, part1XE, areaYEnd, part1ZS, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idPart, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPart).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idPart).rotateYprop, 0, -cabParameterList(cabParameterActive).cabPartList(partID1).angleRightprop, rotate90, "XY", areaYEnd - areaYStart, part1XE - part1XS, 0, 0))

                    Else
                        cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, areaYStart, part1ZS, part1XE, areaYEnd, part1ZS, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idPart, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPart).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idPart).rotateYprop, 0, -cabParameterList(cabParameterActive).cabPartList(partID1).angleRightprop, rotate90, "XY", part1XE - part1XS, areaYEnd - areaYStart, 0, 0))

                    End If

                    Dim areaCountAfter = cabParameterList(cabParameterActive).cabConnectionAreas.Count

                    If areaCountBefore <> areaCountAfter Then
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If


                ElseIf part1XS >= posX And part1XS < posXe And
                       part1YE > posY And part1YS < posYE Then

                    ' Second case: the panel starts before the part in Y, but the Y ranges still
                    ' overlap strictly. Unlike the first pass, touching at part1YE = posY does not
                    ' count.
                    Dim areaYStart = (maxWert(part1YS, posY))
                    Dim areaYEnd = (minWert(part1YE, posYE))
                    Dim areaCountBefore = cabParameterList(cabParameterActive).cabConnectionAreas.Count

                    Dim rotate90 As Boolean = True
                    If cabPart1.partName = nameBodenUnten And panelNameUsed = nameSeiteRechts Then

                        rotate90 = Not rotate90
                    End If

                    ' In this case Sockelfuss parts, and BlendeUnten against inner side panels,
                    ' get no area; the count check below then finds no change, so nothing is
                    ' rotated.
                    If cabPart1.partName <> nameSockelfuss And Not (cabPart1.partName = nameBlendeUnten And (panelNameUsed = nameSeiteInnenRechts Or panelNameUsed = nameSeiteInnenLinks)) Then
                        If areaYEnd - areaYStart > part1XE - part1XS Then

                            cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, areaYStart, part1ZS, part1XE, areaYEnd, part1ZS, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idPart, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPart).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idPart).rotateYprop, 0, -cabParameterList(cabParameterActive).cabPartList(partID1).angleRightprop, rotate90, "XY", areaYEnd - areaYStart, part1XE - part1XS, 0, 0))

                        Else
                            cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, areaYStart, part1ZS, part1XE, areaYEnd, part1ZS, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idPart, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPart).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idPart).rotateYprop, 0, -cabParameterList(cabParameterActive).cabPartList(partID1).angleRightprop, rotate90, "XY", part1XE - part1XS, areaYEnd - areaYStart, 0, 0))
                        End If

                    End If

                    Dim areaCountAfter = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                    If areaCountBefore <> areaCountAfter Then
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Records areas where parts meet the panel across Y. The first pass takes thin-in-Y parts
    ''' flush with the panel's Y start or Y end. The second takes thin-in-X parts sharing the
    ''' panel's Y start or Y end, records an area in the plane Y = part1YS and makes the part the
    ''' first member.
    ''' </summary>
    Public Sub calcConnectorAreasXZShort(ByVal cabPart As cabParts, ByVal panelNameUsed As String, ByVal partID1 As Integer, ByVal part1XS As Double, ByVal part1XE As Double, ByVal part1YS As Double, ByVal part1YE As Double, ByVal part1ZS As Double, ByVal part1ZE As Double, ByVal areaMinX As Double, ByVal areaMaxX As Double, ByVal areaMinY As Double, ByVal areaMaxY As Double, ByVal areaMinZ As Double, ByVal areaMaxZ As Double)

        ' Thin-in-Y parts qualify when their Y end equals part1YS or their Y start equals part1YE,
        ' so that they sit directly against the panel in Y. Hardware rows are left out as above.
        Dim cabPartList = (From cabpart1 In cabParameterList(cabParameterActive).cabPartList Where cabpart1.partType < 990 AndAlso cabpart1.lengthYprop < cabParameterList(cabParameterActive).partType(cabpart1.partType).partTypeThickness * 3 And cabpart1.lengthYprop > 0 And (Math.Round(cabpart1.posYprop + cabpart1.lengthYprop, 6) = Math.Round(part1YS, 6) Or Math.Round(cabpart1.posYprop, 6) = Math.Round(part1YE, 6)) Select cabpart1).ToList()

        Dim idPart As Integer
        Dim posX As Double
        Dim posY As Double
        Dim posZ As Double

        Dim posXe As Double
        Dim posYE As Double
        Dim posZE As Double
        For Each cabPart1 In cabPartList

            idPart = cabPart1.idPartprop

            posX = cabPart1.posXprop
            posY = cabPart1.posYprop
            posZ = cabPart1.posZprop

            posXe = cabPart1.posXprop + cabPart1.lengthXprop
            posYE = cabPart1.posYprop + cabPart1.lengthYprop
            posZE = cabPart1.posZprop + cabPart1.lengthZprop

            rotatePartBackToWallMiddle(posX, posY, posZ, posXe, posYE, posZE, 180)

            ' When the panel itself is SeiteLinks or SeiteRechts this condition rejects every
            ' candidate, so the first pass adds nothing for those panels.
            If Not (cabPart1.partName = nameSichtseiteLinks Or cabPart1.partName = nameSichtseiteRechts) And Not (panelNameUsed = nameSeiteLinks Or panelNameUsed = nameSeiteRechts) And cabPart1.partName <> nameBenchtop And cabPart1.partName <> nameFachBoden And cabPart1.partName <> nameSockelplatte And
                    Not (cabPart1.partName = nameBlendeOben Or cabPart1.partName = nameBlendeRechts Or cabPart1.partName = nameBlendeLinks) _
                    And cabPart1.partName <> panelNameUsed Then

                ' A part whose idPartStr ends with nameRail plus "__VV" and lies in the XZ plane
                ' gets an upright area at Y = part1YE, from the larger start to the smaller end in
                ' X and in Z. The lengths are the X span, then the Z span, and rotate90 is False.
                ' Example: panel X 0 to 560 and rail X 18 to 542 give X 18 to 542, length 524.
                If cabPart1.idPartStr.EndsWith(nameRail + "__VV") And cabPart1.partOrientation = "XZ" Then
                    Dim areaXStart = maxWert(part1XS, posX)
                    Dim areaXEnd = minWert(part1XE, posXe)
                    Dim areaZStart = maxWert(part1ZS, posZ)
                    Dim areaZEnd = minWert(part1ZE, posZE)

                    Dim areaCountBefore = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                    cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(areaXStart, part1YE, areaZStart, areaXEnd, part1YE, areaZEnd, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idPart, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPart).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idPart).rotateYprop, 180, -cabParameterList(cabParameterActive).cabPartList(partID1).angleRightprop, False, "XZ", areaXEnd - areaXStart, areaZEnd - areaZStart, 0, 0))
                    Dim areaCountAfter = cabParameterList(cabParameterActive).cabConnectionAreas.Count

                    If areaCountBefore <> areaCountAfter Then
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If

                ElseIf part1XS >= posX And part1XS < posXe And
                      part1YS >= posY And part1YS < posYE Then

                    ' Other parts need the panel's X start and Y start inside the part's range.
                    ' The area is flat at Z = part1ZE, as in the first pass of
                    ' calcConnectorAreasYZShort, but rotate90 is always False here.
                    Dim areaYStart = maxWert(part1YS, posY)
                    Dim areaYEnd = minWert(part1YE, posYE)


                    Dim areaCountBefore = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                    cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, areaYStart, part1ZE, part1XE, areaYEnd, part1ZE, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idPart, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPart).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idPart).rotateYprop, 180, -cabParameterList(cabParameterActive).cabPartList(partID1).angleRightprop, False, "XY", areaYEnd - areaYStart, part1XE - part1XS, 0, 0))
                    Dim areaCountAfter = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                    If areaCountBefore <> areaCountAfter Then
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                End If
            End If

        Next

        ' This query tests lengthXprop, not lengthYprop, against three times the type thickness,
        ' so it picks parts thin in X whose Y end equals part1YE or whose Y start equals part1YS.
        Dim cabPartList2 = (From cabpart1 In cabParameterList(cabParameterActive).cabPartList Where
                           cabpart1.partType < 990 AndAlso cabpart1.lengthXprop < cabParameterList(cabParameterActive).partType(cabpart1.partType).partTypeThickness * 3 And cabpart1.lengthXprop > 0 And
                           ((Math.Round(cabpart1.posYprop + cabpart1.lengthYprop, 6) = Math.Round(part1YE, 6)) Or
                           (Math.Round(cabpart1.posYprop, 6) = Math.Round(part1YS, 6)))
                           Select cabpart1
                           ).ToList()

        For Each cabPart1 In cabPartList2

            idPart = cabPart1.idPartprop

            posX = cabPart1.posXprop
            posY = cabPart1.posYprop
            posZ = cabPart1.posZprop

            posXe = cabPart1.posXprop + cabPart1.lengthXprop
            posYE = cabPart1.posYprop + cabPart1.lengthYprop
            posZE = cabPart1.posZprop + cabPart1.lengthZprop

            rotatePartBackToWallMiddle(posX, posY, posZ, posXe, posYE, posZE, 0)

            ' The X ranges must overlap, touching at part1XE = posX included, and the Z ranges
            ' must overlap, touching at part1ZE = posZ included.
            If Not (cabPart1.partName = nameSichtseiteLinks Or cabPart1.partName = nameSichtseiteRechts) And cabPart1.partName <> nameBenchtop And cabPart1.partName <> nameFachBoden And cabPart1.partName <> nameSockelplatte And
                    cabPart1.partName <> panelNameUsed And
                        Not (cabPart1.partName = nameSockel And panelNameUsed = nameSeiteLinks) And
                        Not (cabPart1.partName = nameSockel And panelNameUsed = nameSeiteRechts) And
                        part1XE >= posX And part1XS < posXe And part1ZE >= posZ And part1ZS < posZE Then

                ' Z of the area is the intersection of both Z ranges, while X covers the whole
                ' panel width.
                Dim areaZStart = maxWert(part1ZS, posZ)
                Dim areaZEnd = minWert(part1ZE, posZE)

                Dim areaCountBefore = cabParameterList(cabParameterActive).cabConnectionAreas.Count

                ' The roles swap here: candidate idPart is the first member, panel partID1 the
                ' second, and the angle is the candidate's negated angleRightprop. Start and end Y
                ' are both part1YS. The lengths are the larger, then the smaller, of the Z overlap
                ' and the panel width; a Z overlap of 720 and a width of 560 pass 720, then 560.
                cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, part1YS, areaZStart, part1XE, part1YS, areaZEnd, idPart, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idPart).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idPart).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, 0, -cabParameterList(cabParameterActive).cabPartList(idPart).angleRightprop, False, "XY", maxWert(areaZEnd - areaZStart, part1XE - part1XS), minWert(areaZEnd - areaZStart, part1XE - part1XS), 0, 0))

                Dim areaCountAfter = cabParameterList(cabParameterActive).cabConnectionAreas.Count

                If areaCountBefore <> areaCountAfter Then
                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If

            End If
        Next

    End Sub
End Module
