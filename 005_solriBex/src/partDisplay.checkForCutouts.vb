Imports devDept.Eyeshot.Translators
Imports devDept.Graphics

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry


Partial Public Class partDisplay
    Inherits Form

    'partCNC  muss vor Aufruf festgelegt worden sein!!!!!!!

    Public Sub checkForCutouts(vertexCurveList As List(Of vec3DTC), cutoutList As List(Of cabParts.Cutout))

        Dim X1 As Double
        Dim X2 As Double
        Dim Y1 As Double
        Dim Y2 As Double
        Dim Z0 As Double

        Dim minY As Double      ' Punkte sortieren... / auswerten
        Dim maxY As Double

        Dim minX As Double      ' Punkte sortieren... / auswerten
        Dim maxX As Double

        Dim cutoutMinX As Double      ' Punkte sortieren... / auswerten
        Dim cutoutMaxX As Double

        Dim cutoutMinY As Double      ' Punkte sortieren... / auswerten
        Dim cutoutMaxY As Double

        ' Only the exact string "True" skips notching; any other setting, including a missing one,
        ' changes vertexCurveList in place.
        If INI.Lesen("CNC", "CutOutOwnFile", globalVars.iniTelteDex) <> "True" Then

            'Random (Kante) in X-Richtung finden

            minX = 9999 ' So verhindern wir, dass Wände ganz rein gestreckt sind auch so sind allerdings nicht alle Fälle erledigt, aber in der Praxis reicht der Fall!!!!!!
            ' Outline coordinates beyond ±9999 are not captured by these start values.
            maxX = -9999 ' So verhindern wir, dass Wände ganz rein gestreckt sind auch so sind allerdings nicht alle Fälle erledigt, aber in der Praxis reicht der Fall!!!!!!

            ' Suchen, ob Wand gestreckt ist, um dann zwei zusätzliche Punkte duchr Cutouts einzufügen
            'Array durchgehen
            '   Maximum bestimmen


            minY = 9999 ' So verhindern wir, dass Wände ganz rein gestreckt sind auch so sind allerdings nicht alle Fälle erledigt, aber in der Praxis reicht der Fall!!!!!!
            maxY = -9999 ' So verhindern wir, dass Wände ganz rein gestreckt sind auch so sind allerdings nicht alle Fälle erledigt, aber in der Praxis reicht der Fall!!!!!!

            For Each planePairCurve In vertexCurveList

                If planePairCurve.x < minX Then
                    minX = planePairCurve.x
                End If

                If planePairCurve.x > maxX Then
                    maxX = planePairCurve.x
                End If

                If planePairCurve.y < minY Then
                    minY = planePairCurve.y
                End If

                If planePairCurve.y > maxY Then
                    maxY = planePairCurve.y
                End If

            Next

            For Each cutout In cutoutList

                If cutout.cutoutVertices.Count > 1 Then

                    ' A cutout is skipped when its first two vertices both lie at or beyond the
                    ' outline's top or right extent.
                    If cutout.cutoutVertices(0).y >= maxY And cutout.cutoutVertices(1).y >= maxY Then
                        'Eine Seite fällt nicht in das Profil, ergo kann die auch nicht geschlitzt werden.....
                    ElseIf cutout.cutoutVertices(0).x >= maxX And cutout.cutoutVertices(1).x >= maxX Then
                        'Eine Seite fällt nicht in das Profil, ergo kann die auch nicht geschlitzt werden.....
                    Else


                        If cutout.cutoutVertices.Count > 1 Then ' auf Seite liegende Cutouts liefern sonst einen Absturz

                            ' The first and last vertices are taken as the cutout's extent, so
                            ' vertex order decides min and max here.
                            cutoutMinX = cutout.cutoutVertices(0).x
                            cutoutMaxX = cutout.cutoutVertices(cutout.cutoutVertices.Count - 1).x

                            cutoutMinY = cutout.cutoutVertices(0).y
                            cutoutMaxY = cutout.cutoutVertices(cutout.cutoutVertices.Count - 1).y

                            'für jede Ecke im Projektil

                            For i As Integer = 0 To vertexCurveList.Count - 2
                                ' und jeder Ecke drunter

                                'Punkte zuweisen
                                X1 = vertexCurveList(i).x                               'Point1
                                ' The loop bound is fixed when the For starts. Points inserted
                                ' below push later segments past that bound, so those segments are
                                ' not checked; the new points are visited on the next passes.
                                X2 = vertexCurveList(i + 1).x                           'Point2
                                Y1 = vertexCurveList(i).y                               'Point1
                                Y2 = vertexCurveList(i + 1).y                           'Point2
                                ' Every inserted point takes the Z of the segment's first point.
                                Z0 = vertexCurveList(i).z                               'Point1

                                'und X1=X2
                                If Y1 < Y2 And Math.Abs(cutoutMinX - cutoutMaxX) < 0.01 And Math.Abs(X1 - X2) < 0.01 And Math.Abs(cutoutMinX - X2) < 0.01 _
                                And cabMath.maxWert(cutoutMinY, cutoutMaxY) > cabMath.minWert(Y1, Y2) _
                                And cabMath.minWert(cutoutMinY, cutoutMaxY) < cabMath.maxWert(Y1, Y2) Then
                                    ' This vertical-edge case inserts after the segment's start
                                    ' point, as the horizontal cases do.
                                    vertexCurveList.Insert(i + 1, New vec3DTC(X1, cabMath.maxWert(Y1, cutoutMinY), Z0))
                                    vertexCurveList.Insert(i + 2, New vec3DTC(cutout.cutoutVertices(1).x, cabMath.maxWert(Y1, cutoutMinY), Z0))
                                    vertexCurveList.Insert(i + 3, New vec3DTC(cutout.cutoutVertices(1).x, cabMath.minWert(Y2, cutoutMaxY), Z0))
                                    vertexCurveList.Insert(i + 4, New vec3DTC(X1, cabMath.minWert(Y2, cutoutMaxY), Z0))

                                    'und X1<>X2
                                ElseIf X2 < X1 And Math.Abs(cutoutMinY - cutoutMaxY) < 0.01 And Math.Abs(Y1 - Y2) < 0.01 And Math.Abs(cutoutMinY - Y2) < 0.01 _
                                And cabMath.maxWert(cutoutMinX, cutoutMaxX) > cabMath.minWert(X1, X2) _
                                And cabMath.minWert(cutoutMinX, cutoutMaxX) < cabMath.maxWert(X1, X2) Then
                                    If Math.Abs(X2 - cutoutMaxX) < 0.01 Then
                                        ' This is set before the inserts while i + 1 is still the
                                        ' edge's end point; after two inserts that point sits at i
                                        ' + 3.
                                        vertexCurveList(i + 1).y = cutout.cutoutVertices(1).y
                                        vertexCurveList.Insert(i + 1, New vec3DTC(cabMath.maxWert(X2, cutoutMinX), Y1, Z0))
                                        vertexCurveList.Insert(i + 2, New vec3DTC(cabMath.maxWert(X2, cutoutMinX), cutout.cutoutVertices(1).y, Z0))
                                    Else
                                        ' Four-point notch: for cutout X 300 to 320 the points are
                                        ' (320, v3.y), (320, v2.y), (300, v1.y), (300, edge Y).
                                        vertexCurveList.Insert(i + 1, New vec3DTC(cabMath.minWert(X1, cutoutMaxX), cutout.cutoutVertices(Math.Min(3, cutout.cutoutVertices.Count - 1)).y, Z0))
                                        vertexCurveList.Insert(i + 2, New vec3DTC(cabMath.minWert(X1, cutoutMaxX), cutout.cutoutVertices(Math.Min(2, cutout.cutoutVertices.Count - 1)).y, Z0))
                                        vertexCurveList.Insert(i + 3, New vec3DTC(cabMath.maxWert(X2, cutoutMinX), cutout.cutoutVertices(1).y, Z0))
                                        vertexCurveList.Insert(i + 4, New vec3DTC(cabMath.maxWert(X2, cutoutMinX), Y1, Z0))
                                    End If


                                ElseIf X1 < X2 And Math.Abs(cutoutMinY - cutoutMaxY) < 0.01 And Math.Abs(Y1 - Y2) < 0.01 And Math.Abs(cutoutMinY - Y2) < 0.01 _
                                And cabMath.maxWert(cutoutMinX, cutoutMaxX) > cabMath.minWert(X1, X2) _
                                And cabMath.minWert(cutoutMinX, cutoutMaxX) < cabMath.maxWert(X1, X2) Then
                                    If Math.Abs(X2 - cutoutMaxX) < 0.01 Then
                                        vertexCurveList(i + 1).y = cutout.cutoutVertices(1).y
                                        vertexCurveList.Insert(i + 1, New vec3DTC(cabMath.maxWert(X1, cutoutMinX), Y1, Z0))
                                        vertexCurveList.Insert(i + 2, New vec3DTC(cabMath.maxWert(X1, cutoutMinX), cutout.cutoutVertices(1).y, Z0))
                                    ElseIf X2 - cutoutMaxX < 0 And (partCNC.partName = cabConstants.nameMittelSeite Or partCNC.partName = cabConstants.nameSeiteInnenRechts Or partCNC.partName = cabConstants.nameSeiteInnenLinks Or partCNC.partName = cabConstants.nameSeiteRechts Or partCNC.partName = cabConstants.nameSeiteLinks) Then
                                        vertexCurveList(i + 1).y = cutout.cutoutVertices(1).y
                                        vertexCurveList.Insert(i + 1, New vec3DTC(cabMath.maxWert(X1, cutoutMinX), Y1, Z0))
                                        vertexCurveList.Insert(i + 2, New vec3DTC(cabMath.maxWert(X1, cutoutMinX), cutout.cutoutVertices(1).y, Z0))
                                    Else
                                        ' Edge from X 0 to 800 with a cutout at 300 to 320 gives
                                        ' (300,Y1), (300,v1.y), (320,v2.y), (320,v3.y).
                                        vertexCurveList.Insert(i + 1, New vec3DTC(cabMath.maxWert(X1, cutoutMinX), Y1, Z0))
                                        vertexCurveList.Insert(i + 2, New vec3DTC(cabMath.maxWert(X1, cutoutMinX), cutout.cutoutVertices(1).y, Z0))
                                        vertexCurveList.Insert(i + 3, New vec3DTC(cabMath.minWert(X2, cutoutMaxX), cutout.cutoutVertices(Math.Min(2, cutout.cutoutVertices.Count - 1)).y, Z0))
                                        vertexCurveList.Insert(i + 4, New vec3DTC(cabMath.minWert(X2, cutoutMaxX), cutout.cutoutVertices(Math.Min(3, cutout.cutoutVertices.Count - 1)).y, Z0))
                                    End If

                                End If

                            Next

                        End If

                    End If
                End If


            Next

        End If

    End Sub

End Class
