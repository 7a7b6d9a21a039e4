' Turns one part's outline into router contour commands for the CNC output. writeContourPartly
' first decides whether the part needs this at all. It then fixes vertex order and start vertex of
' the part's bottom and top polygons and measures their bounding boxes, which also set the
' module-level edge values alx, arx, afy and aby. Next it walks the vertices and opens a contour
' wherever the outline leaves a bounding-box corner, adding lead-in and lead-out lines of
' cutOffLength, arcs and an end command, all through the shared eVar record that zeilenSchreiben
' writes. In pmp mode the same records are queued in pmpList and written afterwards as rectangular
' pockets or as a right and left contour, and at the end some order changes are undone and the
' formatted flags set.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports devDept.Geometry
Imports TelteDex_API.Classes
Imports solriBex.GlobalVariables
Imports solriBex.cabGeneral

Partial Module tcCNC


    ''' <summary>
    ''' fromBelow = 1 selects the underside, which mirrors x and walks the outline the other way;
    ''' angularSaw 0 or 1 takes part in choosing between angular saw output and router output.
    ''' </summary>
    Public Sub writeContourPartly(w As StreamWriter, fromBelow As Integer, headerYN As Boolean, angularSaw As Integer)
        ' A rectangular part whose bottom polygon has five entries gets no partial contour and
        ' leaves at once.
        If partCNCUse.partNonRectangular = 0 And partCNCUse.partPolygonBottom.Count = 5 Then
            Exit Sub
        Else
            ' VB's And binds tighter than Or, so the last test means both angles are zero
            ' together; the method goes on when any single test holds, for example a format part,
            ' and leaves only when none holds.
            If formatPart = True Or INIFormatCutoutsOnly <> "True" Or INIAngularSawOwnFile <> "True" Or angularSaw = 1 Or partCNCUse.partListArray(24) <> "0" Or partCNCUse.angleLeftprop = 0 And partCNCUse.angleRightprop = 0 Then

            Else
                Exit Sub
            End If
        End If
        contourC += 1
        ' CAMIDcnc counts one more contour operation for each call that gets past the checks
        ' above.
        CAMIDcnc = CAMIDcnc + 1

        ' eVar is the shared record that zeilenSchreiben reads; it is reset here and closeContour
        ' starts as "-1", while queued closing entries later carry "True".
        initializeEVar()
        eVar.closeContour = "-1"


        Dim xStart As Double
        Dim yStart As Double
        Dim partPolygonBottom As List(Of vec3DTC)
        Dim partPolygonTop As List(Of vec3DTC)
        Dim partOrientation As String = partCNCUse.partOrientation
        Dim partLengthX As Double = partCNCUse.lengthXprop
        Dim partLengthY As Double = partCNCUse.lengthYprop
        ' The locals hold the same List objects as partCNCUse, so every Reverse below changes the
        ' part's stored polygons, and the end of the method reverses some of them back.
        partPolygonBottom = partCNCUse.partPolygonBottom
        partPolygonTop = partCNCUse.partPolygonTop

        ' cutOffLength is the length of the lead-in line added before a contour start and of the
        ' lead-out after its end; it is 20 unless the INI offset is set.
        Dim cutOffLength As Double = 20
        If INIOffsetFormatCutouts <> "" Then
            cutOffLength = valFromString(INIOffsetFormatCutouts)
        End If
        If partPolygonBottom.Count = 0 Then
            Exit Sub
        End If

        ' For vertical orientations on the top side, the order is rotated clockwise when doors go
        ' first or the part is nameRW; otherwise it is reversed.
        If (partOrientation = "XZ" Or partOrientation = "ZX" Or partOrientation = "XYZ") And (fromBelow = 0) Then
            If UCase(useINIFormatDoorFirst) = "TRUE" Then
                'dor first
                rotateVerticesInPolylineCW(partPolygonBottom)
                rotateVerticesInPolylineCW(partPolygonTop)
            Else
                If partCNCUse.partName = nameRW Then
                    rotateVerticesInPolylineCW(partPolygonBottom)
                    rotateVerticesInPolylineCW(partPolygonTop)
                Else
                    partPolygonBottom.Reverse()
                    partPolygonTop.Reverse()
                End If
            End If
        End If
        ' From here on the bottom polygon is counter-clockwise; top is reversed with it so that
        ' index J still pairs a bottom vertex with its top vertex.
        If polygonIsCCW(partPolygonBottom) = False Then

            partPolygonBottom.Reverse()
            partPolygonTop.Reverse()
        End If
        ' The underside is walked the other way: one CCW rotation, then a reversal, so the order
        ' runs clockwise.
        If fromBelow = 1 Then
            rotateVerticesInPolylineCCW(partPolygonBottom)
            rotateVerticesInPolylineCCW(partPolygonTop)
            partPolygonBottom.Reverse()
            partPolygonTop.Reverse()

        End If

        ' Three boxes are tracked: Or over both polygons, U over the bottom only and O over the
        ' top only; the ±99999 seeds are replaced by the first vertex seen.
        Dim xMinOr As Double
        Dim yMinOr As Double
        Dim xMaxOr As Double
        Dim yMaxOr As Double
        xMinOr = 99999
        yMinOr = 99999
        xMaxOr = -99999
        yMaxOr = -99999

        Dim xMinOrU As Double
        Dim yMinOrU As Double
        Dim xMaxOrU As Double
        Dim yMaxOrU As Double
        xMinOrU = 99999
        yMinOrU = 99999
        xMaxOrU = -99999
        yMaxOrU = -99999


        Dim xMinOrO As Double
        Dim yMinOrO As Double
        Dim xMaxOrO As Double
        Dim yMaxOrO As Double
        xMinOrO = 99999
        yMinOrO = 99999
        xMaxOrO = -99999
        yMaxOrO = -99999

        ' The loop indexes partPolygonTop with the bottom's indices, so the top polygon must have
        ' at least as many vertices as the bottom.
        For J = 0 To partPolygonBottom.Count - 1
            If partPolygonBottom(J).x < xMinOr Then
                xMinOr = partPolygonBottom(J).x
            End If
            If partPolygonBottom(J).y < yMinOr Then
                yMinOr = partPolygonBottom(J).y
            End If

            If partPolygonBottom(J).x > xMaxOr Then
                xMaxOr = partPolygonBottom(J).x
            End If
            If partPolygonBottom(J).y > yMaxOr Then
                yMaxOr = partPolygonBottom(J).y
            End If

            If partPolygonBottom(J).x < xMinOrU Then
                xMinOrU = partPolygonBottom(J).x
            End If
            If partPolygonBottom(J).y < yMinOrU Then
                yMinOrU = partPolygonBottom(J).y
            End If

            If partPolygonBottom(J).x > xMaxOrU Then
                xMaxOrU = partPolygonBottom(J).x
            End If
            If partPolygonBottom(J).y > yMaxOrU Then
                yMaxOrU = partPolygonBottom(J).y
            End If

            If partPolygonTop(J).x < xMinOr Then
                xMinOr = partPolygonTop(J).x
            End If
            If partPolygonTop(J).y < yMinOr Then
                yMinOr = partPolygonTop(J).y
            End If

            If partPolygonTop(J).x > xMaxOr Then
                xMaxOr = partPolygonTop(J).x
            End If
            If partPolygonTop(J).y > yMaxOr Then
                yMaxOr = partPolygonTop(J).y
            End If
            '----Min Max Oberseite---

            If partPolygonTop(J).x < xMinOrO Then
                xMinOrO = partPolygonTop(J).x
            End If
            If partPolygonTop(J).y < yMinOrO Then
                yMinOrO = partPolygonTop(J).y
            End If

            If partPolygonTop(J).x > xMaxOrO Then
                xMaxOrO = partPolygonTop(J).x
            End If
            If partPolygonTop(J).y > yMaxOrO Then
                yMaxOrO = partPolygonTop(J).y
            End If

        Next
        ' alx1 and alx2 are the left edge x at the two faces, ordered by the sign of the left
        ' angle: with bottom min x 0 and top min x 5, a positive angle gives alx1 = 0 and alx2 =
        ' 5, and a negative one swaps them. The right edge uses the max x values with the opposite
        ' ordering.
        If partCNCUse.angleLeftprop < 0 Then
            alx1 = maxWert(xMinOrU, xMinOrO)
            alx2 = minWert(xMinOrU, xMinOrO)
        Else
            alx1 = minWert(xMinOrU, xMinOrO)
            alx2 = maxWert(xMinOrU, xMinOrO)
        End If
        If partCNCUse.angleRightprop < 0 Then
            arx1 = minWert(xMaxOrU, xMaxOrO)
            arx2 = maxWert(xMaxOrU, xMaxOrO)
        Else
            arx1 = maxWert(xMaxOrU, xMaxOrO)
            arx2 = minWert(xMaxOrU, xMaxOrO)
        End If


        ' From below, x is mirrored about the part length and the sides trade places: with xLgt
        ' 600, alx 0/5 and arx 600/590, the results are arx 600/595 and alx 0/10. The bottom and
        ' top y bounds swap as well.
        If fromBelow = 1 Then
            Dim xLgt As Double
            ' With a premilled edge the length comes from eVar.pl less the INI added length
            ' instead of the part's X length.
            If premillEdge = True And premillEdgeMM > 0 Then
                xLgt = valFromString(eVar.pl) - valFromString(INIAddLength)
            Else
                xLgt = partCNCUse.lengthXprop
            End If
            Dim xmin1 As Double = arx1
            Dim xmin2 As Double = arx2
            arx1 = xLgt - alx1
            arx2 = xLgt - alx2
            alx1 = xLgt - xmin1
            alx2 = xLgt - xmin2
            Dim a As Double = yMinOrU
            yMinOrU = yMinOrO
            yMinOrO = a

            Dim a2 As Double = yMaxOrU
            yMaxOrU = yMaxOrO
            yMaxOrO = a2
        End If

        ' afy and aby hold the minimum and maximum y of the bottom and top face, taken after the
        ' underside swap above.
        afy1 = yMinOrU
        afy2 = yMinOrO

        aby1 = yMaxOrU
        aby2 = yMaxOrO
        '---auf tiefsten punkt stellen

        Dim sCnt As Integer = 0
        Dim directionChanged As Integer = 0
        ' Rotate until vertex 0 sits on a corner of the combined box, within 0.01 in both x and y;
        ' the sCnt cap ends the loop after Count+1 steps when no vertex is a corner.
        Do Until (Math.Abs(partPolygonBottom(0).x - xMinOr) < 0.01 Or Math.Abs(partPolygonBottom(0).x - xMaxOr) < 0.01) And (Math.Abs(partPolygonBottom(0).y - yMinOr) < 0.01 Or Math.Abs(partPolygonBottom(0).y - yMaxOr) < 0.01) Or sCnt > partPolygonBottom.Count
            rotateVerticesInPolylineCCW(partPolygonBottom)
            rotateVerticesInPolylineCCW(partPolygonTop)
            sCnt += 1
        Loop
        ' directionChanged records a reversal made here.
        If polygonIsCCW(partPolygonBottom) = False And fromBelow = 0 Then
            sCnt = sCnt
            partPolygonBottom.Reverse()
            partPolygonTop.Reverse()
            directionChanged = 1
        End If
        ' With changeDirection set, the walk is reversed and then rotated until the first edge
        ' lies on yMinOr, so the contour begins on the minimum-y side.
        If changeDirection = 1 Then
            partPolygonBottom.Reverse()
            partPolygonTop.Reverse()
            sCnt = 0


            Do Until (Math.Abs(partPolygonBottom(0).y - yMinOr) < 0.01 And Math.Abs(partPolygonBottom(1).y - yMinOr) < 0.01 Or sCnt > partPolygonBottom.Count)
                rotateVerticesInPolylineCW(partPolygonBottom)
                rotateVerticesInPolylineCW(partPolygonTop)
                sCnt += 1
            Loop
        End If

        Dim firstContour As Integer = 0
        Dim lastContour As Integer = partPolygonBottom.Count - 1
        Dim lastOnRadius As Boolean = False
        Dim contourNum As Integer = 0
        Dim pmpcnt As Integer = 0
        Dim pmpcnt1 As Integer = 0
        '----pmp 30-11-2017------>>>>>>

        Dim pmpList As New List(Of exchangeVar)
        Dim pmp As Boolean = False
        '---Pocket unterlänge hinzu
        If INI.Lesen("CNC", "UseLRRouter", iniTelteDex) = "1" Then
            pmp = True
        ElseIf INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) = "1" And INI.Lesen("CNC", "FormatAllFirst", iniTelteDex) = "1" Then
            If formatPart = False Then
                pmp = True
            End If
        End If
        ' Router tool and ids for the first contour: kid counts contours and id counts the
        ' elements within one contour.
        eVar.wzg = INIRouterToolNo
        eVar.kid = pmpcnt1
        eVar.id = 0

        If partCNCUse.partName = nameRW Then
            pmpcnt1 = pmpcnt1
        End If
        ' The walk starts at vertex 0; useASaw is restored to this entry value after each closed
        ' contour.
        contourC = firstContour
        Dim useASawAtStart As Integer = useASaw
        Do While contourC <= lastContour
            Dim usePosX As Double
            Dim usePosY As Double
            ' findUsePosX/Y give the position used for vertex contourC, taken from both polygons
            ' and the side.
            usePosX = findUsePosX(partPolygonBottom, partPolygonTop, contourC, fromBelow)
            usePosY = findUsePosY(partPolygonBottom, partPolygonTop, contourC, fromBelow)
            'abschneiden wenn neben r vorhanden.
            Dim usePosXminus1 As Double
            Dim usePosYminus1 As Double
            ' For a straight vertex the predecessor's position is kept, and vertex 0 wraps to
            ' lastContour; it is needed for a diagonal lead-in and later becomes xStart.
            If partPolygonBottom(contourC).type = 0 And contourC > 0 Then
                usePosXminus1 = findUsePosX(partPolygonBottom, partPolygonTop, contourC - 1, fromBelow)
                usePosYminus1 = findUsePosY(partPolygonBottom, partPolygonTop, contourC - 1, fromBelow)
            ElseIf partPolygonBottom(contourC).type = 0 And contourC = 0 Then
                usePosXminus1 = findUsePosX(partPolygonBottom, partPolygonTop, lastContour, fromBelow)
                usePosYminus1 = findUsePosY(partPolygonBottom, partPolygonTop, lastContour, fromBelow)
            End If
            Dim checkFoXMDFirst As Boolean = False
            ' In XMDrei mode a start is blocked unless this and the next vertex lie more than 10
            ' from the box edges. Even then a distance equal to a measure from fields 66 to 69 blocks it
            ' again.
            If startPelraTo = True And partCNCUse.partName = nameRW Then
                'break for XMDrei
                checkFoXMDFirst = True
                Dim xNext As Double = findUsePosX(partPolygonBottom, partPolygonTop, contourC + 1, fromBelow)
                Dim yNext As Double = findUsePosY(partPolygonBottom, partPolygonTop, contourC + 1, fromBelow)
                ' On the last two vertices the inner test is skipped and the start stays blocked,
                ' and so it does when both this and the next vertex have edges starting with
                ' "RWK".
                If ((Math.Abs(usePosX - xMinOr) > 10 And Math.Abs(usePosX - xMaxOr) > 10) Or (Math.Abs(usePosY - yMinOr) > 10 And Math.Abs(usePosY - yMaxOr) > 10)) And contourC < lastContour Then
                    If (((Math.Abs(xNext - xMinOr) > 10 Or Math.Abs(xNext - xMinOr) = 5) And Math.Abs(xNext - xMaxOr) > 10 Or (Math.Abs(yNext - yMinOr) > 10 And Math.Abs(yNext - yMaxOr) > 10)) And contourC + 1 < lastContour) And (Not partPolygonBottom(contourC).edgeName.StartsWith("RWK") Or Not partPolygonBottom(contourC + 1).edgeName.StartsWith("RWK")) Then

                        checkFoXMDFirst = False
                        Dim xMeasure As Double = 0
                        Dim rMeasure As Double = 0
                        ' Each filled field from 66 to 69 in "x/r" form overwrites the measures,
                        ' so the last filled one wins; "30/40" gives xMeasure 30 and rMeasure 40,
                        ' and a field without "/" is ignored.
                        For di = 0 To 3
                            If partCNCUse.partListArray(66 + di) <> "" Then
                                Dim strAX() = Split(partCNCUse.partListArray(66 + di), "/")
                                If strAX.Length > 1 Then
                                    xMeasure = Val(strAX(0))
                                    rMeasure = Val(strAX(1))
                                End If

                            End If
                        Next
                        If Math.Abs(xNext - xMaxOr) = xMeasure Or Math.Abs(xNext - xMinOr) = rMeasure Then
                            checkFoXMDFirst = True
                        ElseIf Math.Abs(usePosX - xMaxOr) = xMeasure Or Math.Abs(usePosX - xMinOr) = rMeasure Then
                            checkFoXMDFirst = True
                        ElseIf Math.Abs(yNext - yMaxOr) = xMeasure Or Math.Abs(yNext - yMinOr) = rMeasure Then
                            checkFoXMDFirst = True
                        ElseIf Math.Abs(usePosY - yMaxOr) = xMeasure Or Math.Abs(usePosY - yMinOr) = rMeasure Then
                            checkFoXMDFirst = True
                        End If
                    End If
                End If
                ' On non-rectangular parts with field 68 or 69 empty, a start beyond x 50 is
                ' released again unless the top edge is an RWK edge no longer than 100.
                If partCNCUse.partNonRectangular = 1 Then
                    If partCNCUse.partListArray(68) = "" Or partCNCUse.partListArray(69) = "" Then
                        If usePosX > 50 Or xNext > 50 Then

                            Dim xSt As Double = usePosX
                            Dim xEnd As Double = xNext
                            Dim ySt As Double = usePosY
                            Dim yEnd As Double = yNext
                            Dim sqrtHyp As Double = Math.Sqrt((xEnd - xSt) * (xEnd - xSt) + (yEnd - ySt) * (yEnd - ySt))
                            Dim xNotLike As Double = 100
                            If partPolygonTop(contourC).edgeName.Contains("RWK") = False Or sqrtHyp > xNotLike Then
                                checkFoXMDFirst = False
                            End If


                        End If
                    End If
                End If
                ' An RWK top edge that is not the last vertex blocks the start regardless of the
                ' checks above.
                If partPolygonTop(contourC).edgeName.Contains("RWK") Then
                    If partPolygonTop.Count > contourC + 1 Then
                        checkFoXMDFirst = True
                    End If
                End If

            End If
            Dim oneLengthOnly As Boolean = False
            ' A four-vertex outline whose current vertex is at (xMax, yMin) and whose next is at
            ' (xMin, yMax) crosses the box diagonally; oneLengthOnly lets such a corner start a
            ' contour.
            If (Math.Abs(usePosX - xMaxOr) < 0.1 And Math.Abs(usePosY - yMinOr) < 0.1 And contourC < partPolygonBottom.Count - 1) And partPolygonBottom.Count = 4 Then
                If (Math.Abs(partPolygonBottom(contourC + 1).x - xMinOr) < 0.1 And Math.Abs(partPolygonBottom(contourC + 1).y - yMaxOr) < 0.1) Then
                    oneLengthOnly = True
                End If
            End If
            ' A contour starts at a vertex that is not a box corner, meaning its x or its y lies
            ' more than 0.1 inside its range, unless the XMDrei test blocked it.
            If ((oneLengthOnly = True Or (Math.Abs(usePosX - xMinOr) > 0.1 And Math.Abs(usePosX - xMaxOr) > 0.1) Or (Math.Abs(usePosY - yMinOr) > 0.1 And Math.Abs(usePosY - yMaxOr) > 0.1))) And checkFoXMDFirst = False Then
                'überprüfen ob mit Angular gearbeitet werden muss.
                'asaw Anfang gleich ecke doch nicht wegbohren dann.

                Dim usePosXminus As Double = usePosX
                ' usePosXminus/Yminus keep the vertex itself before the lead-in moves usePosX/Y.
                Dim usePosYminus As Double = usePosY
                Dim usePosXplus1 As Double
                Dim usePosYplus1 As Double
                ' The lead-in extends backwards by cutOffLength along the next segment: start
                ' (100,0) and next (100,50) have length 50, and a cut of 20 gives (100,-20).
                If partPolygonBottom(contourC).type = 0 And contourC < lastContour Then
                    usePosXplus1 = findUsePosX(partPolygonBottom, partPolygonTop, contourC + 1, fromBelow)
                    usePosYplus1 = findUsePosY(partPolygonBottom, partPolygonTop, contourC + 1, fromBelow)
                    Dim sqrtHyp As Double = Math.Sqrt((usePosXplus1 - usePosX) * (usePosXplus1 - usePosX) + (usePosYplus1 - usePosY) * (usePosYplus1 - usePosY))
                    ' If the next segment is axis-parallel but the previous one is diagonal, the
                    ' previous vertex becomes the start and this vertex the target, so the lead-in
                    ' follows the diagonal.
                    If usePosXplus1 - usePosX = 0 Or usePosYplus1 - usePosY = 0 Then ''direkt ecke bei abschneiden
                        If usePosXminus1 - usePosX <> 0 And usePosYminus1 - usePosY <> 0 Then
                            Dim xTemp As Double = usePosX
                            usePosX = usePosXminus1
                            usePosXplus1 = xTemp
                            Dim yTemp As Double = usePosY
                            usePosY = usePosYminus1
                            usePosYplus1 = yTemp
                            sqrtHyp = Math.Sqrt((usePosXplus1 - usePosX) * (usePosXplus1 - usePosX) + (usePosYplus1 - usePosY) * (usePosYplus1 - usePosY))

                        End If
                        usePosX = usePosX - ((usePosXplus1 - usePosX) * (cutOffLength / sqrtHyp))
                        usePosY = usePosY - ((usePosYplus1 - usePosY) * (cutOffLength / sqrtHyp))
                    Else
                        usePosX = usePosX - ((usePosXplus1 - usePosX) * (cutOffLength / sqrtHyp))
                        usePosY = usePosY - ((usePosYplus1 - usePosY) * (cutOffLength / sqrtHyp))
                    End If
                ElseIf partPolygonBottom(contourC).type = 0 And contourC = lastContour Then
                    '' erste kontur

                    usePosXplus1 = findUsePosX(partPolygonBottom, partPolygonTop, 0, fromBelow)
                    usePosYplus1 = findUsePosY(partPolygonBottom, partPolygonTop, 0, fromBelow)
                    ' If vertex 0 coincides with the last vertex, vertex 1 gives the direction
                    ' instead.
                    If usePosXplus1 = usePosX And usePosYplus1 = usePosY Then
                        usePosXplus1 = findUsePosX(partPolygonBottom, partPolygonTop, 1, fromBelow)
                        usePosYplus1 = findUsePosY(partPolygonBottom, partPolygonTop, 1, fromBelow)

                    End If
                    Dim sqrtHyp As Double = Math.Sqrt((usePosXplus1 - usePosX) * (usePosXplus1 - usePosX) + (usePosYplus1 - usePosY) * (usePosYplus1 - usePosY))
                    usePosX = usePosX - ((usePosXplus1 - usePosX) * (cutOffLength / sqrtHyp))
                    usePosY = usePosY - ((usePosYplus1 - usePosY) * (cutOffLength / sqrtHyp))
                End If

                ' A target on none of the four box lines, compared exactly, turns angular saw use
                ' off for this contour.
                If usePosXplus1 <> xMinOr And usePosXplus1 <> xMaxOr And usePosYplus1 <> yMinOr And usePosYplus1 <> yMaxOr Then
                    useASaw = 0
                End If
                '---->if no ASAw Work then if x,y are same then no angle routing.
                If usePosX = -9999 And usePosY = -9999 Then

                Else
                    ' Values are written as text with any comma replaced by a dot, so the output
                    ' uses a dot whatever the culture; the panel offsets are added first.
                    eVar.x = Replace((usePosX + panelOffsetLength).ToString, ",", ".")
                    eVar.y = Replace((usePosY + panelOffsetWidth).ToString, ",", ".")

                    ' z and t both take the top vertex z.
                    eVar.z = Replace((partPolygonTop(contourC).z).ToString, ",", ".")
                    eVar.t = Replace((partPolygonTop(contourC).z).ToString, ",", ".")


                    lastOnRadius = False
                    contourNum = 0
                    ' Each started contour gets the next kid and restarts element ids at 0.
                    pmpcnt1 += 1
                    eVar.kid = pmpcnt1
                    eVar.id = 0

                    ' Because And binds tighter than Or, this holds whenever the part is not a
                    ' format part, cutouts-only and angular-saw-own-file are "True", the layout
                    ' holds <ASAWCUT> and angularSaw is 0 or 1; no start is written then.
                    If formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And angularSaw = 1 And listLayout.Contains("<ASAWCUT>") Or formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And angularSaw = 0 And listLayout.Contains("<ASAWCUT>") Or formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And angularSaw = 0 And listLayout.Contains("<ASAWCUT>") And useASaw = 1 Then

                    ElseIf contourC >= lastContour Then
                        'letzer punkt auf dem kreisbogen
                        ''Gehe nicht mehr in die kontur und fange einfach mit an hinten und ende kleinen bogen.

                    Else
                        ' Before an arc the start point lies cutOffLength before the vertex in -x,
                        ' instead of on the extended segment.
                        If partPolygonBottom(contourC + 1).type = 1 Then

                            eVar.x = Replace((usePosXminus - cutOffLength + panelOffsetLength).ToString, ",", ".")
                            eVar.y = Replace((usePosYminus + panelOffsetWidth).ToString, ",", ".")

                        End If
                        ' In pmp mode the start record goes to pmpList; otherwise <Routing> and
                        ' <Startcontour> are written at once.
                        If pmp = True Then
                            pmpList.Add(eVar)
                        Else

                            zeilenSchreiben("<Routing>")
                            zeilenSchreiben("<Startcontour>")


                        End If
                        ' A line then leads to the vertex itself; it is skipped when it would
                        ' repeat the start text, and written directly only when cutOffLength is
                        ' not zero or startPelraTo is set.
                        If partPolygonBottom(contourC + 1).type = 1 Then
                            Dim xcheck As String = eVar.x
                            Dim ycheck As String = eVar.y
                            eVar.x = Replace((usePosXminus + panelOffsetLength).ToString, ",", ".")
                            eVar.y = Replace((usePosYminus + panelOffsetWidth).ToString, ",", ".")
                            Dim xchecknpn As String = eVar.x
                            Dim ychecknpn As String = eVar.y
                            Dim writeLine As Boolean = True
                            If xcheck = xchecknpn And ycheck = ychecknpn Then
                                writeLine = False
                            End If
                            If writeLine = True Then
                                If pmp = True Then
                                    pmpList.Add(eVar)
                                Else

                                    If cutOffLength <> 0 Or startPelraTo = True Then

                                        zeilenSchreiben("<Line>")
                                    End If

                                End If
                            End If
                        End If
                    End If


