' Turns hinge and sliding-door data into drilling records and drawn panels on the right-hand side
' of the active cabinet, which is globalVars.cabParameterList(globalVars.cabParameterActive).
' drawLidRight picks a hinge by how far the door overlaps the area and works out how many hinges
' to use and where they go. It then calls drawLidHolesRight once per hinge position.
' drawLidHolesRight and drawDoorHolesRight both take the holes of one cncHinges entry, add them to
' the partDrillings of the back, front, top, bottom or side part, and count one hinge in the
' hardware list and the price data. drawSlidingDoorRigh draws sliding door panels or frames side
' by side, alternating between two lanes, and passes each solid panel's extents on to
' drawSlidingDoorHolesRight.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft.Json

Partial Module cabDrawingRight

    ''' <summary>
    ''' Adds the drillings of one hinge to the parts around a right-hand door. doorHingePos 1 adds
    ''' the hole offsets to the left references, and doorHingePos 2 subtracts them from the right
    ''' references, which mirrors the layout. Each hole goes to the part its direction points into.
    ''' Every call counts one hinge.
    ''' </summary>
    Public Sub drawDoorHolesRight(
        cabAreaIn As cabArea,
        createHinge As cncHinges,
        referencePosXL1 As Double,
        referencePosXR1 As Double,
        referencePosXL2 As Double,
        referencePosXR2 As Double,
        referencePosY1 As Double,
        referencePosZ1 As Double,
        doorHingePos As Integer,
        idRight As Integer,
        Optional angleFront As Double = 0,
        Optional ByVal hingeC As Integer = -1)

        'y-Koord Scharnier der Rückwandbohrung
        Dim referencePosXLB1 As Double = referencePosXL1
        ' These working references start out as the passed values. The per-hole branches below
        ' overwrite them, and whatever one hole leaves in them carries over to the next hole in
        ' the loop.
        Dim referencePosXRB1 As Double = referencePosXR1
        Dim referencePosYB1 As Double = referencePosY1
        Dim referencePosZB1 As Double = referencePosZ1
        Dim idBackprop As Integer
        Dim idFrontprop As Integer
        Dim idSubstr As Integer
        Dim hingeC1 As Integer
        Dim hingeC2 As Integer = 0

        ' When idBackprop or idFrontprop is empty, the matching id keeps its default of 0, so
        ' drillings aimed at that part go to part index 0.
        If cabAreaIn.idBackprop.Count > 0 Then
            idBackprop = cabAreaIn.idBackprop(0)
        End If
        If cabAreaIn.idFrontprop.Count > 0 Then
            idFrontprop = cabAreaIn.idFrontprop(0)
        End If


        ' Nothing below runs unless the area has at least two front parts. With zero or one, no
        ' hinge is counted and no holes are added. The loop picks the front part whose posXprop
        ' equals referencePosXL1 and whose Z span strictly contains referencePosZ1. The last match
        ' wins, and with no match the first id stays. For example, a part at Z 0 with lengthZ 700
        ' matches referencePosZ1 = 300, but not 0 or 700.
        If cabAreaIn.idFrontprop.Count > 1 Then
            For Each idSub In cabAreaIn.idFrontprop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idSub).posXprop = referencePosXL1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idSub).posZprop < referencePosZ1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idSub).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idSub).lengthZprop > referencePosZ1 Then idFrontprop = idSub
            Next

            ' The hardware entry and the dv_band_stk increment happen once per call, before any
            ' hole is checked, so each call counts exactly one hinge, even if none of its holes
            ' produce a drilling.
            addHWtoPartList(createHinge.hingeName, createHinge.hingePrice, createHinge.hingeDescription)
            globalVars.priceDV(globalVars.cabParameterActive).dv_band_stk.valueDV += 1

            ' For each hole, the reference edges are set first by holeReferenceID. The direction
            ' and doorHingePos then choose the target part and the coordinate order.
            For Each cncObjects As cncHoles In createHinge.hingeHoles

                ' Reference 0 measures from the area's depth range, from posYprop to posYprop +
                ' depthprop, instead of from the passed door references.
                If cncObjects.holeReferenceID = 0 Then 'Bohrung von vorne
                    ' With Fronttype 2, the left edge is moved in by the thickness of the chosen
                    ' front part. The right edge stays at the area's back depth.
                    If cabAreaIn.cabAreaParameters.Fronttype = 2 Then
                        referencePosXLB1 = cabAreaIn.posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontprop).partThickness
                        referencePosXRB1 = cabAreaIn.posYprop + cabAreaIn.depthprop
                    Else
                        referencePosXLB1 = cabAreaIn.posYprop
                        referencePosXRB1 = cabAreaIn.posYprop + cabAreaIn.depthprop
                    End If

                ElseIf cncObjects.holeReferenceID = 1 Then
                    ' Reference 1 starts again from the passed door references on every hole. For
                    ' Fronttype 2, both edges shift by the front part thickness. Any other
                    ' reference ID keeps the values left by the previous hole.
                    referencePosXLB1 = referencePosXL1
                    referencePosXRB1 = referencePosXR1
                    If cabAreaIn.cabAreaParameters.Fronttype = 2 Then
                        referencePosXLB1 = referencePosXLB1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontprop).partThickness
                        referencePosXRB1 = referencePosXRB1 + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontprop).partThickness
                    End If
                End If

                ' Unmirrored layout: the hole's Y offset goes into the first drilling coordinate,
                ' its X offset is added to the left reference in the second coordinate, and its Z
                ' offset goes into the third.
                If doorHingePos = 1 Then

                    ' A direction component only counts when it is exactly +1 or -1. A hole
                    ' pointing along z, or with any other value, adds no drilling but still
                    ' advances the hingeC2 counter.
                    If Math.Abs(cncObjects.holeDirection.x) = 1 Then 'x-Richtung der Bohrung
                        If cncObjects.holeDirection.x = 1 Then
                            ' The last Drilling argument is hingeC1. In this branch it is 1000 for
                            ' +x and -y holes and 1001 for -x and +y holes. The name argument is
                            ' the hinge name plus "_" and the hole's index.
                            hingeC1 = 1000
                            ' Start and end points differ only in the second coordinate, by
                            ' direction times depth. For example, XLB1 = 20, holePosX = 5 and
                            ' holeDepth = 12 give a drilling from 25 to 37 into the back part.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBackprop).partDrillings.Add(New cabParts.Drilling(
                                referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX + cncObjects.holeDirection.x * cncObjects.holeDepth, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                        ElseIf cncObjects.holeDirection.x = -1 Then
                            hingeC1 = 1001
                            ' A -x hole goes into the selected front part. Its end lies holeDepth
                            ' below its start in the second coordinate.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontprop).partDrillings.Add(New cabParts.Drilling(
                                referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX + cncObjects.holeDirection.x * cncObjects.holeDepth, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                        End If

                    ElseIf Math.Abs(cncObjects.holeDirection.y) = 1 Then
                        ' Y-direction holes always go into the idRight part. Here the depth runs
                        ' along the first coordinate instead of the second.
                        If cncObjects.holeDirection.y = 1 Then
                            hingeC1 = 1001
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(
                                referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, referencePosXLB1 + cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                        ElseIf cncObjects.holeDirection.y = -1 Then
                            hingeC1 = 1000
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(
                                referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, referencePosXLB1 + cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                        End If
                    End If

                ElseIf doorHingePos = 2 Then
                    ' Mirrored layout: X offsets are subtracted from the right reference. The end
                    ' point subtracts direction times depth, so a -x hole ends at a higher value
                    ' than it starts.
                    If Math.Abs(cncObjects.holeDirection.x) = 1 Then 'x-Richtung der Bohrung
                        If cncObjects.holeDirection.x = -1 Then 'links
                            hingeC1 = 1000
                            ' The default target is the last front part. It is replaced by the
                            ' first front part when that part's name equals
                            ' cabConstants.nameSeiteRechts. In that case referencePosXRB1 and
                            ' referencePosYB1 also take that part's position, and they keep those
                            ' values for every later hole of this call.
                            idSubstr = cabAreaIn.idFrontprop.Last

                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).partName = cabConstants.nameSeiteRechts Then
                                idSubstr = cabAreaIn.idFrontprop(0)
                                referencePosXRB1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posXprop
                                referencePosYB1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idFrontprop(0)).posYprop
                            End If

                            ' For a top-level area (idSubAreaprop 0) in a cabinet at angle 0, the
                            ' position comes from the cabinet's right end. For example, cabPosX 0,
                            ' width 600, endRightDepth 20 and holePosY 3 give a first coordinate
                            ' of 583. The second coordinate is the right part's posY minus
                            ' holePosX, and it grows by holeDepth at the end point.
                            If cabAreaIn.idSubAreaprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idSubstr).partDrillings.Add(New cabParts.Drilling(
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop + cncObjects.holePosY, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop - cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ,
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop + cncObjects.holePosY, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(cabAreaIn.idRightprop(0)).posYprop - cncObjects.holePosX - cncObjects.holeDirection.x * cncObjects.holeDepth, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                            ElseIf cabAreaIn.idSubAreaprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                ' At cabinet angle 270, the first two coordinates swap roles. The
                                ' mirrored X value comes first and the Y reference second,
                                ' matching the rotated cabinet.
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idSubstr).partDrillings.Add(New cabParts.Drilling(
                                    referencePosXRB1 - cncObjects.holePosX, referencePosYB1 + cncObjects.holePosY, referencePosZB1 + cncObjects.holePosZ,
                                    referencePosXRB1 - cncObjects.holePosX - cncObjects.holeDirection.x * cncObjects.holeDepth, referencePosYB1 + cncObjects.holePosY, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))

                            Else
                                ' Sub-areas, and cabinets at any other angle, put the -x hole into
                                ' the back part rather than into idSubstr.
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBackprop).partDrillings.Add(New cabParts.Drilling(
                                    referencePosYB1 + cncObjects.holePosY, referencePosXRB1 - cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXRB1 - cncObjects.holePosX - cncObjects.holeDirection.x * cncObjects.holeDepth, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                            End If


                        ElseIf cncObjects.holeDirection.x = 1 Then
                            ' A +x hole goes into the selected front part. It starts at XRB1 -
                            ' holePosX and ends holeDepth lower.
                            hingeC1 = 1001 'rechts
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontprop).partDrillings.Add(New cabParts.Drilling(
                                referencePosYB1 + cncObjects.holePosY, referencePosXRB1 - cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXRB1 - cncObjects.holePosX - cncObjects.holeDirection.x * cncObjects.holeDepth, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                        End If

                    ElseIf Math.Abs(cncObjects.holeDirection.y) = 1 Then
                        ' slideright is the front part thickness when Fronttype is 2, and 0
                        ' otherwise. It is only used in the top-level angle-0 case below.
                        Dim slideright As Double = 0
                        If cabAreaIn.cabAreaParameters.Fronttype = 2 Then slideright = slideright + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idFrontprop).partThickness
                        ' Holes of diameter 35 are always drilled in -y on this side, so they take
                        ' the -y branch below, as a copy: the hinge's own hole stays +y.
                        If cncObjects.holeDirection.y = 1 And cncObjects.holeDiameter = 35 Then
                            cncObjects = CType(cncObjects.Clone(), cncHoles)
                            cncObjects.holeDirection = New vec3DTC(cncObjects.holeDirection.x, -1, cncObjects.holeDirection.z)
                        End If

                        ' A +y hole that is not 35 mm across goes into the right part, with its
                        ' depth added along the first coordinate.
                        If cncObjects.holeDirection.y = 1 Then
                            hingeC1 = 1001
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(
                                referencePosYB1 + cncObjects.holePosY, referencePosXRB1 - cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, referencePosXRB1 - cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                        ElseIf cncObjects.holeDirection.y = -1 Then
                            hingeC1 = 1000
                            ' In the top-level angle-0 case, the first coordinate comes from the
                            ' cabinet's right end plus slideright and holePosY. The second comes
                            ' from the right part's posY plus holePosX, not minus it. The depth is
                            ' subtracted along the first coordinate.
                            If cabAreaIn.idSubAreaprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop + slideright + cncObjects.holePosY, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).posYprop + cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop + slideright + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).posYprop + cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                            ElseIf cabAreaIn.idSubAreaprop = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                ' At angle 270, the references move to the right part's far corner
                                ' (posX + lengthX, posY + lengthY). These overwritten values stay
                                ' in place for the remaining holes of this call.
                                referencePosXRB1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).lengthXprop
                                referencePosYB1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).lengthYprop
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(
                                    referencePosXRB1 - cncObjects.holePosX, referencePosYB1 + cncObjects.holePosY, referencePosZB1 + cncObjects.holePosZ, referencePosXRB1 - cncObjects.holePosX, referencePosYB1 + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                            Else
                                ' All other cases use the mirrored references, with the depth
                                ' running along the first coordinate in the -y direction.
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idRight).partDrillings.Add(New cabParts.Drilling(
                                    referencePosYB1 + cncObjects.holePosY, referencePosXRB1 - cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, referencePosXRB1 - cncObjects.holePosX, referencePosZB1 + cncObjects.holePosZ, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                            End If
                        End If
                    End If
                End If
                ' hingeC2 advances once per hole whether or not a drilling was added. A hinge with
                ' four holes therefore names them _0 to _3, and each call starts again at 0.
                hingeC2 = hingeC2 + 1
            Next
        End If


    End Sub

    ''' <summary>
    ''' Picks the lid hinge for a right-hand door and spreads the hinges along doorWidth, starting
    ''' at doorPosX. It calls drawLidHolesRight once for each position. doorHingePos 1 judges the
    ''' overlap at the door's lower edge (doorPosZ1), and 2 judges it at the upper edge (doorPosZ2).
    ''' </summary>
    Public Sub drawLidRight(cabAreaIn As cabArea, doorWidth As Double, doorPosX As Double, doorPosY As Double, doorPosZ1 As Double, doorPosZ2 As Double, doorHingePos As Integer)
        Dim allHingeList As List(Of cncHinges)

        '=> neu die Bohrung beim Artikel unterscheiden, vorher eine Bohrung und bei 0 gespiegelt
        Dim hingeNameArea As String = globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeOnlayNameLid
        ' The defaults are the cabinet's lid hinge name and type 1. They stay in effect when the
        ' door edge equals the area edge exactly, because none of the comparisons below match
        ' then, or when the area's own name for the chosen type is empty.
        Dim hingeTypeArea As Integer = 1
        Dim lengthSide1 As Double
        Dim lengthSide2 As Double
        Dim lengthCanc As Integer
        Dim numberHinges As Integer
        Dim startPosHinges As Double
        Dim distCabHinges As Integer

        If doorHingePos = 1 Then
            ' With area posZ 100: a door bottom at 90 is more than 8 below, so it is onlay (type
            ' 1). At 95 it is half onlay (type 2), and at 102 it is inlay (type 3).
            If doorPosZ1 < cabAreaIn.posZprop - 8 Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then hingeNameArea = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                hingeTypeArea = 1
            ElseIf doorPosZ1 < cabAreaIn.posZprop Then
                If cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName <> "" Then hingeNameArea = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                hingeTypeArea = 2
            ElseIf doorPosZ1 > cabAreaIn.posZprop Then
                If cabAreaIn.cabAreaParameters.areaHingeInlayName <> "" Then hingeNameArea = cabAreaIn.cabAreaParameters.areaHingeInlayName
                hingeTypeArea = 3
            End If
        ElseIf doorHingePos = 2 Then
            ' Mirrors the lower-edge test against the area's top, posZ + height. It is onlay when
            ' the door reaches more than 8 above, half onlay when it reaches 0 to 8 above, and
            ' inlay when it stays below.
            If doorPosZ2 > cabAreaIn.posZprop + cabAreaIn.heightprop + 8 Then
                If cabAreaIn.cabAreaParameters.areaHingeOnlayName <> "" Then hingeNameArea = cabAreaIn.cabAreaParameters.areaHingeOnlayName
                hingeTypeArea = 1
            ElseIf doorPosZ2 > cabAreaIn.posZprop + cabAreaIn.heightprop Then
                If cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName <> "" Then hingeNameArea = cabAreaIn.cabAreaParameters.areaHingeHalfOnlayName
                hingeTypeArea = 2
            ElseIf doorPosZ2 < cabAreaIn.posZprop + cabAreaIn.heightprop Then
                If cabAreaIn.cabAreaParameters.areaHingeInlayName <> "" Then hingeNameArea = cabAreaIn.cabAreaParameters.areaHingeInlayName
                hingeTypeArea = 3
            End If
        End If

        'Holes
        lengthSide1 = doorWidth
        lengthSide2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(0).y - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).partPolygonBottom(1).y
        lengthSide1 = doorWidth
        ' lengthCanc is the index of the last part in the cabinet's part list. It is passed as
        ' idLeft, so every y-direction lid hole goes into that part.
        lengthCanc = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1

        'get hinge type  for this area
        allHingeList = globalVars.cabCNCHingesList.Where(Function(p) p.hingeName = hingeNameArea And p.hingeType = hingeTypeArea).ToList


        'Bohrbild für Front oben
        numberHinges = CInt(Int((lengthSide1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop) / globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist))
        ' The hinge count is the usable span (door width minus the bottom and top distances)
        ' divided by the maximum spacing, rounded down by Int. Any negative span gives -1 or less,
        ' so no hinges are placed.
        If numberHinges > -1 Then
            ' The spacing splits the span into numberHinges + 1 equal gaps, truncated to a whole
            ' number. For example, width 600, distances 100 and 100, and max 300 give a span of
            ' 400, numberHinges 1 and a spacing of 200.
            distCabHinges = CInt(Int((lengthSide1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom - globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop) / (numberHinges + 1)))
            ' The first hinge sits at the bottom distance from the door's start position.
            startPosHinges = doorPosX + globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom

            ' Only the first hinge of the matching name and type is used. With none, no holes are
            ' drilled and no hinge is counted.
            If allHingeList.Count > 0 Then
                ' The loop runs numberHinges + 2 times, so hinges land at both ends of the span.
                ' In the example above, i = 0..2 gives doorPosX + 100, + 300 and + 500.
                For i As Integer = 0 To numberHinges + 1 Step 1
                    ' The door's Z edges and the area's bottom and top are passed as the two
                    ' reference pairs. The hinge's position along the door arrives as
                    ' referencePosX1.
                    drawLidHolesRight(cabAreaIn, allHingeList(0), doorPosZ1, doorPosZ2, cabAreaIn.posZprop, cabAreaIn.posZprop + cabAreaIn.heightprop, doorPosY, startPosHinges + (distCabHinges * i), doorHingePos, lengthCanc)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds one lid hinge's drillings at position referencePosX1. The Z reference pair is chosen
    ''' per hole. X-direction holes go into the top or bottom part, and y-direction holes go into
    ''' the idLeft part. Each call counts one hinge.
    ''' </summary>
    Public Sub drawLidHolesRight(cabAreaIn As cabArea, createHinge As cncHinges, referencePosZL1 As Double, referencePosZR1 As Double, referencePosZL2 As Double, referencePosZR2 As Double, referencePosY1 As Double, referencePosX1 As Double, doorHingePos As Integer, idLeft As Integer)
        'y-Koord Scharnier der Rückwandbohrung
        Dim referencePosXLB1 As Double = referencePosZL1
        ' referencePosXLB1 and referencePosXRB1 hold Z values here. They start as the door's lower
        ' and upper edges.
        Dim referencePosXRB1 As Double = referencePosZR1
        Dim referencePosYB1 As Double = referencePosY1
        Dim idBackprop As Integer
        Dim idFrontprop As Integer = 0
        Dim idTopprop As Integer
        Dim idBottomprop As Integer

        'Anzahl Objekte etc.
        idBackprop = cabAreaIn.idRightprop(0)
        ' Requires idRightprop, idFrontprop and idBottomprop to have at least one entry, and
        ' idTopprop to be non-empty, otherwise the lookups throw. The last top part and the first
        ' bottom part are used.
        idFrontprop = cabAreaIn.idFrontprop(0)
        idTopprop = cabAreaIn.idTopprop.Last
        idBottomprop = cabAreaIn.idBottomprop(0)

        Dim hingeC1 As Integer
        Dim hingeC2 As Integer = 0

        ' The hinge is counted once per call, before the holes, just as in drawDoorHolesRight.
        addHWtoPartList(createHinge.hingeName, createHinge.hingePrice, createHinge.hingeDescription)
        globalVars.priceDV(globalVars.cabParameterActive).dv_band_stk.valueDV += 1

        For Each cncObjects As cncHoles In createHinge.hingeHoles
            ' Reference 0 measures from the area's bottom and top, and reference 1 from the door's
            ' edges. Any other ID keeps the pair left by the previous hole.
            If cncObjects.holeReferenceID = 0 Then 'Bohrung von vorne
                referencePosXLB1 = referencePosZL2
                referencePosXRB1 = referencePosZR2

            ElseIf cncObjects.holeReferenceID = 1 Then
                referencePosXLB1 = referencePosZL1
                referencePosXRB1 = referencePosZR1
            End If

            ' doorHingePos 1 places holes relative to the lower reference. The hole's Z offset is
            ' added along the door (first coordinate), its Y offset to the depth, and its X offset
            ' to the height.
            If doorHingePos = 1 Then
                If Math.Abs(cncObjects.holeDirection.x) = 1 Then 'x-Richtung der Bohrung
                    ' A +x hole goes into the top part, and its end lies holeDepth above its start
                    ' in the third coordinate.
                    If cncObjects.holeDirection.x = 1 Then
                        hingeC1 = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idTopprop).partDrillings.Add(New cabParts.Drilling(
                            referencePosX1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX, referencePosX1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holeDirection.x * cncObjects.holeDepth + cncObjects.holePosX, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                    ElseIf cncObjects.holeDirection.x = -1 Then
                        ' A -x hole goes into the bottom part, and its end lies holeDepth below
                        ' its start.
                        hingeC1 = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBottomprop).partDrillings.Add(New cabParts.Drilling(
                            referencePosX1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX, referencePosX1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holeDirection.x * cncObjects.holeDepth + cncObjects.holePosX, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                    End If

                ElseIf Math.Abs(cncObjects.holeDirection.y) = 1 Then
                    ' Y-direction holes go into the idLeft part, with the depth applied to the
                    ' second coordinate.
                    If cncObjects.holeDirection.y = 1 Then
                        hingeC1 = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLeft).partDrillings.Add(New cabParts.Drilling(
                            referencePosX1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX, referencePosX1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, referencePosXLB1 + cncObjects.holePosX, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                    ElseIf cncObjects.holeDirection.y = -1 Then
                        hingeC1 = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLeft).partDrillings.Add(New cabParts.Drilling(
                            referencePosX1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY, referencePosXLB1 + cncObjects.holePosX, referencePosX1 + cncObjects.holePosZ, referencePosYB1 + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, referencePosXLB1 + cncObjects.holePosX, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                    End If
                End If


            ElseIf doorHingePos = 2 Then
                ' doorHingePos 2 uses the upper reference, and the first two coordinates swap
                ' roles: depth comes first and the position along the door second.
                If Math.Abs(cncObjects.holeDirection.x) = 1 Then 'x-Richtung der Bohrung
                    If cncObjects.holeDirection.x = -1 Then 'nach oben weil gespiegelt
                        hingeC1 = 1000
                        ' Because the direction times depth is subtracted, a -x hole in the top
                        ' part ends holeDepth higher. For example, XRB1 = 720 and holePosX = 10
                        ' with depth 12 run from 730 to 742. A +x hole in the bottom part runs
                        ' downward instead.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idTopprop).partDrillings.Add(New cabParts.Drilling(
                            referencePosYB1 + cncObjects.holePosY, referencePosX1 + cncObjects.holePosZ, referencePosXRB1 + cncObjects.holePosX, referencePosYB1 + cncObjects.holePosY, referencePosX1 + cncObjects.holePosZ, referencePosXRB1 + cncObjects.holePosX - cncObjects.holeDirection.x * cncObjects.holeDepth, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                    ElseIf cncObjects.holeDirection.x = 1 Then
                        hingeC1 = 1001 'nach unten weil gespiegelt
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idBottomprop).partDrillings.Add(New cabParts.Drilling(
                            referencePosYB1 + cncObjects.holePosY, referencePosX1 + cncObjects.holePosZ, referencePosXRB1 + cncObjects.holePosX, referencePosYB1 + cncObjects.holePosY, referencePosX1 + cncObjects.holePosZ, referencePosXRB1 + cncObjects.holePosX - cncObjects.holeDirection.x * cncObjects.holeDepth, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                    End If

                ElseIf Math.Abs(cncObjects.holeDirection.y) = 1 Then
                    ' Mirrored y-direction holes subtract both holePosZ along the door and
                    ' holePosX from the upper reference, with the depth still applied along the
                    ' first coordinate.
                    If cncObjects.holeDirection.y = 1 Then
                        hingeC1 = 1001
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLeft).partDrillings.Add(New cabParts.Drilling(
                            referencePosYB1 + cncObjects.holePosY, referencePosX1 - cncObjects.holePosZ, referencePosXRB1 - cncObjects.holePosX, referencePosYB1 + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, referencePosX1 - cncObjects.holePosZ, referencePosXRB1 - cncObjects.holePosX, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                    ElseIf cncObjects.holeDirection.y = -1 Then
                        hingeC1 = 1000
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(idLeft).partDrillings.Add(New cabParts.Drilling(
                            referencePosYB1 + cncObjects.holePosY, referencePosX1 - cncObjects.holePosZ, referencePosXRB1 - cncObjects.holePosX, referencePosYB1 + cncObjects.holePosY + cncObjects.holeDirection.y * cncObjects.holeDepth, referencePosX1 - cncObjects.holePosZ, referencePosXRB1 - cncObjects.holePosX, cncObjects.holeDiameter, cncObjects.holeDepth, createHinge.hingeName & "_" & hingeC2, hingeC1))
                    End If
                End If
            End If
            ' The hole index advances on every hole, even when nothing was added, and restarts at
            ' 0 for each hinge.
            hingeC2 = hingeC2 + 1
        Next

    End Sub

    ''' <summary>
    ''' Draws the sliding door panels for an area from left to right. It uses the first configured
    ''' sliding door, or a new cncSlidingDoor when none exists. Neighbouring doors overlap by
    ''' frontHoleDist, and they alternate between two lanes in depth.
    ''' </summary>
    Public Sub drawSlidingDoorRigh(cabAreaIn As cabArea, frontIn As cabAreaParameter.front, ukFront As Double, heightFront As Double, areaIDStr As String, frontC As Integer)

        'rechts anfangen zu zeichnen
        Dim numberOfDoors As Integer = cabAreaIn.cabAreaParameters.fronts.Count
        ' Only startDoorXLeft and the Z bounds are used below. The X start advances by one door
        ' width per door.
        Dim startDoorXLeft As Double = cabAreaIn.posXprop
        Dim stardDoorXRight As Double = cabAreaIn.posXprop + cabAreaIn.widthprop
        Dim startDoorYLeft As Double = cabAreaIn.posYprop
        Dim startDoorYRight As Double = cabAreaIn.posYprop + cabAreaIn.depthprop
        Dim startDoorZBottom As Double = cabAreaIn.posZprop
        Dim startDoorZTop As Double = cabAreaIn.posZprop + cabAreaIn.heightprop
        Dim doorWidth As Double
        Dim doorHeight As Double = cabAreaIn.heightprop
        Dim slidingDoor As cncSlidingDoor

        ' Each inner joint overlaps by frontHoleDist in total. Both doors at a joint extend half
        ' of it, frontHoleCorr on the left door and offsetRight on the right one.
        Dim frontHoleDist As Double = 50
        Dim frontHoleCorr As Double = frontHoleDist / 2
        ' The first door starts flush with the area's left edge, so it gets no left extension.
        Dim offsetRight As Double = 0
        Dim laneOffset As Double = cabAreaIn.posYprop

        ' Without any configured sliding door, a new cncSlidingDoor supplies the overlaps, lane
        ' offsets and type, and no holes are drilled.
        If globalVars.cabCNCSlidingDoorsList.Count = 0 Then
            slidingDoor = New cncSlidingDoor
        Else
            slidingDoor = globalVars.cabCNCSlidingDoorsList(0)

        End If


        ' The door height reaches past the area by the configured bottom and top overlaps.
        startDoorZBottom = startDoorZBottom - slidingDoor.slidingDoorOverlapBottom
        startDoorZTop = startDoorZTop + slidingDoor.slidingDoorOverlapTop


        ' A single front is sized as half the area width. The loop then ends after the first door.
        If numberOfDoors = 1 Then
            numberOfDoors = 2
        End If
        doorWidth = cabAreaIn.widthprop / numberOfDoors

        'Türfläche Start
        For i As Integer = 0 To (numberOfDoors - 1)
            ' i / 2 equals Int(i / 2) only for even i. Doors 0, 2 and so on use lane 1, and odd
            ' doors use lane 2.
            If i / 2 = Int(i / 2) Then
                laneOffset = cabAreaIn.posYprop + slidingDoor.slidingDoorOffsetLane1
            Else
                laneOffset = cabAreaIn.posYprop + slidingDoor.slidingDoorOffsetLane2
            End If

            doorHeight = startDoorZTop - startDoorZBottom

            ' Type 1 is a solid panel of partType(41) thickness, spanning the door's full X range
            ' including both extensions.
            If slidingDoor.slidingDoorType = 1 Then
                drawPart(startDoorXLeft - offsetRight, laneOffset, startDoorZBottom, doorWidth + offsetRight + frontHoleCorr, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, doorHeight, cabAreaIn.idCAprop, "frontSLD\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString)
                ' Holes are only drilled when a sliding door is configured. The Y range uses the
                ' thickness of partType(12), not the panel's own thickness.
                If globalVars.cabCNCSlidingDoorsList.Count > 0 Then Call drawSlidingDoorHolesRight(cabAreaIn, slidingDoor, startDoorXLeft - offsetRight, startDoorXLeft + doorWidth + frontHoleCorr, laneOffset, laneOffset + globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness, startDoorZBottom, startDoorZTop)
            Else

                Dim slidingDoorFrameWidth As Double

                ' A frame width of 0 or less falls back to 40.
                If slidingDoor.slidingDoorFrameWidth > 0 Then
                    slidingDoorFrameWidth = slidingDoor.slidingDoorFrameWidth
                Else
                    slidingDoorFrameWidth = 40
                End If

                ' Left stile, at the door's extended left edge.
                drawPart(startDoorXLeft - offsetRight, laneOffset, startDoorZBottom, slidingDoorFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, doorHeight, cabAreaIn.idCAprop, "frontSLDF\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString)
                ' Right stile, ending at the door's extended right edge.
                drawPart(startDoorXLeft + doorWidth + frontHoleCorr - slidingDoorFrameWidth, laneOffset, startDoorZBottom, slidingDoorFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, doorHeight, cabAreaIn.idCAprop, "frontSLDF\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString)
                ' Bottom rail, fitted between the two stiles.
                drawPart(startDoorXLeft - offsetRight + slidingDoorFrameWidth, laneOffset, startDoorZBottom, doorWidth + offsetRight + frontHoleCorr - 2 * slidingDoorFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, slidingDoorFrameWidth, cabAreaIn.idCAprop, "frontSLDF\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString)
                ' Top rail, placed so it ends at the top of the door.
                drawPart(startDoorXLeft - offsetRight + slidingDoorFrameWidth, laneOffset, startDoorZTop - slidingDoorFrameWidth, doorWidth + offsetRight + frontHoleCorr - 2 * slidingDoorFrameWidth, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, slidingDoorFrameWidth, cabAreaIn.idCAprop, "frontSLDF\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString)
                ' The filling sits 10 deeper than the frame and reaches past the inner frame edge
                ' by slidingDoorFillingOverlap on each side. For example, frame 40 and overlap 5
                ' on a 2000-high door give a filling 1930 high, starting at 35 above the bottom.
                drawPart(startDoorXLeft - offsetRight + slidingDoorFrameWidth - slidingDoor.slidingDoorFillingOverlap, laneOffset + 10, startDoorZBottom + slidingDoorFrameWidth - slidingDoor.slidingDoorFillingOverlap, doorWidth + offsetRight + frontHoleCorr - 2 * slidingDoorFrameWidth + 2 * slidingDoor.slidingDoorFillingOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).partType(41).partTypeThickness, doorHeight - 2 * slidingDoorFrameWidth + 2 * slidingDoor.slidingDoorFillingOverlap, cabAreaIn.idCAprop, "frontSLDI\" & areaIDStr, "XZ", cabAreaIn.idCAprop, frontC.ToString)
            End If

            ' Every door after the first extends half the overlap to the left.
            offsetRight = frontHoleDist / 2
            ' After the second-to-last door, the right extension drops to 0, so the last door ends
            ' flush with the area. With width 1200 and three doors, the doors span 0–425, 375–825
            ' and 775–1200. With two doors, they span 0–625 and 575–1200.
            If i = numberOfDoors - 2 Then
                frontHoleCorr = 0
            End If
            'änderung links
            startDoorXLeft = startDoorXLeft + doorWidth

            ' With one front, only that first door is drawn, even though numberOfDoors was raised
            ' to 2.
            If (cabAreaIn.cabAreaParameters.fronts.Count = 1) Then
                Exit For
            End If
        Next
    End Sub

End Module
