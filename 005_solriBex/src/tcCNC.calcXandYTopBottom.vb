' Computes the smallest and largest X and Y of the bottom and top outlines of the part in
' tcCNC.partCNCUse and stores them as text in module fields. calcXandYTopBottom works on copies of
' the outlines without edges. It moves points at a slanted end by the offset found in the edged
' outlines, orders the points, and measures each outline. The orientation decides whether the
' bottom or the top value comes first in each pair. For work from below, and for some fromBelow =
' 2 cases, X is mirrored across the part length and the Y pairs are swapped.
Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar
Imports devDept.Geometry

Partial Module tcCNC

    ''' <summary>
    ''' Results of calcXandYTopBottom, held as text. Before any mirroring, alx1/alx2 hold the
    ''' minimum X of the two outlines, arx1/arx2 the maximum X, afy1/afy2 the minimum Y and
    ''' aby1/aby2 the maximum Y. An empty outline leaves the earlier values in place.
    ''' </summary>
    Dim alx1 As String
    Dim alx2 As String
    Dim arx1 As String
    Dim arx2 As String
    Dim afy1 As String
    Dim afy2 As String
    Dim aby1 As String
    Dim aby2 As String

    ''' <summary>
    ''' Compared case-insensitively with "TRUE" to choose between rotating and reversing XZ/ZX/XYZ
    ''' outlines. It is not set here.
    ''' </summary>
    Dim useINIFormatDoorFirst As String


    ''' <summary>
    ''' fromBelow 0 allows the orientation reorder. 1 rotates and reverses the outlines and always
    ''' mirrors X. 2 mirrors only for a rotated part, or for a nameBodenOben part with mitrePositiv
    ''' = 1.
    ''' </summary>
    Public Sub calcXandYTopBottom(fromBelow As Integer)

        Dim polBottom As List(Of vec3DTC)
        Dim polTop As List(Of vec3DTC)

        polBottom = tcCNC.partCNCUse.partPolygonBottom
        polTop = tcCNC.partCNCUse.partPolygonTop

        Dim PartOrientation As String = tcCNC.partCNCUse.partOrientation
        Dim lX As Double = tcCNC.partCNCUse.lengthXprop

        Dim lY As Double = tcCNC.partCNCUse.lengthYprop

        'Ohne Kanten bestimmen

        If premillEdge = False Or premillEdgeMM > 0 Or formatPart = False Then
            ' Either branch takes the outlines without edges. The edged outlines are read only in
            ' the end-adjustment loop.
            polBottom = tcCNC.partCNCUse.partPolygonNoEdgesBottom
            polTop = tcCNC.partCNCUse.partPolygonNoEdgesTop
        ElseIf premillEdge = True Then
            polBottom = tcCNC.partCNCUse.partPolygonNoEdgesBottom
            polTop = tcCNC.partCNCUse.partPolygonNoEdgesTop
        End If
        ' Copies of the points (only x and y are read below), so the shifts, turns and reversals
        ' leave the part's outlines as they are for its next file and for writeContour.
        polBottom = polBottom.Select(Function(p) New vec3DTC(p.x, p.y, p.z)).ToList
        polTop = polTop.Select(Function(p) New vec3DTC(p.x, p.y, p.z)).ToList

        ' An empty bottom outline ends the call before any field is written.
        If polBottom.Count = 0 Then Exit Sub

        ' polTop and all four original outlines are indexed with polBottom's index, so each needs
        ' at least as many points as polBottom.
        For ind As Integer = 0 To polBottom.Count - 1

            ' At a slanted left end (x = 0) where the edgeless outlines line up, the edged offset
            ' goes onto whichever copy lies further left. Example: edged bottom x 3 and top x 0
            ' give dif = 3, so the bottom copy moves from 0 to 3.
            If tcCNC.partCNCUse.angleLeftprop <> 0 And (polBottom(ind).x = 0 Or polTop(ind).x = 0) _
                And Math.Abs(partCNCUse.partPolygonNoEdgesBottom(ind).x - partCNCUse.partPolygonNoEdgesTop(ind).x) < 0.01 Then
                Dim dif As Double = tcCNC.partCNCUse.partPolygonBottom(ind).x - tcCNC.partCNCUse.partPolygonTop(ind).x
                If dif > 0 Then
                    polBottom(ind).x = polBottom(ind).x + Math.Abs(dif)
                ElseIf dif < 0 Then
                    polTop(ind).x = polTop(ind).x + Math.Abs(dif)
                End If
            End If
            ' Mirror case for the right end at x = partLength, where the copy moves left. Example:
            ' edged bottom x 600 and top x 597 give dif = 3, so the top copy goes from 600 to 597.
            If tcCNC.partCNCUse.angleRightprop <> 0 And (polBottom(ind).x = tcCNC.partCNCUse.partLength Or polTop(ind).x = tcCNC.partCNCUse.partLength) _
                And Math.Abs(partCNCUse.partPolygonNoEdgesBottom(ind).x - partCNCUse.partPolygonNoEdgesTop(ind).x) < 0.01 Then
                Dim dif As Double = tcCNC.partCNCUse.partPolygonBottom(ind).x - tcCNC.partCNCUse.partPolygonTop(ind).x
                If dif < 0 Then
                    polBottom(ind).x = polBottom(ind).x - Math.Abs(dif)
                ElseIf dif > 0 Then
                    polTop(ind).x = polTop(ind).x - Math.Abs(dif)
                End If
            End If
        Next

        'die richtige Polygon-Reihenfolge bestimmen
        'Polygonen richtig drehen
        If PartOrientation = "XZ" Or PartOrientation = "ZX" Or PartOrientation = "XYZ" Then
            ' Only for fromBelow 0 in these orientations. The ini flag chooses a clockwise vertex
            ' rotation or a plain reversal.
            If fromBelow = 0 Then
                If UCase(useINIFormatDoorFirst) = "TRUE" Then 'von Außen nach auen
                    cabMath.rotateVerticesInPolylineCW(polBottom)
                    cabMath.rotateVerticesInPolylineCW(polTop)
                Else  'von Innen nach Innen
                    polBottom.Reverse()
                    polTop.Reverse()
                End If

            End If
        End If

        'Alles CCW (links rum) drehen
        If cabMath.polygonIsCCW(polBottom) = False Then
            ' Both lists are always reversed together, so index i of the bottom copy keeps pairing
            ' with index i of the top copy.
            polBottom.Reverse()
            polTop.Reverse()
        End If
        If fromBelow = 1 Then 'bei Teilen von unten nach den Rotieren auch den Rohteil nachziehen
            ' For parts worked from below, the outlines get a counter-clockwise vertex rotation
            ' and are then reversed after the CCW step.
            cabMath.rotateVerticesInPolylineCCW(polBottom)
            cabMath.rotateVerticesInPolylineCCW(polTop)
            polBottom.Reverse()
            polTop.Reverse()
        End If

        'Minimum und Maximum der jeweiligen Kreise bestimmen
        Dim minX As Double = 99999
        Dim minY As Double = 99999
        Dim maxX As Double = -99999
        Dim maxY As Double = -99999

        ' The ±99999 starting values assume every coordinate lies inside that range. The Bottom
        ' and Top sets each measure one outline, while minX..maxY span both.
        Dim minXBottom As Double = 99999
        Dim minYBottom As Double = 99999
        Dim maxXBottom As Double = -99999
        Dim maxYBottom As Double = -99999

        Dim minXTop As Double = 99999
        Dim minYTop As Double = 99999
        Dim maxXTop As Double = -99999
        Dim maxYTop As Double = -99999

        For ind As Integer = 0 To polBottom.Count - 1

            'Hier einmal die beiden minimas vergleichen
            'Dann die beiden Maximas

            If polBottom(ind).x < minX Then
                minX = polBottom(ind).x
            End If
            If polBottom(ind).y < minY Then
                minY = polBottom(ind).y
            End If
            If polBottom(ind).x > maxX Then
                maxX = polBottom(ind).x
            End If
            If polBottom(ind).y > maxY Then
                maxY = polBottom(ind).y
            End If
            If polBottom(ind).x < minXBottom Then
                minXBottom = polBottom(ind).x
            End If
            If polBottom(ind).y < minYBottom Then
                minYBottom = polBottom(ind).y
            End If
            If polBottom(ind).x > maxXBottom Then
                maxXBottom = polBottom(ind).x
            End If
            If polBottom(ind).y > maxYBottom Then
                maxYBottom = polBottom(ind).y
            End If


            If polTop(ind).x < minX Then
                minX = polTop(ind).x
            End If
            If polTop(ind).y < minY Then
                minY = polTop(ind).y
            End If
            If polTop(ind).x > maxX Then
                maxX = polTop(ind).x
            End If
            If polTop(ind).y > maxY Then
                maxY = polTop(ind).y
            End If
            If polTop(ind).x < minXTop Then
                minXTop = polTop(ind).x
            End If
            If polTop(ind).y < minYTop Then
                minYTop = polTop(ind).y
            End If
            If polTop(ind).x > maxXTop Then
                maxXTop = polTop(ind).x
            End If
            If polTop(ind).y > maxYTop Then
                maxYTop = polTop(ind).y
            End If
        Next

        'Default A X ist der vordere Punkt
        If tcCNC.partCNCUse.angleLeftprop < 0 Then
            ' With a negative left angle, alx1 takes the larger of the two minimum X values. A
            ' nameBodenOben part from below with only a positive right angle is treated the same
            ' way.
            alx1 = cabMath.maxWert(minXBottom, minXTop)
            alx2 = cabMath.minWert(minXBottom, minXTop)
        Else
            If fromBelow = 1 And tcCNC.partCNCUse.angleLeftprop = 0 And tcCNC.partCNCUse.partName = cabConstants.nameBodenOben And tcCNC.partCNCUse.angleLeftprop = 0 And tcCNC.partCNCUse.angleRightprop > 0 Then
                alx1 = cabMath.maxWert(minXBottom, minXTop)
                alx2 = cabMath.minWert(minXBottom, minXTop)
            Else
                alx1 = cabMath.minWert(minXBottom, minXTop)
                alx2 = cabMath.maxWert(minXBottom, minXTop)
            End If
        End If

        ' With a negative right angle, arx1 takes the smaller of the two maximum X values.
        ' Otherwise it takes the larger.
        If tcCNC.partCNCUse.angleRightprop < 0 Then
            arx1 = cabMath.minWert(maxXBottom, maxXTop)
            arx2 = cabMath.maxWert(maxXBottom, maxXTop)
        Else
            arx1 = cabMath.maxWert(maxXBottom, maxXTop)
            arx2 = cabMath.minWert(maxXBottom, maxXTop)
        End If

        ' Each branch below assigns all eight fields by orientation. The Double values become text
        ' through implicit conversion.
        If partCNCUse.partOrientation = "XY" Then
            alx1 = minXBottom
            alx2 = minXTop
            arx1 = maxXBottom
            arx2 = maxXTop
            afy1 = minYBottom
            afy2 = minYTop
            aby1 = maxYBottom
            aby2 = maxYTop
            ' In XY the Y pairs end up top first, while the X pairs stay bottom first.
            afy1 = minYTop
            afy2 = minYBottom
            aby1 = maxYTop
            aby2 = maxYBottom
        ElseIf partCNCUse.partOrientation = "XZ" Then
            alx1 = minXBottom
            alx2 = minXTop
            arx1 = maxXBottom
            arx2 = maxXTop
            afy1 = minYBottom
            afy2 = minYTop
            aby1 = maxYBottom
            aby2 = maxYTop
        ElseIf partCNCUse.partOrientation = "YZ" And tcCNC.partCNCUse.partName = cabConstants.nameSeiteRechts Then
            alx1 = minXTop
            alx2 = minXBottom
            arx1 = maxXTop
            arx2 = maxXBottom
            afy1 = minYTop
            afy2 = minYBottom
            aby1 = maxYTop
            aby2 = maxYBottom
        Else
            alx1 = minXTop
            alx2 = minXBottom
            arx1 = maxXTop
            arx2 = maxXBottom
            afy1 = minYTop
            afy2 = minYBottom
            aby1 = maxYTop
            aby2 = maxYBottom
        End If

        ' And binds tighter than Or here. The test is fromBelow = 1, or fromBelow = 2 together
        ' with either a rotated part or a nameBodenOben part with mitrePositiv = 1.
        If fromBelow = 1 Or fromBelow = 2 And (partWasRotated = True Or (tcCNC.partCNCUse.partName = cabConstants.nameBodenOben And mitrePositiv = 1)) Then
            Dim lX1 As Double
            Dim lY1 As Double
            If premillEdge = True And premillEdgeMM > 0 Then
                ' With premilled edges, the mirror length is eVar.pl minus INIAddLength. Otherwise
                ' it is the part's lengthXprop.
                lX1 = cabMath.valFromString(eVar.pl) - cabMath.valFromString(INIAddLength)
                lY1 = cabMath.valFromString(eVar.pb) - Val(INIAddLength)
            Else
                lX1 = partCNCUse.lengthXprop
                lY1 = partCNCUse.lengthYprop
            End If

            ' The fields hold text, so they are converted back to numbers before mirroring.
            Dim alxd1 As Double = CType(alx1, Double)
            Dim alxd2 As Double = CType(alx2, Double)
            Dim arxd1 As Double = CType(arx1, Double)
            Dim arxd2 As Double = CType(arx2, Double)

            Dim vd1 As Double = CType(afy1, Double)
            Dim vd2 As Double = CType(afy2, Double)
            Dim vd3 As Double = CType(aby1, Double)
            Dim vd4 As Double = CType(aby2, Double)
            ' A rotated fromBelow = 2 part with a positive left angle and alx1 below alx2 only
            ' swaps its Y pairs. X stays unmirrored and the call ends.
            If fromBelow = 2 And partWasRotated = True And tcCNC.partCNCUse.angleLeftprop > 0 Then
                If alxd1 < alxd2 Then

                    afy1 = vd2
                    afy2 = vd1
                    aby1 = vd4
                    aby2 = vd3
                    Exit Sub
                End If
            End If
            ' Mirroring across lX1 swaps the left and right values. Example: lX1 600, alx 0/5 and
            ' arx 600/595 give arx 595/600 and alx 5/0.
            arx1 = lX1 - alxd2
            arx2 = lX1 - alxd1
            alx1 = lX1 - arxd2
            alx2 = lX1 - arxd1
            afy1 = vd2
            afy2 = vd1
            aby1 = vd4
            aby2 = vd3

        End If

    End Sub

End Module