' whileNext is re-entered by GoTo for each following vertex until contourNum reaches 2;
' lastOnRadius is False on the first pass, so that pass only advances.
whileNext:
                    '----if bottompart "Arc" schreiben
                    If partPolygonBottom(contourC).type = 1 And lastOnRadius = True Then

                        contourC += 1
                        usePosX = findUsePosX(partPolygonBottom, partPolygonTop, contourC, fromBelow)
                        usePosY = findUsePosY(partPolygonBottom, partPolygonTop, contourC, fromBelow)

                        eVar.x = Replace((usePosX + panelOffsetLength).ToString, ",", ".")
                        eVar.y = Replace((usePosY + panelOffsetWidth).ToString, ",", ".")
                        'center point bei fromBelow!!!!
                        Dim centerMP As vec3DTC
                        ' On the last vertex the arc closes onto vertex 0 instead.
                        If contourC + 1 = partPolygonBottom.Count Then
                            centerMP = calcMPfrom3Points(New vec3DTC(partPolygonBottom(contourC - 2).x, partPolygonBottom(contourC - 2).y, partPolygonBottom(contourC - 2).z), New vec3DTC(partPolygonBottom(contourC - 1).x, partPolygonBottom(contourC - 1).y, partPolygonBottom(contourC - 1).z), New vec3DTC(partPolygonBottom(0).x, partPolygonBottom(0).y, partPolygonBottom(0).z))
                        ElseIf contourC + 1 > partPolygonBottom.Count Then
                            contourNum = 2

                        Else
                            centerMP = calcMPfrom3Points(New vec3DTC(partPolygonBottom(contourC - 2).x, partPolygonBottom(contourC - 2).y, partPolygonBottom(contourC - 2).z), New vec3DTC(partPolygonBottom(contourC - 1).x, partPolygonBottom(contourC - 1).y, partPolygonBottom(contourC - 1).z), New vec3DTC(partPolygonBottom(contourC).x, partPolygonBottom(contourC).y, partPolygonBottom(contourC).z))
                        End If

                        eVar.r = Replace((partPolygonBottom(contourC - 1).r).ToString, ",", ".")
                        eVar.id = Val(eVar.id) + 1

                        ' From below, the centre x is mirrored about eVar.pl; centres are rounded
                        ' to 3 decimals before the offsets are added.
                        If fromBelow = 1 Then
                            eVar.mpx = (Math.Round(eVar.pl - centerMP.x, 3))
                            eVar.mpy = (Math.Round(centerMP.y, 3))

                            eVar.mpx = Replace((eVar.mpx + panelOffsetLength).ToString, ",", ".")
                            eVar.mpy = Replace((eVar.mpy + panelOffsetWidth).ToString, ",", ".")
                            If pmp = True Then
                                pmpList.Add(eVar)
                            Else

                                ' Direction comes from the three vertices passed as integer
                                ' System.Drawing points.
                                If DetermineArcDirection(New System.Drawing.Point(partPolygonBottom(contourC - 2).x, partPolygonBottom(contourC - 2).y), New System.Drawing.Point(partPolygonBottom(contourC - 1).x, partPolygonBottom(contourC - 1).y), New System.Drawing.Point(partPolygonBottom(contourC - 0).x, partPolygonBottom(contourC - 0).y)) = "Counterclockwise" Then
                                    zeilenSchreiben("<ArcCCW>")
                                Else
                                    zeilenSchreiben("<ArcCW>")
                                End If
                            End If
                        Else
                            eVar.mpx = (Math.Round(centerMP.x, 3))
                            eVar.mpy = (Math.Round(centerMP.y, 3))

                            eVar.mpx = Replace((eVar.mpx + panelOffsetLength).ToString, ",", ".")
                            eVar.mpy = Replace((eVar.mpy + panelOffsetWidth).ToString, ",", ".")
                            If pmp = True Then
                                pmpList.Add(eVar)
                            Else
                                If DetermineArcDirection(New System.Drawing.Point(partPolygonBottom(contourC - 2).x, partPolygonBottom(contourC - 2).y), New System.Drawing.Point(partPolygonBottom(contourC - 1).x, partPolygonBottom(contourC - 1).y), New System.Drawing.Point(partPolygonBottom(contourC - 0).x, partPolygonBottom(contourC - 0).y)) = "Counterclockwise" Then
                                    zeilenSchreiben("<ArcCCW>")
                                Else
                                    zeilenSchreiben("<ArcCW>")
                                End If

                            End If

                        End If

                    ElseIf lastOnRadius = True Then

                        ' Lead-out: on reaching a box line (exact compare) or passing the end, the
                        ' point moves cutOffLength beyond the vertex, away from its predecessor,
                        ' so (100,50) to (100,0) gives (100,-20); contourNum 1 marks the contour
                        ' for closing.
                        If (usePosX = xMinOr Or usePosX = xMaxOr Or usePosY = yMinOr Or usePosY = yMaxOr Or contourC > lastContour) And contourNum <> 1 And contourC > 0 Then
                            usePosXplus1 = findUsePosX(partPolygonBottom, partPolygonTop, contourC - 1, fromBelow)
                            usePosYplus1 = findUsePosY(partPolygonBottom, partPolygonTop, contourC - 1, fromBelow)
                            Dim sqrtHyp As Double = Math.Sqrt((usePosXplus1 - usePosX) * (usePosXplus1 - usePosX) + (usePosYplus1 - usePosY) * (usePosYplus1 - usePosY))
                            If fromBelow = 1 Then
                                usePosX = usePosX - ((usePosXplus1 - usePosX) * (cutOffLength / sqrtHyp))
                                usePosY = usePosY - ((usePosYplus1 - usePosY) * (cutOffLength / sqrtHyp))
                            Else
                                ' On five-vertex top-side outlines with a diagonal predecessor,
                                ' the lead-out instead continues from the predecessor along the
                                ' line from xStart.
                                If partPolygonBottom.Count = 5 And usePosXplus1 - xStart <> 0 And usePosYplus1 - yStart <> 0 Then
                                    sqrtHyp = Math.Sqrt((usePosXplus1 - xStart) * (usePosXplus1 - xStart) + (usePosYplus1 - yStart) * (usePosYplus1 - yStart))
                                    usePosX = usePosXplus1 + ((usePosXplus1 - xStart) * (cutOffLength / sqrtHyp))
                                    usePosY = usePosYplus1 + ((usePosYplus1 - yStart) * (cutOffLength / sqrtHyp))
                                Else
                                    usePosX = usePosX - ((usePosXplus1 - usePosX) * (cutOffLength / sqrtHyp))
                                    usePosY = usePosY - ((usePosYplus1 - usePosY) * (cutOffLength / sqrtHyp))

                                End If

                            End If

                            contourNum = 1
                        End If

                        ' If x equals a measure from field 66 ("x/r"), nameRW parts fall back to
                        ' the predecessor's position.
                        Dim asAX() = Split(partCNCUse.partListArray(66), "/")
                        Dim xMes As Double = 9999
                        Dim rMes As Double = 9999
                        If asAX.Length = 2 Then
                            xMes = valFromString(asAX(0))
                            rMes = valFromString(asAX(1))
                        End If
                        If (xMes = usePosX Or rMes = usePosX) And usePosX > 0 And partCNCUse.partName = nameRW Then
                            'back to main line
                            usePosX = usePosXplus1
                            usePosY = usePosYplus1
                        End If
                        ' x1/y1 and xminus1/yminus1 keep the previous point, and x2/y2 take the
                        ' new one.
                        eVar.x1 = eVar.x
                        eVar.y1 = eVar.y
                        eVar.xminus1 = eVar.x
                        eVar.yminus1 = eVar.y


                        eVar.x = Replace((usePosX + panelOffsetLength).ToString, ",", ".")
                        eVar.y = Replace((usePosY + panelOffsetWidth).ToString, ",", ".")
                        eVar.x2 = eVar.x
                        eVar.y2 = eVar.y

                        eVar.id = Val(eVar.id) + 1
                        ' This is the same angular-saw condition as at the start, split into
                        ' branches; when any of them holds, no line is written.
                        If formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And angularSaw = 1 And listLayout.Contains("<ASAWCUT>") Then

                        ElseIf formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And angularSaw = 0 And listLayout.Contains("<ASAWCUT>") Then

                        ElseIf formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And angularSaw = 0 And listLayout.Contains("<ASAWCUT>") And useASaw = 1 Then
                        Else
                            Dim xcheck As String = eVar.x
                            Dim ycheck As String = eVar.y
                            ' After an arc the lead-out is moved by cutOffLength in +y when x
                            ' equals eVar.pl (compared as text), in +x when y is "0", or else to
                            ' cutOffLength before the vertex in -x; the line is written only when
                            ' this moved the point.
                            If partPolygonBottom(contourC - 1).type = 1 And contourNum = 1 Then


                                If eVar.x = eVar.pl Then
                                    eVar.y = Replace((valFromString(eVar.y) + cutOffLength).ToString, ",", ".")
                                ElseIf eVar.y = "0" Then
                                    eVar.x = Replace((valFromString(eVar.x) + cutOffLength).ToString, ",", ".")
                                Else
                                    eVar.x = Replace((usePosXminus - cutOffLength + panelOffsetLength).ToString, ",", ".")
                                End If

                            End If
                            Dim xchecknpn As String = eVar.x
                            Dim ychecknpn As String = eVar.y
                            Dim writeLine As Boolean = True
                            If xcheck = xchecknpn And ycheck = ychecknpn Then
                                writeLine = False
                            End If
                            If writeLine = True Then
                                If pmp = True Then
                                    pmpList.Add(eVar)
                                Else
                                    If cutOffLength <> 0 Or startPelraTo = True Then
                                        zeilenSchreiben("<Line>")
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '---x/y 1,2 auch zurücksetzen wenn if nicht wahr----<<<<<<<-----
                    xStart = usePosXminus1
                    yStart = usePosYminus1
                    ' contourNum is 0 while walking, 1 once the end is reached so the contour
                    ' closes in this or the next pass, and 2 when done, which jumps to noPoint.
                    If contourC + 1 > partPolygonBottom.Count Then
                        contourNum = 2
                    ElseIf (usePosX = xMinOr Or usePosX = xMaxOr Or usePosY = yMinOr Or usePosY = yMaxOr Or contourC > lastContour) And lastOnRadius = True And contourNum <> 1 Then
                        contourNum = 1

                    ElseIf contourNum = 1 Then


                        ' Closing: an RWK-Auto edge in angular-saw mode writes nothing and resets
                        ' workCAngular. Otherwise the angular saw modes write <ASawCut> and raise
                        ' workCAngular from 0 to 1, pocket mode queues eVar flagged closeContour
                        ' "True" and then clears the flag, and router mode writes <Endcontour>.
                        If partPolygonBottom(contourC).edgeName.StartsWith("RWK-Auto") And formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And angularSaw = 1 And listLayout.Contains("<ASAWCUT>") Then

                            contourNum = 1
                            If formatPart = False And workCAngular > 0 Then
                                workCAngular = 0

                            End If
                        ElseIf eVar.id = 1 And formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And angularSaw = 1 And listLayout.Contains("<ASAWCUT>") Then
                            zeilenSchreiben("<ASawCut>")
                            If formatPart = False And workCAngular = 0 Then
                                workCAngular = workCAngular + 1

                            End If
                        ElseIf formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "False" And angularSaw = 0 And listLayout.Contains("<ASAWCUT>") And useASaw = 1 Then
                            zeilenSchreiben("<ASawCut>")
                            If formatPart = False And workCAngular = 0 Then
                                workCAngular = workCAngular + 1

                            End If
                        ElseIf formatPart = False And INIFormatCutoutsOnly = "True" And INIAngularSawOwnFile = "True" And angularSaw = 0 And listLayout.Contains("<ASAWCUT>") And useASaw = 1 Then

                        Else
                            If pmp = True And INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) = "1" Then
                                eVar.closeContour = "True"
                                pmpList.Add(eVar)
                                eVar.closeContour = ""
                            Else
                                zeilenSchreiben("<Endcontour>")
                            End If


                        End If
                        useASaw = useASawAtStart
                        contourNum = 2 'When is useASawAtStart = 0 again = if lastpunkt is a radius.
                    Else
                        ' Straight walk: advance to the next vertex; past the end the first vertex
                        ' is used and the contour ends.
                        If contourC > lastContour Then
                            contourNum = 2
                        Else

                            contourC += 1
                            usePosX = findUsePosX(partPolygonBottom, partPolygonTop, contourC, fromBelow)
                            usePosY = findUsePosY(partPolygonBottom, partPolygonTop, contourC, fromBelow)

                            If contourC > lastContour Then
                                usePosX = findUsePosX(partPolygonBottom, partPolygonTop, firstContour, fromBelow)
                                usePosY = findUsePosY(partPolygonBottom, partPolygonTop, firstContour, fromBelow)
                                contourNum = 2
                            End If

                        End If
                    End If
                    lastOnRadius = True
                    If contourNum = 2 Then
                        GoTo noPoint
                    Else
                        GoTo whileNext
                    End If
                End If
            End If
