' Clips a cabinet panel's outline against a sloped top on the left or right side and passes the
' result to TelteDex2017.drawPanel3D. Each routine compares the slope heights at the panel's two x
' ends with the panel bottom posz and top posz + panellz. The first matching ElseIf branch then
' does one of four things: drop vertex z values onto the slope, cut the outline to a triangle,
' trapezoid or pentagon, split a horizontal outline at a mitre line, or draw nothing. The caller's
' list is edited in place and closed before drawing. The right routine mirrors the left one,
' keeping material toward posx instead of toward posx + panellx.
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports RestSharp
Imports solriBex.cabModels

Partial Module cabDrawing

    Public Sub drawPartInSlopeLeft(polygonList As List(Of vec3DTC), posx As Double, posy As Double, posz As Double, panellx As Double, panelly As Double, panellz As Double, panelname As String, ByVal partOrientation As String, heightX1left As Double, heightX2Left As Double, posXatZ1Left As Double, posXatZ2Left As Double, DistThicknessTopVerticalLeft As Double, distMitreTopLeft As Double, partLength As Double, partWidth As Double, partThickness As Double, angleL As Double, angleR As Double, angleF As Double, angleB As Double, panelID As Integer, partTyp As Integer, panelAreaID As Integer)
        ' The ElseIf chain below depends on its order: the first test that holds wins, and if none
        ' holds the outline is closed and drawn unchanged at the end.
        Dim i As Integer

        'left
        If heightX2Left - DistThicknessTopVerticalLeft <= posz Then
            ' Reached when heightX2Left, lowered by the top thickness, is at or below the panel
            ' bottom. Only top and ceiling panels are kept here; for any other panel the Exit Sub
            ' leaves it undrawn.
            If panelname = nameBodenOben Or panelname = nameCeiling Then
                'fully on ceiling
                For i = 0 To polygonList.Count - 1
                    ' Every vertex gets the slope height at its own x and y from maxHeightatXLeft,
                    ' lowered by DistThicknessTopVerticalLeft; x and y themselves stay as they
                    ' are.
                    polygonList(i).z = maxHeightatXLeft(polygonList(i).x, polygonList(i).x, polygonList(i).y, DtR, slSZ, slA) - DistThicknessTopVerticalLeft
                Next
            Else
                Exit Sub
            End If
        ElseIf heightX1left < posz And heightX2Left < posz + panellz Then
            ' Top and ceiling panels are dropped onto the slope exactly as in the branch above.
            If panelname = nameBodenOben Or panelname = nameCeiling Then

                'bodenplatte sonderkonfigurationen
                For i = 0 To polygonList.Count - 1
                    polygonList(i).z = maxHeightatXLeft(polygonList(i).x, polygonList(i).x, polygonList(i).y, DtR, slSZ, slA) - DistThicknessTopVerticalLeft
                Next
            Else
                ' A vertical YZ outline is replaced by its rectangle in the XZ plane at y = posy,
                ' starting at (posx, posz), because the cut below edits x and z. partOrientation
                ' is ByVal, so switching it to XZ affects only the draw calls here, not the
                ' caller's string.
                If partOrientation = "YZ" Or partOrientation = "ZY" Then

                    polygonList.Clear()
                    polygonList.Add(New vec3DTC(posx, posy, posz))
                    polygonList.Add(New vec3DTC(posx + panellx, posy, posz))
                    polygonList.Add(New vec3DTC(posx + panellx, posy, posz + panellz))
                    polygonList.Add(New vec3DTC(posx, posy, posz + panellz))

                    partOrientation = "XZ"
                End If

                ' Vertex 0 slides right to where the slope meets the bottom, vertex 2 drops to the
                ' slope height on the right edge and vertex 3 is removed. This leaves the triangle
                ' (posXatZ1Left, posz), (posx + panellx, posz), (posx + panellx, heightX2Left).
                ' Without the YZ rebuild, the incoming list needs at least four vertices in that
                ' same corner order.
                polygonList(0).x = posXatZ1Left
                polygonList(2).z = heightX2Left
                polygonList.RemoveAt(3)

            End If


        ElseIf heightX1left < posz And heightX2Left > posz + panellz Then
            ' The slope passes under the panel bottom at posx and over its top at posx + panellx.
            ' Only horizontal XY outlines are split here; other orientations fall through to the
            ' final draw unchanged.
            If partOrientation = "XY" Or partOrientation = "YX" Then 'panel centric step ID 8235
                Dim polygonListStep1 As New List(Of vec3DTC)
                Dim polygonListStep2 As New List(Of vec3DTC)

                ' The split line in x lies where the slope reaches the panel top, shifted right by
                ' the mitre distance.
                Dim xVal As Double = posXatZ2Left + distMitreTopLeft

                ' These hold the list indexes of the first and second vertex lying on the split
                ' line; -1 means not found yet.
                Dim SIndexb = -1
                Dim EIndexb = -1

                ' The first phase walks edges until one crosses xVal upward in x, lifting each
                ' vertex left of the line onto the slope on the way. The second phase looks for
                ' the edge that crosses back below xVal. The For bound is fixed when the loop
                ' starts, so an inserted point pushes the last original edge beyond it.
                For i = 0 To polygonList.Count - 2
                    If SIndexb = -1 Then
                        If polygonList(i).x < xVal Then
                            polygonList(i).z = maxHeightatXLeft(polygonList(i).x, polygonList(i).x, polygonList(i).y, DtR, slSZ, slA) - DistThicknessTopVerticalLeft
                            If polygonList(i + 1).x > xVal Then 'im absolutem bereich suchen
                                ' The new vertex sits at xVal with y interpolated along the edge.
                                ' For the edge (0, 0) to (100, 50) with xVal = 40, the ratio is
                                ' 0.4 and y = 20. Its z comes from the far vertex, which the
                                ' insert then moves to i + 2.
                                polygonList.Insert(i + 1, New vec3DTC(xVal, polygonList(i).y + (polygonList(i + 1).y - polygonList(i).y) * ((xVal - polygonList(i).x) / (polygonList(i + 1).x - polygonList(i).x)), polygonList(i + 1).z))
                                SIndexb = i + 1
                            ElseIf polygonList(i + 1).x = xVal Then
                                SIndexb = i + 1
                            End If

                        End If

                    Else
                        ' Past the first split point, vertices right of the line keep their z. The
                        ' edge that returns left of xVal gets its far end lifted onto the slope,
                        ' plus a split vertex that takes z from the near, unlifted vertex.
                        If polygonList(i).x > xVal Then
                            polygonList(i).z = polygonList(i).z
                            If polygonList(i + 1).x < xVal Then
                                polygonList(i + 1).z = maxHeightatXLeft(polygonList(i + 1).x, polygonList(i + 1).x, polygonList(i + 1).y, DtR, slSZ, slA) - DistThicknessTopVerticalLeft
                                polygonList.Insert(i + 1, New vec3DTC(xVal, polygonList(i).y + (polygonList(i + 1).y - polygonList(i).y) * ((xVal - polygonList(i).x) / (polygonList(i + 1).x - polygonList(i).x)), polygonList(i).z))
                                EIndexb = i + 1
                            ElseIf polygonList(i + 1).x = xVal Then
                                EIndexb = i + 1
                            End If
                        End If
                    End If
                Next

                ' After the loop, i is one more than the original last edge index. This repeats
                ' the second-phase test on the edge that the fixed bound did not reach once a
                ' first split point was inserted.
                If EIndexb = -1 AndAlso polygonList(i).x > xVal Then
                    polygonList(i).z = polygonList(i).z
                    If polygonList(i + 1).x < xVal Then
                        polygonList(i + 1).z = maxHeightatXLeft(polygonList(i + 1).x, polygonList(i + 1).x, polygonList(i + 1).y, DtR, slSZ, slA) - DistThicknessTopVerticalLeft
                        polygonList.Insert(i + 1, New vec3DTC(xVal, polygonList(i).y + (polygonList(i + 1).y - polygonList(i).y) * ((xVal - polygonList(i).x) / (polygonList(i + 1).x - polygonList(i).x)), polygonList(i).z))
                        EIndexb = i + 1
                    ElseIf polygonList(i + 1).x = xVal Then
                        EIndexb = i + 1
                    End If
                End If

                ' Vertices before SIndexb or after EIndexb, the lifted ones left of xVal, go to
                ' polygonListStep1; those between go to polygonListStep2. Both split vertices go
                ' into both lists, so the two parts share the cut edge.
                For i = 0 To polygonList.Count - 1
                    If i < SIndexb Or i > EIndexb Then
                        polygonListStep1.Add(polygonList(i))
                    ElseIf i = SIndexb Or i = EIndexb Then
                        polygonListStep1.Add(polygonList(i))
                        polygonListStep2.Add(polygonList(i))
                    Else
                        polygonListStep2.Add(polygonList(i))
                    End If
                Next

                ' Each part is closed by repeating its first vertex, as the final draw does for a
                ' single outline.
                polygonListStep1.Add(polygonListStep1(0))
                polygonListStep2.Add(polygonListStep2(0))

                ' For panels other than top or ceiling, when the slope meets the bottom inside the
                ' panel, the second part becomes a vertical XZ quadrilateral. It runs from
                ' (posXatZ1Left, posz) along the bottom to the right edge, up to the top, and back
                ' to posXatZ2Left, so its slanted edge is the slope line.
                If panelname <> nameBodenOben And panelname <> nameCeiling And posXatZ1Left > posx Then
                    'add xzplane

                    polygonListStep2.Clear()
                    polygonListStep2.Add(New vec3DTC(posXatZ1Left, posy, posz))
                    polygonListStep2.Add(New vec3DTC(posx + panellx, posy, posz))
                    polygonListStep2.Add(New vec3DTC(posx + panellx, posy, posz + panellz))
                    polygonListStep2.Add(New vec3DTC(posXatZ2Left, posy, posz + panellz))
                    polygonListStep2.Add(New vec3DTC(posXatZ1Left, posy, posz))

                    partOrientation = "XZ"

                End If

                'left
                If panelname = nameBodenOben Or panelname = nameCeiling Then
                    ' The lifted part is drawn only for top and ceiling panels. Both draws pass
                    ' DistThicknessTopVerticalLeft where the final draw passes partThickness.
                    TelteDex2017.drawPanel3D(polygonListStep1, partOrientation, partLength, partWidth, DistThicknessTopVerticalLeft, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, panelAreaID)
                End If

                TelteDex2017.drawPanel3D(polygonListStep2, partOrientation, partLength, partWidth, DistThicknessTopVerticalLeft, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, panelAreaID)
                ' Leaving here keeps the unsplit outline from also being drawn by the final call.
                Exit Sub

            End If
        ElseIf heightX1left > posz And heightX2Left > posz + panellz Then
            ' The slope is above the bottom at posx and above the top at posx + panellx. The
            ' outline is cut only when the slope is also below the top at posx; otherwise the full
            ' rectangle is drawn.
            If heightX1left < posz + panellz Then  'Aufteilen
                'stending in sloped area

                If partOrientation = "YZ" Or partOrientation = "ZY" Then
                    polygonList.Clear()
                    polygonList.Add(New vec3DTC(posx, posy, posz))
                    polygonList.Add(New vec3DTC(posx + panellx, posy, posz))
                    polygonList.Add(New vec3DTC(posx + panellx, posy, posz + panellz))
                    polygonList.Add(New vec3DTC(posx, posy, posz + panellz))

                    partOrientation = "XZ"
                End If

                ' The left top corner drops to heightX1left, and a corner at (posXatZ2Left, posz +
                ' panellz) is inserted before it. This gives the pentagon (posx, posz), (posx +
                ' panellx, posz), (posx + panellx, posz + panellz), (posXatZ2Left, posz +
                ' panellz), (posx, heightX1left). Index 2 has to be the top right corner for the
                ' copied y and z to fit.
                polygonList(3).z = heightX1left
                polygonList.Insert(3, New vec3DTC(posXatZ2Left, polygonList(2).y, polygonList(2).z))

            End If
        ElseIf heightX1left > posz And heightX2Left <= posz + panellz Then
            ' The slope crosses the panel from side to side within its height, so the rectangle
            ' becomes a trapezoid whose top runs from heightX1left at posx to heightX2Left at posx
            ' + panellx.
            If partOrientation = "YZ" Or partOrientation = "ZY" Then
                polygonList.Clear()
                polygonList.Add(New vec3DTC(posx, posy, posz))
                polygonList.Add(New vec3DTC(posx + panellx, posy, posz))
                polygonList.Add(New vec3DTC(posx + panellx, posy, posz + panellz))
                polygonList.Add(New vec3DTC(posx, posy, posz + panellz))

                partOrientation = "XZ"
            End If

            polygonList(3).z = heightX1left
            polygonList(2).z = heightX2Left

            ' posz cancels, so this reduces to panellz + DtR > cabHeight. For example, with
            ' panellz = 700, DtR = 19 and cabHeight = 710 it holds, and both top corners rise by
            ' DistThicknessTopVerticalLeft.
            If posz + panellz + DtR > posz + cabHeight Then
                polygonList(3).z = heightX1left + DistThicknessTopVerticalLeft
                polygonList(2).z = heightX2Left + DistThicknessTopVerticalLeft
            End If

        End If

        ' Every path that does not exit early ends here: the outline is closed by repeating its
        ' first vertex and drawn once with partThickness. The caller's list keeps the closing
        ' vertex and any edits.
        polygonList.Add(polygonList(0))
        TelteDex2017.drawPanel3D(polygonList, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, panelAreaID)

    End Sub

    ''' <summary>
    ''' Mirror of drawPartInSlopeLeft, using maxHeightatXRight with srSZ and srA. heightX1right at
    ''' posx is the higher end here, so the tests swap X1 and X2 and the kept material sits toward
    ''' posx.
    ''' </summary>
    Public Sub drawPartInSlopeRight(polygonList As List(Of vec3DTC), posx As Double, posy As Double, posz As Double, panellx As Double, panelly As Double, panellz As Double, panelname As String, ByVal partOrientation As String, heightX1right As Double, heightX2right As Double, posXatZ1right As Double, posXatZ2right As Double, DistThicknessTopVerticalright As Double, distMitreTopright As Double, partLength As Double, partWidth As Double, partThickness As Double, angleL As Double, angleR As Double, angleF As Double, angleB As Double, panelID As Integer, partTyp As Integer, panelAreaID As Integer)
        ' An empty list returns before any indexing or drawing.
        If polygonList.Count = 0 Then Exit Sub

        Dim i As Integer

        'right
        If heightX1right - DistThicknessTopVerticalright <= posz Then
            ' Reached when heightX1right, lowered by the top thickness, is at or below the panel
            ' bottom. Only top and ceiling panels are dropped onto the slope; other panels are
            ' skipped.
            If panelname = nameBodenOben Or panelname = nameCeiling Then
                'fully on ceiling
                For i = 0 To polygonList.Count - 1
                    polygonList(i).z = maxHeightatXRight(polygonList(i).x, polygonList(i).x, polygonList(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                Next
            Else
                Exit Sub
            End If
        ElseIf heightX2right < posz And heightX1right < posz + panellz Then
            If panelname = nameBodenOben Or panelname = nameCeiling Then

                'bodenplatte sonderkonfiguration
                For i = 0 To polygonList.Count - 1
                    polygonList(i).z = maxHeightatXRight(polygonList(i).x, polygonList(i).x, polygonList(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                Next
            Else
                If partOrientation = "YZ" Or partOrientation = "ZY" Then
                    polygonList.Clear()
                    polygonList.Add(New vec3DTC(posx, posy, posz))
                    polygonList.Add(New vec3DTC(posx + panellx, posy, posz))
                    polygonList.Add(New vec3DTC(posx + panellx, posy, posz + panellz))
                    polygonList.Add(New vec3DTC(posx, posy, posz + panellz))

                    partOrientation = "XZ"
                End If


                ' Vertex 1 moves left to where the slope meets the bottom, vertex 3 drops to
                ' heightX1right and vertex 2 is removed. This leaves the triangle (posx, posz),
                ' (posXatZ1right, posz), (posx, heightX1right).
                polygonList(1).x = posXatZ1right
                polygonList(3).z = heightX1right
                polygonList.RemoveAt(2)

            End If


        ElseIf heightX2right < posz And heightX1right > posz + panellz Then
            ' Horizontal outline with the slope above the top at posx and below the bottom at posx
            ' + panellx. It is split at xVal, the top crossing moved left by the mitre distance.
            If partOrientation = "XY" Or partOrientation = "YX" Then
                Dim polygonListStep1 As New List(Of vec3DTC)
                Dim polygonListStep2 As New List(Of vec3DTC)

                Dim xVal As Double = posXatZ2right - distMitreTopright

                Dim SIndexb = -1
                Dim EIndexb = -1

                ' Mirrored walk: vertices right of xVal are lifted onto the slope and left ones
                ' keep their z. In the first phase, the far end of the crossing edge is lifted
                ' before the split vertex is built, so the split vertex takes z from the near,
                ' unlifted vertex.
                For i = 0 To polygonList.Count - 2
                    If SIndexb = -1 Then
                        If polygonList(i).x < xVal Then
                            polygonList(i).z = polygonList(i).z
                            If polygonList(i + 1).x > xVal Then 'im absolutem bereich suchen
                                polygonList(i + 1).z = maxHeightatXRight(polygonList(i + 1).x, polygonList(i + 1).x, polygonList(i + 1).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                                polygonList.Insert(i + 1, New vec3DTC(xVal, polygonList(i).y + (polygonList(i + 1).y - polygonList(i).y) * ((xVal - polygonList(i).x) / (polygonList(i + 1).x - polygonList(i).x)), polygonList(i).z))
                                SIndexb = i + 1
                            ElseIf polygonList(i + 1).x = xVal Then
                                SIndexb = i + 1
                            End If
                        End If
                    Else
                        ' Second phase: vertices right of xVal are lifted. The edge crossing back
                        ' left of xVal gets a split vertex carrying the far vertex's unlifted z.
                        If polygonList(i).x > xVal Then
                            polygonList(i).z = maxHeightatXRight(polygonList(i).x, polygonList(i).x, polygonList(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                            If polygonList(i + 1).x < xVal Then
                                polygonList.Insert(i + 1, New vec3DTC(xVal, polygonList(i).y + (polygonList(i + 1).y - polygonList(i).y) * ((xVal - polygonList(i).x) / (polygonList(i + 1).x - polygonList(i).x)), polygonList(i + 1).z))
                                EIndexb = i + 1
                            ElseIf polygonList(i + 1).x = xVal Then
                                EIndexb = i + 1
                            End If
                        End If
                    End If
                Next

                ' Same recheck as on the left, for the edge beyond the loop's fixed bound.
                If EIndexb = -1 AndAlso polygonList(i).x > xVal Then
                    polygonList(i).z = maxHeightatXRight(polygonList(i).x, polygonList(i).x, polygonList(i).y, DtR, srSZ, srA) - DistThicknessTopVerticalright
                    If polygonList(i + 1).x < xVal Then
                        polygonList.Insert(i + 1, New vec3DTC(xVal, polygonList(i).y + (polygonList(i + 1).y - polygonList(i).y) * ((xVal - polygonList(i).x) / (polygonList(i + 1).x - polygonList(i).x)), polygonList(i + 1).z))
                        EIndexb = i + 1
                    ElseIf polygonList(i + 1).x = xVal Then
                        EIndexb = i + 1
                    End If
                End If

                ' Partitioned as on the left: vertices outside SIndexb..EIndexb go to
                ' polygonListStep1, those inside go to polygonListStep2, and the split vertices go
                ' to both.
                For i = 0 To polygonList.Count - 1
                    If i < SIndexb Or i > EIndexb Then
                        polygonListStep1.Add(polygonList(i))
                    ElseIf i = SIndexb Or i = EIndexb Then
                        polygonListStep1.Add(polygonList(i))
                        polygonListStep2.Add(polygonList(i))
                    Else
                        polygonListStep2.Add(polygonList(i))
                    End If
                Next

                polygonListStep1.Add(polygonListStep1(0))
                polygonListStep2.Add(polygonListStep2(0))

                ' For other panels with posXatZ1right > posx, the second part becomes the closed
                ' XZ quadrilateral (posx, posz), (posXatZ1right, posz), (posXatZ2right, posz +
                ' panellz), (posx, posz + panellz), whose slanted edge is the slope line.
                If panelname <> nameBodenOben And panelname <> nameCeiling And posXatZ1right > posx Then
                    'add xzplane
                    polygonListStep2.Clear()
                    polygonListStep2.Add(New vec3DTC(posx, posy, posz))
                    polygonListStep2.Add(New vec3DTC(posXatZ1right, posy, posz))
                    polygonListStep2.Add(New vec3DTC(posXatZ2right, posy, posz + panellz))
                    polygonListStep2.Add(New vec3DTC(posx, posy, posz + panellz))
                    polygonListStep2.Add(New vec3DTC(posx, posy, posz))

                    partOrientation = "XZ"

                End If


                'right
                If panelname = nameBodenOben Or panelname = nameCeiling Then
                    ' Drawn as on the left: the first part only for top and ceiling panels, the
                    ' second always, both with DistThicknessTopVerticalright. The routine then
                    ' exits to skip the final draw.
                    TelteDex2017.drawPanel3D(polygonListStep1, partOrientation, partLength, partWidth, DistThicknessTopVerticalright, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, panelAreaID)
                End If

                TelteDex2017.drawPanel3D(polygonListStep2, partOrientation, partLength, partWidth, DistThicknessTopVerticalright, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, panelAreaID)
                Exit Sub
            End If
        ElseIf heightX1right > posz + panellz And heightX2right > posz Then
            ' The slope is above the top at posx and above the bottom at posx + panellx. The
            ' outline is cut only when the slope also dips below the top at the right edge.
            If heightX2right < posz + panellz Then  'Aufteilen
                'stending in sloped area

                If partOrientation = "YZ" Or partOrientation = "ZY" Then
                    polygonList.Clear()
                    polygonList.Add(New vec3DTC(posx, posy, posz))
                    polygonList.Add(New vec3DTC(posx + panellx, posy, posz))
                    polygonList.Add(New vec3DTC(posx + panellx, posy, posz + panellz))
                    polygonList.Add(New vec3DTC(posx, posy, posz + panellz))

                    partOrientation = "XZ"
                End If

                ' The right top corner drops to heightX2right. A corner at (posXatZ2right, posz +
                ' panellz), copying y and z from the top left corner at index 3, is inserted
                ' before that corner, giving a pentagon clipped at the upper right.
                polygonList(2).z = heightX2right

                polygonList.Insert(3, New vec3DTC(posXatZ2right, polygonList(3).y, polygonList(3).z))
            End If
        ElseIf heightX2right > posz And heightX1right <= posz + panellz Then
            If partOrientation = "YZ" Or partOrientation = "ZY" Then
                polygonList.Clear()
                polygonList.Add(New vec3DTC(posx, posy, posz))
                polygonList.Add(New vec3DTC(posx + panellx, posy, posz))
                polygonList.Add(New vec3DTC(posx + panellx, posy, posz + panellz))
                polygonList.Add(New vec3DTC(posx, posy, posz + panellz))

                partOrientation = "XZ"
            End If

            polygonList(3).z = heightX1right
            polygonList(2).z = heightX2right

            If posz + panellz + DtR > posz + cabHeight Then
                polygonList(3).z = heightX1right + DistThicknessTopVerticalright
                polygonList(2).z = heightX2right + DistThicknessTopVerticalright
            End If

        End If
        ' Closes the outline and draws it once with partThickness, as in the left routine; the
        ' caller's list keeps the added closing vertex.
        polygonList.Add(polygonList(0))
        TelteDex2017.drawPanel3D(polygonList, partOrientation, partLength, partWidth, partThickness, angleL, angleR, angleF, angleB, posx, posy, posz, panellx, panelly, panellz, panelID, panelname, partTyp, panelAreaID)

    End Sub


End Module
