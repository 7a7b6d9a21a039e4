' Lays out and draws the right-hand plinth, interior divisions, fronts and shelves of a cabinet,
' reading settings from the active entry of cabParameterList. drawPlinthRight joins the
' bottom-panel polygons into one flat outline and draws it with drawPartsOnLine.
' calcInteriorPartsRight and calcFrontPartsRight split an area's height between its interiors or
' fronts, using fixed heights and ratios. They stack the slices upward from a start z with gaps
' between them and pass each slice to drawcabInteriorLeft or drawcabFrontPartsRight.
' calcFrontPartsRight also writes gap values and a default front z-range back onto the area's
' parameters, and then reads them.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Eyeshot.Labels
Imports System.Windows.Documents

Partial Module cabDrawingRight


    ''' <summary>
    ''' Walks the bottom panels in cabIDsBottomPanel order and collects one outline from their
    ''' bottom polygons, then draws it. lr is positive until the first qualifying panel has been
    ''' handled and is 0 after that, which sends later panels to the last-panel or middle-panel
    ''' branch.
    ''' </summary>
    Sub drawPlinthRight(polygonCrossection As List(Of vec3DTC), panelName As String, xPosIn As Double, yPosIn As Double, zPos As Double, width As Double, depth As Double, height As Double, cabAreaIn As cabArea)

        ' Each entry is added as a new vec3DTC built from p's coordinates, so reusing p for the
        ' next point leaves the points already added unchanged.
        Dim Points1 As New List(Of vec3DTC)

        ' These two angles are passed unchanged to every drawPartsOnLine call in this method.
        Dim textureStartAngle As Double = 3 * Math.PI / 4
        Dim textureEndAngle As Double = 2 * Math.PI

        'frame erstellen
        If cabParameterList(cabParameterActive).cabPlinthType = 0 Then
            ' With plinth type 0 the method returns before collecting or drawing anything.
            Exit Sub
        End If
        ' pnli counts every panel in the list, skipped ones included, because the label before its
        ' increment is also the skip target; the last-panel tests therefore compare it with the
        ' full list count.
        Dim pnli As Integer = 0
        Dim p As New vec3DTC
        Dim lr As Integer = 1
        Dim pz As Integer
        For Each idli In cabParameterList(cabParameterActive).cabIDsBottomPanel
            pz = 1
            ' Only panels whose parent area's ID string contains "b" contribute; any other panel
            ' jumps straight to the counter increment.
            If cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabPartList(idli).idParentAreaprop).cabAreaParameters.areaIDString.Contains("b") = False Then
                GoTo FolgeWegenEnde
            End If
            ' While lr is positive, a panel whose first bottom point is not at plinth height is
            ' skipped, so the outline starts at the first panel that sits on the plinth.
            If cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(0).z <> cabParameterList(cabParameterActive).cabPlinthHeight And lr > 0 Then
                GoTo FolgeWegenEnde
            End If
            ' The first qualifying panel starts the outline from its last polygon point and then
            ' walks forward from index 1.
            If pnli = 0 Or lr > 0 Then
                'first
                p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom.Count - 1).x
                p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom.Count - 1).y
                p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom.Count - 1).z
                ' With left bottom detail 1 and a plinth type other than 1, x is set to the
                ' thickness of part type 5 and y is pulled back by the same amount; for example,
                ' thickness 19 and y 560 give (19, 541).
                If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabPlinthType <> 1 Then
                    p.x = cabParameterList(cabParameterActive).partType(5).partTypeThickness
                    p.y = p.y - cabParameterList(cabParameterActive).partType(5).partTypeThickness
                End If
                Points1.Add(New vec3DTC(p.x, p.y, p.z))
                Points1(Points1.Count - 1).z = 0
                ' The walk runs until a point's y lies within 0.01 of posYprop + lengthYprop; the
                ' loop leaves out the point that stops it, so that point is added separately after
                ' the loop.
                pz = 1
                'main 
                While Math.Abs(cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).y - (cabParameterList(cabParameterActive).cabPartList(idli).posYprop + cabParameterList(cabParameterActive).cabPartList(idli).lengthYprop)) >= 0.01

                    p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).x
                    p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).y
                    p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).z
                    ' Only the first walked point (pz = 1) gets the left-detail y shift, matching
                    ' the shift already applied to the start point.
                    If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabPlinthType <> 1 And pz = 1 Then
                        p.y = p.y - cabParameterList(cabParameterActive).partType(5).partTypeThickness
                    End If
                    Points1.Add(New vec3DTC(p.x, p.y, p.z))
                    Points1(Points1.Count - 1).z = 0
                    pz += 1
                End While
                ' Adds the point that ended the walk.
                p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).x
                p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).y
                p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).z
                Points1.Add(New vec3DTC(p.x, p.y, p.z))
                Points1(Points1.Count - 1).z = 0
                pz += 1
                'End piece
                If cabParameterList(cabParameterActive).cabIDsBottomPanel.Count = 1 Then
                    p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).x
                    p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).y
                    p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).z
                    Points1.Add(New vec3DTC(p.x, p.y, p.z))
                    Points1(Points1.Count - 1).z = 0
                End If

                ' If the first panel is also the last one and lr is 1, the final point's y is
                ' moved to area 1's posYprop plus the plinth front offset.
                If pnli = cabParameterList(cabParameterActive).cabIDsBottomPanel.Count - 1 And lr = 1 Then
                    Points1(Points1.Count - 1).y = cabParameterList(cabParameterActive).cabAreaList(1).posYprop + cabParameterList(cabParameterActive).cabPlinthOffsetFront
                ElseIf pnli = cabParameterList(cabParameterActive).cabIDsBottomPanel.Count - 1 And lr = 2 Then
                    ' When lr is 2, the walk instead runs until a point's x lies within 0.01 of
                    ' posXprop + lengthXprop. While cabDetailBottomRightprop is 1 and the plinth
                    ' type is not 1, each walked point's y is raised by part type 6's thickness.
                    While Math.Abs(cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).x - (cabParameterList(cabParameterActive).cabPartList(idli).posXprop + cabParameterList(cabParameterActive).cabPartList(idli).lengthXprop)) >= 0.01
                        'main 
                        p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).x
                        p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).y
                        p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).z
                        If cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 And cabParameterList(cabParameterActive).cabPlinthType <> 1 Then
                            p.y = p.y + cabParameterList(cabParameterActive).partType(6).partTypeThickness
                        End If
                        Points1.Add(New vec3DTC(p.x, p.y, p.z))
                        Points1(Points1.Count - 1).z = 0
                        pz += 1
                    End While

                    ' Adds the point where the x walk stopped.
                    p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).x
                    p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).y
                    p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz).z
                    Points1.Add(New vec3DTC(p.x, p.y, p.z))
                    Points1(Points1.Count - 1).z = 0
                    pz += 1
                End If

                ' Once lr is 0, the plinth-height skip no longer applies and later panels take the
                ' branches below.
                lr = 0
            ElseIf pnli = cabParameterList(cabParameterActive).cabIDsBottomPanel.Count - 1 Then
                'letzer punkt
                Dim pz1 As Integer

                pz1 = 1 'ab 1 wegen koordinate
                ' The last panel walks the same way, but its first point's y is shifted by part
                ' type 8's thickness. It moves down when the point lies right of the previous
                ' outline point, up when it lies left, and is unchanged when the x values are
                ' equal.
                While Math.Abs(cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).y - (cabParameterList(cabParameterActive).cabPartList(idli).posYprop + cabParameterList(cabParameterActive).cabPartList(idli).lengthYprop)) >= 0.01
                    p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).x
                    p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).y
                    p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).z
                    If pz1 = 1 And p.x > Points1(Points1.Count - 1).x Then
                        p.y = p.y - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                    ElseIf pz1 = 1 And p.x < Points1(Points1.Count - 1).x Then
                        p.y = p.y + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                    End If
                    Points1.Add(New vec3DTC(p.x, p.y, p.z))
                    Points1(Points1.Count - 1).z = 0
                    pz1 += 1
                End While
                ' Closes this panel's part of the outline with the point where the y walk stopped.
                p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).x
                p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).y
                p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).z
                Points1.Add(New vec3DTC(p.x, p.y, p.z))
                Points1(Points1.Count - 1).z = 0
                pz1 += 1
            Else
                Dim pz1 As Integer = 1
                ' A middle panel first moves the previous outline point's y by part type 8's
                ' thickness. It goes up when that point lies right of this panel's point at index
                ' 1 and down when it lies left.
                If Points1(Points1.Count - 1).x > cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).x Then
                    Points1(Points1.Count - 1).y += cabParameterList(cabParameterActive).partType(8).partTypeThickness
                ElseIf Points1(Points1.Count - 1).x < cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).x Then
                    Points1(Points1.Count - 1).y -= cabParameterList(cabParameterActive).partType(8).partTypeThickness
                End If
                ' Uses the same stopping rule as the other y walks: stop once y is within 0.01 of
                ' posYprop + lengthYprop.
                Do Until Math.Abs(cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).y - (cabParameterList(cabParameterActive).cabPartList(idli).posYprop + cabParameterList(cabParameterActive).cabPartList(idli).lengthYprop)) < 0.01
                    p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).x
                    p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).y
                    p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).z

                    Points1.Add(New vec3DTC(p.x, p.y, p.z))
                    Points1(Points1.Count - 1).z = 0
                    pz1 += 1
                Loop

                If 0 And cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabIDsBottomPanel(pnli)).partPolygonBottom(pz1).z <> cabParameterList(cabParameterActive).cabPlinthHeight Then
                    'onIn
                    pz1 += 1

                    p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1 - 2).x
                    p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).y
                    p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).z
                    Points1.Add(New vec3DTC(p.x, p.y, p.z))
                    Points1(Points1.Count - 1).z = 0

                    drawPartsOnLine(polygonCrossection, Points1, False, panelName, 0, cabAreaIn.idCAprop, textureStartAngle, textureEndAngle, 0, 0)

                    Points1.Clear()

                    lr = 2
                Else
                    ' Adds the stopping point, which the walk itself leaves out.
                    p.x = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).x
                    p.y = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).y
                    p.z = cabParameterList(cabParameterActive).cabPartList(idli).partPolygonBottom(pz1).z

                    Points1.Add(New vec3DTC(p.x, p.y, p.z))
                    Points1(Points1.Count - 1).z = 0
                End If
                pz1 += 1
            End If

