' Builds left-hand cabinet geometry from the active entry of globalVars.cabParameterList. It
' produces a plinth outline traced from the bottom panels' footprints, the vertical layout of
' interiors and of fronts inside one area, and single shelves. The two calc routines share one
' height scheme: gaps between neighbours are taken off the available height first, then fixed
' heights, and the rest is shared by ratio. The items are then stacked upward from a start height,
' each followed by one gap, and handed to drawcabInteriorLeft or drawcabFrontPartsLeft. The plinth
' and shelf routines pass geometry straight to drawPartsOnLine and drawPart. Every routine reads
' the cabinet selected by cabParameterActive, so that index must be set before any of them runs.
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Graphics

Partial Module cabDrawingLeft

    ''' <summary>
    ''' Collects a plinth outline in polygonAll from the bottom-polygon vertices of the panels in
    ''' cabIDsBottomPanel, with every z flattened to 0, and draws it once through drawPartsOnLine.
    ''' The first usable panel opens the outline, the last listed panel closes it, and panels in
    ''' between continue it. Only panels whose parent area ID string contains "a" are used.
    ''' </summary>
    Public Sub drawPlinthLeft(polygonCrossection As List(Of vec3DTC), ByVal panelName As String, ByVal xPosIn As Double, ByVal yPosIn As Double, ByVal zPos As Double, ByVal width As Double, ByVal depth As Double, ByVal height As Double, ByVal cabAreaIn As cabArea)
        Dim polygonAll As New List(Of vec3DTC)
        ' Default angles for drawPartsOnLine, in radians: 135° is about 2.356 and 360° is 2π.
        ' angleBend may be replaced after the panel loop, depending on the plinth type and the
        ' left end.
        Dim angleBend As Double = 135 / 180 * Math.PI
        Dim angleExtrem As Double = 360 / 180 * Math.PI
        ' With plinth type 0 nothing is drawn. Types 1 and 2 get special bend handling after the
        ' loop.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 0 Then Exit Sub

        ' posc mirrors the loop position in cabIDsBottomPanel. It is advanced on every path, skips
        ' included, so it stays comparable with Count - 1 in the last-panel tests.
        Dim posc As Integer = 0
        ' pointc = 1 means the outline has no start yet. It drops to 0 once the first usable panel
        ' has been traced.
        Dim pointc As Integer = 1
        ' Scratch vertex reused for each point. Every Add builds a new vec3DTC from its values, so
        ' later edits to tempN leave points already in polygonAll unchanged.
        Dim tempN As New vec3DTC(0, 0, 0, "")

        For Each value In globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsBottomPanel
            ' Skips panels whose parent area ID lacks "a", still advancing posc.
            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).idParentAreaprop).cabAreaParameters.areaIDString.Contains("a") Then posc = posc + 1 : Continue For

            ' Until a start has been found, a panel whose first bottom vertex is not at
            ' cabPlinthHeight is passed over. Once pointc is 0 this height filter no longer
            ' applies.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(0).z <> globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight And pointc > 0 Then posc = posc + 1 : Continue For

            ' The opening panel supplies the start point, which is its last bottom vertex. It then
            ' adds vertices from index 1 up to and including the one on its far y edge (posYprop +
            ' lengthYprop).
            If posc = 0 Or pointc > 0 Then

                tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom.Count - 1).x
                tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom.Count - 1).y
                tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom.Count - 1).z

                ' With a left bottom detail and a plinth type other than 1, the start moves to x =
                ' the partType(5) thickness and back in y by the same amount. For example,
                ' thickness 19 turns (0, 560) into (19, 541).
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 1 Then
                    tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                    tempN.y = tempN.y - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                End If
                polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))

                ' Only the plan outline is kept, so z is set to 0 on each added point.
                polygonAll(polygonAll.Count - 1).z = 0
                Dim i As Integer = 1

                ' Walks forward until a vertex lies within 0.01 of the far y edge. The polygon
                ' must contain such a vertex, or the index runs past its end.
                Do Until Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).lengthYprop)) < 0.01
                    tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x
                    tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                    tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z

                    ' The partType(5) y shift is applied to the first walked vertex too, so both
                    ' ends of the opening edge move back by the same amount.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 1 And i = 1 Then
                        tempN.y = tempN.y - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                    End If
                    polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))

                    polygonAll(polygonAll.Count - 1).z = 0
                    i = i + 1
                Loop

                ' Adds the far-edge vertex the loop stopped on; i then points past it.
                tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x
                tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z
                polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))

                polygonAll(polygonAll.Count - 1).z = 0
                i = i + 1
                ' With a single bottom panel, the vertex after the far-edge one is added as well,
                ' because no other panel follows to continue the outline.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsBottomPanel.Count = 1 Then
                    tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x
                    tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                    tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z
                    polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))

                    polygonAll(polygonAll.Count - 1).z = 0
                End If

                ' When the opening panel is also the last in the list, the final point's y is
                ' reset to cabAreaList(1).posYprop plus cabPlinthOffsetFront. For example, 0 + 50
                ' gives y = 50.
                If posc = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsBottomPanel.Count - 1 And pointc = 1 Then
                    polygonAll(polygonAll.Count - 1).y = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
                ElseIf posc = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsBottomPanel.Count - 1 And pointc = 2 Then

                    ' Continues along x up to the vertex at posXprop + lengthXprop, moving y
                    ' forward by the partType(6) thickness when a right bottom detail is set and
                    ' the plinth type is not 1.
                    Do Until Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).lengthXprop)) < 0.01
                        tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x
                        tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                        tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z

                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 1 Then
                            tempN.y = tempN.y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                        End If
                        polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))
                        polygonAll(polygonAll.Count - 1).z = 0
                        i = i + 1
                    Loop
                    tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x
                    tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                    tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z
                    polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))

                    polygonAll(polygonAll.Count - 1).z = 0
                    i = i + 1
                End If
                ' From here on, later panels continue or close the outline instead of starting it.
                pointc = 0

            ElseIf posc = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsBottomPanel.Count - 1 Then

                ' The last listed panel closes the outline. Its vertices from index 1 to the far y
                ' edge are appended, using the same 0.01 tolerance.
                Dim i As Integer = 1
                Do Until Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).lengthYprop)) < 0.01
                    tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x
                    tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                    tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z
                    ' The first vertex is shifted by the partType(8) thickness: back in y if it
                    ' lies right of the current end point, forward if left. At equal x it is not
                    ' shifted.
                    If i = 1 And tempN.x > polygonAll(polygonAll.Count - 1).x Then
                        tempN.y = tempN.y - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                    ElseIf i = 1 And tempN.x < polygonAll(polygonAll.Count - 1).x Then
                        tempN.y = tempN.y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                    End If
                    polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))
                    polygonAll(polygonAll.Count - 1).z = 0
                    i = i + 1
                Loop
                ' Closing vertex on the far y edge.
                tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x
                tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z
                polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))

                polygonAll(polygonAll.Count - 1).z = 0
                i = i + 1
            Else

                ' A middle panel first adjusts the current end point by the partType(8) thickness.
                ' The point gets plus the thickness when it lies right of this panel's vertex 1
                ' and minus when left.
                Dim i As Integer = 1
                If polygonAll(polygonAll.Count - 1).x > globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x Then
                    polygonAll(polygonAll.Count - 1).y = polygonAll(polygonAll.Count - 1).y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                ElseIf polygonAll(polygonAll.Count - 1).x < globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x Then
                    polygonAll(polygonAll.Count - 1).y = polygonAll(polygonAll.Count - 1).y - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                End If

                ' Then the vertices up to the far y edge are copied with no offset.
                Do Until Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).lengthYprop)) < 0.01
                    tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x
                    tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                    tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z
                    polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))
                    polygonAll(polygonAll.Count - 1).z = 0
                    i = i + 1
                Loop
                If 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsBottomPanel.Item(posc)).partPolygonBottom(i).z <> globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight Then
                    i = i + 1
                    tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i - 2).x
                    tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                    tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z
                    polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))
                    polygonAll(polygonAll.Count - 1).z = 0
                    drawPartsOnLine(polygonCrossection, polygonAll, False, panelName, 0, cabAreaIn.idCAprop, angleBend, angleExtrem, 0, 0)
                    polygonAll.Clear()
                    pointc = 2
                Else
                    ' Adds the far-edge vertex, so the next panel continues from it.
                    tempN.x = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).x
                    tempN.y = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).y
                    tempN.z = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(value).partPolygonBottom(i).z

                    polygonAll.Add(New vec3DTC(tempN.x, tempN.y, tempN.z, ""))
                    polygonAll(polygonAll.Count - 1).z = 0
                End If
                i = i + 1

            End If
            ' Advanced for each processed panel; skipped panels advance it at their Continue For.
            posc = posc + 1
        Next

        ' Plinth type 1 with left end 5 draws straight through (180°) and drops the start point.
        ' Type 2 with left end 5 uses a right angle (90°). All other cases keep 135°, and outlines
        ' of one point or none are not altered.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 And polygonAll.Count > 1 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
                angleBend = 180 / 180 * Math.PI
                polygonAll.RemoveRange(0, 1)
            End If
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 2 And polygonAll.Count > 1 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
                angleBend = 90 / 180 * Math.PI
            End If
        End If
        ' One call draws the whole outline, so drawPartsOnLine is reached even when no panel
        ' qualified and polygonAll is empty.
        drawPartsOnLine(polygonCrossection, polygonAll, False, panelName, 0, cabAreaIn.idCAprop, angleBend, angleExtrem, 0, 0)
    End Sub


    ''' <summary>
    ''' Splits the area height among its interiors and draws them bottom-up. For example, height
    ''' 700, gapInterior 10 and interiors of ratio 1, ratio 2 and fix 200 leave 680 after gaps. That
    ''' gives (680 − 200) / 3 = 160 per ratio unit, so the heights are 160, 320 and 200 at z = posZ,
    ''' posZ + 170 and posZ + 500.
    ''' </summary>
    Public Sub calcInteriorPartsLeft(cabArea As cabArea)
        Dim heightFixCounter As Double
        Dim heightRatioCounter As Double
        Dim heightMinusGaps As Double
        Dim heightInsideRemainingGap As Double
        Dim heightRatioCounterMM As Double
        Dim interiorID As String = cabArea.cabAreaParameters.areaIDString
        Dim plusDepthBack As Double = 20
        ' Only the spaces between neighbours count, so a single interior subtracts no gap.
        Dim gapAboveInteriorSummed As Double = (cabArea.cabAreaParameters.interiors.Count - 1) * cabArea.cabAreaParameters.gapInterior
        heightMinusGaps = cabArea.heightprop - gapAboveInteriorSummed
        heightInsideRemainingGap = 0
        ' heightInsideRemainingGap is 0 here, so stacking starts at the area's bottom, posZprop.
        Dim heightCABInterior As Double = cabArea.posZprop - heightInsideRemainingGap
        For Each interior In cabArea.cabAreaParameters.interiors
            If interior.heightFix = 0 Then
                heightRatioCounter = heightRatioCounter + interior.heightRatio
            Else
                heightFixCounter = heightFixCounter + interior.heightFix
            End If
        Next
        ' If every interior is fixed, the divisor is 0 and Double division gives infinity or NaN.
        ' Those interiors take their heightFix below, so that value is not used for them.
        heightRatioCounterMM = (heightMinusGaps - heightFixCounter) / heightRatioCounter
        For i = 0 To cabArea.cabAreaParameters.interiors.Count - 1
            ' Each ID is the area ID string followed by _i and a 1-based index, for example suffix
            ' _i1 for the first interior.
            interiorID = cabArea.cabAreaParameters.areaIDString & "_i" & i + 1
            Dim heightInterior As Double = cabArea.cabAreaParameters.interiors(i).heightRatio * heightRatioCounterMM
            ' A nonzero heightFix replaces the ratio height.
            If cabArea.cabAreaParameters.interiors(i).heightFix <> 0 Then heightInterior = cabArea.cabAreaParameters.interiors(i).heightFix
            ' Interiors are drawn plusDepthBack (20) shallower than the area.
            drawcabInteriorLeft(cabArea, cabArea.cabAreaParameters.interiors(i), heightCABInterior, heightInterior, cabArea.depthprop - plusDepthBack, interiorID)
            ' The next interior starts above this one plus one gapInterior.
            heightCABInterior = heightCABInterior + heightInterior + cabArea.cabAreaParameters.gapInterior
        Next
    End Sub

    ''' <summary>
    ''' Lays out one area's fronts bottom to top and draws each through drawcabFrontPartsLeft. It
    ''' copies the cabinet's four front gaps into the area, derives the usable height from trimmed
    ''' bounds, and sorts the fronts into two lists. frontsRatio holds ratio, fixed and type 90
    ''' fronts in drawing order; frontsFix holds types 905 and 906, which are drawn once after the
    ''' stack.
    ''' </summary>
    Public Sub calcFrontPartsleft(cabArea As cabArea)
        Dim heightFixCounter As Double
        Dim heightRatioCounter As Double
        Dim heightRatioCounterMM As Double
        Dim frontID As String = cabArea.cabAreaParameters.areaIDString
        Dim gapLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        Dim gapRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        Dim gapTop As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        Dim gapBot As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop
        ' These five locals start from cabGapInsideprop. gapInsideTopMin and gapInsideBotmMin are
        ' then overwritten with the top and bottom gaps, so in the trims they equal gapTop and
        ' gapBot.
        Dim plusDepthFront As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapAboveFront As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideMin As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideTopMin As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        Dim gapInsideBotmMin As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop
        gapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        gapRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        gapInsideTopMin = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        gapInsideBotmMin = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop

        ' The area gaps are written before the type 100 exit, so they are set even when no front
        ' is drawn.
        cabArea.cabAreaParameters.gapBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop
        cabArea.cabAreaParameters.gapTop = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop
        cabArea.cabAreaParameters.gapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
        cabArea.cabAreaParameters.gapRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
        ' A first front of type 100 ends the routine. fronts must hold at least one entry for this
        ' index.
        If cabArea.cabAreaParameters.fronts(0).typeID = 100 Then Exit Sub
        Dim frontSums As Double = cabArea.cabAreaParameters.fronts.Count
        Dim gapAboveFrontSummed As Double = (frontSums - 1) * gapInsideMin
        ' An upper bound that is not above the lower one is replaced by the area top plus the
        ' total thickness of partType(1).
        If cabArea.cabAreaParameters.FrontAreaZMaxOn <= cabArea.cabAreaParameters.FrontAreaZMinOn Then
            cabArea.cabAreaParameters.FrontAreaZMaxOn = cabArea.posZprop + cabArea.heightprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes
        End If

        Dim trimBottom As Double
        ' The lower trim has three cases. With a bottom overlap it is FrontAreaZMinOn plus the
        ' partType(2) thickness plus the bottom gap. For flush trims of top type 2 it adds half
        ' the gap, and otherwise just the gap. For example, min 100, thickness 19 and gap 3 give
        ' 122, 101.5 or 103.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront > 0 Then
            trimBottom = cabArea.cabAreaParameters.FrontAreaZMinOn + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes + gapInsideBotmMin
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 2 Then
            trimBottom = cabArea.cabAreaParameters.FrontAreaZMinOn + gapInsideBotmMin / 2
        Else
            trimBottom = cabArea.cabAreaParameters.FrontAreaZMinOn + gapBot
        End If

        Dim trimTop As Double
        ' The upper trim mirrors the lower one, measured down from FrontAreaZMaxOn and using
        ' partType(1).
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopFront > 0 Then
            trimTop = cabArea.cabAreaParameters.FrontAreaZMaxOn - globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThicknessGes - gapInsideTopMin
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 2 Then
            trimTop = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapInsideTopMin / 2
        Else
            trimTop = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapTop
        End If

        ' Area overlaps widen the range: the bottom overlap lowers trimBottom and the top overlap
        ' raises trimTop.
        trimBottom = trimBottom - cabArea.cabAreaParameters.overlapFrontBottom
        trimTop = trimTop + cabArea.cabAreaParameters.overlapFrontTop

        Dim heightMinusGapsRaw As Double = trimTop - trimBottom

        Dim heightCABFrontRaw As Double
        ' Fronttype 2 ignores the trims and measures from the area itself: start at posZ plus the
        ' bottom gap, with height reduced by both gaps and all between-front gaps. A first front
        ' of type 90 starts at FrontAreaZMinOn and gets the bottom gap back.
        If cabArea.cabAreaParameters.Fronttype = 2 Then
            heightCABFrontRaw = cabArea.posZprop + gapInsideBotmMin
            heightMinusGapsRaw = cabArea.heightprop - gapInsideTopMin - gapInsideBotmMin - gapAboveFrontSummed
        ElseIf cabArea.cabAreaParameters.fronts(0).typeID = 90 Then
            heightCABFrontRaw = cabArea.cabAreaParameters.FrontAreaZMinOn
            heightMinusGapsRaw = heightMinusGapsRaw + gapBot 'add the bottom gap again if a "cfgPlinth" Front is available
        Else
            heightCABFrontRaw = trimBottom
        End If

        'If the gapTop is changed, you need to add it again for the top end front, otherwise it is covered!
        If cabArea.cabAreaParameters.fronts(cabArea.cabAreaParameters.fronts.Count - 1).typeID = 90 Then
            heightMinusGapsRaw = heightMinusGapsRaw + gapTop
        End If

        'If cabinet type cut to cabFront then remove the gaps between CabFrontParts.
        If cabArea.cabAreaParameters.Fronttype = 1 Then
            ' For example, 700 available with two ratio-1 fronts and gap 3 leaves 697, so each
            ' front is 348.5 and the top one ends exactly 700 above the start.
            heightMinusGapsRaw = heightMinusGapsRaw - (cabArea.cabAreaParameters.fronts.Count - 1) * gapAboveFront
        End If

        Dim frontsFix As New List(Of cabAreaParameter.front)
        Dim frontsRatio As New List(Of cabAreaParameter.front)
        For Each front In cabArea.cabAreaParameters.fronts

            ' A type 90 profile gets heightFix = cabProfileWidth and ratio 0, and is drawn with no
            ' gap to its neighbours. The two gaps it saves are returned to the available height.
            If front.typeID = 90 Then
                heightFixCounter = heightFixCounter + globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileWidth
                front.heightFix = globalVars.cabParameterList(globalVars.cabParameterActive).cabProfileWidth
                front.heightRatio = 0
                heightMinusGapsRaw = heightMinusGapsRaw + 2 * gapAboveFront
                frontsRatio.Add(front)
            ElseIf front.typeID = 905 Or front.typeID = 906 Then '-905 is MIDHEIGHT frame, 100 is invi panel 906 04/2023
                gapAboveFrontSummed = gapAboveFrontSummed - 1
                frontSums = frontSums - 1
                heightMinusGapsRaw = heightMinusGapsRaw + gapAboveFront
                frontsFix.Add(front)
            ElseIf front.heightFix = 0 Then
                heightRatioCounter = heightRatioCounter + front.heightRatio
                frontsRatio.Add(front)
            Else
                heightFixCounter = heightFixCounter + front.heightFix
                frontsRatio.Add(front)
            End If
        Next
        ' Height per ratio unit. With no ratio fronts the divisor is 0, and the drawing loop then
        ' uses heightFix for every front through its heightRatioCounter = 0 test.
        heightRatioCounterMM = (heightMinusGapsRaw - heightFixCounter) / heightRatioCounter
        For i = 0 To frontsRatio.Count - 1
            frontID = cabArea.cabAreaParameters.areaIDString & "_f" & i + 1
            ' For a profile, the cursor is lowered by one gap before drawing and again after
            ' advancing. For example, with the previous front ending at 400, gap 3 and profile
            ' width 60, the cursor is 403, the profile covers 400–460, and the next front starts
            ' at 460.
            If frontsRatio(i).typeID = 90 Then
                heightCABFrontRaw = heightCABFrontRaw - gapAboveFront
            End If
            ' The fixed height is used for zero-ratio fronts, when no ratio exists at all, or when
            ' heightFix is positive, so a front with both a ratio and a positive fix uses the fix.
            ' i is passed on together with the ID suffix _f and i + 1.
            If frontsRatio(i).heightRatio = 0 Or heightRatioCounter = 0 Or frontsRatio(i).heightFix > 0 Then
                drawcabFrontPartsLeft(cabArea, frontsRatio(i), heightCABFrontRaw, frontsRatio(i).heightFix, frontID, i)
                heightCABFrontRaw = heightCABFrontRaw + frontsRatio(i).heightFix + gapAboveFront
            Else
                drawcabFrontPartsLeft(cabArea, frontsRatio(i), heightCABFrontRaw, frontsRatio(i).heightRatio * heightRatioCounterMM, frontID, i)
                heightCABFrontRaw = heightCABFrontRaw + frontsRatio(i).heightRatio * heightRatioCounterMM + gapAboveFront
            End If
            If frontsRatio(i).typeID = 90 Then
                heightCABFrontRaw = heightCABFrontRaw - gapAboveFront
            End If
        Next
        ' Only the last entry of frontsFix is drawn, at the cursor left after the stack, with
        ' index 999. It takes the ID of the last stacked front, or the area ID if none were
        ' stacked.
        If frontsFix.Count > 0 Then
            drawcabFrontPartsLeft(cabArea, frontsFix.Last, heightCABFrontRaw, frontsFix.Last.heightFix, frontID, 999)
        End If

    End Sub

    ''' <summary>
    ''' Draws one shelf at the area's x and y, raised by posC division steps; for example posZ 100,
    ''' division 250 and posC 2 put it at z = 600. Its width is reduced by offsetInterior, its depth
    ''' is the full area depth, its thickness comes from partType(3), and posC is also passed to
    ''' drawPart as a string.
    ''' </summary>
    Public Sub drawcabInteriorShelvesLeft(ByVal cabAreaIn As cabArea, ByVal cabAreaDivisionMM As Double, ByVal posC As Integer)
        Dim xPos As Double = cabAreaIn.posXprop
        Dim yPos As Double = cabAreaIn.posYprop
        Dim zPos As Double = cabAreaIn.posZprop + posC * cabAreaDivisionMM
        Dim widthC As Double = cabAreaIn.widthprop - cabAreaIn.cabAreaParameters.offsetInterior
        Dim depthC As Double = cabAreaIn.depthprop
        Dim thicknessC As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(3).partTypeThickness
        drawPart(xPos, yPos, zPos, widthC, depthC, thicknessC, cabAreaIn.idCAprop, "FB", "XY", cabAreaIn.idCAprop, posC.ToString, 0, 0, 0, 0, 0, 0)
    End Sub

End Module