noPoint:
            ' The outer walk continues after the vertex that closed or was rejected, so more
            ' contours can start on the same outline.
            contourC += 1

        Loop

        ' Pocket mode: each run of queued records from a point with x or y at most 0 up to a
        ' closeContour entry becomes one rectangle cut through the part.
        If INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) = "1" And pmpList.Count >= 4 And pmp = True Then
            pmpcnt = 0
            While pmpcnt < pmpList.Count - 1


                If CDbl(pmpList(pmpcnt).y) <= 0 Or CDbl(pmpList(pmpcnt).x) <= 0 Then
                    'pmppunkt nicht herein
                    'nächste Pocket anzeichnen
                    'länge und breite erfassen
                    If pmpList(pmpcnt).closeContour = "True" Then
                        pmpcnt = pmpcnt + 1
                    End If
                    ' A closing marker at the run's start is stepped over; the start point is the
                    ' origin, and length and width begin at 0 and grow to the largest signed
                    ' offset of any later point in the run.
                    eVar = pmpList(pmpcnt)
                    Dim pmpPosx As Double = valFromString(pmpList(pmpcnt).x)
                    Dim pmpPosy As Double = valFromString(pmpList(pmpcnt).y)
                    Dim pmpLength As Double = valFromString(pmpList(pmpcnt).x) - pmpPosx
                    Dim pmpWidth As Double = valFromString(pmpList(pmpcnt).y) - pmpPosy
                    pmpcnt += 1

                    While pmpcnt < pmpList.Count - 1 AndAlso pmpList(pmpcnt).closeContour <> "True"

                        'länge und breite erfassen
                        If Math.Abs(pmpLength) < Math.Abs(valFromString(pmpList(pmpcnt).x) - pmpPosx) Then
                            pmpLength = valFromString(pmpList(pmpcnt).x) - pmpPosx
                        End If
                        If Math.Abs(pmpWidth) < Math.Abs(valFromString(pmpList(pmpcnt).y) - pmpPosy) Then
                            pmpWidth = valFromString(pmpList(pmpcnt).y) - pmpPosy
                        End If
                        pmpcnt += 1
                    End While


                    ' A negative size moves the origin: origin (-20,100) with length 320 and width
                    ' -80 gives y 20 and width 80, while x stays -20.
                    If pmpcnt < pmpList.Count AndAlso pmpList(pmpcnt).closeContour = "True" Then
                        contourC += 1

                        If pmpWidth < 0 Then
                            pmpPosy = pmpPosy + pmpWidth
                            pmpWidth = Math.Abs(pmpWidth)
                        End If

                        Dim pocketLine As String = "<PocketRectThrough>"
                        ' kid takes contourC, which the walk left beyond the last vertex and which
                        ' grows by one for each pocket.
                        eVar.kid = contourC
                        ' The pocket uses the pocket tool, full part thickness for z and t, and no
                        ' diameter or radius.
                        Dim tForSaw As Double = partCNCUse.partThickness
                        eVar.wzg = INIPocketToolNo
                        eVar.x = Replace((pmpPosx).ToString, ",", ".")
                        eVar.y = Replace((pmpPosy).ToString, ",", ".")
                        eVar.x1 = Replace((Math.Abs(pmpLength)).ToString, ",", ".")
                        If pmpLength < 0 Then
                            eVar.x = Replace((pmpPosx + pmpLength).ToString, ",", ".")
                        End If
                        eVar.y1 = Replace((pmpWidth).ToString, ",", ".")
                        eVar.nl = Replace((Math.Abs(pmpLength)).ToString, ",", ".")
                        eVar.nb = Replace((pmpWidth).ToString, ",", ".")
                        eVar.t = Replace((Math.Abs(tForSaw)).ToString, ",", ".")
                        eVar.diameter = Replace((0).ToString, ",", ".")
                        eVar.r = Replace((0).ToString, ",", ".")

                        eVar.z = Replace((tForSaw).ToString, ",", ".")
                        eVar.drillMode = ""

                        zeilenSchreiben(pocketLine)
                    End If
                    pmpcnt += 1


                Else
                    'Nächsten punkt anzeichnen. Es könnenn keine pocket sein da erste punkt immer entweder Länge oder Breite=0
                    pmpcnt += 1
                End If

            End While
            ' After the pockets, eVar carries the first three queued points as x0 to y2.
            eVar.x0 = pmpList(0).x
            eVar.y0 = pmpList(0).y
            eVar.x1 = pmpList(1).x
            eVar.y1 = pmpList(1).y
            eVar.x2 = pmpList(2).x
            eVar.y2 = pmpList(2).y
        ElseIf pmpList.Count = 4 And pmp = True Then
            Dim pmpRMoveFirst As Integer = 0
            ' If records 0 to 1 and 3 to 2 both keep x and rise in y, the outline is cut as a
            ' right contour over 0, 1, 2 and a left contour from 3 back over 2 to 1.
            If valFromString(pmpList(0).x) = valFromString(pmpList(1).x) And valFromString(pmpList(0).y) < valFromString(pmpList(1).y) Then
                If valFromString(pmpList(3).x) = valFromString(pmpList(2).x) And valFromString(pmpList(3).y) < valFromString(pmpList(2).y) Then
                    pmpRMoveFirst = 1
                End If


            End If
            eVar = pmpList(0)
            zeilenSchreiben("<RoutingR>")
            zeilenSchreiben("<StartcontourR>")
            If pmpRMoveFirst = 1 Then
                'drehen----geht in die andere richtung
                eVar = pmpList(1)
                zeilenSchreiben("<Line>")
                eVar = pmpList(2)
                zeilenSchreiben("<Line>")
                zeilenSchreiben("<EndcontourR>")
                eVar = pmpList(3)
                zeilenSchreiben("<RoutingL>")
                zeilenSchreiben("<StartcontourL>")
                eVar = pmpList(2)
                zeilenSchreiben("<Line>")
                eVar = pmpList(1)
                zeilenSchreiben("<Line>")
                zeilenSchreiben("<EndcontourL>")
            Else
                ' Otherwise one right contour runs from record 0, with lines, or arcs where r is
                ' positive (CCW from below, CW on top).
                For pmpIdx = 1 To pmpList.Count - 1
                    eVar = pmpList(pmpIdx)
                    If valFromString(eVar.r) > 0 Then
                        If fromBelow = 1 Then
                            zeilenSchreiben("<ArcCCW>")
                        Else
                            zeilenSchreiben("<ArcCW>")
                        End If
                    Else
                        zeilenSchreiben("<Line>")
                    End If
                Next
                zeilenSchreiben("<Endcontour>")
            End If

        End If

        If fromBelow = 1 And directionChanged = 1 Then
            partPolygonBottom.Reverse()
            partPolygonTop.Reverse()

        End If

        ' Vertical parts have their stored polygon order reversed once more.
        If partOrientation = "XZ" Or partOrientation = "ZX" Then
            partPolygonBottom.Reverse()
            partPolygonTop.Reverse()
        End If
        ' Flags that the part is formatted, formatted in this file and, for the underside,
        ' formatted from below.
        isFormatted = True
        isFormattedInThisFile = True
        If fromBelow = 1 Then
            isFormattedBottom = True
        End If

    End Sub

End Module