FolgeWegenEnde:
            pnli += 1
        Next

        ' The whole collected outline is drawn in one call after the loop; if no panel qualified,
        ' Points1 is passed empty.
        drawPartsOnLine(polygonCrossection, Points1, False, panelName, 0, cabAreaIn.idCAprop, textureStartAngle, textureEndAngle, 0, 0)

    End Sub


    ''' <summary>
    ''' Divides the area height between its interiors and draws each one from the bottom up. For
    ''' example: height 700, gap 10, and interiors with ratio 1, ratio 2 and fixed 200. That leaves
    ''' 680 after the two gaps and gives (680 − 200) / 3 = 160 per ratio unit. Heights are 160, 320
    ''' and 200, with bottoms at posZ, posZ + 170 and posZ + 500, which sums back to exactly 700.
    ''' </summary>
    Sub calcInteriorPartsRight(cabArea As cabArea)

        Dim widthPerHeightGes As Double
        Dim heightInteriorGes As Double
        Dim heightFixGes As Double
        Dim heightZerTemp As Double
        Dim heightGes As Double
        Dim heightBottomDivisoin As Double
        Dim depthOffset As Double = 20
        Dim InteriorIDString = cabArea.cabAreaParameters.areaIDString


        heightGes = cabArea.heightprop
        ' Gaps sit only between interiors, so n interiors use n − 1 gaps; heightZerTemp is what
        ' remains for the interiors themselves.
        heightInteriorGes = (cabArea.cabAreaParameters.interiors.Count - 1) * cabArea.cabAreaParameters.gapInterior
        heightZerTemp = heightGes - heightInteriorGes
        widthPerHeightGes = 0

        heightFixGes = 0
        ' heightFixGes is still 0 here, so stacking starts at the area's posZprop.
        heightBottomDivisoin = cabArea.posZprop - heightFixGes

        ' Ratios are summed only for interiors without a fixed height; fixed heights are summed
        ' separately and taken off before the ratio split.
        For Each intr In cabArea.cabAreaParameters.interiors
            If intr.heightFix = 0 Then
                widthPerHeightGes += intr.heightRatio
            Else
                heightFixGes += intr.heightFix
            End If
        Next

        ' Turns the ratio sum into height per ratio unit; with Double division, a zero sum gives a
        ' non-finite value here.
        widthPerHeightGes = (heightZerTemp - heightFixGes) / widthPerHeightGes

        For i = 0 To cabArea.cabAreaParameters.interiors.Count - 1

            InteriorIDString = cabArea.cabAreaParameters.areaIDString + "_i" + CStr(i + 1)

            Dim heightInterior As Double = cabArea.cabAreaParameters.interiors(i).heightRatio * widthPerHeightGes
            ' A nonzero heightFix replaces the ratio-based height, so fixed interiors never use
            ' the per-unit value.
            If cabArea.cabAreaParameters.interiors(i).heightFix <> 0 Then heightInterior = cabArea.cabAreaParameters.interiors(i).heightFix
            ' Each slice is drawn 20 shallower than the area (depthOffset) and named with the area
            ' ID, "_i" and a 1-based index.
            drawcabInteriorLeft(cabArea, cabArea.cabAreaParameters.interiors(i), heightBottomDivisoin, heightInterior, cabArea.depthprop - depthOffset, InteriorIDString)

            ' The next interior starts one gap above this one's top, so interiors stack upward in
            ' list order.
            heightBottomDivisoin += heightInterior + cabArea.cabAreaParameters.gapInterior

        Next

    End Sub

    ''' <summary>
    ''' Finds the vertical range available for the area's fronts, sorts the fronts into stacked
    ''' fronts, handle strips (typeID 90) and holes (905/906), and splits the height among the
    ''' stacked ones by fixed height or ratio. Each one is drawn through drawcabFrontPartsRight in
    ''' order from the bottom up, and the last hole is drawn afterwards.
    ''' </summary>
    Sub calcFrontPartsRight(cabArea As cabArea)

        Dim widthPerHeightGes As Double
        Dim heightPerRatio As Double
        Dim heightInteriorGes As Double
        Dim heightFixGes As Double
        Dim heightGes As Double
        Dim FrontIDString = cabArea.cabAreaParameters.areaIDString
        Dim heightBottomDivision As Double
        'calc gaps
        Dim gapLeft = cabParameterList(cabParameterActive).cabGapLeftprop
        Dim gapRight = cabParameterList(cabParameterActive).cabGapRightprop
        Dim gapTop = cabParameterList(cabParameterActive).cabGapTopprop
        Dim gapBottom = cabParameterList(cabParameterActive).cabGapBottomprop
        Dim gapInside = cabParameterList(cabParameterActive).cabGapInsideprop
        Dim gapTopTempOn = cabParameterList(cabParameterActive).cabGapInsideprop
        Dim gapInsideTempOn = cabParameterList(cabParameterActive).cabGapInsideprop
        Dim gapBottomTempOn = cabParameterList(cabParameterActive).cabGapInsideprop
        Dim gapLeftrTempOn As Double
        Dim gapRightTempOn As Double

        gapInside = cabParameterList(cabParameterActive).cabGapInsideprop
        gapLeftrTempOn = cabParameterList(cabParameterActive).cabGapLeftprop
        gapRightTempOn = cabParameterList(cabParameterActive).cabGapRightprop
        gapTopTempOn = cabParameterList(cabParameterActive).cabGapTopprop
        gapBottomTempOn = cabParameterList(cabParameterActive).cabGapBottomprop

        ' The cabinet-wide gaps are copied onto the area before the typeID 100 exit, so they are
        ' stored even when no fronts are laid out.
        cabArea.cabAreaParameters.gapBottom = cabParameterList(cabParameterActive).cabGapBottomprop
        cabArea.cabAreaParameters.gapTop = cabParameterList(cabParameterActive).cabGapTopprop
        cabArea.cabAreaParameters.gapLeft = cabParameterList(cabParameterActive).cabGapLeftprop
        cabArea.cabAreaParameters.gapRight = cabParameterList(cabParameterActive).cabGapRightprop

        If cabArea.cabAreaParameters.fronts(0).typeID = 100 Then Exit Sub

        Dim frontCount As Double
        frontCount = cabArea.cabAreaParameters.fronts.Count
        ' maxFrontHeight starts as the total of the inside gaps between fronts, one fewer than the
        ' front count.
        Dim maxFrontHeight = (frontCount - 1) * gapInside

        Dim HoleFrontHeight As Double
        Dim HoleFrontBottom As Double
        'perElementHeightFix auf Maximum steigen bei Kreis
        If cabArea.cabAreaParameters.FrontAreaZMaxOn <= cabArea.cabAreaParameters.FrontAreaZMinOn Then
            cabArea.cabAreaParameters.FrontAreaZMaxOn = cabArea.posZprop + cabArea.heightprop + cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes
            cabArea.cabAreaParameters.FrontAreaZMinOn = cabArea.posZprop - cabParameterList(cabParameterActive).partType(2).partTypeThicknessGes
        End If

        'check bottomCorrection
        Dim frontMinActMm As Double
        ' Raises the range bottom, in one of three ways. With a bottom overlap, it rises by part
        ' type 2's total thickness plus the bottom gap. With flush trim and top trim type 2, it
        ' rises by half the bottom gap. Otherwise it rises by the full bottom gap.
        If cabParameterList(cabParameterActive).cabOverlapBottomFront > 0 Then
            frontMinActMm = cabArea.cabAreaParameters.FrontAreaZMinOn + cabParameterList(cabParameterActive).partType(2).partTypeThicknessGes + gapBottomTempOn
        Else
            If cabParameterList(cabParameterActive).cabTrimFlushToFront = True And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                frontMinActMm = cabArea.cabAreaParameters.FrontAreaZMinOn + gapBottomTempOn / 2
            Else
                frontMinActMm = cabArea.cabAreaParameters.FrontAreaZMinOn + gapBottom
            End If

        End If

        Dim frontMaxActMm As Double
        ' The top limit mirrors the bottom, using part type 1 and the top gap.
        If cabParameterList(cabParameterActive).cabOverlapTopFront > 0 Then
            frontMaxActMm = cabArea.cabAreaParameters.FrontAreaZMaxOn - cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes - gapTopTempOn
        Else
            If cabParameterList(cabParameterActive).cabTrimFlushToFront = True And cabParameterList(cabParameterActive).cabTrimTopType = 2 Then
                frontMaxActMm = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapTopTempOn / 2
            Else
                frontMaxActMm = cabArea.cabAreaParameters.FrontAreaZMaxOn - gapTop
            End If
        End If


        ' The per-area overlaps then extend the range downward and upward before the height is
        ' taken.
        frontMinActMm -= cabArea.cabAreaParameters.overlapFrontBottom
        frontMaxActMm += cabArea.cabAreaParameters.overlapFrontTop
        Dim FrontAreaHeight As Double = frontMaxActMm - frontMinActMm

        ' Fronttype 2 ignores that range: stacking starts one bottom gap above the area, and the
        ' height is the area height minus the top, bottom and inside gaps.
        If cabArea.cabAreaParameters.Fronttype = 2 Then
            heightBottomDivision = cabArea.posZprop + gapBottomTempOn
            FrontAreaHeight = cabArea.heightprop - gapTopTempOn - gapBottomTempOn - maxFrontHeight
        Else
            ' A first front of typeID 90 starts at the unadjusted range minimum and gets the
            ' bottom gap back as height, so it reaches the range bottom.
            If cabArea.cabAreaParameters.fronts(0).typeID = 90 Then
                heightBottomDivision = cabArea.cabAreaParameters.FrontAreaZMinOn
                FrontAreaHeight += gapBottom
            Else
                heightBottomDivision = frontMinActMm
            End If
        End If

        ' Likewise, a last front of typeID 90 gets the top gap back as height.
        If cabArea.cabAreaParameters.fronts(cabArea.cabAreaParameters.fronts.Count - 1).typeID = 90 Then
            FrontAreaHeight += gapTop
        End If
        ' For Fronttype 1, inside gaps are reserved for count − 1 fronts; the count here still
        ' includes holes.
        If cabArea.cabAreaParameters.Fronttype = 1 Then
            FrontAreaHeight -= (cabArea.cabAreaParameters.fronts.Count - 1) * gapInside
        End If
        Dim FrontHoles As New List(Of cabAreaParameter.front)

        Dim FrontlistFiltered As New List(Of cabAreaParameter.front)

        ' Handle strips get heightFix equal to the profile width and ratio 0, and give back two
        ' inside gaps because the drawing loop places them with no gap on either side. Holes only
        ' collect in FrontHoles, each giving back one inside gap. All other fronts add either
        ' their ratio or their fixed height.
        For Each ff In cabArea.cabAreaParameters.fronts
            If ff.typeID = 90 Then
                'handle
                heightFixGes += cabParameterList(cabParameterActive).cabProfileWidth
                ff.heightFix = cabParameterList(cabParameterActive).cabProfileWidth
                ff.heightRatio = 0
                FrontAreaHeight += 2 * gapInside

                FrontlistFiltered.Add(ff)

            ElseIf ff.typeID = 905 Or ff.typeID = 906 Then
                'hole
                frontCount -= 1
                maxFrontHeight -= 1
                FrontAreaHeight += gapInside
                FrontHoles.Add(ff)
            Else
                If ff.heightFix = 0 Then
                    widthPerHeightGes += ff.heightRatio
                    FrontlistFiltered.Add(ff)
                Else
                    heightFixGes += ff.heightFix
                    FrontlistFiltered.Add(ff)
                End If
            End If

        Next

        ' Worked example for Fronttype 1: range 700 with three plain fronts and inside gap 3
        ' leaves 694. With one front fixed at 200 and two at ratio 1, each ratio unit is (694 −
        ' 200) / 2 = 247.
        heightPerRatio = (FrontAreaHeight - heightFixGes) / widthPerHeightGes

        For i = 0 To FrontlistFiltered.Count - 1

            If i = 0 Then

            Else
                Dim idx = i
                Dim frontLast = FrontlistFiltered.Count - 1
            End If

            ' IDs use the 1-based position among stacked fronts, so holes do not use up a number.
            FrontIDString = cabArea.cabAreaParameters.areaIDString + "_f" + CStr(i + 1)
            ' A handle is drawn one inside gap lower, and the next bottom is lowered again
            ' afterwards. With bottom 500, gap 3 and profile width 30, the handle spans 497 to 527
            ' and the next front starts at 527, touching both neighbours.
            If FrontlistFiltered(i).typeID = 90 Then
                'handle
                heightBottomDivision -= gapInside
            End If
            ' The fixed height is used when the front has no ratio, when no front has a ratio, or
            ' when heightFix is positive. Otherwise the height is ratio × per-unit height, and the
            ' bottom then advances by that height plus one inside gap.
            If FrontlistFiltered(i).heightRatio = 0.0 Or widthPerHeightGes = 0.0 Or FrontlistFiltered(i).heightFix > 0.0 Then
                drawcabFrontPartsRight(cabArea, FrontlistFiltered(i), heightBottomDivision, FrontlistFiltered(i).heightFix, FrontIDString, i)
                heightBottomDivision += FrontlistFiltered(i).heightFix + gapInside
            Else
                drawcabFrontPartsRight(cabArea, FrontlistFiltered(i), heightBottomDivision, FrontlistFiltered(i).heightRatio * heightPerRatio, FrontIDString, i)
                heightBottomDivision += FrontlistFiltered(i).heightRatio * heightPerRatio + gapInside
            End If

            If FrontlistFiltered(i).typeID = 90 Then
                'handle
                heightBottomDivision -= gapInside
            End If
        Next
        ' Only the last collected hole is drawn, after all stacked fronts, at the current bottom
        ' with its own heightFix. It reuses the latest FrontIDString and passes 999 as the index.
        If FrontHoles.Count > 0 Then
            drawcabFrontPartsRight(cabArea, FrontHoles.Last, heightBottomDivision, FrontHoles.Last.heightFix, FrontIDString, 999)
        End If

    End Sub
    ''' <summary>
    ''' Draws one shelf as a part on the XY plane, using part type 3's thickness.
    ''' </summary>
    Sub drawcabInteriorShelvesRight(cabAreaIn As cabArea, cabAreaDivisionMM As Double, posC As Int32)

        ' The shelf's z is posZprop + posC × cabAreaDivisionMM; for example, posC 2 and division
        ' 250 place it 500 above the area bottom. Its width is reduced by offsetInterior, and posC
        ' is also passed as a string.
        cabDrawing.drawPart(cabAreaIn.posXprop, cabAreaIn.posYprop, cabAreaIn.posZprop + posC * cabAreaDivisionMM, cabAreaIn.widthprop - cabAreaIn.cabAreaParameters.offsetInterior, cabAreaIn.depthprop, cabParameterList(cabParameterActive).partType(3).partTypeThickness, cabAreaIn.idCAprop, "FB", "XY", cabAreaIn.idCAprop, posC.ToString, 0, 0, 0, 0, 0, 0)

    End Sub

End Module
