' Derives, for one part, the bottom and top outlines that remain once each side of its closed
' outline is moved inward by its own edge value, and stores them in partPolygonNoEdgesBottom and
' partPolygonNoEdgesTop. calcPolygonNoEdges first brings both outlines into counterclockwise order
' and, when the first side is short, moves the start to a vertex on x = 0. It then reads four side
' values from partListArray and remaps them by part name, orientation, handle text, arcs and the
' CNC premill settings in the INI file. Next it walks the bottom and top outlines in lockstep,
' calling calcOffsetEdges once per vertex with that vertex, its two neighbours and the thicknesses
' of the incoming and outgoing sides. Part-specific corrections run last on the finished lists;
' both outlines need the same vertex count, with the last entry repeating the first.
Imports devDept.Geometry

Partial Module cabMath
    ''' <summary>
    ''' The results go only into the two NoEdges lists, which are cleared before filling. The
    ''' winding, rotation and side-letter steps act on the lists and vertices read from partIn, and
    ''' partHasArc is set when an arc vertex is found.
    ''' </summary>
    Public Sub calcPolygonNoEdges(ByVal partIn As cabParts)
        Dim polygonBottomLower As List(Of vec3DTC) = partIn.partPolygonBottom
        Dim polygonTopLower As List(Of vec3DTC) = partIn.partPolygonTop

        ' Winding is tested on the bottom outline only, and the top is reversed along with it so
        ' both keep matching vertex order. calcOffsetEdges needs counterclockwise order to place
        ' its points on the interior side.
        If polygonIsCCW(polygonBottomLower) = False Then
            polygonBottomLower.Reverse()
            polygonTopLower.Reverse()
        End If

        ' The length of the first bottom side decides whether the start vertex moves: under 50
        ' triggers the rotation below. Example: (0,0) to (30,40) is exactly 50 and is not rotated,
        ' while (0,0) to (30,39) is about 49.2 and is.
        Dim fX As Double = Math.Abs(polygonBottomLower.Item(1).x - polygonBottomLower.Item(0).x)
        Dim fY As Double = Math.Abs(polygonBottomLower.Item(1).y - polygonBottomLower.Item(0).y)

        Dim distP1P2 = Math.Sqrt((fX * fX) + (fY * fY))

        Dim plCount As Integer = polygonBottomLower.Count
        Dim plNr As Integer = 0

        If distP1P2 < 50 Then
            ' Both lists rotate in lockstep and stop once the first bottom vertex has x exactly 0.
            ' plNr caps the loop at Count passes when no vertex lies on x = 0.
            Do Until polygonBottomLower.Item(0).x = 0 Or plNr >= plCount
                rotateVerticesInPolylineCCW(polygonBottomLower)
                rotateVerticesInPolylineCCW(polygonTopLower)
                plNr += 1
            Loop
        End If


        Dim tempVecBottomDim1 As vec3DTC
        Dim tempVecBottomDim2 As vec3DTC
        Dim tempVecBottomDim3 As vec3DTC
        Dim tempVecBottomDim4 As vec3DTC

        ' Sentinel start values for the running bounds, replaced by the first real coordinate
        ' inside ±99999. maxY is read inside the loop to detect points on the highest line reached
        ' so far.
        Dim minX As Double = 99999
        Dim minY As Double = 99999
        Dim maxX As Double = -99999
        Dim maxY As Double = -99999

        'cabEdges
        Dim edgeThicknessPrevious As Double = 2
        ' These start at 2, but the first loop pass assigns all three before they are used.
        Dim edgeThicknessNow As Double = 2
        Dim edgeThicknessNext As Double = 2

        ' The four side values come from columns 7, 10, 13 and 16. Commas become points because
        ' Val always reads a period as the decimal separator and stops at the first other
        ' character: "1,5" would give 1, but "1.5" gives 1.5. Text without a leading number yields
        ' 0.
        Dim edgeMillingIZ As Double = Val(Replace(partIn.partListArray(7), ",", "."))  'strang, kante, thema, hand
        Dim edgeMillingIIZ As Double = Val(Replace(partIn.partListArray(13), ",", "."))
        Dim edgeMillingZV As Double = Val(Replace(partIn.partListArray(10), ",", "."))
        Dim edgeMillingZH As Double = Val(Replace(partIn.partListArray(16), ",", "."))

        ' These copies keep the raw column values and are untouched by the remapping, handle, arc
        ' and premill steps below. edgeMillingIZStrang is what the arc correction uses to raise
        ' bottom segments.
        Dim edgeMillingIZStrang As Double = Val(Replace(partIn.partListArray(7), ",", "."))  'strang, kante, thema, reverse
        Dim edgeMillingIIZStrang As Double = Val(Replace(partIn.partListArray(13), ",", "."))
        Dim edgeMillingZVStrang As Double = Val(Replace(partIn.partListArray(10), ",", "."))
        Dim edgeMillingZHStrang As Double = Val(Replace(partIn.partListArray(16), ",", "."))


        ' Drawer fronts map the columns differently: 7 to ZH, 13 to ZV, 10 to IZ and 16 to IIZ.
        ' The two drawer-front branches apply the same mapping and handle rules whatever
        ' partGrainRotated is.
        If partIn.partGrainRotated = True And partIn.partName = nameDrawerFront Then 'drehen der Kanten für reverse
            edgeMillingZH = Val(Replace(partIn.partListArray(7), ",", "."))
            edgeMillingZV = Val(Replace(partIn.partListArray(13), ",", "."))
            edgeMillingIZ = Val(Replace(partIn.partListArray(10), ",", "."))
            edgeMillingIIZ = Val(Replace(partIn.partListArray(16), ",", "."))

            ' Each thickness column pairs with the column just before it (6 with 7, 12 with 13, 9
            ' with 10, 15 with 16). When that text contains nameHandle, ignoring case, the side
            ' fed by the paired column becomes 0.
            If partIn.partListArray(6).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingZH = 0
            End If
            If partIn.partListArray(12).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingZV = 0
            End If
            If partIn.partListArray(9).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingIZ = 0
            End If
            If partIn.partListArray(15).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingIIZ = 0
            End If
        ElseIf partIn.partName = nameDrawerFront Then 'drehen der Kanten für gleiche Strangrichtung aber Reverse bearbeitet = Schubl. Front
            edgeMillingZH = Val(Replace(partIn.partListArray(7), ",", "."))
            edgeMillingZV = Val(Replace(partIn.partListArray(13), ",", "."))
            edgeMillingIZ = Val(Replace(partIn.partListArray(10), ",", "."))
            edgeMillingIIZ = Val(Replace(partIn.partListArray(16), ",", "."))


            'wenn Griffloch vorhanden = keine Fräsung vor-- eigescrhlossen um 180grad gedrehtes Teil.!!!
            If partIn.partListArray(6).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingZH = 0
            End If
            If partIn.partListArray(12).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingZV = 0
            End If
            If partIn.partListArray(9).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingIZ = 0
            End If
            If partIn.partListArray(15).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingIIZ = 0
            End If

        Else
            'wenn Griffloch vorhanden = keine Fräsung vor-- eigescrhlossen um 180grad gedrehtes Teil.!!!
            If partIn.partListArray(6).ToUpper.Contains(nameHandle.ToUpper) Then
                ' The default mapping keeps the columns as read (7 to IZ, 13 to IIZ, 10 to ZV, 16
                ' to ZH), so the handle text in column 6 zeros IZ, 12 zeros IIZ, 9 zeros ZV and 15
                ' zeros ZH.
                edgeMillingIZ = 0
            End If
            If partIn.partListArray(12).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingIIZ = 0
            End If
            If partIn.partListArray(9).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingZV = 0
            End If
            If partIn.partListArray(15).ToUpper.Contains(nameHandle.ToUpper) Then
                edgeMillingZH = 0
            End If

        End If

        'geändertes Mapping bei x123 

        If partIn.partOrientation = "XZ" And (partIn.partName = nameSockel Or partIn.partName = nameRW Or partIn.partName = nameRail) Then

            ' For XZ plinths, RW parts and rails the sides swap in pairs, IZ with ZV and IIZ with
            ' ZH. Example: IZ=1, ZV=2, IIZ=3, ZH=4 become IZ=2, ZV=1, IIZ=4, ZH=3.
            Dim temp = edgeMillingIZ
            edgeMillingIZ = edgeMillingZV
            edgeMillingZV = temp

            temp = edgeMillingIIZ
            edgeMillingIIZ = edgeMillingZH
            edgeMillingZH = temp
        ElseIf partIn.partOrientation = "X123Y" And partIn.partName = nameRail Then
            ' X123Y rails use the same pairwise swap.
            Dim temp = edgeMillingIZ
            edgeMillingIZ = edgeMillingZV
            edgeMillingZV = temp

            temp = edgeMillingIIZ
            edgeMillingIIZ = edgeMillingZH
            edgeMillingZH = temp
        ElseIf partIn.partOrientation = "XZ" And (partIn.partName = nameSeiteRechts Or partIn.partName = nameSeiteLinks) And partIn.partNonRectangular <> 1 Then

            ' Rectangular XZ side panels instead rotate all four values one step. IZ takes ZV, ZV
            ' takes IIZ, IIZ takes ZH, and ZH takes the old IZ. With IZ, ZV, IIZ, ZH at 1, 2, 3,
            ' 4, the result is 2, 3, 4, 1.
            Dim temp = edgeMillingIZ
            edgeMillingIZ = edgeMillingZV
            edgeMillingZV = edgeMillingIIZ
            edgeMillingIIZ = edgeMillingZH
            edgeMillingZH = temp
        End If

        Dim arcExists = False
        Dim polygonBottomLowerCount As Integer = polygonBottomLower.Count - 1


        ' Any vertex of type 1 marks the part as having an arc and zeros all four sides. The
        ' vertex loop then leaves points in place, because calcOffsetEdges returns the vertex
        ' itself for two zero thicknesses, and the arc correction after the loop adds the inset
        ' instead.
        For id01 As Integer = 0 To polygonBottomLowerCount
            If polygonBottomLower.Item(id01).type = 1 Then 'arc
                arcExists = True
                partIn.partHasArc = True
                edgeMillingIZ = 0 'zeigen auf die bogenfräsung
                edgeMillingIIZ = 0
                edgeMillingZH = 0
                edgeMillingZV = 0
            End If
        Next id01

        Dim CNCwannenVR As Boolean = False
        If partIn.partFormatOnCNCCNC Then
            CNCwannenVR = True
        End If

        ' The premill amount from the CNC section applies only to parts formatted on the CNC; for
        ' all others it is forced to 0. With PremillEdge TRUE, a zero amount sends the part into
        ' the zeroing branch below.
        Dim offsetCNCKant As Double = Val(INI.Lesen("CNC", "KAMPremillMM", iniTelteDex))
        If CNCwannenVR = False Then
            offsetCNCKant = 0
        End If

        If UCase(INI.Lesen("CNC", "PremillEdge", iniTelteDex)) = "TRUE" And offsetCNCKant > 0 Then

            ' Only positive sides are reduced, so zero sides stay zero, and a side thinner than
            ' the premill amount turns negative. Example: IZ=2 with premill 0.5 gives 1.5.
            If edgeMillingIZ > 0 Then
                edgeMillingIZ = edgeMillingIZ - offsetCNCKant
            End If
            If edgeMillingIIZ > 0 Then
                edgeMillingIIZ = edgeMillingIIZ - offsetCNCKant
            End If
            If edgeMillingZH > 0 Then
                edgeMillingZH = edgeMillingZH - offsetCNCKant
            End If
            If edgeMillingZV > 0 Then
                edgeMillingZV = edgeMillingZV - offsetCNCKant
            End If
            ' For rotateOnCNC 11233 the reduced values rotate one step, the same way as for
            ' rectangular XZ side panels.
            If partIn.rotateOnCNC = 11233 Then
                Dim temp = edgeMillingIZ
                edgeMillingIZ = edgeMillingZV
                edgeMillingZV = edgeMillingIIZ
                edgeMillingIIZ = edgeMillingZH
                edgeMillingZH = temp
            End If
        ElseIf UCase(INI.Lesen("CNC", "PremillEdge", iniTelteDex)) = "TRUE" Then
            ' PremillEdge TRUE without a positive premill amount removes all four insets. For any
            ' other PremillEdge value the sides pass through unchanged.
            edgeMillingIZ = 0
            edgeMillingIIZ = 0
            edgeMillingZH = 0
            edgeMillingZV = 0
        End If

        If partIn.partName = nameSeiteInnenRechts Or partIn.partName = nameSeiteRechts Then
            partIn.partName = partIn.partName
        End If

        ' Closed rectangles of left and right Blende parts in XZ (five entries, the last repeating
        ' the first) get fixed side letters. The sides run v, r, h, l from vertex 0, and the fifth
        ' entry repeats the first letter.
        If (partIn.partName = nameBlendeLinks Or partIn.partName = nameBlendeRechts) And partIn.partOrientation = "XZ" And polygonBottomLower.Count = 5 Then
            polygonBottomLower(0).edgePosition = "v"
            polygonBottomLower(1).edgePosition = "r"
            polygonBottomLower(2).edgePosition = "h"
            polygonBottomLower(3).edgePosition = "l"
            polygonBottomLower(4).edgePosition = "v"
        ElseIf partIn.partName = nameDoorRight And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "1" And partIn.partOrientation = "XZ" And polygonBottomLower.Count = 5 AndAlso (partIn.partListArray(9).Contains(nameHandle) Or partIn.partListArray(15).Contains(nameHandle)) Then
            polygonBottomLower(0).edgePosition = "v"
            polygonBottomLower(1).edgePosition = "r"
            polygonBottomLower(2).edgePosition = "h"
            polygonBottomLower(3).edgePosition = "l"
            polygonBottomLower(4).edgePosition = "v"
        End If

        ' The loop stops at Count-2 because the last entry repeats the first. Each pass emits the
        ' inset point for vertex f01+1, and the first pass also emits vertex 0, so each output
        ' list ends with Count points.
        partIn.partPolygonNoEdgesBottom.Clear()
        partIn.partPolygonNoEdgesTop.Clear()
        For f01 As Integer = 0 To polygonBottomLower.Count - 2 'lastpoint -> equal to 0 -> start

            ' The first pass carries no state from earlier passes, so the side before vertex 0 is
            ' taken as ZH. Side letters map v to IZ, r to ZV, h to IIZ and l to ZH, with IZ for
            ' any other letter. A vertex's letter names the side leaving it toward the next
            ' vertex.
            If f01 = 0 Then 'ersten punkt vorher berechnen
                edgeThicknessPrevious = edgeMillingZH
                If polygonBottomLower(f01).edgePosition = "v" Then
                    edgeThicknessNow = edgeMillingIZ
                ElseIf polygonBottomLower(f01).edgePosition = "r" Then
                    edgeThicknessNow = edgeMillingZV
                ElseIf polygonBottomLower(f01).edgePosition = "h" Then
                    edgeThicknessNow = edgeMillingIIZ
                ElseIf polygonBottomLower(f01).edgePosition = "l" Then
                    edgeThicknessNow = edgeMillingZH
                Else
                    edgeThicknessNow = edgeMillingIZ
                End If

                If polygonBottomLower(f01 + 1).edgePosition = "v" Then
                    edgeThicknessNext = edgeMillingIZ
                ElseIf polygonBottomLower(f01 + 1).edgePosition = "r" Then
                    edgeThicknessNext = edgeMillingZV
                ElseIf polygonBottomLower(f01 + 1).edgePosition = "h" Then
                    edgeThicknessNext = edgeMillingIIZ
                ElseIf polygonBottomLower(f01 + 1).edgePosition = "l" Then
                    edgeThicknessNext = edgeMillingZH
                Else
                    edgeThicknessNext = edgeMillingIZ
                End If

                ' Vertex 0's previous neighbour is Count-2, the last distinct vertex, since
                ' Count-1 duplicates vertex 0. calcOffsetEdges takes the previous neighbour first,
                ' then the next, and the incoming side's thickness before the outgoing one.
                ' Reading f01+2 needs at least three entries.
                tempVecBottomDim1 = calcOffsetEdges(polygonBottomLower.Item(f01).x, polygonBottomLower.Item(f01).y, polygonBottomLower.Item(polygonBottomLower.Count - 2).x, polygonBottomLower.Item(polygonBottomLower.Count - 2).y, polygonBottomLower.Item(f01 + 1).x, polygonBottomLower.Item(f01 + 1).y, edgeThicknessPrevious, edgeThicknessNow)
                tempVecBottomDim2 = calcOffsetEdges(polygonBottomLower.Item(f01 + 1).x, polygonBottomLower.Item(f01 + 1).y, polygonBottomLower.Item(f01).x, polygonBottomLower.Item(f01).y, polygonBottomLower.Item(f01 + 2).x, polygonBottomLower.Item(f01 + 2).y, edgeThicknessNow, edgeThicknessNext)

                ' If vertex 1's inset drops to y≈0 while vertex 0 sits exactly edgeThicknessNow
                ' high, vertex 1 is lifted to that height. This keeps the first side parallel at
                ' the full inset.
                If Math.Round(tempVecBottomDim2.y, 2) = 0 And tempVecBottomDim1.y = edgeThicknessNow And edgeThicknessNow <> 0 Then
                    tempVecBottomDim2.y = edgeThicknessNow
                End If

                ' Each inset point takes over the source vertex's side letter, edge name,
                ' thickness, arc data and radius, so later code still knows which side and arc a
                ' point belongs to.
                tempVecBottomDim1.edgePosition = polygonBottomLower(f01).edgePosition
                tempVecBottomDim2.edgePosition = polygonBottomLower(f01 + 1).edgePosition
                tempVecBottomDim1.edgeName = polygonBottomLower(f01).edgeName
                tempVecBottomDim2.edgeName = polygonBottomLower(f01 + 1).edgeName
                tempVecBottomDim1.edgeThickness = polygonBottomLower(f01).edgeThickness
                tempVecBottomDim2.edgeThickness = polygonBottomLower(f01 + 1).edgeThickness

                tempVecBottomDim1.arctype = polygonBottomLower(f01).arctype
                tempVecBottomDim2.arctype = polygonBottomLower(f01 + 1).arctype
                tempVecBottomDim1.type = polygonBottomLower(f01).type
                tempVecBottomDim2.type = polygonBottomLower(f01 + 1).type
                tempVecBottomDim1.r = polygonBottomLower(f01).r
                tempVecBottomDim2.r = polygonBottomLower(f01 + 1).r

                ' The top outline is offset with the same thicknesses at the same indices, so it
                ' must be ordered and rotated like the bottom. Apart from edgePosition, its
                ' attributes are copied from the bottom vertices.
                tempVecBottomDim3 = calcOffsetEdges(polygonTopLower.Item(f01).x, polygonTopLower.Item(f01).y, polygonTopLower.Item(polygonTopLower.Count - 2).x, polygonTopLower.Item(polygonTopLower.Count - 2).y, polygonTopLower.Item(f01 + 1).x, polygonTopLower.Item(f01 + 1).y, edgeThicknessPrevious, edgeThicknessNow)
                tempVecBottomDim4 = calcOffsetEdges(polygonTopLower.Item(f01 + 1).x, polygonTopLower.Item(f01 + 1).y, polygonTopLower.Item(f01).x, polygonTopLower.Item(f01).y, polygonTopLower.Item(f01 + 2).x, polygonTopLower.Item(f01 + 2).y, edgeThicknessNow, edgeThicknessNext)
                If Math.Round(tempVecBottomDim4.y, 2) = 0 And tempVecBottomDim3.y = edgeThicknessNow And edgeThicknessNow <> 0 Then
                    tempVecBottomDim4.y = edgeThicknessNow
                End If
                tempVecBottomDim3.edgePosition = polygonTopLower(f01).edgePosition
                tempVecBottomDim4.edgePosition = polygonTopLower(f01 + 1).edgePosition
                tempVecBottomDim3.edgeName = polygonBottomLower(f01).edgeName
                tempVecBottomDim4.edgeName = polygonBottomLower(f01 + 1).edgeName
                tempVecBottomDim3.edgeThickness = polygonBottomLower(f01).edgeThickness
                tempVecBottomDim4.edgeThickness = polygonBottomLower(f01 + 1).edgeThickness

                tempVecBottomDim3.arctype = polygonBottomLower(f01).arctype
                tempVecBottomDim4.arctype = polygonBottomLower(f01 + 1).arctype
                tempVecBottomDim3.type = polygonBottomLower(f01).type
                tempVecBottomDim4.type = polygonBottomLower(f01 + 1).type
                tempVecBottomDim3.r = polygonBottomLower(f01).r
                tempVecBottomDim4.r = polygonBottomLower(f01 + 1).r
            Else
                ' Later passes reuse edgeThicknessNow and the previous points carried over from
                ' the pass before, and only look up the outgoing thickness of vertex f01+1.
                If polygonBottomLower(f01 + 1).edgePosition = "v" Then
                    edgeThicknessNext = edgeMillingIZ
                ElseIf polygonBottomLower(f01 + 1).edgePosition = "r" Then
                    edgeThicknessNext = edgeMillingZV
                ElseIf polygonBottomLower(f01 + 1).edgePosition = "h" Then
                    edgeThicknessNext = edgeMillingIIZ
                ElseIf polygonBottomLower(f01 + 1).edgePosition = "l" Then
                    edgeThicknessNext = edgeMillingZH
                Else
                    edgeThicknessNext = edgeMillingIZ
                End If
                'For more than a fries
                If f01 = polygonBottomLower.Count - 2 Then
                    ' On the last pass, vertex f01+1 is the closing duplicate of vertex 0, so its
                    ' next neighbour is vertex 1; f01+2 would be past the end. This recomputes
                    ' vertex 0 with the last side's thickness instead of ZH, which is why the
                    ' first point is later overwritten from the last.
                    tempVecBottomDim2 = calcOffsetEdges(polygonBottomLower.Item(f01 + 1).x, polygonBottomLower.Item(f01 + 1).y, polygonBottomLower.Item(f01).x, polygonBottomLower.Item(f01).y, polygonBottomLower.Item(1).x, polygonBottomLower.Item(1).y, edgeThicknessNow, edgeThicknessNext)
                    tempVecBottomDim4 = calcOffsetEdges(polygonTopLower.Item(f01 + 1).x, polygonTopLower.Item(f01 + 1).y, polygonTopLower.Item(f01).x, polygonTopLower.Item(f01).y, polygonTopLower.Item(1).x, polygonTopLower.Item(1).y, edgeThicknessNow, edgeThicknessNext)
                Else
                    tempVecBottomDim2 = calcOffsetEdges(polygonBottomLower.Item(f01 + 1).x, polygonBottomLower.Item(f01 + 1).y, polygonBottomLower.Item(f01).x, polygonBottomLower.Item(f01).y, polygonBottomLower.Item(f01 + 2).x, polygonBottomLower.Item(f01 + 2).y, edgeThicknessNow, edgeThicknessNext)
                    tempVecBottomDim4 = calcOffsetEdges(polygonTopLower.Item(f01 + 1).x, polygonTopLower.Item(f01 + 1).y, polygonTopLower.Item(f01).x, polygonTopLower.Item(f01).y, polygonTopLower.Item(f01 + 2).x, polygonTopLower.Item(f01 + 2).y, edgeThicknessNow, edgeThicknessNext)
                End If
                ' For non-rectangular parts, a point landing on y = 0 while IZ is positive and ZH
                ' is zero moves up to IZ on both outlines. This needs at least one of the three
                ' thicknesses in play to be positive.
                If edgeMillingIZ > 0 And edgeMillingZH = 0 And tempVecBottomDim2.y = 0 And partIn.partNonRectangular = 1 And (edgeThicknessPrevious > 0 Or edgeThicknessNow > 0 Or edgeThicknessNext > 0) Then
                    tempVecBottomDim2.y = edgeMillingIZ
                    tempVecBottomDim4.y = edgeMillingIZ
                End If

                ' A point whose y rounds to the full partWidth is pulled down by the thickness
                ' when that thickness is non-zero and equal on both sides of it. Example: width
                ' 600, thickness 2 turns y 600 into 598.
                If Math.Round(tempVecBottomDim2.y, 2) = partIn.partWidth And edgeThicknessNext = edgeThicknessNow And edgeThicknessNow <> 0 Then

                    tempVecBottomDim2.y = partIn.partWidth - edgeThicknessNow
                    tempVecBottomDim4.y = partIn.partWidth - edgeThicknessNow

                End If

                tempVecBottomDim2.edgePosition = polygonBottomLower(f01 + 1).edgePosition
                tempVecBottomDim4.edgePosition = polygonBottomLower(f01 + 1).edgePosition

                tempVecBottomDim2.edgePosition = polygonBottomLower(f01 + 1).edgePosition
                tempVecBottomDim4.edgePosition = polygonBottomLower(f01 + 1).edgePosition

                tempVecBottomDim2.edgeName = polygonBottomLower(f01 + 1).edgeName
                tempVecBottomDim4.edgeName = polygonBottomLower(f01 + 1).edgeName

                tempVecBottomDim2.edgeThickness = polygonBottomLower(f01 + 1).edgeThickness
                tempVecBottomDim4.edgeThickness = polygonBottomLower(f01 + 1).edgeThickness

                tempVecBottomDim2.arctype = polygonBottomLower(f01 + 1).arctype
                tempVecBottomDim4.arctype = polygonBottomLower(f01 + 1).arctype
                tempVecBottomDim2.type = polygonBottomLower(f01 + 1).type
                tempVecBottomDim4.type = polygonBottomLower(f01 + 1).type
                tempVecBottomDim2.r = polygonBottomLower(f01 + 1).r
                tempVecBottomDim4.r = polygonBottomLower(f01 + 1).r
            End If

            ' Running bounds over this pass's four points. After the first pass, Dim1 and Dim3
            ' hold the previous pass's points, so counting them again changes nothing.
            If tempVecBottomDim1.x < minX Then minX = tempVecBottomDim1.x
            If tempVecBottomDim2.x < minX Then minX = tempVecBottomDim2.x
            If tempVecBottomDim3.x < minX Then minX = tempVecBottomDim3.x
            If tempVecBottomDim4.x < minX Then minX = tempVecBottomDim4.x

            If tempVecBottomDim1.x > maxX Then maxX = tempVecBottomDim1.x
            If tempVecBottomDim2.x > maxX Then maxX = tempVecBottomDim2.x
            If tempVecBottomDim3.x > maxX Then maxX = tempVecBottomDim3.x
            If tempVecBottomDim4.x > maxX Then maxX = tempVecBottomDim4.x

            If tempVecBottomDim1.y < minY Then minY = tempVecBottomDim1.y
            If tempVecBottomDim2.y < minY Then minY = tempVecBottomDim2.y
            If tempVecBottomDim3.y < minY Then minY = tempVecBottomDim3.y
            If tempVecBottomDim4.y < minY Then minY = tempVecBottomDim4.y

            If tempVecBottomDim1.y > maxY Then maxY = tempVecBottomDim1.y
            If tempVecBottomDim2.y > maxY Then maxY = tempVecBottomDim2.y
            If tempVecBottomDim3.y > maxY Then maxY = tempVecBottomDim3.y
            If tempVecBottomDim4.y > maxY Then maxY = tempVecBottomDim4.y
            'Rounding to 4 is necessary for KerfPoints
            If f01 = 0 Then
                ' The first inset point of each outline is added once, ahead of vertex 1's point,
                ' so output index i matches source vertex i.
                tempVecBottomDim1.x = Math.Round(tempVecBottomDim1.x, 4)
                tempVecBottomDim1.y = Math.Round(tempVecBottomDim1.y, 4)
                tempVecBottomDim1.z = Math.Round(tempVecBottomDim1.z, 4)
                tempVecBottomDim3.x = Math.Round(tempVecBottomDim3.x, 4)
                tempVecBottomDim3.y = Math.Round(tempVecBottomDim3.y, 4)
                tempVecBottomDim3.z = Math.Round(tempVecBottomDim3.z, 4)
                partIn.partPolygonNoEdgesBottom.Add(tempVecBottomDim1)
                partIn.partPolygonNoEdgesTop.Add(tempVecBottomDim3)
            End If

            tempVecBottomDim2.x = Math.Round(tempVecBottomDim2.x, 4)
            tempVecBottomDim2.y = Math.Round(tempVecBottomDim2.y, 4)
            tempVecBottomDim2.z = Math.Round(tempVecBottomDim2.z, 4)
            tempVecBottomDim4.x = Math.Round(tempVecBottomDim4.x, 4)
            tempVecBottomDim4.y = Math.Round(tempVecBottomDim4.y, 4)
            tempVecBottomDim4.z = Math.Round(tempVecBottomDim4.z, 4)

            ' For non-rectangular parts, a point on the highest y reached so far, on both
            ' outlines, is lowered by the inset when all thicknesses involved are equal and
            ' positive, unless it already sits at lengthYprop minus that thickness.
            ' edgeThicknessPrevious is set only in the first pass, so here it always equals
            ' edgeMillingZH. Example: maxY 400, thickness 2, lengthYprop 400: 400 is not 398, so y
            ' becomes 398.
            If tempVecBottomDim2.y = maxY And maxY > edgeThicknessNext And tempVecBottomDim4.y = maxY And edgeThicknessPrevious = edgeThicknessNow And edgeThicknessNow = edgeThicknessNext And edgeThicknessNext > 0 And partIn.partNonRectangular = 1 Then
                If tempVecBottomDim2.y <> partIn.lengthYprop - (edgeThicknessNext) Then
                    tempVecBottomDim2.y = tempVecBottomDim2.y - edgeThicknessNow
                    tempVecBottomDim4.y = tempVecBottomDim4.y - edgeThicknessNow
                End If
            End If

            partIn.partPolygonNoEdgesBottom.Add(tempVecBottomDim2)
            partIn.partPolygonNoEdgesTop.Add(tempVecBottomDim4)
            ' Except on the final pass, vertex f01+1's outgoing side becomes the incoming side for
            ' the next vertex, and the current points become the previous ones. This lookup has no
            ' Else, so an unknown letter keeps the previous thickness.
            If f01 < polygonBottomLower.Count - 2 Then
                If polygonBottomLower(f01 + 1).edgePosition = "v" Then
                    edgeThicknessNow = edgeMillingIZ
                ElseIf polygonBottomLower(f01 + 1).edgePosition = "r" Then
                    edgeThicknessNow = edgeMillingZV
                ElseIf polygonBottomLower(f01 + 1).edgePosition = "h" Then
                    edgeThicknessNow = edgeMillingIIZ
                ElseIf polygonBottomLower(f01 + 1).edgePosition = "l" Then
                    edgeThicknessNow = edgeMillingZH
                End If
                tempVecBottomDim1 = tempVecBottomDim2
                tempVecBottomDim3 = tempVecBottomDim4
            End If
        Next

        ' If a non-rectangular outline starts on y = 0 but its last point ended higher, the last
        ' point of both outlines goes back to y = 0. This runs before the first point is copied
        ' from the last, so both ends stay on the base line.
        If partIn.partNonRectangular = 1 And partIn.partPolygonNoEdgesBottom(0).y = 0 And partIn.partPolygonNoEdgesBottom.Last.y > 0 Then
            partIn.partPolygonNoEdgesBottom.Last.y = 0
            partIn.partPolygonNoEdgesTop.Last.y = 0
        End If

        If arcExists = True Then 'if arc exists trunccachfunctions are not working
            ' Each pair of consecutive bottom points both on y = 0 is raised by the raw column-7
            ' value on both outlines. The test reads values already shifted, so when that value is
            ' positive, a point raised as the second of one pair no longer counts as the first of
            ' the next pair.
            For f01 As Integer = 0 To partIn.partPolygonNoEdgesBottom.Count - 2
                If partIn.partPolygonNoEdgesBottom(f01).y = 0 And partIn.partPolygonNoEdgesBottom(f01 + 1).y = 0 Then
                    partIn.partPolygonNoEdgesBottom(f01).y = partIn.partPolygonNoEdgesBottom(f01).y + edgeMillingIZStrang
                    partIn.partPolygonNoEdgesTop(f01).y = partIn.partPolygonNoEdgesTop(f01).y + edgeMillingIZStrang
                    partIn.partPolygonNoEdgesBottom(f01 + 1).y = partIn.partPolygonNoEdgesBottom(f01 + 1).y + edgeMillingIZStrang
                    partIn.partPolygonNoEdgesTop(f01 + 1).y = partIn.partPolygonNoEdgesTop(f01 + 1).y + edgeMillingIZStrang
                End If
            Next
        End If

        ' The first point takes the last point's x and y on both outlines, with z left as it is.
        ' Each polygon then closes exactly on the coordinates computed for the closing vertex.
        partIn.partPolygonNoEdgesBottom(0).x = partIn.partPolygonNoEdgesBottom.Last.x
        partIn.partPolygonNoEdgesBottom(0).y = partIn.partPolygonNoEdgesBottom.Last.y

        partIn.partPolygonNoEdgesTop(0).x = partIn.partPolygonNoEdgesTop.Last.x
        partIn.partPolygonNoEdgesTop(0).y = partIn.partPolygonNoEdgesTop.Last.y


        ' For XZ plinths and RW parts with no ZV inset but a ZH inset, every bottom point shifts
        ' by ZV minus ZH, which is down by ZH since ZV is 0. The top outline is not shifted. RW
        ' parts that match here never reach the next branch.
        If partIn.partOrientation = "XZ" And (partIn.partName = nameSockel Or partIn.partName = nameRW) And edgeMillingZV = 0 And edgeMillingZH <> 0 Then

            For Each itm In partIn.partPolygonNoEdgesBottom
                itm.y = itm.y - edgeMillingZH + edgeMillingZV
            Next

        ElseIf partIn.partOrientation = "XZ" And (partIn.partName = nameDrawerBack Or partIn.partName = nameRW) And edgeMillingZH = 0 And edgeMillingZV <> 0 Then

            ' The mirror case for drawer backs and RW parts with only a ZV inset moves every
            ' bottom point down by ZV.
            For Each itm In partIn.partPolygonNoEdgesBottom
                itm.y = itm.y - edgeMillingZV + edgeMillingZH
            Next

        ElseIf partIn.partOrientation = "XZ" And partIn.partName = nameBlendeOben And edgeMillingIIZ = 0 And edgeMillingIZ <> 0 Then

            ' For top Blende parts in XZ with IZ but no IIZ, bottom points on y = 0 rise by IZ,
            ' and points at x = partLength minus IZ are pushed out to partLength. Both tests
            ' compare the rounded coordinates exactly. Example: length 800, IZ 2 turns x 798 into
            ' 800.
            For Each itm In partIn.partPolygonNoEdgesBottom
                If itm.y = 0 Then
                    itm.y = itm.y + edgeMillingIZ
                End If
                If itm.x = partIn.partLength - edgeMillingIZ Then
                    itm.x = itm.x + edgeMillingIZ
                End If
            Next

            'CNCSchnitt Dachschrägen
        ElseIf partIn.partOrientation = "YZ" And partIn.partNonRectangular = 1 And (partIn.partName = nameSeiteLinks Or partIn.partName = nameSeiteRechts) And edgeMillingZV <> edgeMillingIZ Then
            ' For non-rectangular YZ side panels where ZV and IZ differ, point 1 is levelled to
            ' point 0's y on both outlines. Bottom points at partWidth minus 2·IZ then rise by IZ.
            ' Example: width 600, IZ 2 turns y 596 into 598.
            partIn.partPolygonNoEdgesBottom(1).y = partIn.partPolygonNoEdgesBottom(0).y
            partIn.partPolygonNoEdgesTop(1).y = partIn.partPolygonNoEdgesTop(0).y

            For Each itm In partIn.partPolygonNoEdgesBottom
                If itm.y = partIn.partWidth - edgeMillingIZ * 2 And edgeMillingZV <> edgeMillingIZ Then
                    itm.y = itm.y + edgeMillingIZ
                End If

            Next

        End If
    End Sub
    ''' <summary>
    ''' Returns the inset point for vertex (xIn, yIn), whose previous neighbour is (x1In, y1In) and
    ''' next neighbour is (x2In, y2In). The point lies thicknessEdge1 from the side toward the
    ''' previous neighbour and thicknessEdge2 from the side toward the next, on the interior side of
    ''' a counterclockwise outline. The result has z 0, except for coincident neighbours, which give
    ''' (0, 0, -1).
    ''' </summary>
    Public Function calcOffsetEdges(ByVal xIn As Double, ByVal yIn As Double, ByVal x1In As Double,
                                         ByVal y1In As Double, ByVal x2In As Double, ByVal y2In As Double, ByVal thicknessEdge1 As Double,
                                         ByVal thicknessEdge2 As Double) As vec3DTC


        Dim arctanPunkt1 As Double
        Dim arctanPunkt2 As Double
        Dim offsetPunkt As Double
        Dim offsetPunktGesamt As Double

        If Math.Abs(y1In - yIn) < 0.01 And Math.Abs(x1In - xIn) < 0.01 Then 'mehrere Punkte am gleichen Ort
            calcOffsetEdges = New vec3DTC(0, 0, -1)
            Exit Function
        End If


        ' Finds the direction from the vertex to the previous neighbour over the full circle,
        ' since Atan alone covers only -90° to 90°. Neighbours to the left get π added, and
        ' near-vertical ones (x within 0.01) get exactly 90° or 270°. The final branch always has
        ' x1In - xIn ≥ 0.01, so it never divides by zero. Example: a neighbour at (-1, 1) from the
        ' vertex gives Atan(-1) = -45°, plus 180° = 135°.
        If x1In < xIn Then
            arctanPunkt1 = Math.Atan((y1In - yIn) / (x1In - xIn))
            arctanPunkt1 = arctanPunkt1 + 180 / 180 * Math.PI
        ElseIf Math.Abs(x1In - xIn) < 0.01 And y1In > yIn Then
            arctanPunkt1 = 90 / 180 * Math.PI
        ElseIf Math.Abs(x1In - xIn) < 0.01 And y1In < yIn Then
            arctanPunkt1 = 270 / 180 * Math.PI
        Else
            arctanPunkt1 = Math.Atan((y1In - yIn) / (x1In - xIn))
        End If

        If Math.Abs(y2In - yIn) < 0.01 And Math.Abs(x2In - xIn) < 0.01 Then 'mehrere Punkte am gleichen Ort
            calcOffsetEdges = New vec3DTC(0, 0, -1)
            Exit Function
        End If

        ' The same quadrant handling gives the direction to the next neighbour.
        If x2In < xIn Then
            arctanPunkt2 = Math.Atan((y2In - yIn) / (x2In - xIn))
            arctanPunkt2 = arctanPunkt2 + 180 / 180 * Math.PI
        ElseIf Math.Abs(x2In - xIn) < 0.01 And y2In > yIn Then
            arctanPunkt2 = 90 / 180 * Math.PI
        ElseIf Math.Abs(x2In - xIn) < 0.01 And y2In < yIn Then
            arctanPunkt2 = 270 / 180 * Math.PI
        Else
            arctanPunkt2 = Math.Atan((y2In - yIn) / (x2In - xIn))
        End If


        ' Negative angles from the plain Atan branch, for neighbours down and to the right, are
        ' moved into 0 to 2π. Example: -45° becomes 315°.
        If arctanPunkt1 < 0 Then arctanPunkt1 = 360 / 180 * Math.PI + arctanPunkt1
        If arctanPunkt2 < 0 Then arctanPunkt2 = 360 / 180 * Math.PI + arctanPunkt2

        ' Makes the previous-neighbour angle the larger one, so the corner sweeps counterclockwise
        ' from the next side to the previous side, which is the interior for counterclockwise
        ' outlines. Only the exact pair 0 and π is left as it is. Example: with the next side at
        ' 90° and the previous side at 0°, the previous angle becomes 360° and the reflex corner
        ' spans 90° to 360°.
        If arctanPunkt2 > arctanPunkt1 And (arctanPunkt1 <> 0 Or arctanPunkt2 <> 180 / 180 * Math.PI) Then
            arctanPunkt1 = arctanPunkt1 + 360 / 180 * Math.PI
        End If

        ' Two zero thicknesses return the vertex unchanged. This test comes after the coincidence
        ' checks, so a coincident neighbour still returns the marker.
        If thicknessEdge1 = 0 And thicknessEdge2 = 0 Then
            calcOffsetEdges = New vec3DTC(xIn, yIn, 0)
            Exit Function
        End If

        ' Sets the direction of the inset point. The weighted blend is only the fallback: a
        ' non-zero thicknessEdge1 replaces it with the next-side angle plus Atan(t2/t1), exact for
        ' right-angled corners. Nearly equal thicknesses use the bisector, exact at any angle.
        ' Because later assignments win, a zero on one side finally points along the other side.
        offsetPunktGesamt = arctanPunkt2 + (arctanPunkt1 - arctanPunkt2) * (thicknessEdge2 / (thicknessEdge1 + thicknessEdge2))


        'für 0 Kante bestimmen
        If thicknessEdge1 <> 0 Then
            offsetPunktGesamt = arctanPunkt2 + Math.Atan(thicknessEdge2 / thicknessEdge1)  ' probleme bei beidseitiger 0mm Kante (spitzer Winkel)
        End If

        If Math.Abs(thicknessEdge1 - thicknessEdge2) < 0.01 Then
            offsetPunktGesamt = arctanPunkt2 + (arctanPunkt1 - arctanPunkt2) / 2
        End If
        If offsetPunktGesamt >= 360 / 180 * Math.PI Then
            offsetPunktGesamt = offsetPunktGesamt - 360 / 180 * Math.PI
        End If
        If thicknessEdge2 = 0 Then
            offsetPunktGesamt = arctanPunkt2
        End If
        If thicknessEdge1 = 0 Then
            offsetPunktGesamt = arctanPunkt1
        End If



        Dim offsetPunkt3 As Double = offsetPunktGesamt


        Dim grad1 As Double = Math.Abs(offsetPunkt3 - arctanPunkt2 - Math.PI)
        Dim grad2 As Double = calcRadToDeg(offsetPunkt3)
        Dim grad3 As Double = calcRadToDeg(arctanPunkt1)
        Dim grad4 As Double = calcRadToDeg(arctanPunkt2)
        Dim grad5 As Double = calcRadToDeg(offsetPunkt3)

        'Offsetpunkt berechnen
        If offsetPunkt3 - arctanPunkt2 = 0 Or Math.Abs(Math.Abs(offsetPunkt3 - arctanPunkt2) - Math.PI) < 0.01 Or Math.Abs(Math.Abs(offsetPunkt3 - arctanPunkt2) - Math.Abs(360 / 180 * Math.PI)) < 0.01 Then
            offsetPunkt = thicknessEdge1
            calcOffsetEdges = New vec3DTC(xIn + offsetPunkt * Math.Cos(offsetPunkt3), yIn + offsetPunkt * Math.Sin(offsetPunkt3), 0)
            Exit Function
        End If

        ' When the direction equals the previous-side angle, because thicknessEdge1 is 0, the
        ' point moves thicknessEdge2 along the previous side. If the next side points along +x and
        ' the previous side is steeper than 45°, the point goes on the previous side's line at
        ' height yIn + thicknessEdge2 instead. Example: vertex (0,0), previous (1,10), t2 = 2
        ' gives (0.2, 2).
        If offsetPunkt3 - arctanPunkt1 = 0 Then
            offsetPunkt = thicknessEdge2
            If arctanPunkt2 = 0 And thicknessEdge1 = 0 And offsetPunkt3 > 45 / 180 * Math.PI Then
                calcOffsetEdges = New vec3DTC(xIn + (xIn - x1In) / (yIn - y1In) * offsetPunkt, yIn + offsetPunkt, 0)
            Else
                calcOffsetEdges = New vec3DTC(xIn + offsetPunkt * Math.Cos(offsetPunkt3), yIn + offsetPunkt * Math.Sin(offsetPunkt3), 0)
            End If
            Exit Function
        End If

        ' An exact 90° between the direction and the next side puts the point straight above the
        ' vertex by thicknessEdge2. When the next side runs along +x, this matches the general
        ' formula.
        If offsetPunkt3 - arctanPunkt2 = 90 / 180 * Math.PI Then
            calcOffsetEdges = New vec3DTC(xIn, yIn + thicknessEdge2, 0)
            Exit Function
        End If

        ' An exact 270° puts the point straight below the vertex by thicknessEdge2.
        If offsetPunkt3 - arctanPunkt2 = 270 / 180 * Math.PI Then
            calcOffsetEdges = New vec3DTC(xIn, yIn - thicknessEdge2, 0)
            Exit Function
        End If

        ' In the general case, the distance along the direction is t2 divided by the sine of the
        ' angle to the next side, which puts the point exactly thicknessEdge2 from that side's
        ' line. Example: vertex (0,0), previous (0,10), next (10,0), t1 = 2, t2 = 1. The direction
        ' is Atan(0.5) ≈ 26.57°, the distance 1/0.4472 ≈ 2.236, and the result is (2, 1).
        offsetPunkt = thicknessEdge2 / Math.Sin(offsetPunkt3 - arctanPunkt2)
        calcOffsetEdges = New vec3DTC(xIn + offsetPunkt * Math.Cos(offsetPunkt3), yIn + offsetPunkt * Math.Sin(offsetPunkt3), 0)
        Exit Function

    End Function

End Module
