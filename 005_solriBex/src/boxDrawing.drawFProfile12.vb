' Builds one clip profile body for a cabinet box and records where it is screwed down, working on
' the shared data of the active cabinet, cabParameterList(cabParameterActive). A fixed
' cross-section is turned into a region, which is rotated and shifted according to a coded
' direction and then extruded into a mesh that is added to the model. The same direction code
' chooses which host part list (bottom, top, right or left parts) receives two Drilling records,
' one near each end of the clip. After the mesh is placed, the body may be rescaled, and a
' zero-padded length code is written into the host part's parts list. Finally drawPart is called
' with the mesh's bounding box, and the entity added last is hidden.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Partial Module boxDrawing

    ''' <summary>
    ''' directionF is a code rather than a unit vector: exactly one tested component equal to 1, -1,
    ''' 2 or -2 selects one of twelve placements, and the X tests run first, then Y, then Z. lengthF
    ''' is the available run, and the clip length is rounded down from it. posXF/posYF/posZF is the
    ''' anchor that every branch's relative placement is finally moved to. The routine also reads
    ''' the globals nameBoxTyp, nameBoxClip, startBox and openFront.
    ''' </summary>
    Sub drawFProfile12(ByVal posXF As Double, ByVal posYF As Double, ByVal posZF As Double, ByVal lengthF As Double, ByVal directionF As Vector3D, ByVal nameProfileBox As String)

        Dim contourFront As Entities.CompositeCurve

        Dim entity2D As Entities.Region
        Dim list As New List(Of ICurve)
        Dim mesh1 As Mesh
        Dim mat As Integer = 1
        ' The thickness of part type 7 sets the width of the channel in the cross-section below,
        ' so the profile follows that part's thickness.
        Dim sht As Double = cabParameterList(cabParameterActive).partType(7).partTypeThickness
        ' blind is only non-zero for the box type names tested below, and only the Z branches read
        ' it, to raise the profile above the bottom part.
        Dim blind As Double
        ' depthBlind is taken off the available length before it is rounded, so the X and Y
        ' placements end up shorter than the Z placements, which use the R variants.
        Dim depthBlind As Double = 90
        ' depthStrip is read only when the length is recomputed for X = ±2 with the FastClip or
        ' Z-Clip clip names.
        Dim depthStrip As Double = 160
        ' The length is rounded down to a whole hundred and then 5 is taken off, so it always ends
        ' in 95. Example: lengthF = 600 gives Int(515 / 100) = 5, and 5 × 100 − 5 = 495.
        Dim lengthClip As Double = Int((lengthF - depthBlind + 5) / 100.0#) * 100.0# - 5
        ' This is the same rounding without depthBlind, used by the Z branches. Example: lengthF =
        ' 700 gives Int(7.05) × 100 − 5 = 695.
        Dim lengthClipR As Double = Int((lengthF + 5) / 100.0#) * 100.0# - 5
        ' widthClip is the leftover length. Half of it is placed before the clip and half after,
        ' so the clip is centred in the run. Example: 600 − 495 = 105, which gives 52.5 at each
        ' end.
        Dim widthClip As Double = lengthF - lengthClip
        ' With the same example, widthClipR = 700 − 695 = 5, so the Z placements leave only 2.5 at
        ' each end.
        Dim widthClipR As Double = lengthF - lengthClipR
        ' After both host lookups, id1 holds the host of the second drilling, and that part also
        ' receives the parts-list label at the end.
        Dim id1 As Integer = 0
        ' dH1 is the index of the slot in partListArray that gets the label. It stays 0 when no
        ' branch runs, and then no label is written.
        Dim dH1 As Integer = 0

        ' drillX is the distance of each drilling from its end of the clip, measured along the
        ' clip. drillY is the sideways distance from the anchor line.
        Dim drillX As Double = 6.3
        Dim drillY As Double = 15.8
        Dim drillZ As Double = 3
        ' drillThaX is passed to Drilling and is also the length of the drilling's axis segment:
        ' end point minus start point is always 0.3 along one axis.
        Dim drillThaX As Double = 0.3
        ' The cross-section lies in the XZ plane at y = 0 and is a closed chain of twelve lines,
        ' each ending where the next begins. CompositeCurve and Region need that continuity, so
        ' changing one corner means changing both lines that meet there.
        list.Add(New Line(0, 0, 0, sht + 0.3, 0, 0))
        ' These lines form an inner wall 1.2 thick that rises to sht + 1.5 with a lip reaching to
        ' x = sht + 12.3. Together with the outer wall, it leaves a channel from x = 0 to x = sht
        ' + 0.3, which is the thickness plus 0.3.
        list.Add(New Line(sht + 0.3, 0, 0, sht + 0.3, 0, sht + 0.3 + 1.2))
        list.Add(New Line(sht + 0.3, 0, sht + 0.3 + 1.2, sht + 0.3 + 12, 0, sht + 0.3 + 1.2))
        list.Add(New Line(sht + 0.3 + 12, 0, sht + 0.3 + 1.2, sht + 0.3 + 12, 0, sht + 0.3))
        list.Add(New Line(sht + 0.3 + 12, 0, sht + 0.3, sht + 0.3 + 1.2, 0, sht + 0.3))
        list.Add(New Line(sht + 0.3 + 1.2, 0, sht + 0.3, sht + 0.3 + 1.2, 0, 0))
        ' The base runs on to x = 24.3 and is 1.2 thick, spanning x = −1.2 to 24.3 below z = 0.
        list.Add(New Line(sht + 0.3 + 1.2, 0, 0, 24.3, 0, 0))
        list.Add(New Line(24.3, 0, 0, 24.3, 0, -1.2))
        list.Add(New Line(24.3, 0, -1.2, -1.2, 0, -1.2))
        ' The outer wall is 1.2 thick and 14.8 high, closing the loop back at the origin.
        list.Add(New Line(-1.2, 0, -1.2, -1.2, 0, 14.8))
        list.Add(New Line(-1.2, 0, 14.8, 0, 0, 14.8))
        list.Add(New Line(0, 0, 14.8, 0, 0, 0))
        ' Every drilling created below carries this same text.
        Dim text1 As String = "Box"

        ' For any box type name other than these three, blind keeps its default of 0.
        If nameBoxTyp = "SMART" Or nameBoxTyp = "ECO" Then
            blind = 1.0#
        ElseIf nameBoxTyp = "PREMIUM" Then
            blind = 2.5#
        End If

        ' The region is built before any branch runs, so every branch starts from the same
        ' unrotated profile at the origin.
        contourFront = New CompositeCurve(list)
        entity2D = New Entities.Region(contourFront)

        ' This placement needs at least one bottom part. If the list is empty, control falls
        ' through to the later tests, and with no match at all the profile stays unrotated and no
        ' drillings or label are added.
        If directionF.X = 1 And cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
            ' The rotations turn about axes through the origin and are applied in sequence.
            ' Rotations do not commute, so reordering them changes the final orientation.
            entity2D.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
            entity2D.Rotate(-Math.PI / 2, New Vector3D(1, 0, 0))
            entity2D.Rotate(-Math.PI, New Vector3D(0, 0, 1))

            ' Only some branches add this lengthClip shift. It works together with the −lengthClip
            ' extrusion at the end, so changing either one moves the body relative to the
            ' drillings.
            entity2D.Translate(New Vector3D(lengthClip, 0, 0))
            entity2D.Translate(New Vector3D(widthClip / 2, 0, 0))

            ' The first bottom part is the default host when no other part matches.
            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)

            ' The loop keeps the last listed part whose X range and Y range both contain the point
            ' (posXF + widthClip/2, posYF), with both bounds inclusive. A single bottom part is
            ' used without testing.
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF + widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF + widthClip / 2 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If

            ' The Z height is taken from the host of the first drilling and is reused for the
            ' second one, even if the second lookup picks a different part.
            Dim posZ1 = cabParameterList(cabParameterActive).cabPartList(id1).posZprop

            ' First drilling: x = posXF + widthClip/2 + drillX, and y is drillY behind the anchor.
            ' Its axis goes up from the part's Z position by 0.3. Example: posXF = 0 and lengthF =
            ' 600 give x = 52.5 + 6.3 = 58.8.
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + widthClip / 2 + drillX, posYF - drillY, posZ1, posXF + widthClip / 2 + drillX, posYF - drillY, posZ1 + drillThaX, drillZ, drillThaX, text1, 1001))

            ' id1 is not reset before this second lookup. If no part contains the second point,
            ' the host of the first drilling is kept.
            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF + lengthF - widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF + lengthF - widthClip / 2 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            ' Second drilling: x = posXF + lengthF − widthClip/2 − drillX. With the example, 600 −
            ' 52.5 − 6.3 = 541.2, which places the pair 482.4 apart, equal to lengthClip − 2 ×
            ' drillX.
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + lengthF - widthClip / 2 - drillX, posYF - drillY, posZ1, posXF + lengthF - widthClip / 2 - drillX, posYF - drillY, posZ1 + drillThaX, drillZ, drillThaX, text1, 1001))
            ' Bottom parts placed along +X write into slot 8, and the top-part X = 2 case uses the
            ' same slot.
            dH1 = 8
        ElseIf directionF.X = -1 And cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
            entity2D.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
            entity2D.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
            entity2D.Rotate(-Math.PI, New Vector3D(0, 0, 1))

            ' Unlike X = 1, no lengthClip shift is added here; only the centring offset applies.
            entity2D.Translate(New Vector3D(widthClip / 2, 0, 0))

            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)

            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF + widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF + widthClip / 2 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            Dim posZ1 = cabParameterList(cabParameterActive).cabPartList(id1).posZprop
            ' Identical to the X = 1 first drilling except that y is posYF + drillY.
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + widthClip / 2 + drillX, posYF + drillY, posZ1, posXF + widthClip / 2 + drillX, posYF + drillY, posZ1 + drillThaX, drillZ, drillThaX, text1, 1001))

            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF + lengthF - widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF + lengthF - widthClip / 2 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + lengthF - widthClip / 2 - drillX, posYF + drillY, posZ1, posXF + lengthF - widthClip / 2 - drillX, posYF + drillY, posZ1 + drillThaX, drillZ, drillThaX, text1, 1001))
            ' Slot 14 is used for X = −1, and also for X = −2 and Z = ±2.
            dH1 = 14
        ElseIf directionF.X = 2 And cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 0 Then
            ' Five successive rotations flip the profile so that it opens downward for top
            ' mounting. The order matters just as in the bottom branches.
            entity2D.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
            entity2D.Rotate(Math.PI, New Vector3D(0, 1, 0))
            entity2D.Rotate(-Math.PI, New Vector3D(0, 0, 1))
            entity2D.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
            entity2D.Rotate(Math.PI, New Vector3D(0, 0, 1))

            entity2D.Translate(New Vector3D(0, 0, 0))
            entity2D.Translate(New Vector3D(widthClip / 2, 0, 0))

            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)

            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF + widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF + widthClip / 2 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If

            ' The height used is the chosen part's Z position plus the thickness of the first top
            ' part, which is its upper face. The drilling axis below therefore runs down from it
            ' by 0.3.
            Dim posZ1 = cabParameterList(cabParameterActive).cabPartList(id1).posZprop + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)).lengthZprop 'TopPrp Höhe anpassen
            ' Drillings on top and left parts pass 1000 as the last argument, and those on bottom
            ' and right parts pass 1001.
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + widthClip / 2 + drillX, posYF - drillY, posZ1, posXF + widthClip / 2 + drillX, posYF - drillY, posZ1 - drillThaX, drillZ, drillThaX, text1, 1000))

            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF + lengthF - widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF + lengthF - widthClip / 2 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + lengthF - widthClip / 2 - drillX, posYF - drillY, posZ1, posXF + lengthF - widthClip / 2 - drillX, posYF - drillY, posZ1 - drillThaX, drillZ, drillThaX, text1, 1000))
            dH1 = 8
        ElseIf directionF.X = -2 And cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 0 Then
            entity2D.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))
            entity2D.Rotate(Math.PI, New Vector3D(0, 1, 0))
            entity2D.Rotate(Math.PI, New Vector3D(0, 0, 1))
            entity2D.Rotate(-Math.PI / 2, New Vector3D(1, 0, 0))
            entity2D.Rotate(Math.PI, New Vector3D(0, 0, 1))

            entity2D.Translate(New Vector3D(lengthClip, 0, 0))
            entity2D.Translate(New Vector3D(widthClip / 2, 0, 0))

            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)

            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF + widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF + widthClip / 2 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            Dim posZ1 = cabParameterList(cabParameterActive).cabPartList(id1).posZprop + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)).lengthZprop  'TopPrp Höhe anpassen

            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + widthClip / 2 + drillX, posYF + drillY, posZ1, posXF + widthClip / 2 + drillX, posYF + drillY, posZ1 - drillThaX, drillZ, drillThaX, text1, 1000))

            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF + lengthF - widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF + lengthF - widthClip / 2 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + lengthF - widthClip / 2 - drillX, posYF + drillY, posZ1, posXF + lengthF - widthClip / 2 - drillX, posYF + drillY, posZ1 - drillThaX, drillZ, drillThaX, text1, 1000))
            dH1 = 14
        ElseIf directionF.Y = 1 And cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
            entity2D.Rotate(Math.PI, New Vector3D(1, 0, 0))
            entity2D.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            entity2D.Rotate(Math.PI, New Vector3D(0, 0, 1))

            ' Both shifts are along −Y, matching the direction in which the drilling positions
            ' below are measured.
            entity2D.Translate(New Vector3D(0, -lengthClip, 0))
            entity2D.Translate(New Vector3D(0, -widthClip / 2, 0))

            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)

            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    ' Here the host must contain posXF in X and the first drilling's Y point,
                    ' posYF − widthClip/2, in Y.
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF - widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF - widthClip / 2 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If

            Dim posZ1 = cabParameterList(cabParameterActive).cabPartList(id1).posZprop

            ' Example: posYF = 0 and lengthF = 600 give a first drilling at y = −52.5 − 6.3 =
            ' −58.8, with x = posXF + 15.8.
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + drillY, posYF - widthClip / 2 - drillX, posZ1, posXF + drillY, posYF - widthClip / 2 - drillX, posZ1 + drillThaX, drillZ, drillThaX, text1, 1001))

            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF Then
                        ' The second host test uses the far end, posYF − lengthF + widthClip/2,
                        ' which is −547.5 in the example.
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF - lengthF + widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF - lengthF + widthClip / 2 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            ' The second drilling lies drillX inside the far end: −600 + 52.5 + 6.3 = −541.2 in
            ' the example.
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + drillY, posYF - lengthF + widthClip / 2 + drillX, posZ1, posXF + drillY, posYF - lengthF + widthClip / 2 + drillX, posZ1 + drillThaX, drillZ, drillThaX, text1, 1001))

            ' Slot 17 is shared by Y = 1 and Y = 2.
            dH1 = 17
        ElseIf directionF.Y = -1 And cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 0 Then
            entity2D.Rotate(Math.PI, New Vector3D(1, 0, 0))
            entity2D.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))

            entity2D.Translate(New Vector3D(0, 0, 0))
            entity2D.Translate(New Vector3D(0, -widthClip / 2, 0))

            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)

            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF - widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF - widthClip / 2 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            Dim posZ1 = cabParameterList(cabParameterActive).cabPartList(id1).posZprop

            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF - drillY, posYF - widthClip / 2 - drillX, posZ1, posXF - drillY, posYF - widthClip / 2 - drillX, posZ1 + drillThaX, drillZ, drillThaX, text1, 1001))

            If cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF - lengthF + widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF - lengthF + widthClip / 2 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF - drillY, posYF - lengthF + widthClip / 2 + drillX, posZ1, posXF - drillY, posYF - lengthF + widthClip / 2 + drillX, posZ1 + drillThaX, drillZ, drillThaX, text1, 1001))

            ' Slot 11 is shared by Y = −1 and Y = −2.
            dH1 = 11
        ElseIf directionF.Y = 2 And cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 0 Then
            entity2D.Rotate(-Math.PI / 2, New Vector3D(0, 1, 0))
            entity2D.Rotate(-Math.PI, New Vector3D(0, 0, 1))

            entity2D.Translate(New Vector3D(0, -widthClip / 2, 0))

            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)

            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF - widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF - widthClip / 2 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            Dim posZ1 = cabParameterList(cabParameterActive).cabPartList(id1).posZprop + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)).lengthZprop  'TopPrp Höhe anpassen

            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + drillY, posYF - widthClip / 2 - drillX, posZ1, posXF + drillY, posYF - widthClip / 2 - drillX, posZ1 - drillThaX, drillZ, drillThaX, text1, 1000))

            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF - lengthF + widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF - lengthF + widthClip / 2 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF + drillY, posYF - lengthF + widthClip / 2 + drillX, posZ1, posXF + drillY, posYF - lengthF + widthClip / 2 + drillX, posZ1 - drillThaX, drillZ, drillThaX, text1, 1000))

            dH1 = 17
        ElseIf directionF.Y = -2 And cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 0 Then
            entity2D.Rotate(Math.PI, New Vector3D(0, 0, 1))
            entity2D.Rotate(Math.PI / 2, New Vector3D(0, 1, 0))
            entity2D.Rotate(-Math.PI, New Vector3D(0, 0, 1))

            entity2D.Translate(New Vector3D(0, -lengthClip, 0))
            entity2D.Translate(New Vector3D(0, -widthClip / 2, 0))

            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)

            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF - widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF - widthClip / 2 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            Dim posZ1 = cabParameterList(cabParameterActive).cabPartList(id1).posZprop + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idTopprop(0)).lengthZprop  'TopPrp Höhe anpassen

            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF - drillY, posYF - widthClip / 2 - drillX, posZ1, posXF - drillY, posYF - widthClip / 2 - drillX, posZ1 - drillThaX, drillZ, drillThaX, text1, 1000))

            If cabParameterList(cabParameterActive).cabAreaList(0).idTopprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idTopprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posXprop <= posXF And cabParameterList(cabParameterActive).cabPartList(id2).posXprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthXprop >= posXF Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posYF - lengthF + widthClip / 2 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posYF - lengthF + widthClip / 2 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posXF - drillY, posYF - lengthF + widthClip / 2 + drillX, posZ1, posXF - drillY, posYF - lengthF + widthClip / 2 + drillX, posZ1 - drillThaX, drillZ, drillThaX, text1, 1000))

            dH1 = 11
        ElseIf directionF.Z = 1 And cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 0 Then
            widthClip = widthClipR
            lengthClip = lengthClipR

            entity2D.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
            entity2D.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))

            ' The start height sits above the first bottom part: blind + that part's Z thickness +
            ' half the leftover. Example: SMART (blind 1), thickness 19 and widthClip 5 give 22.5.
            ' This needs idBottomprop to be non-empty even though only idRightprop is checked.
            Dim posZ1 As Double = blind + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)).lengthZprop + widthClip / 2
            ' The relative height is applied to the region here. Adding posZF afterwards makes
            ' posZ1 absolute for the drillings, while the region receives posZF from the final
            ' translation.
            entity2D.Translate(New Vector3D(0, 0, posZ1))
            posZ1 = posZ1 + posZF

            ' lengthF is overwritten so that the second drilling lands at posZ1 + lengthClip − 2 ×
            ' drillX. With 695 that is 682.4 above posZ1, while the first drilling is 6.3 above
            ' it. lengthF is not read again on this path.
            lengthF = lengthClip - drillX

            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idRightprop(0)
            ' posY1 is the rear edge in Y of the first right part, and posX1 lies that part's X
            ' length in from posXF. Both stay fixed even if a different host is chosen below.
            Dim posY1 As Double = cabParameterList(cabParameterActive).cabPartList(id1).posYprop + cabParameterList(cabParameterActive).cabPartList(id1).lengthYprop
            Dim posX1 As Double = posXF - cabParameterList(cabParameterActive).cabPartList(id1).lengthXprop
            If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idRightprop
                    ' For side parts the host must contain posY1 in its Y range and the drilling
                    ' height in its Z range.
                    If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posY1 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posY1 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posZprop <= posZ1 And cabParameterList(cabParameterActive).cabPartList(id2).posZprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthZprop >= posZ1 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            ' The drilling axis runs along +X by 0.3 from posX1, at drillY in front of the rear
            ' edge.
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posX1, posY1 - drillY, posZ1 + drillX, posX1 + drillThaX, posY1 - drillY, posZ1 + drillX, drillZ, drillThaX, text1, 1001))

            If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idRightprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posY1 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posY1 Then
                        ' The second lookup tests the height posZ1 + lengthF, using the
                        ' overwritten lengthF.
                        If cabParameterList(cabParameterActive).cabPartList(id2).posZprop <= posZ1 + lengthF And cabParameterList(cabParameterActive).cabPartList(id2).posZprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthZprop >= posZ1 + lengthF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posX1, posY1 - drillY, posZ1 + lengthF - drillX, posX1 + drillThaX, posY1 - drillY, posZ1 + lengthF - drillX, drillZ, drillThaX, text1, 1001))
            ' Both right-side placements write into slot 8.
            dH1 = 8
        ElseIf directionF.Z = -1 And cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 0 Then
            widthClip = widthClipR
            lengthClip = lengthClipR

            entity2D.Rotate(-Math.PI / 2, New Vector3D(1, 0, 0))
            entity2D.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))

            entity2D.Translate(New Vector3D(0, 0, lengthClip))

            Dim posZ1 As Double = blind + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)).lengthZprop + widthClip / 2

            entity2D.Translate(New Vector3D(0, 0, posZ1))
            posZ1 = posZ1 + posZF

            lengthF = lengthClip - drillX
            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idRightprop(0)
            ' posY1 is the front edge (posYprop) here, not the rear edge as in Z = 1.
            Dim posY1 As Double = cabParameterList(cabParameterActive).cabPartList(id1).posYprop
            Dim posX1 As Double = posXF - cabParameterList(cabParameterActive).cabPartList(id1).lengthXprop
            If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idRightprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posY1 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posY1 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posZprop <= posZ1 And cabParameterList(cabParameterActive).cabPartList(id2).posZprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthZprop >= posZ1 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posX1, posY1 + drillY, posZ1 + drillX, posX1 + drillThaX, posY1 + drillY, posZ1 + drillX, drillZ, drillThaX, text1, 1001))

            If cabParameterList(cabParameterActive).cabAreaList(0).idRightprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idRightprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posY1 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posY1 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posZprop <= posZ1 + lengthF And cabParameterList(cabParameterActive).cabPartList(id2).posZprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthZprop >= posZ1 + lengthF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posX1, posY1 + drillY, posZ1 + lengthF - drillX, posX1 + drillThaX, posY1 + drillY, posZ1 + lengthF - drillX, drillZ, drillThaX, text1, 1001))
            dH1 = 8
        ElseIf directionF.Z = 2 And cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 0 Then
            widthClip = widthClipR
            lengthClip = lengthClipR

            entity2D.Rotate(-Math.PI / 2, New Vector3D(1, 0, 0))
            entity2D.Rotate(-Math.PI / 2, New Vector3D(0, 0, 1))

            entity2D.Translate(New Vector3D(0, 0, lengthClip))

            Dim posZ1 As Double = blind + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)).lengthZprop + widthClip / 2
            entity2D.Translate(New Vector3D(0, 0, posZ1))
            posZ1 = posZ1 + posZF

            lengthF = lengthClip - drillX
            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop(0)
            ' As in Z = 1, posY1 is the rear edge of the first left part.
            Dim posY1 As Double = cabParameterList(cabParameterActive).cabPartList(id1).posYprop + cabParameterList(cabParameterActive).cabPartList(id1).lengthYprop
            Dim posX1 As Double = posXF + cabParameterList(cabParameterActive).cabPartList(id1).lengthXprop
            If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posY1 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posY1 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posZprop <= posZ1 And cabParameterList(cabParameterActive).cabPartList(id2).posZprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthZprop >= posZ1 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posX1, posY1 - drillY, posZ1 + drillX, posX1 - drillThaX, posY1 - drillY, posZ1 + drillX, drillZ, drillThaX, text1, 1000))

            If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posY1 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posY1 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posZprop <= posZ1 + lengthF And cabParameterList(cabParameterActive).cabPartList(id2).posZprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthZprop >= posZ1 + lengthF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posX1, posY1 - drillY, posZ1 + lengthF - drillX, posX1 - drillThaX, posY1 - drillY, posZ1 + lengthF - drillX, drillZ, drillThaX, text1, 1000))

            ' Both left-side placements write into slot 14.
            dH1 = 14
        ElseIf directionF.Z = -2 And cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 0 Then
            widthClip = widthClipR
            lengthClip = lengthClipR

            entity2D.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
            entity2D.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))

            Dim posZ1 As Double = blind + cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(0).idBottomprop(0)).lengthZprop + widthClip / 2
            entity2D.Translate(New Vector3D(0, 0, posZ1))
            posZ1 = posZ1 + posZF

            lengthF = lengthClip - drillX
            id1 = cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop(0)
            Dim posY1 As Double = cabParameterList(cabParameterActive).cabPartList(id1).posYprop
            Dim posX1 As Double = posXF + cabParameterList(cabParameterActive).cabPartList(id1).lengthXprop
            If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posY1 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posY1 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posZprop <= posZ1 And cabParameterList(cabParameterActive).cabPartList(id2).posZprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthZprop >= posZ1 Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posX1, posY1 + drillY, posZ1 + drillX, posX1 - drillThaX, posY1 + drillY, posZ1 + drillX, drillZ, drillThaX, text1, 1000))

            If cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop.Count > 1 Then
                For Each id2 As Integer In cabParameterList(cabParameterActive).cabAreaList(0).idLeftprop
                    If cabParameterList(cabParameterActive).cabPartList(id2).posYprop <= posY1 And cabParameterList(cabParameterActive).cabPartList(id2).posYprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthYprop >= posY1 Then
                        If cabParameterList(cabParameterActive).cabPartList(id2).posZprop <= posZ1 + lengthF And cabParameterList(cabParameterActive).cabPartList(id2).posZprop + cabParameterList(cabParameterActive).cabPartList(id2).lengthZprop >= posZ1 + lengthF Then
                            id1 = id2
                        End If
                    End If
                Next
            End If
            cabParameterList(cabParameterActive).cabPartList(id1).partDrillings.Add(New cabParts.Drilling(posX1, posY1 + drillY, posZ1 + lengthF - drillX, posX1 - drillThaX, posY1 + drillY, posZ1 + lengthF - drillX, drillZ, drillThaX, text1, 1000))

            dH1 = 14
        End If


        ' Every branch placed the profile relative to the origin, so one translation moves it to
        ' the anchor.
        entity2D.Translate(New Vector3D(posXF, posYF, posZF))
        ' The region is extruded by −lengthClip along its plane normal into a mesh, so the
        ' rotations above decide which axis the body runs along. The Z branches use the length
        ' from the R rounding.
        mesh1 = entity2D.ExtrudeAsMesh(-lengthClip, 1, mat)

        ' The mesh is still added and measured below when hidden, so its bounding box still feeds
        ' drawPart.
        If startBox = True Then
            If openFront = True Then
                mesh1.Visible = False
            End If
        End If

        ' The mesh goes to layer 0 in a fixed colour.
        TelteDex2017.Model1.Entities.Add(mesh1, 0, Color.LightSlateGray)

        ' The label text is taken now, so a rescale below does not change the length code in the
        ' parts list.
        Dim st2 As String = lengthClip.ToString

        ' For top parts placed along X with these two clip names, the length is rounded again.
        ' This time half the leftover and depthStrip are taken off lengthF, which was not
        ' overwritten on this path.
        If (directionF.X = 2 Or directionF.X = -2) And (nameBoxClip = "FastClip" Or nameBoxClip = "Z-Clip") Then

            ' Example: lengthF = 600 and widthClip = 105 give Int((600 − 52.5 − 160 + 5) / 100) =
            ' 3, and 3 × 100 − 5 = 295, instead of 495.
            lengthClip = Int((lengthF - widthClip / 2 - depthStrip + 5) / 100.0#) * 100.0# - 5

            ' The mesh is scaled only along X, about the middle of its X extent, so it shrinks
            ' toward its centre. The drillings already recorded keep their positions from the
            ' original length.
            If mesh1.BoxSize.X <> lengthClip Then
                ' Example: scaling 495 to 295 uses the factor 295 / 495 in X and 1 in Y and Z.
                mesh1.Scale(New Point3D(mesh1.BoxMin.X + mesh1.BoxSize.X / 2, mesh1.BoxMin.Y, mesh1.BoxMin.Z), lengthClip / mesh1.BoxSize.X, 1, 1)
            End If

        End If

        ' Lengths of one to three characters are padded with zeros to four characters, for example
        ' 495 becomes "0495" and 95 becomes "0095". Longer strings are left unchanged.
        If st2.Length = 1 Then
            st2 = "000" & st2
        ElseIf st2.Length = 2 Then
            st2 = "00" & st2
        ElseIf st2.Length = 3 Then
            st2 = "0" & st2
        End If

        ' The prefix depends on whether the total thickness of part type 7 is 15. Example:
        ' thickness 12 and length 495 give "CB-12-0495", otherwise "A-CB-12-0495".
        If cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes = 15 And dH1 > 0 Then
            ' The label goes to id1, which is the host of the second drilling.
            cabParameterList(cabParameterActive).cabPartList(id1).partListArray(dH1) = "CB-" & cabParameterList(cabParameterActive).partType(7).partTypeThickness.ToString & "-" & st2
        ElseIf dH1 > 0 Then
            cabParameterList(cabParameterActive).cabPartList(id1).partListArray(dH1) = "A-CB-" & cabParameterList(cabParameterActive).partType(7).partTypeThickness.ToString & "-" & st2
        End If

        ' The mesh's bounding box, after any rescale, is passed on together with nameProfileBox.
        ' The remaining arguments are fixed values.
        drawPart(mesh1.BoxMin.X, mesh1.BoxMin.Y, mesh1.BoxMin.Z, mesh1.BoxSize.X, mesh1.BoxSize.Y, mesh1.BoxSize.Z, 0, nameProfileBox, "XY", 0, "", 0, 0, 0, 0, 0, 0)
        ' This hides whichever entity is last in the model's collection once drawPart returns.
        TelteDex2017.Model1.Entities.Last.Visible = False

    End Sub

End Module
