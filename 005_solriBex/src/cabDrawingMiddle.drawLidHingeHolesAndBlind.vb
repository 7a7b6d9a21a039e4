' Generates CNC drilling records for hinges and blind covers in middle cabinet areas. The two lid
' routines take a hinge definition, add the hinge to the hardware part list and raise a price
' counter, then walk the hinge's holes. Each hole's local offset and direction becomes a
' cabParts.Drilling attached to the part it enters (top, bottom, front area or front), mirrored by
' doorHingePos 1 or 2. drawBlindMiddle spaces blind positions along a door, snapping them to a
' 32-unit row of holes when one is configured, and hands each position to drawBlindHolesMiddle.
' All three read and write the active cabinet through cabParameterList(cabParameterActive).
Imports devDept.Eyeshot.Entities

Partial Module cabDrawingMiddle

    ''' <summary>
    ''' Drills a hinge into a horizontally placed lid. Part ids come from the first entry of each of
    ''' the area's id lists, or -1 when a list is empty; idFront and idFront1 are supplied by the
    ''' caller. Hinge-local axes are swapped when mapped to the cabinet: holePosZ adds to X,
    ''' holePosY to Y and holePosX to Z, with referencePosX1, referencePosY and the chosen Z
    ''' reference as origin.
    ''' </summary>
    Public Sub drawHorizontalLidHolesHingeMiddle(ByVal cabAreaIn As cabArea, ByVal createHinge As cncHinges, ByVal referencePosZL1 As Double, ByVal referencePosZR1 As Double, ByVal referencePosZL2 As Double, ByVal referencePosZR2 As Double, ByVal referencePosY1 As Double, ByVal referencePosX1 As Double, ByVal doorHingePos As Integer, ByVal idFront As Integer, ByVal idFront1 As Integer)
        Dim drillDirState As Integer
        Dim referencePosZL = referencePosZL1
        Dim referencePosZR = referencePosZR1
        Dim referencePosY = referencePosY1

        Dim idRight As Integer = -1
        Dim idLeft As Integer = -1
        Dim idFrontArea As Integer = -1
        Dim idBottom As Integer = -1

        Dim holecount As Integer = 0
        If cabAreaIn.idRightprop.Count >= 1 Then
            idRight = cabAreaIn.idRightprop(0)
        End If
        If cabAreaIn.idLeftprop.Count >= 1 Then
            idLeft = cabAreaIn.idLeftprop(0)
        End If
        If cabAreaIn.idFrontprop.Count >= 1 Then
            idFrontArea = cabAreaIn.idFrontprop(0)
        End If
        If cabAreaIn.idBottomprop.Count >= 1 Then
            idBottom = cabAreaIn.idBottomprop(0)
        End If

        ' The hinge is registered and the counter raised once per call, before the holes are
        ' processed and regardless of how many of them end up drilled.
        addHWtoPartList(createHinge.hingeName, createHinge.hingePrice, createHinge.hingeDescription, CDbl(createHinge.hingeDescription), "", False)
        priceDV(cabParameterActive).dv_band_stk.valueDV += 1

        ' Each drilling is named hingeName_index, and holecount rises for every hole, even one
        ' whose direction matches no branch, so names keep the hole's list index.
        For Each hole In createHinge.hingeHoles
            ' Reference ID 0 measures from the second Z pair, ID 1 from the front part's X span
            ' (posX to posX + lengthX), which overrides the ZL1/ZR1 values set just before it; any
            ' other ID keeps the pair used by the previous hole.
            If hole.holeReferenceID = 0 Then
                referencePosZL = referencePosZL2
                referencePosZR = referencePosZR2
            ElseIf hole.holeReferenceID = 1 Then
                referencePosZL = referencePosZL1
                referencePosZR = referencePosZR1
                referencePosZL = cabParameterList(cabParameterActive).cabPartList(idFront).posXprop
                referencePosZR = cabParameterList(cabParameterActive).cabPartList(idFront).posXprop + cabParameterList(cabParameterActive).cabPartList(idFront).lengthXprop
            End If
            ' Hinge side 1 measures from the left reference ZL and adds offsets. The x direction
            ' is tested first, so a hole with both components of magnitude 1 is drilled as an x
            ' hole, and a hole with neither produces no drilling.
            If doorHingePos = 1 Then
                If Math.Abs(hole.holeDirection.x) = 1 Then
                    If hole.holeDirection.x = 1 Then
                        ' Example: ZL 100, holePosX 5 and depth 12 give start Z 105 and end Z 117
                        ' on the front area.
                        drillDirState = 1000
                        cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFrontArea, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holeDirection.x * hole.holeDepth + hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                    ElseIf hole.holeDirection.x = -1 Then
                        drillDirState = 1001
                        cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBottom, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holeDirection.x * hole.holeDepth + hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                    End If
                ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                    If hole.holeDirection.y = 1 Then
                        drillDirState = 1001
                        cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFront, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY + hole.holeDirection.y * hole.holeDepth, referencePosZL + hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                    ElseIf hole.holeDirection.y = -1 Then
                        ' Holes pointing -Y go into the caller's fronts: negative holePosX selects
                        ' idFront, otherwise idFront1. Both use ZL2 as a fixed Z with the end
                        ' raised by depth, and holePosX shifts the point along Y by subtraction
                        ' instead.
                        drillDirState = 1000
                        If hole.holePosX < 0 Then
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFront, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY - hole.holePosX, referencePosZL2, referencePosX1 + hole.holePosZ, referencePosY - hole.holePosX, referencePosZL2 - hole.holeDirection.y * hole.holeDepth, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                        Else
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFront1, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY - hole.holePosX, referencePosZL2, referencePosX1 + hole.holePosZ, referencePosY - hole.holePosX, referencePosZL2 - hole.holeDirection.y * hole.holeDepth, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                        End If
                    End If
                End If
            ElseIf doorHingePos = 2 Then
                If Math.Abs(hole.holeDirection.x) = 1 Then
                    If hole.holeDirection.x = -1 Then
                        drillDirState = 1000
                        ' Example: ZR 500, holePosX 5, depth 12 and direction -1 give start Z 505
                        ' and end Z 517, so the end moves away by depth as on side 1.
                        cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFrontArea, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZR + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZR + hole.holePosX - hole.holeDirection.x * hole.holeDepth, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                    ElseIf hole.holeDirection.x = 1 Then
                        drillDirState = 1001
                        cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBottom, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZR + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZR + hole.holePosX - hole.holeDirection.x * hole.holeDepth, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                    End If
                ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                    If hole.holeDirection.y = 1 Then
                        drillDirState = 1001
                        cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFront, New cabParts.Drilling(referencePosX1 - hole.holePosZ, referencePosY + hole.holePosY, referencePosZR - hole.holePosX, referencePosX1 - hole.holePosZ, referencePosY + hole.holePosY + hole.holeDirection.y * hole.holeDepth, referencePosZR - hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                    ElseIf hole.holeDirection.y = -1 Then
                        drillDirState = 1000
                        cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFront, New cabParts.Drilling(referencePosX1 - hole.holePosZ, referencePosY + hole.holePosY, referencePosZR - hole.holePosX, referencePosX1 - hole.holePosZ, referencePosY + hole.holePosY + hole.holeDirection.y * hole.holeDepth, referencePosZR - hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                    End If
                End If
            End If

            holecount += 1
        Next

    End Sub

    ''' <summary>
    ''' Uses the same hole mapping as the horizontal variant, but drills into the top, the bottom
    ''' and a front picked from the area. When the area has no front ids, nothing is added to the
    ''' part list and no hole is drilled.
    ''' </summary>
    Public Sub drawLidHolesHingeMiddle(ByVal cabAreaIn As cabArea, ByVal createHinge As cncHinges, ByVal referencePosZL1 As Double, ByVal referencePosZR1 As Double, ByVal referencePosZL2 As Double, ByVal referencePosZR2 As Double, ByVal referencePosY1 As Double, ByVal referencePosX1 As Double, ByVal doorHingePos As Integer)
        Dim drillDirState As Integer
        Dim referencePosZL = referencePosZL1
        Dim referencePosZR = referencePosZR1
        Dim referencePosY = referencePosY1

        Dim idRight As Integer = -1
        Dim idLeft As Integer = -1
        Dim idTop As Integer = -1
        Dim idBottom As Integer = -1
        Dim idFront As Integer = -1

        Dim holecount As Integer = 0
        If cabAreaIn.idRightprop.Count >= 1 Then
            idRight = cabAreaIn.idRightprop(0)
        End If
        If cabAreaIn.idLeftprop.Count >= 1 Then
            idLeft = cabAreaIn.idLeftprop(0)
        End If
        ' The top falls back to the last top id of the parent area when this area has none.
        If cabAreaIn.idTopprop.Count >= 1 Then
            idTop = cabAreaIn.idTopprop(0)
        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Count >= 1 Then
            idTop = cabParameterList(cabParameterActive).cabAreaList(cabAreaIn.idParentCAprop).idTopprop.Last
        End If
        If cabAreaIn.idBottomprop.Count >= 1 Then
            idBottom = cabAreaIn.idBottomprop(0)
        End If
        If cabAreaIn.idFrontprop.Count >= 1 Then
            ' Prefers a front whose posZ is within 0.01 of referencePosZL1; the loop does not stop
            ' early, so with several matches the last one wins.
            For Each front In cabAreaIn.idFrontprop
                If Math.Abs(cabParameterList(cabParameterActive).cabPartList(front).posZprop - referencePosZL1) < 0.01 Then
                    idFront = front
                End If
            Next
            ' With no match, the first front id is used, moved to the next part index when the
            ' first front parameter has typeID 31 and that part is named nameFrame. For hingeType
            ' 1 with several fronts the second front is used instead, or the last one when the
            ' second is a frame and there are more than two.
            If idFront = -1 Then
                idFront = cabAreaIn.idFrontprop(0)
                If cabAreaIn.cabAreaParameters.fronts(0).typeID = 31 And cabParameterList(cabParameterActive).cabPartList(idFront).partName = nameFrame Then
                    idFront += 1
                End If
                If createHinge.hingeType = 1 And cabAreaIn.idFrontprop.Count > 1 Then
                    idFront = cabAreaIn.idFrontprop(1)
                    If cabParameterList(cabParameterActive).cabPartList(idFront).partName = nameFrame And cabAreaIn.idFrontprop.Count > 2 Then
                        idFront = cabAreaIn.idFrontprop.Last
                    End If
                End If
            End If

            addHWtoPartList(createHinge.hingeName, createHinge.hingePrice, createHinge.hingeDescription, CDbl(createHinge.hingeDescription), "", False)
            priceDV(cabParameterActive).dv_band_stk.valueDV += 1

            For Each hole In createHinge.hingeHoles
                ' referencePosY is reset for each hole because the sub-area branches below
                ' subtract the front thickness from it.
                referencePosY = referencePosY1
                If hole.holeReferenceID = 0 Then
                    referencePosZL = referencePosZL2
                    referencePosZR = referencePosZR2
                    ' With a single front part but two front parameters, reference ID 0 uses that
                    ' front's Z span unless the second parameter's typeID is 90.
                    If cabAreaIn.idFrontprop.Count = 1 And cabAreaIn.cabAreaParameters.fronts.Count = 2 Then
                        If cabAreaIn.cabAreaParameters.fronts(1).typeID <> 90 Then 'if twoPiece decor_abd handmade  bottom front ->lowerFrame
                            referencePosZL = cabParameterList(cabParameterActive).cabPartList(idFront).posZprop
                            referencePosZR = cabParameterList(cabParameterActive).cabPartList(idFront).posZprop + cabParameterList(cabParameterActive).cabPartList(idFront).lengthZprop
                        End If
                    End If
                ElseIf hole.holeReferenceID = 1 Then
                    referencePosZL = referencePosZL1
                    referencePosZR = referencePosZR1
                    referencePosZL = cabParameterList(cabParameterActive).cabPartList(idFront).posZprop
                    referencePosZR = cabParameterList(cabParameterActive).cabPartList(idFront).posZprop + cabParameterList(cabParameterActive).cabPartList(idFront).lengthZprop
                End If
                If doorHingePos = 1 Then
                    If Math.Abs(hole.holeDirection.x) = 1 Then
                        If hole.holeDirection.x = 1 Then
                            drillDirState = 1000
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTop, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holeDirection.x * hole.holeDepth + hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                        ElseIf hole.holeDirection.x = -1 Then
                            drillDirState = 1001
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBottom, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holeDirection.x * hole.holeDepth + hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                        End If
                    ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                        If hole.holeDirection.y = 1 Then
                            drillDirState = 1001
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFront, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY + hole.holeDirection.y * hole.holeDepth, referencePosZL + hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                        ElseIf hole.holeDirection.y = -1 Then
                            drillDirState = 1000
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFront, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZL + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY + hole.holeDirection.y * hole.holeDepth, referencePosZL + hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                        End If
                    End If
                ElseIf doorHingePos = 2 Then
                    If Math.Abs(hole.holeDirection.x) = 1 Then
                        If hole.holeDirection.x = -1 Then
                            drillDirState = 1000
                            Dim holeDepth1 = hole.holeDepth
                            Dim holePosY1 = hole.holePosY
                            ' Sub-areas with id 10 or more drill from the other face of the front:
                            ' Y moves back by the front's thickness and the hole's Y offset is
                            ' negated. Example: referencePosY1 20, thickness 19 and holePosY 8
                            ' give Y 1 - 8 = -7.
                            If cabAreaIn.idSubAreaprop >= 10 Then
                                referencePosY -= cabParameterList(cabParameterActive).cabPartList(idFront).partThickness
                                holePosY1 = -1 * holePosY1
                                drillDirState = 1001
                            End If
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idTop, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + holePosY1, referencePosZR + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + holePosY1, referencePosZR + hole.holePosX - hole.holeDirection.x * holeDepth1, hole.holeDiameter, holeDepth1, createHinge.hingeName & "_" & holecount, drillDirState))
                        ElseIf hole.holeDirection.x = 1 Then
                            drillDirState = 1001
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idBottom, New cabParts.Drilling(referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZR + hole.holePosX, referencePosX1 + hole.holePosZ, referencePosY + hole.holePosY, referencePosZR + hole.holePosX - hole.holeDirection.x * hole.holeDepth, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                        End If
                    ElseIf Math.Abs(hole.holeDirection.y) = 1 Then
                        Dim holeDepth1 = hole.holeDepth
                        Dim holeDirectiony1 = hole.holeDirection.y
                        ' The same sub-area flip applies to y holes by negating the direction,
                        ' which also changes which branch below runs; that branch then sets
                        ' drillDirState again.
                        If cabAreaIn.idSubAreaprop >= 10 Then
                            referencePosY -= cabParameterList(cabParameterActive).cabPartList(idFront).partThickness
                            holeDirectiony1 = -1 * holeDirectiony1
                            drillDirState = 1001
                        End If
                        If holeDirectiony1 = 1 Then
                            drillDirState = 1001
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFront, New cabParts.Drilling(referencePosX1 - hole.holePosZ, referencePosY + hole.holePosY, referencePosZR - hole.holePosX, referencePosX1 - hole.holePosZ, referencePosY + hole.holePosY + holeDirectiony1 * hole.holeDepth, referencePosZR - hole.holePosX, hole.holeDiameter, hole.holeDepth, createHinge.hingeName & "_" & holecount, drillDirState))
                        ElseIf holeDirectiony1 = -1 Then
                            drillDirState = 1000
                            ' idFront is changed only for this hole and restored after the
                            ' drilling is added. referencePosZR is not restored, so later holes
                            ' keep it unless their reference ID reassigns it.
                            Dim idFrontHP = idFront
                            ' With hingeType 6, several fronts and a part whose idPartStr contains
                            ' RahmenOLIDo, the hole goes into the part index after the last front
                            ' id. With hingeType 8 on a frontLIDo part, positive holePosX picks
                            ' the first front and its upper Z edge; otherwise the current front's
                            ' lower edge is used.
                            If cabParameterList(cabParameterActive).cabPartList(idFront).idPartStr.Contains("RahmenOLIDo") And cabAreaIn.idFrontprop.Count > 1 And createHinge.hingeType = 6 Then
                                idFront = cabAreaIn.idFrontprop.Last + 1
                            ElseIf createHinge.hingeType = 8 And cabParameterList(cabParameterActive).cabPartList(idFront).idPartStr.Contains("frontLIDo") Then
                                If hole.holePosX > 0 Then
                                    idFront = cabAreaIn.idFrontprop.First
                                    referencePosZR = cabParameterList(cabParameterActive).cabPartList(idFront).posZprop + cabParameterList(cabParameterActive).cabPartList(idFront).lengthZprop
                                Else
                                    referencePosZR = cabParameterList(cabParameterActive).cabPartList(idFront).posZprop
                                End If
                            End If
                            ' With exactly two fronts, a hole referenced to the lower edge of the
                            ' first front is moved to the last front and measured from the first
                            ' front's upper edge.
                            If cabAreaIn.idFrontprop.Count = 2 And idFront = cabAreaIn.idFrontprop.First And referencePosZR = cabParameterList(cabParameterActive).cabPartList(idFront).posZprop Then 'for two pieces front
                                referencePosZR = cabParameterList(cabParameterActive).cabPartList(idFront).posZprop + cabParameterList(cabParameterActive).cabPartList(idFront).lengthZprop
                                idFront = cabAreaIn.idFrontprop.Last
                            End If
                            ' Example: ZR 700, holePosX 20, holePosZ 30 and X1 400 give X 370 and
                            ' Z 680, with the end point depth lower in Y.
                            cabParameterList_cabPartList_partDrillings_Add(cabParameterActive, idFront, New cabParts.Drilling(referencePosX1 - hole.holePosZ, referencePosY + hole.holePosY, referencePosZR - hole.holePosX, referencePosX1 - hole.holePosZ, referencePosY + hole.holePosY + holeDirectiony1 * holeDepth1, referencePosZR - hole.holePosX, hole.holeDiameter, holeDepth1, createHinge.hingeName & "_" & holecount, drillDirState))
                            If idFrontHP <> idFront Then
                                idFront = idFrontHP
                            End If
                        End If
                    End If
                End If
                holecount += 1
            Next
        End If


    End Sub

    ''' <summary>
    ''' Places blind cover holes along a door that starts at doorPosZ and is doorHeight tall.
    ''' Positions start heightHingeToDoorBottom above the door bottom and are spread evenly up to
    ''' heightHingeToDoorTop below its top.
    ''' </summary>
    Public Sub drawBlindMiddle(ByVal cabAreaIn As cabArea, ByVal doorHeight As Double, ByVal doorPosZ As Double, ByVal doorPosY As Double, ByVal doorPosX1 As Double, ByVal doorPosX2 As Double, ByVal doorHingePos As Integer)
        Dim selectedBlind As List(Of cncCover)
        Dim doorHeightt = doorHeight
        Dim heightHingeToDoorBottom = cabParameterList(cabParameterActive).cabHingeDistBottom
        Dim heightHingeToDoorTop = cabParameterList(cabParameterActive).cabHingeDistTop
        'check for Rowofholes with 32 dist
        If cabParameterList(cabParameterActive).cabRowOfHolesType = 1 And cabParameterList(cabParameterActive).cabRowOfHolesDist = 32 Then
            ' The first row hole sits at the bottom of area 0 plus the row's bottom distance plus
            ' half the 32 pitch. The bottom distance is lowered by the remainder so the lowest
            ' position lands on the grid, then the top distance is raised so the remaining span is
            ' a multiple of 32. Example: first hole 53, door at 0, bottom 100 gives 47 Mod 32 =
            ' 15, so bottom becomes 85; height 700 and top 100 give 515 Mod 32 = 3, so top becomes
            ' 103 and the span 512.
            Dim rowOfHolesFirstPosZ As Double = cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabRowOfHolesDistBottom + cabParameterList(cabParameterActive).cabRowOfHolesDist / 2
            Dim diffRowOfHolesCalc = (doorPosZ + heightHingeToDoorBottom - rowOfHolesFirstPosZ) Mod 32
            heightHingeToDoorBottom = heightHingeToDoorBottom - diffRowOfHolesCalc
            diffRowOfHolesCalc = (doorPosZ + doorHeightt - heightHingeToDoorTop - (doorPosZ + heightHingeToDoorBottom)) Mod 32
            heightHingeToDoorTop = heightHingeToDoorTop + diffRowOfHolesCalc
        End If
        ' Only the first cover whose coverName equals the cabinet's cabConnectionBlind is used;
        ' with no match nothing is drilled.
        selectedBlind = cabCNCCoverList.Where(Function(a) a.coverName = (cabParameterList(cabParameterActive).cabConnectionBlind)).ToList
        ' hingeCount is the span divided by cabHingeMaxDist, floored. Int rounds toward negative
        ' infinity, so with a positive cabHingeMaxDist a negative span gives -1 or less and skips
        ' placement.
        Dim hingeCount = CInt(Int((doorHeightt - heightHingeToDoorBottom - heightHingeToDoorTop) / cabParameterList(cabParameterActive).cabHingeMaxDist))
        If hingeCount > -1 Then
            ' The loop runs from 0 to hingeCount + 1, giving hingeCount + 2 positions from the
            ' bottom distance upward at an integer-floored spacing. Example: span 512 and max
            ' distance 300 give hingeCount 1, spacing 256 and positions at +0, +256 and +512.
            Dim hingeDistDouble = CInt(Int((doorHeightt - heightHingeToDoorBottom - heightHingeToDoorTop) / (hingeCount + 1)))
            Dim referencePosZL1 As Double = doorPosZ + heightHingeToDoorBottom
            If selectedBlind.Count > 0 Then
                For ii As Integer = 0 To hingeCount + 1
                    ' Each call passes the door's X edges, the area's X extent (posX to posX +
                    ' width), doorPosY and the Z of that position.
                    drawBlindHolesMiddle(cabAreaIn, selectedBlind(0), doorPosX1, doorPosX2, cabAreaIn.posXprop, cabAreaIn.posXprop + cabAreaIn.widthprop, doorPosY, referencePosZL1 + hingeDistDouble * ii, doorHingePos)
                Next
            End If
        End If
    End Sub

End Module
