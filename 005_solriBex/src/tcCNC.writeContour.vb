' Writes one routing contour for the part in partCNCUse by filling the shared eVar record and
' emitting elements through zeilenSchreiben. Along the way it sets module fields such as alx1,
' arx1, afy1, aby1 and usePBNoEdge from the outline. writeContour first rebuilds a bottom and a
' top outline from the part's partPolygonNoEdgesBottom and partPolygonNoEdgesTop, then fixes their
' winding and rotates them so the contour starts on a chosen side. It then walks the bottom
' outline once, taking top-outline coordinates near angled ends and mirroring x when machining
' from below. It writes a start, lines and three-point arcs, then an optional closing line and end
' element. The two outlines are reordered together at every step, so index i in one stays paired
' with index i in the other.
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports System.Linq

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Interaction

Imports solriBex.tcCNC
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.ActiveBodies
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports devDept.Geometry
Imports System.Reflection
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Labels

Partial Module tcCNC

    ''' <summary>
    ''' fromBelow 1 mirrors every x about a reference length and flips the winding; the orientation
    ''' and start-edge tests compare with 0 or 1 explicitly, so any other value takes neither the
    ''' 0-only nor the 1-only steps. headerYN True only suppresses the final end element. Nothing is
    ''' written when the rebuilt bottom outline is empty.
    ''' </summary>
    Public Sub writeContour(ByVal w As System.IO.StreamWriter, ByVal fromBelow As Integer, ByVal headerYN As Boolean)

        ' Both counters advance before any geometry is checked, so a part whose outline turns out
        ' empty still uses up a contour number.
        contourC += 1
        CAMIDcnc += 1
        initializeEVar()

        Dim px As Double
        Dim py As Double
        Dim zc As Double
        ' plTr holds the bottom outline and plbo the top outline; both are cleared and refilled
        ' below, and each later reorder is applied to both lists.
        Dim plTr As List(Of vec3DTC) = partCNCUse.partPolygonBottom
        Dim plbo As List(Of vec3DTC) = partCNCUse.partPolygonTop
        Dim orientation As String = partCNCUse.partOrientation
        ' Edge bands 30 units wide inside each end of the part's length and width; only vertices
        ' inside these bands can be replaced by their top-outline counterparts in the output loop.
        Dim minXLeft As Double = 30
        Dim maxXRight As Double = partCNCUse.lengthXprop - 30
        Dim minYFront As Double = 30
        Dim maxYBack As Double = partCNCUse.lengthYprop - 30
        ' Sentinels for the joint bounding box of the two edge-free polygons; each is replaced as
        ' soon as one vertex is read.
        Dim minX As Double = 99999
        Dim minY As Double = 99999
        Dim maxX As Double = -99999
        Dim maxY As Double = -99999
        ' Reference length for mirroring when fromBelow is 1; it keeps the full part length unless
        ' the first branch below replaces it.
        Dim maxXnull As Double = partCNCUse.lengthXprop
        If partCNCUse.partListArray(36) = "2_23" Then
            minX = minX
        End If
        ' First branch: rebuild both outlines from the edge-free polygons, shifted by their joint
        ' minimum only in the "10" offset mode. Both loops index the top polygon with the bottom
        ' polygon's count, so the top polygon needs at least as many vertices as the bottom one.
        If (premillEdge = False) Or ((premillEdgeMM > 0 Or Not (formatPart)) And panelOffset <> "1") Then
            For a As Integer = 0 To partCNCUse.partPolygonNoEdgesBottom.Count - 1
                If partCNCUse.partPolygonNoEdgesBottom(a).x < minX Then minX = partCNCUse.partPolygonNoEdgesBottom(a).x
                If partCNCUse.partPolygonNoEdgesTop(a).x < minX Then minX = partCNCUse.partPolygonNoEdgesTop(a).x
                If partCNCUse.partPolygonNoEdgesBottom(a).y < minY Then minY = partCNCUse.partPolygonNoEdgesBottom(a).y
                If partCNCUse.partPolygonNoEdgesTop(a).y < minY Then minY = partCNCUse.partPolygonNoEdgesTop(a).y
                If partCNCUse.partPolygonNoEdgesBottom(a).x > maxX Then maxX = partCNCUse.partPolygonNoEdgesBottom(a).x
                If partCNCUse.partPolygonNoEdgesTop(a).x > maxX Then maxX = partCNCUse.partPolygonNoEdgesTop(a).x
                If partCNCUse.partPolygonNoEdgesBottom(a).y > maxY Then maxY = partCNCUse.partPolygonNoEdgesBottom(a).y
                If partCNCUse.partPolygonNoEdgesTop(a).y > maxY Then maxY = partCNCUse.partPolygonNoEdgesTop(a).y
            Next
            ' usePBNoEdge is a module field; the output loop reads it again for the back-edge
            ' allowance and for the grain-rotated mirror.
            maxXnull = maxX - minX
            usePBNoEdge = maxY - minY
            ' Except in the "10" mode the shift is dropped (origin 0,0), and the spans come from
            ' pl and pb, swapped for a grain-rotated part that is not turned on the machine.
            ' Example: mode "10", x from 5 to 605 and y from 3 to 403 give maxXnull 600,
            ' usePBNoEdge 400 and an outline starting at 0,0.
            If panelOffset <> "10" Then
                minX = 0
                minY = 0
                maxXnull = valFromString(eVar.pl)
                usePBNoEdge = valFromString(eVar.pb)
                If partCNCUse.partGrainRotated = True And partCNCUse.rotateOnCNC = 0 Then
                    maxXnull = valFromString(eVar.pb)
                    usePBNoEdge = valFromString(eVar.pl)
                End If
            End If
            plTr.Clear()
            plbo.Clear()
            ' Each vertex is built as a new point and its arc type, radius and edge data are
            ' copied field by field, so the shift does not lose them.
            For a As Integer = 0 To partCNCUse.partPolygonNoEdgesBottom.Count - 1
                plTr.Add(New vec3DTC(partCNCUse.partPolygonNoEdgesBottom(a).x - minX, partCNCUse.partPolygonNoEdgesBottom(a).y - minY, partCNCUse.partPolygonNoEdgesBottom(a).z))
                plbo.Add(New vec3DTC(partCNCUse.partPolygonNoEdgesTop(a).x - minX, partCNCUse.partPolygonNoEdgesTop(a).y - minY, partCNCUse.partPolygonNoEdgesTop(a).z))
                plTr.Last.type = partCNCUse.partPolygonNoEdgesBottom(a).type
                plTr.Last.arctype = partCNCUse.partPolygonNoEdgesBottom(a).arctype
                plTr.Last.edgeName = partCNCUse.partPolygonNoEdgesBottom(a).edgeName
                plTr.Last.edgePosition = partCNCUse.partPolygonNoEdgesBottom(a).edgePosition
                plTr.Last.edgeThickness = partCNCUse.partPolygonNoEdgesBottom(a).edgeThickness
                plTr.Last.r = partCNCUse.partPolygonNoEdgesBottom(a).r
                plbo.Last.type = partCNCUse.partPolygonNoEdgesTop(a).type
                plbo.Last.arctype = partCNCUse.partPolygonNoEdgesTop(a).arctype
                plbo.Last.edgeName = partCNCUse.partPolygonNoEdgesTop(a).edgeName
                plbo.Last.edgePosition = partCNCUse.partPolygonNoEdgesTop(a).edgePosition
                plbo.Last.edgeThickness = partCNCUse.partPolygonNoEdgesTop(a).edgeThickness
                plbo.Last.r = partCNCUse.partPolygonNoEdgesTop(a).r
            Next
        ElseIf premillEdge = True Then
            ' premillEdge cases not taken by the first branch copy the outlines without any shift,
            ' and maxXnull keeps the part length.
            plTr.Clear()
            plbo.Clear()
            For a As Integer = 0 To partCNCUse.partPolygonNoEdgesBottom.Count - 1
                plTr.Add(New vec3DTC(partCNCUse.partPolygonNoEdgesBottom(a).x, partCNCUse.partPolygonNoEdgesBottom(a).y, partCNCUse.partPolygonNoEdgesBottom(a).z, partCNCUse.partPolygonNoEdgesBottom(a).type, partCNCUse.partPolygonNoEdgesBottom(a).r, partCNCUse.partPolygonNoEdgesBottom(a).arctype, partCNCUse.partPolygonNoEdgesBottom(a).edgeThickness, partCNCUse.partPolygonNoEdgesBottom(a).edgeName))
                plbo.Add(New vec3DTC(partCNCUse.partPolygonNoEdgesTop(a).x, partCNCUse.partPolygonNoEdgesTop(a).y, partCNCUse.partPolygonNoEdgesTop(a).z, partCNCUse.partPolygonNoEdgesTop(a).type, partCNCUse.partPolygonNoEdgesTop(a).r, partCNCUse.partPolygonNoEdgesTop(a).arctype, partCNCUse.partPolygonNoEdgesTop(a).edgeThickness, partCNCUse.partPolygonNoEdgesTop(a).edgeName))
            Next
        End If
        ' Everything below runs only for a non-empty bottom outline; otherwise nothing is written
        ' and the isFormatted flags keep their values.
        If plTr.Count <> 0 Then
            ' Standing orientations machined from the top first have their vertex order turned:
            ' rotated clockwise when the door-first INI value reads TRUE in any letter case,
            ' otherwise reversed.
            If (orientation = "XZ" Or orientation = "ZX" Or orientation = "XYZ") And fromBelow = 0 Then
                If UCase(useINIFormatDoorFirst) = "TRUE" Then
                    rotateVerticesInPolylineCW(plTr)
                    rotateVerticesInPolylineCW(plbo)
                Else
                    plTr.Reverse()
                    plbo.Reverse()
                End If
            End If
            ' Normalise the winding to the one polygonIsCCW accepts, so the later rotations and
            ' the fromBelow flip start from a known direction.
            If polygonIsCCW(plTr) = False Then
                plTr.Reverse()
                plbo.Reverse()
            End If
            ' From below, the start is rotated one step and the winding reversed, which pairs with
            ' the mirrored x used when writing.
            If fromBelow = 1 Then
                rotateVerticesInPolylineCCW(plTr)
                rotateVerticesInPolylineCCW(plbo)
                plTr.Reverse()
                plbo.Reverse()
            End If
            ' Three boxes are gathered: suffix 1 covers both outlines, suffix 2 only plTr and
            ' suffix R1 only plbo.
            Dim lowX1 As Double = 99999
            Dim lowY1 As Double = 99999
            Dim highX1 As Double = -99999
            Dim highY1 As Double = -99999
            Dim lowX2 As Double = 99999
            Dim lowY2 As Double = 99999
            Dim highX2 As Double = -99999
            Dim highY2 As Double = -99999
            Dim lowXR1 As Double = 99999
            Dim lowYR1 As Double = 99999
            Dim highXR1 As Double = -99999
            Dim highYR1 As Double = -99999
            Dim lowXR2 As Double = 99999
            Dim lowYR2 As Double = 99999
            Dim highXR2 As Double = -99999
            Dim highYR2 As Double = -99999
            For a As Integer = 0 To plTr.Count - 1
                If plTr(a).x < lowX1 Then lowX1 = plTr(a).x
                If plTr(a).y < lowY1 Then lowY1 = plTr(a).y
                If plTr(a).x > highX1 Then highX1 = plTr(a).x
                If plTr(a).y > highY1 Then highY1 = plTr(a).y
                If plTr(a).x < lowX2 Then lowX2 = plTr(a).x
                If plTr(a).y < lowY2 Then lowY2 = plTr(a).y
                If plTr(a).x > highX2 Then highX2 = plTr(a).x
                If plTr(a).y > highY2 Then highY2 = plTr(a).y
                If plbo(a).x < lowX1 Then lowX1 = plbo(a).x
                If plbo(a).y < lowY1 Then lowY1 = plbo(a).y
                If plbo(a).x > highX1 Then highX1 = plbo(a).x
                If plbo(a).y > highY1 Then highY1 = plbo(a).y
                If plbo(a).x < lowXR1 Then lowXR1 = plbo(a).x
                If plbo(a).y < lowYR1 Then lowYR1 = plbo(a).y
                If plbo(a).x > highXR1 Then highXR1 = plbo(a).x
                If plbo(a).y > highYR1 Then highYR1 = plbo(a).y
            Next
            ' alx1/alx2 and arx1/arx2 are module fields with the bottom and top x extremes at the
            ' left and right ends, ordered by the sign of the end angle. Example: bottom left x 0
            ' and top left x 5 give alx1 5, alx2 0 for a negative left angle, and alx1 0, alx2 5
            ' otherwise.
            If partCNCUse.angleLeftprop < 0 Then
                alx1 = maxWert(lowX2, lowXR1)
                alx2 = minWert(lowX2, lowXR1)
            Else
                alx1 = minWert(lowX2, lowXR1)
                alx2 = maxWert(lowX2, lowXR1)
            End If
            If partCNCUse.angleRightprop < 0 Then
                arx1 = minWert(highX2, highXR1)
                arx2 = maxWert(highX2, highXR1)
            Else
                arx1 = maxWert(highX2, highXR1)
                arx2 = minWert(highX2, highXR1)
            End If
            ' When the outlines differ in x extent, vertices lying exactly on the narrower
            ' outline's extreme move out to the wider one, so both span the same x range; y is not
            ' touched. Example: lowX2 5 and lowXR1 0 move every bottom vertex at x 5 to x 0.
            If lowX2 <> lowXR1 Or highX2 <> highXR1 Then
                For a As Integer = 0 To plTr.Count - 1
                    If plTr(a).x = lowX2 And lowX2 > lowXR1 Then plTr(a).x = lowXR1
                    If plTr(a).x = highX2 And highX2 < highXR1 Then plTr(a).x = highXR1
                    If plbo(a).x = lowXR1 And lowXR1 > lowX2 Then plbo(a).x = lowX2
                    If plbo(a).x = highXR1 And highXR1 < highX2 Then plbo(a).x = highX2
                Next
            End If
            ' From below, the left and right values swap through the reference length rp, and the
            ' front and back y extremes of the two outlines swap too. Example: rp 600, alx1 0,
            ' alx2 5, arx1 590, arx2 600 give arx1 600, arx2 595, alx1 10, alx2 0.
            If fromBelow = 1 Then
                Dim rp As Double
                Dim rpNe As Double
                Dim rpNeH As Double
                If premillEdge = True And premillEdgeMM > 0 Then
                    ' Only the leading number of INIAddLength counts, so a value such as "10/2"
                    ' subtracts 10.
                    rp = valFromString(eVar.pl) - valFromString(INIAddLength)
                Else
                    rp = maxXnull
                End If
                rpNe = arx1
                rpNeH = arx2
                arx1 = rp - alx1
                arx2 = rp - alx2
                alx1 = rp - rpNe
                alx2 = rp - rpNeH
                Dim r1 As Double = lowY2
                lowY2 = lowYR1
                lowYR1 = r1
                Dim r11 As Double = highY2
                highY2 = highYR1
                highYR1 = r11
            End If
            ' afy1/afy2 and aby1/aby2 are module fields with the front (low y) and back (high y)
            ' extremes of the bottom and top outlines, taken after any fromBelow swap.
            afy1 = lowY2
            afy2 = lowYR1
            aby1 = highY2
            aby2 = highYR1


            ' kurvV marks a straight front segment, meaning two line vertices on the lowest y
            ' within 0.01. kurvB marks any arc vertex before the last entry. A front match sets
            ' startSide to startOnSide.
            Dim kurvV As Boolean = False
            Dim kurvB As Boolean = False
            Dim startSide As Integer = 0
            For i As Integer = 0 To plTr.Count - 2

                If Math.Abs(plTr(i).y - lowY1) < 0.01 And Math.Abs(plTr(i + 1).y - lowY1) < 0.01 And plTr(i).type = 0 And plTr(i + 1).type = 0 Then
                    kurvV = True
                    startSide = startOnSide
                ElseIf plTr(i).type = 1 Then
                    kurvB = True
                End If
            Next
            ' Any arc cancels the front start. Without arcs, the front start is also dropped when
            ' the segment from vertex 1 to 2 lies on the front and is shorter in x than the
            ' closing segment; that test reads plTr(2), so it needs at least three vertices.
            If kurvB = True Then
                kurvV = False : startSide = 0
            Else
                If kurvV = True Then
                    If Math.Abs(plTr(1).x - plTr(2).x) < Math.Abs(plTr(plTr.Count - 1).x - plTr(plTr.Count - 2).x) And (plTr(1).y = lowY1 And plTr(2).y = lowY1) Then
                        kurvV = False : startSide = 0
                    End If
                End If
            End If

            ' Rotate both lists until the first two vertices lie on the chosen edge. That is the
            ' front when kurvV holds and the back otherwise, falling back to the front if no back
            ' segment is found. anzK caps each search at Count + 1 rotations, so an outline
            ' without such an edge stops there.
            Dim anzK As Integer = 0
            If kurvV = True Then
                Do Until (Math.Abs(plTr(0).y - lowY1) < 0.01 And Math.Abs(plTr(1).y - lowY1) < 0.01) Or (anzK > plTr.Count)
                    rotateVerticesInPolylineCCW(plTr)
                    rotateVerticesInPolylineCCW(plbo)
                    anzK += 1
                Loop
            Else
                Do Until (Math.Abs(plTr(0).y - highY1) < 0.01 And Math.Abs(plTr(1).y - highY1) < 0.01) Or (anzK > plTr.Count)
                    rotateVerticesInPolylineCCW(plTr)
                    rotateVerticesInPolylineCCW(plbo)
                    anzK += 1
                Loop
                If anzK > plTr.Count Then
                    anzK = 0

                    Do Until (Math.Abs(plTr(0).y - lowY1) < 0.01 And Math.Abs(plTr(1).y - lowY1) < 0.01) Or (anzK > plTr.Count)
                        rotateVerticesInPolylineCCW(plTr)
                        rotateVerticesInPolylineCCW(plbo)
                        anzK += 1
                    Loop
                End If
            End If
            ' Final winding as reported by polygonIsCCW: counter-clockwise from above, the
            ' opposite from below.
            If (polygonIsCCW(plTr) = False And fromBelow = 0) Or (polygonIsCCW(plTr) = True And fromBelow = 1) Then
                anzK = anzK
                plTr.Reverse()
                plbo.Reverse()
            End If

            If Math.Abs(plTr(0).y - lowY1) > 0.01 And Math.Abs(plTr(1).y - lowY1) > 0.01 Then
                anzK = anzK
            End If
            ' changeDirection 1 reverses the run and rotates clockwise until a front segment leads
            ' again, with the same Count + 1 cap.
            If changeDirection = 1 Then
                plTr.Reverse()
                plbo.Reverse()
                anzK = 0

                Do Until (Math.Abs(plTr(0).y - lowY1) < 0.01 And Math.Abs(plTr(1).y - lowY1) < 0.01) Or (anzK > plTr.Count)
                    rotateVerticesInPolylineCW(plTr)
                    rotateVerticesInPolylineCW(plbo)
                    anzK += 1
                Loop
            End If
            ' Both ends being arc vertices means the start sits inside an arc. The closing entry
            ' is removed, the lists are rotated until vertex 0 is not an arc, and the outline is
            ' closed again. The appended closing entry is the same object as vertex 0, so a later
            ' edit to one shows in both.
            If plTr.First.type = 1 And plTr.Last.type = 1 Then
                anzK = 0
                plTr.RemoveAt(plTr.Count - 1)
                plbo.RemoveAt(plbo.Count - 1)
                Do Until (plTr.First.type <> 1) Or (anzK > plTr.Count)
                    rotateVerticesInPolylineCCW(plTr)
                    rotateVerticesInPolylineCCW(plbo)
                    anzK += 1
                Loop
                plTr.Add(plTr.First)
                plbo.Add(plbo.First)
            End If
            ' Narrow parts (pl below pb) that are not turned on the machine switch to
            ' startOnSideLY, but only while startSide still equals startOnSide and startOnSideLY
            ' is zero or more.
            If startSide = startOnSide And startOnSide <> startOnSideLY And valFromString(eVar.pl) < valFromString(eVar.pb) And partCNCUse.rotateOnCNC = 0 And startOnSideLY >= 0 Then
                startSide = startOnSideLY
            End If
            ' Output index range. With INIFormat3Sides exactly "True" (case-sensitive) the first
            ' and closing vertices are left out, so the i = 0 branches that write the routing and
            ' start elements are not reached and the closing line after the loop is skipped.
            Dim fromR As Integer = 0
            Dim toR As Integer = plTr.Count - 1
            If INIFormat3Sides = "True" Then
                fromR = 1
                toR = plTr.Count - 2

            Else
                ' startSide 1 moves the start one vertex forward. Example: A,B,C,D,A becomes
                ' B,C,D,A',B, where A' is a new point carrying only A's x, y and z.
                If startSide = 1 Then
                    Dim h As New vec3DTC
                    h.x = plTr(0).x
                    h.y = plTr(0).y
                    h.z = plTr(0).z
                    For i As Integer = 1 To plTr.Count - 2
                        plTr(i - 1) = plTr(i)
                    Next
                    plTr(plTr.Count - 2) = h
                    plTr(plTr.Count - 1) = plTr(0)
                    Dim hU As New vec3DTC
                    hU.x = plbo(0).x
                    hU.y = plbo(0).y
                    hU.z = plbo(0).z
                    For i As Integer = 1 To plbo.Count - 2
                        plbo(i - 1) = plbo(i)
                    Next
                    plbo(plbo.Count - 2) = hU
                    plbo(plbo.Count - 1) = plbo(0)
                ElseIf startSide = 2 Then
                    plTr.Reverse()
                    plbo.Reverse()
                    Dim anz As Integer = 0
                    Dim tr As Double = highX2
                    If fromBelow = 0 Then tr = 0
                    Dim h As New vec3DTC
                    Do Until anz = plTr.Count Or (plTr(0).x = tr And plTr(plTr.Count - 2).x = tr)
                        h.x = plTr(0).x
                        h.y = plTr(0).y
                        h.z = plTr(0).z
                        h.edgePosition = plTr(0).edgePosition
                        h.edgeName = plTr(0).edgeName
                        h.edgeThickness = plTr(0).edgeThickness
                        For i As Integer = 0 To plTr.Count - 2
                            plTr(i).x = plTr(i + 1).x
                            plTr(i).y = plTr(i + 1).y
                            plTr(i).z = plTr(i + 1).z
                            plTr(i).edgePosition = plTr(i + 1).edgePosition
                            plTr(i).edgeName = plTr(i + 1).edgeName
                            plTr(i).edgeThickness = plTr(i + 1).edgeThickness
                        Next
                        plTr(plTr.Count - 2).x = h.x
                        plTr(plTr.Count - 2).y = h.y
                        plTr(plTr.Count - 2).z = h.z
                        plTr(plTr.Count - 2).edgePosition = h.edgePosition
                        plTr(plTr.Count - 2).edgeName = h.edgeName
                        plTr(plTr.Count - 2).edgeThickness = h.edgeThickness
                        ' The closing entry is rewritten from vertex 0 on each pass, so the
                        ' outline stays closed while its values rotate.
                        plTr(plTr.Count - 1).x = plTr(0).x
                        plTr(plTr.Count - 1).y = plTr(0).y
                        plTr(plTr.Count - 1).z = plTr(0).z
                        plTr(plTr.Count - 1).edgePosition = plTr(0).edgePosition
                        plTr(plTr.Count - 1).edgeName = plTr(0).edgeName
                        plTr(plTr.Count - 1).edgeThickness = plTr(0).edgeThickness
                        h.x = plbo(0).x
                        h.y = plbo(0).y
                        h.z = plbo(0).z
                        h.edgePosition = plbo(0).edgePosition
                        h.edgeName = plbo(0).edgeName
                        h.edgeThickness = plbo(0).edgeThickness
                        For i As Integer = 0 To plbo.Count - 2
                            plbo(i).x = plbo(i + 1).x
                            plbo(i).y = plbo(i + 1).y
                            plbo(i).z = plbo(i + 1).z
                            plbo(i).edgePosition = plbo(i + 1).edgePosition
                            plbo(i).edgeName = plbo(i + 1).edgeName
                            plbo(i).edgeThickness = plbo(i + 1).edgeThickness
                        Next
                        plbo(plbo.Count - 2).x = h.x
                        plbo(plbo.Count - 2).y = h.y
                        plbo(plbo.Count - 2).z = h.z
                        plbo(plbo.Count - 2).edgePosition = h.edgePosition
                        plbo(plbo.Count - 2).edgeName = h.edgeName
                        plbo(plbo.Count - 2).edgeThickness = h.edgeThickness
                        plbo(plbo.Count - 1).x = plbo(0).x
                        plbo(plbo.Count - 1).y = plbo(0).y
                        plbo(plbo.Count - 1).z = plbo(0).z
                        plbo(plbo.Count - 1).edgePosition = plbo(0).edgePosition
                        plbo(plbo.Count - 1).edgeName = plbo(0).edgeName
                        plbo(plbo.Count - 1).edgeThickness = plbo(0).edgeThickness
                        anz += 1
                    Loop
                    plTr.Reverse()
                    plbo.Reverse()
                ElseIf startSide = 3 Then
                    plTr.Reverse()
                    plbo.Reverse()
                    Dim anz As Integer = 0
                    Dim tr As Double = highY2
                    Dim h As New vec3DTC
                    Do Until anz = plTr.Count Or (plTr(0).y = tr And plTr(plTr.Count - 2).y = tr)
                        h.x = plTr(0).x
                        h.y = plTr(0).y
                        h.z = plTr(0).z
                        h.edgePosition = plTr(0).edgePosition
                        h.edgeName = plTr(0).edgeName
                        h.edgeThickness = plTr(0).edgeThickness
                        For i As Integer = 0 To plTr.Count - 2
                            plTr(i).x = plTr(i + 1).x
                            plTr(i).y = plTr(i + 1).y
                            plTr(i).z = plTr(i + 1).z
                            plTr(i).edgePosition = plTr(i + 1).edgePosition
                            plTr(i).edgeName = plTr(i + 1).edgeName
                            plTr(i).edgeThickness = plTr(i + 1).edgeThickness
                        Next
                        plTr(plTr.Count - 2).x = h.x
                        plTr(plTr.Count - 2).y = h.y
                        plTr(plTr.Count - 2).z = h.z
                        plTr(plTr.Count - 2).edgePosition = h.edgePosition
                        plTr(plTr.Count - 2).edgeName = h.edgeName
                        plTr(plTr.Count - 2).edgeThickness = h.edgeThickness
                        plTr(plTr.Count - 1).x = plTr(0).x
                        plTr(plTr.Count - 1).y = plTr(0).y
                        plTr(plTr.Count - 1).z = plTr(0).z
                        plTr(plTr.Count - 1).edgePosition = plTr(0).edgePosition
                        plTr(plTr.Count - 1).edgeName = plTr(0).edgeName
                        plTr(plTr.Count - 1).edgeThickness = plTr(0).edgeThickness
                        h.x = plbo(0).x
                        h.y = plbo(0).y
                        h.z = plbo(0).z
                        h.edgePosition = plbo(0).edgePosition
                        h.edgeName = plbo(0).edgeName
                        h.edgeThickness = plbo(0).edgeThickness
                        For i As Integer = 0 To plbo.Count - 2
                            plbo(i).x = plbo(i + 1).x
                            plbo(i).y = plbo(i + 1).y
                            plbo(i).z = plbo(i + 1).z
                            plbo(i).edgePosition = plbo(i + 1).edgePosition
                            plbo(i).edgeName = plbo(i + 1).edgeName
                            plbo(i).edgeThickness = plbo(i + 1).edgeThickness
                        Next
                        plbo(plbo.Count - 2).x = h.x
                        plbo(plbo.Count - 2).y = h.y
                        plbo(plbo.Count - 2).z = h.z
                        plbo(plbo.Count - 2).edgePosition = h.edgePosition
                        plbo(plbo.Count - 2).edgeName = h.edgeName
                        plbo(plbo.Count - 2).edgeThickness = h.edgeThickness
                        plbo(plbo.Count - 1).x = plbo(0).x
                        plbo(plbo.Count - 1).y = plbo(0).y
                        plbo(plbo.Count - 1).z = plbo(0).z
                        plbo(plbo.Count - 1).edgePosition = plbo(0).edgePosition
                        plbo(plbo.Count - 1).edgeName = plbo(0).edgeName
                        plbo(plbo.Count - 1).edgeThickness = plbo(0).edgeThickness
                        anz += 1
                    Loop
                    plTr.Reverse()
                    plbo.Reverse()
                End If
            End If
            ' id restarts at 0 here and is raised by one for each arc or line written below; the
            ' tool number and contour number are set once for the whole contour.
            eVar.wzg = INIRouterToolNo
            eVar.kid = contourC
            eVar.plRohteil = plrtFromHeader
            eVar.pbRohteil = pbrtFromHeader
            eVar.id = 0
            ' Main pass: each vertex becomes the start, a line end, or, for an arc vertex, the
            ' middle point of an arc. plTr is rounded to 3 decimals in place, so the list keeps
            ' the rounded values afterwards.
            For i As Integer = fromR To toR
                plTr(i).x = Math.Round(plTr(i).x, 3)
                plTr(i).y = Math.Round(plTr(i).y, 3)
                px = plTr(i).x
                py = plTr(i).y
                ' Inside an edge band, when the top vertex lies further out than the bottom one
                ' and that axis has an angled end, the top vertex is used. Example: bottom x 5,
                ' top x 0, left angle -10: px becomes 0 and py takes the top vertex's y.
                If plTr(i).x < minXLeft Then
                    If plTr(i).x > plbo(i).x Then
                        If partCNCUse.angleLeftprop <> 0 Or partCNCUse.angleRightprop <> 0 Then
                            px = plbo(i).x
                            py = plbo(i).y
                        End If
                    End If
                End If
                If plTr(i).x > maxXRight Then
                    If plTr(i).x < plbo(i).x Then
                        If partCNCUse.angleLeftprop <> 0 Or partCNCUse.angleRightprop <> 0 Then
                            px = plbo(i).x
                            py = plbo(i).y
                        End If
                    End If
                End If
                If plTr(i).y < minYFront Then
                    If plTr(i).y > plbo(i).y Then
                        If partCNCUse.angleFrontprop <> 0 Or partCNCUse.angleBackprop <> 0 Then
                            px = plbo(i).x
                            py = plbo(i).y
                        End If
                    End If
                End If
                If plTr(i).y > maxYBack Then
                    If plTr(i).y < plbo(i).y Then
                        If partCNCUse.angleFrontprop <> 0 Or partCNCUse.angleBackprop <> 0 Then
                            px = plbo(i).x
                            py = plbo(i).y
                        End If
                    End If
                End If
                ' From below, x is mirrored about the reference length. Example: maxXnull 600 and
                ' px 100 give 500. The grain-rotated case mirrors about usePBNoEdge, which is
                ' filled from pb first if it is negative.
                If fromBelow = 1 Then
                    If premillEdge = True And premillEdgeMM > 0 Then
                        If partCNCUse.partGrainRotated = True Then
                            px = valFromString(eVar.pb) - valFromString(INIAddLength) - px
                        Else
                            px = valFromString(eVar.pl) - valFromString(INIAddLength) - px
                        End If
                    Else
                        If partCNCUse.partGrainRotated = True And partCNCUse.rotateOnCNC = 0 And maxXnull = valFromString(eVar.pb) Then
                            If usePBNoEdge < 0 Then
                                usePBNoEdge = valFromString(eVar.pb)
                            End If
                            px = usePBNoEdge - px
                        Else
                            'test (link oder recht)
                            px = maxXnull - px
                        End If
                        ' A closed rectangle has 5 entries; with a left angle, a mirrored x under
                        ' 1 snaps to 0.
                        If px < 1 And plTr.Count = 5 And partCNCUse.angleLeftprop <> 0 Then px = 0
                    End If
                End If
                ' A slash in INIAddLength turns on the angle allowance. Val reads only the leading
                ' number, so "10/2" gives 10, and points at or beyond 10 get iniAddLengthAngle
                ' added. With a right angle, points within that distance of maxXnull get it too,
                ' so a point can receive it twice.
                If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                    If px >= Val(INIAddLength) And px > 0 Then
                        px = px + valFromString(iniAddLengthAngle)
                    End If
                End If
                If partCNCUse.angleRightprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                    If px >= maxXnull - Val(INIAddLength) Then
                        px = px + valFromString(iniAddLengthAngle)
                    End If
                End If
                ' The same allowance in y uses INIAddWidth and iniAddWidthAngle, with usePBNoEdge
                ' as the far end for the back angle.
                If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                    If py >= Val(INIAddWidth) And py > 0 Then
                        py = py + valFromString(iniAddWidthAngle)
                    End If
                End If
                If partCNCUse.angleBackprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                    If py >= usePBNoEdge - Val(INIAddWidth) Then
                        py = py + valFromString(iniAddWidthAngle)
                    End If
                End If
                px = Math.Round(px, 2)
                py = Math.Round(py, 2)
                ' When the first segment is a line and startBottomRight is 0, the contour starts
                ' at its midpoint, recomputed from plTr, so the mirroring is redone below.
                ' Example: (0,0) and (600,0) give a start at (300,0). py is replaced only when the
                ' segment rises or py still equals the vertex's y.
                If i = 0 And plTr(1).type = 0 And startBottomRight = 0 Then
                    px = plTr(i).x + ((plTr(i + 1).x - plTr(i).x) / 2)
                    If plTr(i + 1).y <> plTr(i).y Or py = plTr(i).y Then
                        py = plTr(i).y + ((plTr(i + 1).y - plTr(i).y) / 2)
                    End If
                    ' Angled ends move the start to the midpoint of the top outline's first
                    ' segment instead; the back-band test accepts either a front or a back angle.
                    If plTr(i).x < minXLeft Then
                        If plTr(i).x > plbo(i).x Then
                            If partCNCUse.angleLeftprop <> 0 Then
                                px = plbo(i).x + ((plbo(i + 1).x - plbo(i).x) / 2)
                                py = plbo(i).y + ((plbo(i + 1).y - plbo(i).y) / 2)
                            End If
                        End If
                    End If
                    If plTr(i).x > maxXRight Then
                        If plTr(i).x < plbo(i).x Then
                            If partCNCUse.angleRightprop <> 0 Then
                                px = plbo(i).x + ((plbo(i + 1).x - plbo(i).x) / 2)
                                py = plbo(i).y + ((plbo(i + 1).y - plbo(i).y) / 2)
                            End If
                        End If
                    End If
                    If plTr(i).y > maxYBack Then
                        If plTr(i).y < plbo(i).y Then
                            If partCNCUse.angleFrontprop <> 0 Or partCNCUse.angleBackprop <> 0 Then
                                px = plbo(i).x + ((plbo(i + 1).x - plbo(i).x) / 2)
                                py = plbo(i).y + ((plbo(i + 1).y - plbo(i).y) / 2)
                            End If
                        End If
                    End If
                    ' px was recomputed at the midpoint, so the from-below mirror is applied again
                    ' with the same reference as in the general step.
                    If fromBelow = 1 Then
                        If premillEdge = True And premillEdgeMM > 0 Then
                            If partCNCUse.partGrainRotated = True Then
                                px = valFromString(eVar.pb) - valFromString(INIAddLength) - px
                            Else
                                px = valFromString(eVar.pl) - valFromString(INIAddLength) - px
                            End If
                        Else
                            If partCNCUse.partGrainRotated = True And partCNCUse.rotateOnCNC = 0 And maxXnull = valFromString(eVar.pb) Then
                                px = usePBNoEdge - px
                            Else
                                px = maxXnull - px
                            End If
                            ' A mirrored start within 0.01 of alx2 snaps to alx1 when alx1 is 0.
                            If Math.Abs(alx2 - px) < 0.01 And alx1 = 0 Then
                                px = alx1
                            End If
                        End If
                    End If
                    ' With startOnSide 2, a start x below the allowance does not receive it;
                    ' otherwise the allowance is added once, with no position test, because px was
                    ' recomputed above.
                    If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                        If startOnSide = 2 And px < valFromString(iniAddLengthAngle) Then
                            px = px
                        Else
                            px = px + valFromString(iniAddLengthAngle)
                        End If
                    End If
                    If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                        If panelOffset <> "1" Then
                            py = py + valFromString(iniAddWidthAngle)
                        End If
                    End If
                    ' Rounding to two places can leave 0.01 from a mirrored zero; that value
                    ' becomes 0.
                    px = Math.Round(px, 2)
                    If px = 0.01 Then
                        px = 0
                    End If
                    py = Math.Round(py, 2)
                    ' Coordinates go out as text with a dot decimal separator whatever the current
                    ' culture, shifted by the panel offsets. z and t are first taken from the top
                    ' vertex and then overwritten with the part thickness, so the thickness is
                    ' what remains.
                    eVar.x = Replace((px + panelOffsetLength).ToString, ",", ".")
                    eVar.y = Replace((py + panelOffsetWidth).ToString, ",", ".")
                    eVar.z = Replace(plbo(i).z.ToString, ",", ".")
                    eVar.t = Replace(plbo(i).z.ToString, ",", ".")

                    eVar.z = Replace(partCNCUse.partThickness.ToString, ",", ".")
                    eVar.t = Replace(partCNCUse.partThickness.ToString, ",", ".")
                    ' Only the element name is passed; the values for this step are left in the
                    ' shared eVar beforehand.
                    zeilenSchreiben("<Routing>")
                    zeilenSchreiben("<Startcontour>")
                ElseIf i = 0 Then
                    eVar.x = Replace((px + panelOffsetLength).ToString, ",", ".")
                    eVar.y = Replace((py + panelOffsetWidth).ToString, ",", ".")
                    eVar.z = Replace(plbo(i).z.ToString, ",", ".")
                    eVar.t = Replace(plbo(i).z.ToString, ",", ".")

                    eVar.z = Replace(partCNCUse.partThickness.ToString, ",", ".")
                    eVar.t = Replace(partCNCUse.partThickness.ToString, ",", ".")
                    zeilenSchreiben("<Routing>")
                    zeilenSchreiben("<Startcontour>")
                ElseIf plTr(i).type = 1 Then
                    i = i + 1
                    eVar.xminus1 = eVar.x
                    eVar.yminus1 = eVar.y

                    If plTr.Count > i Then
                        px = plTr(i).x
                        py = plTr(i).y
                    Else
                        px = plTr(0).x
                        py = plTr(0).y
                    End If
                    ' lLe is the same mirror reference used for px, and it is applied to all arc
                    ' points when fromBelow is 1.
                    Dim lLe As Double = 0
                    If fromBelow = 1 Then
                        If premillEdge = True And premillEdgeMM > 0 Then
                            If partCNCUse.partGrainRotated = True Then
                                px = valFromString(eVar.pb) - valFromString(INIAddLength) - plTr(i).x
                                lLe = valFromString(eVar.pb) - valFromString(INIAddLength)
                            Else
                                px = valFromString(eVar.pl) - valFromString(INIAddLength) - plTr(i).x
                                lLe = valFromString(eVar.pl) - valFromString(INIAddLength)
                            End If
                        Else
                            px = maxXnull - plTr(i).x
                            lLe = maxXnull
                        End If
                    End If
                    If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                        px = px + valFromString(iniAddLengthAngle)
                    End If
                    If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                        py = py + valFromString(iniAddWidthAngle)
                    End If
                    px = Math.Round(px, 2)
                    py = Math.Round(py, 2)
                    eVar.x = Replace((px + panelOffsetLength).ToString, ",", ".")
                    eVar.y = Replace((py + panelOffsetWidth).ToString, ",", ".")

                    Dim arcp As vec3DTC
                    Dim angleCenter As Double
                    Dim angleOn As Double
                    Dim angleOut As Double
                    Dim level As String = ""
                    Dim a1 As vec3DTC
                    Dim h1 As vec3DTC
                    Dim p1 As vec3DTC
                    Dim p2 As vec3DTC
                    Dim p3 As vec3DTC
                    ' a1 (the vertex before the arc vertex), h1 (the arc vertex) and the end point
                    ' define the arc; p1 and p3, the first two vertices, are used when the arc
                    ' closes the outline.
                    If fromBelow = 1 Then
                        a1 = New vec3DTC(lLe - plTr(i - 2).x, plTr(i - 2).y, plTr(i - 2).z)
                        h1 = New vec3DTC(lLe - plTr(i - 1).x, plTr(i - 1).y, plTr(i - 1).z)
                        p1 = New vec3DTC(lLe - plTr(0).x, plTr(0).y, plTr(0).z)
                        p3 = New vec3DTC(lLe - plTr(1).x, plTr(1).y, plTr(1).z)
                        p2 = New vec3DTC(lLe - plTr(i).x, plTr(i).y, plTr(i).z)
                    Else
                        a1 = New vec3DTC(plTr(i - 2).x, plTr(i - 2).y, plTr(i - 2).z)
                        h1 = New vec3DTC(plTr(i - 1).x, plTr(i - 1).y, plTr(i - 1).z)
                        p1 = New vec3DTC(plTr(0).x, plTr(0).y, plTr(0).z)
                        p3 = New vec3DTC(plTr(1).x, plTr(1).y, plTr(1).z)
                        p2 = New vec3DTC(plTr(i).x, plTr(i).y, plTr(i).z)
                    End If
                    ' An arc ending at the closing entry takes vertex 0 as its end, and vertex 1
                    ' for the direction test.
                    If i + 1 >= plTr.Count Then
                        arcp = calcMPfrom3Points(a1, h1, p1)
                        angleCenter = calcAngleOnCircle(arcp, a1)
                        angleOn = calcAngleOnCircle(arcp, h1)
                        angleOut = calcAngleOnCircle(arcp, p1)
                        level = DetermineArcDirection(New System.Drawing.Point(a1.x, a1.y), New System.Drawing.Point(h1.x, h1.y), New System.Drawing.Point(p3.x, p3.y))
                    Else
                        arcp = calcMPfrom3Points(a1, h1, p2)
                        angleCenter = calcAngleOnCircle(arcp, a1)
                        angleOn = calcAngleOnCircle(arcp, h1)
                        angleOut = calcAngleOnCircle(arcp, p2)
                        level = DetermineArcDirection(New System.Drawing.Point(a1.x, a1.y), New System.Drawing.Point(h1.x, h1.y), New System.Drawing.Point(p2.x, p2.y))
                    End If
                    ' The radius comes from the arc vertex, and id counts this element.
                    eVar.r = Replace(plTr(i - 1).r.ToString, ",", ".")
                    eVar.id = Val(eVar.id) + 1
                    eVar.z = Replace(partCNCUse.partThickness.ToString, ",", ".")
                    eVar.t = Replace(partCNCUse.partThickness.ToString, ",", ".")
                    ' From below, arcp is already in mirrored coordinates because its input points
                    ' were, so only offsets and allowances are added before writing.
                    If fromBelow = 1 Then
                        eVar.mpx = Math.Round(arcp.x, 2)
                        eVar.mpy = Math.Round(arcp.y, 2)
                        eVar.mpx = Replace((CDbl(eVar.mpx) + panelOffsetLength).ToString, ",", ".")
                        eVar.mpy = Replace((CDbl(eVar.mpy) + panelOffsetWidth).ToString, ",", ".")
                        If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                            eVar.mpx = Replace((valFromString(eVar.mpx) + valFromString(iniAddLengthAngle)).ToString, ",", ".")
                        End If
                        If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                            eVar.mpy = Replace((valFromString(eVar.mpy) + valFromString(iniAddWidthAngle)).ToString, ",", ".")
                        End If


                        ' Mirroring reverses angles: a value in 0..180 becomes 180 - a, any other
                        ' becomes 540 - a. Example: 30 gives 150, 200 gives 340, and 270 stays
                        ' 270.
                        If angleCenter >= 0 And angleCenter <= 180 Then
                            angleCenter = 180 - angleCenter
                        Else
                            angleCenter = 180 + (360 - angleCenter)
                        End If
                        If angleOn >= 0 And angleOn <= 180 Then
                            angleOn = 180 - angleOn
                        Else
                            angleOn = 180 + (360 - angleOn)
                        End If
                        If angleOut >= 0 And angleOut <= 180 Then
                            angleOut = 180 - angleOut
                        Else
                            angleOut = 180 + (360 - angleOut)
                        End If
                        angleCenter = Math.Round(angleCenter, 1)
                        angleOn = Math.Round(angleOn, 1)
                        angleOut = Math.Round(angleOut, 1)
                        ' angleStart is written from a1's angle and angleEnd from the end point's;
                        ' the local angle values only decide ordering and element type.
                        eVar.angleStart = angleCenter.ToString
                        eVar.angleEnd = angleOut.ToString

                        ' Unless the angles already increase within 0..360, a start below a middle
                        ' angle past 180 is lifted by 360 locally, so a wrap through 0 is
                        ' detected.
                        If angleCenter < angleOn And angleOn < angleOut And angleOut <= 360 And angleCenter > 0 Then
                            angleCenter = angleCenter
                        Else
                            If angleCenter < angleOn And angleOn > 180 Then
                                angleCenter = angleCenter + 360
                            End If
                        End If

                        ' Increasing order: angleStart is lifted by 360 if it lies below the
                        ' middle angle. The direction string from DetermineArcDirection then picks
                        ' the CCW or CW element.
                        If angleCenter < angleOn And angleOn < angleOut Then
                            If valFromString(eVar.angleStart) < angleOn Then
                                eVar.angleStart = (360 + valFromString(eVar.angleStart)).ToString
                            End If
                            If level = "Counterclockwise" Then
                                zeilenSchreiben("<ArcCCW>")
                            Else
                                zeilenSchreiben("<ArcCW>")
                            End If
                        Else
                            ' Otherwise a wrapped start makes the end 360 larger, and an end below
                            ' the start swaps the two. Example: start 300, middle 340, end 20: the
                            ' start is lifted to 660 locally, so angleEnd becomes 380 and the arc
                            ' runs from 300 to 380.
                            If valFromString(eVar.angleEnd) < valFromString(eVar.angleStart) And angleCenter > 360 Then

                                eVar.angleEnd = CDbl(eVar.angleEnd) + 360
                            ElseIf valFromString(eVar.angleEnd) < valFromString(eVar.angleStart) Then
                                Dim st As String = eVar.angleStart
                                eVar.angleStart = eVar.angleEnd
                                eVar.angleEnd = st
                            End If
                            If level = "Counterclockwise" Then
                                zeilenSchreiben("<ArcCCW>")
                            Else
                                zeilenSchreiben("<ArcCW>")
                            End If
                        End If
                    Else
                        ' From above, arcp is written without mirroring, with the same offsets and
                        ' allowances.
                        eVar.mpx = Math.Round(arcp.x, 2)
                        eVar.mpy = Math.Round(arcp.y, 2)
                        eVar.mpx = Replace((CDbl(eVar.mpx) + panelOffsetLength).ToString, ",", ".")
                        eVar.mpy = Replace((CDbl(eVar.mpy) + panelOffsetWidth).ToString, ",", ".")
                        If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                            eVar.mpx = Replace((valFromString(eVar.mpx) + valFromString(iniAddLengthAngle)).ToString, ",", ".")
                        End If
                        If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                            eVar.mpy = Replace((valFromString(eVar.mpy) + valFromString(iniAddWidthAngle)).ToString, ",", ".")
                        End If
                        angleCenter = Math.Round(angleCenter, 1)
                        angleOn = Math.Round(angleOn, 1)
                        angleOut = Math.Round(angleOut, 1)
                        eVar.angleStart = angleCenter.ToString
                        eVar.angleEnd = angleOut.ToString
                        ' As in the mirrored branch, a start below a middle angle past 180 is
                        ' lifted by 360 for the order tests only.
                        If angleCenter < angleOn And angleOn > 180 Then
                            angleCenter = angleCenter + 360
                        End If
                        ' Decreasing angles, or a middle angle below both ends: when the end is
                        ' below the start, the two strings swap.
                        If angleCenter > angleOn And angleOn > angleOut And angleCenter <= 360 Then
                            If valFromString(eVar.angleEnd) < valFromString(eVar.angleStart) And angleCenter > 360 Then

                                eVar.angleEnd = CDbl(eVar.angleEnd) + 360
                            ElseIf valFromString(eVar.angleEnd) < valFromString(eVar.angleStart) Then
                                Dim st As String = eVar.angleStart
                                eVar.angleStart = eVar.angleEnd
                                eVar.angleEnd = st
                            End If
                            If level = "Counterclockwise" Then
                                zeilenSchreiben("<ArcCCW>")
                            Else
                                zeilenSchreiben("<ArcCW>")
                            End If
                        ElseIf angleCenter > angleOn And angleOn < angleOut And angleCenter <= 360 Then
                            If valFromString(eVar.angleEnd) < valFromString(eVar.angleStart) And angleCenter > 360 Then

                                eVar.angleEnd = CDbl(eVar.angleEnd) + 360
                            ElseIf valFromString(eVar.angleEnd) < valFromString(eVar.angleStart) Then
                                Dim st As String = eVar.angleStart
                                eVar.angleStart = eVar.angleEnd
                                eVar.angleEnd = st
                            End If
                            If level = "Counterclockwise" Then
                                zeilenSchreiben("<ArcCCW>")
                            Else
                                zeilenSchreiben("<ArcCW>")
                            End If
                        Else
                            ' Remaining case: the end is lifted by 360 when it lies below the
                            ' middle angle. Example: start 300, middle 350, end 30: the start is
                            ' lifted locally to 660, neither earlier test matches, and angleEnd
                            ' becomes 390.
                            If valFromString(eVar.angleEnd) < angleOn Then
                                eVar.angleEnd = (360 + valFromString(eVar.angleEnd)).ToString
                            End If
                            If level = "Counterclockwise" Then
                                zeilenSchreiben("<ArcCCW>")

                            Else
                                zeilenSchreiben("<ArcCW>")
                            End If
                        End If
                    End If
                Else
                    ' Line step: x1/y1 and xminus1/yminus1 keep the previous end, while x2/y2
                    ' repeat the new end.
                    eVar.x1 = eVar.x
                    eVar.y1 = eVar.y

                    eVar.xminus1 = eVar.x
                    eVar.yminus1 = eVar.y
                    eVar.x = Replace((px + panelOffsetLength).ToString, ",", ".")
                    eVar.y = Replace((py + panelOffsetWidth).ToString, ",", ".")
                    eVar.x2 = eVar.x
                    eVar.y2 = eVar.y

                    eVar.id = Val(eVar.id) + 1
                    eVar.z = Replace(partCNCUse.partThickness.ToString, ",", ".")
                    eVar.t = Replace(partCNCUse.partThickness.ToString, ",", ".")
                    ' With FormatCutoutsOnlyAsPocket set to "1", a y equal to the literal "46" is
                    ' written as "0". A line is then written only if x changes while both ends are
                    ' at y "0"; the comparisons are on the formatted text.
                    If INI.Lesen("CNC", "FormatCutoutsOnlyAsPocket", iniTelteDex) = "1" And (eVar.y = "46" Or eVar.y1 = "46") Then
                        If eVar.y = "46" Then
                            eVar.y = "0"
                        End If
                        If eVar.y1 = "46" Then
                            eVar.y1 = "0"
                        End If
                        If eVar.x <> eVar.x1 And eVar.y = "0" And eVar.y1 = "0" Then
                            zeilenSchreiben("<Line>")
                        End If
                    Else
                        ' Otherwise a line is skipped only when both coordinates match the
                        ' previous ones as text, which drops moves that rounding reduced to zero
                        ' length.
                        If eVar.x <> eVar.x1 Or eVar.y <> eVar.y1 Then
                            zeilenSchreiben("<Line>")
                        End If
                    End If
                End If
            Next
            ' Close the contour back to the midpoint start, repeating the start's adjustments,
            ' when that start was used and the three-side mode is off.
            If plTr(1).type = 0 And fromR <> 1 And startBottomRight = 0 Then
                px = plTr(0).x + ((plTr(1).x - plTr(0).x) / 2)
                If plTr(1).y <> plTr(0).y Or py = plTr(0).y Then
                    py = plTr(0).y + ((plTr(1).y - plTr(0).y) / 2)
                End If
                If plTr(0).x < minXLeft Then
                    If plTr(0).x > plbo(0).x Then
                        If partCNCUse.angleLeftprop <> 0 Then
                            px = plbo(0).x + ((plbo(1).x - plbo(0).x) / 2)
                            py = plbo(0).y + ((plbo(1).y - plbo(0).y) / 2)
                        End If
                    End If
                End If
                If plTr(0).x > maxXRight Then
                    If plTr(0).x < plbo(0).x Then
                        If partCNCUse.angleRightprop <> 0 Then
                            px = plbo(0).x + ((plbo(1).x - plbo(0).x) / 2)
                            py = plbo(0).y + ((plbo(1).y - plbo(0).y) / 2)
                        End If
                    End If
                End If
                If plTr(toR).y > maxYBack Then
                    If plTr(toR).y < plbo(toR).y Then
                        If partCNCUse.angleFrontprop <> 0 Or partCNCUse.angleBackprop <> 0 Then
                            px = plbo(0).x + ((plbo(1).x - plbo(0).x) / 2)
                            py = plbo(0).y + ((plbo(1).y - plbo(0).y) / 2)
                        End If
                    End If
                End If
                If fromBelow = 1 Then
                    If premillEdge = True And premillEdgeMM > 0 Then
                        If partCNCUse.partGrainRotated = True Then
                            px = valFromString(eVar.pb) - valFromString(INIAddLength) - px
                        Else
                            px = valFromString(eVar.pl) - valFromString(INIAddLength) - px
                        End If
                    Else
                        If partCNCUse.partGrainRotated = True And partCNCUse.rotateOnCNC = 0 And maxXnull = valFromString(eVar.pb) Then
                            px = usePBNoEdge - px
                        Else
                            px = maxXnull - px
                        End If
                        ' A mirrored end within 0.01 of alx2 snaps to alx1 when alx1 is 0;
                        ' otherwise any x at or below 0.01 becomes 0.
                        If Math.Abs(alx2 - px) < 0.01 And alx1 = 0 Then
                            px = alx1
                        ElseIf px <= 0.01 Then 'fix 23.4.19
                            px = 0
                        End If
                    End If
                End If
                If partCNCUse.angleLeftprop <> 0 And InStr(INIAddLength, "/") <> 0 Then
                    If startOnSide = 2 And px < valFromString(iniAddLengthAngle) Then
                        px = px
                    Else
                        px = px + valFromString(iniAddLengthAngle)
                    End If
                End If
                If partCNCUse.angleFrontprop <> 0 And InStr(INIAddWidth, "/") <> 0 Then
                    If panelOffset <> "1" Then
                        py = py + valFromString(iniAddWidthAngle)
                    End If
                End If


                ' Same eVar bookkeeping as the loop's line step, but this line is written even
                ' when it repeats the previous point.
                eVar.x1 = eVar.x
                eVar.y1 = eVar.y

                eVar.xminus1 = eVar.x
                eVar.yminus1 = eVar.y
                eVar.x = Replace((px + panelOffsetLength).ToString, ",", ".")
                eVar.y = Replace((py + panelOffsetWidth).ToString, ",", ".")
                eVar.x2 = eVar.x
                eVar.y2 = eVar.y

                eVar.id = Val(eVar.id) + 1
                eVar.z = Replace(partCNCUse.partThickness.ToString, ",", ".")
                eVar.t = Replace(partCNCUse.partThickness.ToString, ",", ".")
                'test ohne alte Position (start zu ende)
                zeilenSchreiben("<Line>")
            End If
            ' After the last element, a z less than 1 below lengthZprop is raised to it. Example:
            ' z 18.6 with lengthZprop 19 becomes 19.
            If valFromString(eVar.z) < partCNCUse.lengthZprop Then
                If partCNCUse.lengthZprop - valFromString(eVar.z) < 1 Then
                    eVar.z = Math.Round(partCNCUse.lengthZprop, 2)
                End If
            End If

            If headerYN = False Then
                zeilenSchreiben("<Endcontour>")
            End If
            ' These reversals run after everything is written, so they change only the order that
            ' later readers of the two lists see, not this output.
            If fromBelow = 1 Then
                plTr.Reverse()
                plbo.Reverse()
            End If

            If orientation = "XZ" Or orientation = "ZX" Then
                plTr.Reverse()
                plbo.Reverse()
            End If
            ' The flags record that a contour was written; the bottom flag is set only on the
            ' from-below pass.
            isFormatted = True
            isFormattedInThisFile = True
            If fromBelow = 1 Then
                isFormattedBottom = True
            End If
        End If
    End Sub

End Module
