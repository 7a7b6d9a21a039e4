' Builds the middle view of the active cabinet. Its inputs are the cabinet record at
' globalVars.cabParameterList(globalVars.cabParameterActive) and the global sizes cabWidth,
' cabDepth and cabHeight. One long routine works in a fixed order: cabinet parts and an optional
' face frame first, then a pass over the area list that draws each area's panel, stores that
' panel's list index in ca.idPart and adds area cubes and dimension arrows. A second pass then
' draws the parts inside areas and the Revego hole patterns. After that exactly one of three
' plinth branches runs, and finally either a benchtop with side trims (top trim type 3) or, when
' any trim type is set, a top trim profile. The routine computes positions and sizes and picks a
' helper; the drawPanel, drawPart, drawArrowTC and drawPartsOnLine helpers create the geometry.
Imports devDept.Geometry
Imports solriBex.DC
Imports DevComponents.DotNetBar

Partial Module cabDrawingMiddle


    ''' <summary>
    ''' Takes no arguments and returns nothing; every input is read from globalVars and the active
    ''' cabinet record. The only value it assigns directly outside its own locals is ca.idPart on
    ''' areas drawn in the first loop. Any code that later finds an area's panel through idPart
    ''' therefore depends on this routine having run for the current cabinet. Every geometric result
    ''' leaves through the draw helpers.
    ''' </summary>
    Public Sub drawcabAreasMiddle()


        ' Upper bound for the inset of area panels. An area taller or wider than 3 × 50 = 150 gets
        ' an inset of 50 on each side; a smaller one gets a third of its size. The remaining panel
        ' is then never less than a third of the area: height 120 gives an inset of 40 and a panel
        ' height of 120 − 2 × 40 = 40.
        Dim dr2CINichtzeichnen As Double = 50

        ' middleThickness (vertical inset) and thickness (horizontal inset) are declared outside
        ' the loop and set only for areas with idLevelprop > 0. An area at level 0 therefore uses
        ' whatever values the previous area left behind, or 0 if it comes first.
        Dim middleThickness As Double
        Dim thickness As Double
        Dim lastXValue As Double

        ' Holds "CI" for an interior area (cabIDCI > 0) or "CA" for an ordinary one. It is passed
        ' to drawPanel as the panel's kind and also chooses between the interior and the plain
        ' cube helpers further down.
        Dim cabAreaName As String


        ' Profile points for the divided-plinth case, filled only when an area meets the
        ' angled-right-end condition. It is replaced by a fresh list before the top trim profile
        ' is built, so points gathered for the plinth never leak into the trim profile.
        Dim pointsHelper As New List(Of vec3DTC)

        If globalVars.movingMouse = globalVars.movingMouse Then
            ' Cabinet parts are drawn before any area panel. The area panels added below therefore
            ' come after them in the lists that ca.idPart indexes.
            drawPartsOfCabinetMiddle()

            ' The face frame is drawn only when the cabinet asks for one and
            ' checkVersionOK(202142) passes; with VB's And, both sides are evaluated either way.
            ' Its Y lies in front of the cabinet front by the frame part thickness: cabPosY 0,
            ' cabDepth 560 and thickness 19 give Y = −579.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame And checkVersionOK(202142) Then
                drawFaceFrame(0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(62).partTypeThickness)
            End If

            ' First pass: one panel, an optional cube and optional arrows per area. Panels are
            ' drawn in list order, so each ca.idPart taken right after its drawPanel call matches
            ' that area's own panel.
            For Each ca As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList

                ' An area counts as interior as soon as cabIDCI is positive; zero or negative
                ' values make it an ordinary area.
                If ca.cabAreaParameters.cabIDCI > 0 Then
                    cabAreaName = "CI"
                Else
                    cabAreaName = "CA"
                End If


                ' When firstAreaIDLeft is 0, every area is handled here. Otherwise only areas
                ' whose idCAprop is below it are handled: firstAreaIDLeft = 5 lets ids 0 to 4
                ' through and skips the rest, including their arrows, in this pass.
                If ca.idCAprop < globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft Or globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft = 0 Then
                    ' A drawingDepth of 100 or more means the full drawing: inset panels, cubes
                    ' and recorded idPart. Below 100, only areas whose level equals drawingDepth
                    ' get a plain panel at the cabinet front, and no cube or idPart is produced.
                    If globalVars.drawingDepth >= 100 Then

                        ' The vertical inset depends on area height. Height 300 > 150 gives 50;
                        ' height 90 gives 90 / 3 = 30.
                        If ca.idLevelprop > 0 Then
                            If ca.heightprop > dr2CINichtzeichnen * 3 Then
                                middleThickness = dr2CINichtzeichnen
                            Else
                                middleThickness = ca.heightprop / 3
                            End If
                        End If

                        ' The horizontal inset follows the same rule on the width. Width 600 gives
                        ' 50; width 120 gives 40, leaving a 40-wide panel.
                        If ca.idLevelprop > 0 Then
                            If ca.widthprop > dr2CINichtzeichnen * 3 Then
                                thickness = dr2CINichtzeichnen
                            Else
                                thickness = ca.widthprop / 3
                            End If

                        End If
                        ' Sub-areas numbered 10 or more keep their own posY. X and Z are moved in
                        ' by the insets, and width and height shrink by twice each, so the panel
                        ' is centred in the area: width 600 with inset 50 gives X = posX + 50 and
                        ' width 500. The depth passed is |posY| plus the cabinet's cabPosYprop
                        ' plus 5 per level, so level 3 adds 15.
                        If ca.idSubAreaprop >= 10 Then
                            lastXValue = ca.posYprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).depthprop)

                            drawPanel(ca.posXprop + thickness,
                                  ca.posYprop,
                                  ca.posZprop + middleThickness,
                                  ca.widthprop - thickness - thickness,
                                 (System.Math.Abs(ca.posYprop) + +globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness * 0) + ca.idLevelprop * 5),
                                  ca.heightprop - middleThickness - middleThickness,
                                  ca.idCAprop, cabAreaName, "", 0, 0, ca.idParentCAprop)
                        ElseIf ca.idSubAreaprop = 2 Then
                            ' Sub-area 2 keeps its own Y because lastXValue is 0. Instead, X is
                            ' moved left by the horizontal inset plus the thickness of
                            ' partType(12) plus a level step. For CI the step is (level + 2) × 5;
                            ' for CA it is level × 5. With inset 50, partType(12) 19 and level 1,
                            ' CI moves left by 50 + 19 + 15 = 84 and CA by 74.
                            lastXValue = 0
                            If cabAreaName = "CI" Then


                                drawPanel(ca.posXprop - thickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - ((ca.idLevelprop + 2) * 5),
                              ca.posYprop - lastXValue,
                              ca.posZprop + middleThickness,
                              ca.widthprop - thickness - thickness,
                              ca.depthprop,
                              ca.heightprop - middleThickness - middleThickness,
                              ca.idCAprop, cabAreaName, "", 0, 0, ca.idParentCAprop)

                            Else


                                drawPanel(ca.posXprop - thickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - (ca.idLevelprop * 5),
                              ca.posYprop - lastXValue,
                              ca.posZprop + middleThickness,
                              ca.widthprop - thickness - thickness,
                              ca.depthprop,
                              ca.heightprop - middleThickness - middleThickness,
                              ca.idCAprop, cabAreaName, "", 0, 0, ca.idParentCAprop)

                            End If
                        Else
                            ' For the remaining sub-areas, lastXValue is this area's Y offset from
                            ' area 0. Subtracting it in the next call therefore puts every such
                            ' panel at area 0's Y. From there the panel is moved forward by the
                            ' partType(12) thickness and the level step. Area 0 at −560 with this
                            ' area at −540 gives lastXValue 20; a CA panel at level 1 then starts
                            ' at −560 − 19 − 5 = −584.
                            lastXValue = ca.posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posYprop
                            ' Interior panels are moved forward by two more level steps (10 units)
                            ' than ordinary ones at the same level, so an interior panel and an
                            ' ordinary panel on the same level do not share a Y position.
                            If cabAreaName = "CI" Then

                                drawPanel(ca.posXprop + thickness,
                              ca.posYprop - lastXValue - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - ((ca.idLevelprop + 2) * 5),
                              ca.posZprop + middleThickness,
                              ca.widthprop - thickness - thickness,
                              ca.depthprop,
                              ca.heightprop - middleThickness - middleThickness,
                              ca.idCAprop, cabAreaName, "", 0, 0, ca.idParentCAprop)


                            Else


                                drawPanel(ca.posXprop + thickness,
                              ca.posYprop - lastXValue - globalVars.cabParameterList(globalVars.cabParameterActive).partType(12).partTypeThickness - (ca.idLevelprop * 5),
                              ca.posZprop + middleThickness,
                              ca.widthprop - thickness - thickness,
                              ca.depthprop,
                              ca.heightprop - middleThickness - middleThickness,
                              ca.idCAprop, cabAreaName, "", 0, 0, ca.idParentCAprop)

                            End If
                        End If

                        ' Records which drawn object belongs to this area: the last entry of
                        ' cabPartList when drawLast is set, otherwise the last entity of the
                        ' model. This only holds because drawPanel was the last draw call made.
                        ' Inserting any other draw call between the panel and this line would make
                        ' idPart point at that object instead.
                        If globalVars.drawLast Then
                            ca.idPart = globalVars.cabPartList.Count - 1
                        Else
                            ca.idPart = TelteDex2017.Model1.Entities.Count - 1
                        End If


                        ' Sub-area 2 panels are moved sideways like right-hand areas, so their
                        ' cubes come from cabDrawingRight; all other sub-areas use the middle
                        ' versions. In both cases the same insets are passed, so each cube matches
                        ' the panel drawn above.
                        If ca.idSubAreaprop = 2 Then
                            If cabAreaName = "CI" Then
                                cabDrawingRight.DrawInteriorAreaCubeRight(ca, thickness, middleThickness)
                            Else

                                cabDrawingRight.DrawAreaCubeRight(ca, thickness, middleThickness)
                            End If
                        Else
                            If cabAreaName = "CI" Then
                                DrawInteriorAreaCubeMiddle(ca, thickness, middleThickness)
                            Else
                                DrawAreaCubeMiddle(ca, thickness, middleThickness)
                            End If
                        End If

                    Else
                        ' Reduced drawing: only the requested level is drawn. The panel is full
                        ' width, placed at Y = −cabDepth (the cabinet front), and passes 0 as its
                        ' id instead of idCAprop. Its height still subtracts middleThickness
                        ' twice.
                        If ca.idLevelprop = globalVars.drawingDepth Then
                            drawPanel(ca.posXprop,
                                  -globalVars.cabDepth,
                                  ca.posZprop + middleThickness,
                                  ca.widthprop,
                                  ca.depthprop,
                                  ca.heightprop - middleThickness - middleThickness,
                                  0, cabAreaName, "", 0, 0, ca.idParentCAprop)

                        End If

                    End If



                    ' Dimension arrows are added only for areas whose idSubAreaprop is 0 or lower;
                    ' numbered sub-areas never get arrows.
                    If ca.idSubAreaprop < 1 Then

                        ' Level-1, non-interior areas of a cabinet with at least one
                        ' cabParaNoVDprop get the full set of five arrows. Each arrow is named by
                        ' appending a fixed suffix to the area id, so area 3 yields
                        ' "3ArrowAreaHeight", "3ArrowAreaPosZ" and so on. The names differ per
                        ' area and per purpose.
                        If ca.idLevelprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop > 0 And ca.idCI = 0 Then


                            ' The height arrow sits above the area's centre, raised by the area
                            ' height plus the partType(1) thickness and pointing up (+Z). Area
                            ' posZ 100, height 700 and top thickness 19 place it at Z = 819. Only
                            ' this call passes the extra trailing 0.
                            drawArrowTC(New Point3D(ca.posXprop + ca.widthprop / 2,
                                                                       ca.posYprop + ca.depthprop / 2,
                                                                       ca.posZprop + ca.heightprop +
             globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness), 50, 30, 50, 70,
                                                        New devDept.Geometry.Vector3D(0, 0, 1), ca.idCAprop & "ArrowAreaHeight", 0)

                            ' The position arrow sits at the centre of the area's bottom face and
                            ' also points up.
                            drawArrowTC(New Point3D(ca.posXprop + ca.widthprop / 2,
                                                                       ca.posYprop + ca.depthprop / 2,
                                                                       ca.posZprop), 50, 30, 50, 70,
                                                        New devDept.Geometry.Vector3D(0, 0, 1), ca.idCAprop & "ArrowAreaPosZ")

                            ' The front arrow sits at the middle of the area's front edge at floor
                            ' level and points towards −Y. The depth arrow that follows sits at
                            ' posY + depth and points towards +Y.
                            drawArrowTC(New Point3D(ca.posXprop + ca.widthprop / 2,
                                                                       ca.posYprop,
                                                                       ca.posZprop), 50, 30, 50, 70,
                                                        New devDept.Geometry.Vector3D(0, -1, 0), ca.idCAprop & "ArrowAreaPosY")

                            drawArrowTC(New Point3D(ca.posXprop + ca.widthprop / 2,
                                                                       ca.posYprop + ca.depthprop,
                                                                       ca.posZprop), 50, 30, 50, 70,
                                                        New devDept.Geometry.Vector3D(0, 1, 0), ca.idCAprop & "ArrowAreaDepth")


                            ' The top-depth arrow is left out while startPelraTo is set. Its Y
                            ' includes yDiffTopFront, so it follows a recessed top front.
                            If Not globalVars.startPelraTo Then
                                drawArrowTC(New Point3D(ca.posXprop + ca.widthprop / 2,
                                                                           ca.posYprop + ca.cabAreaParameters.yDiffTopFront,
                                                                            ca.posZprop + ca.heightprop), 50, 30, 50, 70,
                                                            New devDept.Geometry.Vector3D(0, -1, 0), ca.idCAprop & "ArrowAreaTopDepth")
                            End If


                        ElseIf ca.idLevelprop = 0 And
                               globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 And
                               ca.idCI = 0 Then

                            ' A level-0 area of a cabinet with no cabParaNoVDprop gets only the
                            ' top-depth arrow. It follows the same startPelraTo rule and the same
                            ' yDiffTopFront shift as in the full set above.
                            If Not globalVars.startPelraTo Then
                                drawArrowTC(New Point3D(ca.posXprop + ca.widthprop / 2,
                                                                           ca.posYprop + ca.cabAreaParameters.yDiffTopFront,
                                                                            ca.posZprop + ca.heightprop), 50, 30, 50, 70,
                                                            New devDept.Geometry.Vector3D(0, -1, 0), ca.idCAprop & "ArrowAreaTopDepth")
                            End If
                        End If


                    End If


                End If
            Next

            ' Second pass over all areas. Neither the firstAreaIDLeft limit nor drawingDepth
            ' applies here, but sub-areas 1 and 2 are skipped. It runs after every area panel and
            ' idPart has been set, so the inner parts never land between a panel and its recorded
            ' index.
            For Each ca As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList


                If ca.idSubAreaprop <> 1 And ca.idSubAreaprop <> 2 Then
                    drawPartsInCabinetMiddle(ca)
                End If

            Next

            ' Revego hole patterns are added only when typeRevegoCab is non-zero. Value −1 picks
            ' the L patterns, 1 picks the R patterns, and 2 mixes L duo/pocket patterns with R
            ' pocket patterns. Most patterns are placed on area 0; the inner pocket patterns use
            ' area 1, 2 or 3, so those list entries must exist for the matching type.
            If globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab <> 0 Then
                ' Each pattern in the global list is tested against the name chain; the first
                ' matching branch wins, so a pattern is drawn at most once. A pattern whose name
                ' matches no branch, or whose name matches but whose type does not, is skipped.
                For Each itm As cncFreePattern In globalVars.cabCNCFreePatternList
                    If itm.freePatternName = "RevegoL_StellseiteRechts" And globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = -1 Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0), itm)
                    ElseIf itm.freePatternName = "RevegoR_StellseiteLinks" And globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 1 Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0), itm)
                    ElseIf itm.freePatternName = "RevegoL_DuoFrontAussen" And (globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = -1 Or globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 2) Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0), itm)
                    ElseIf itm.freePatternName = "RevegoL_DuoFrontInnen" And (globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = -1 Or globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 2) Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0), itm)
                    ElseIf itm.freePatternName = "RevegoR_DuoFrontAussen" And globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 1 Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0), itm)
                    ElseIf itm.freePatternName = "RevegoR_DuoFrontInnen" And globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 1 Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0), itm)
                    ElseIf itm.freePatternName = "RevegoL_PocketInnen" And (globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = -1 Or globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 2) Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1), itm)
                    ElseIf itm.freePatternName = "RevegoR_PocketInnen" And globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 1 Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(2), itm)
                    ElseIf itm.freePatternName = "RevegoR_PocketInnen" And globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 2 Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(3), itm)
                    ElseIf itm.freePatternName = "RevegoL_PocketAussen" And (globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = -1 Or globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 2) Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0), itm)
                    ElseIf itm.freePatternName = "RevegoR_PocketAussen" And globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 1 Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0), itm)
                    ElseIf itm.freePatternName = "RevegoR_PocketAussen" And globalVars.cabParameterList(globalVars.cabParameterActive).typeRevegoCab = 2 Then
                        drawFreePatternHoles(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(3), itm)
                    End If
                Next
            End If
        End If

        ' First plinth branch: plinth type 1 or 2, divided plinth, and at least one
        ' cabParaNoVDprop. Only level-1, non-interior areas whose bottom is not raised
        ' (zDiffBottom = 0) are handled. Each such area gets either an angled plinth along its
        ' bottom outline or straight front and back plinth panels.
        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 2) And globalVars.cabParameterList(globalVars.cabParameterActive).cabDividePlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop > 0 Then
            For Each ca As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                If ca.idLevelprop = 1 And ca.idCI = 0 And ca.cabAreaParameters.zDiffBottom = 0 Then
                    ' Angled right end on the last area of the row. Three floor points trace the
                    ' area's front edge and then the diagonal cut. posX 0, width 600, posY −560
                    ' with angle distances 100/100 give (0,−560), (500,−560), (600,−460).
                    If ca.lastInRowprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).dimEndRightAngleDistWidth > 0 Then
                        Dim cabinetEndBottom As New List(Of vec3DTC)
                        cabinetEndBottom.Add(New vec3DTC(ca.posXprop, ca.posYprop, 0))
                        cabinetEndBottom.Add(New vec3DTC(ca.posXprop + ca.widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop, ca.posYprop, 0))
                        cabinetEndBottom.Add(New vec3DTC(ca.posXprop + ca.widthprop, ca.posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthprop, 0))

                        ' Plinth cross-section: a rectangle starting cabPlinthOffsetFront from the
                        ' front, as thick as partType(11) and as high as the plinth. Offset 30,
                        ' thickness 16 and height 100 give (30,0), (46,0), (46,100), (30,100).
                        ' This list is passed with the floor path to drawPartsOnLine.
                        pointsHelper.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, 0, 0))
                        pointsHelper.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness, 0, 0))
                        pointsHelper.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight))
                        pointsHelper.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight))
                        ' For type 1 the profile follows the three-point path as it is. For type 2
                        ' the last point is pushed further along the diagonal by partType(6)
                        ' ThicknessGes, keeping the depth/width slope, and one more point runs
                        ' straight to Y = cabPosYprop. With a 100/100 slope and 19 thickness, the
                        ' last point moves by +19 in both X and Y. The only other difference is
                        ' the fourth angle argument: π/4 instead of π/2.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 Then

                            drawPartsOnLine(pointsHelper, cabinetEndBottom, False, cabConstants.nameSockel, 0, ca.idCAprop, Math.PI / 2, Math.PI / 2, 0, 0)
                        Else

                            cabinetEndBottom.Last.x = cabinetEndBottom.Last.x + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThicknessGes
                            cabinetEndBottom.Last.y = cabinetEndBottom.Last.y + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThicknessGes * (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthprop / globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop)
                            cabinetEndBottom.Add(New vec3DTC(cabinetEndBottom.Last.x, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop, 0))
                            drawPartsOnLine(pointsHelper, cabinetEndBottom, False, cabConstants.nameSockel, 0, ca.idCAprop, Math.PI / 2, Math.PI / 4, 0, 0)
                        End If
                    Else
                        ' Straight plinth panels are drawn only for sub-areas below 10, and only
                        ' when the area has a bottom (typeOfBottom ≠ 0).
                        If ca.idSubAreaprop < 10 Then
                            ' Front plinth panel, set back cabPlinthOffsetFront from the area
                            ' front. The first area in the row starts cabPlinthOffsetLeft further
                            ' right and is shortened by the same amount: offset 20, posX 0 and
                            ' width 600 give X 20 and width 580. Plinth type 1 cancels this shift.
                            If ca.cabAreaParameters.typeOfBottom <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelFront Then

                                Dim moveRight As Double = 0
                                If ca.firstInRowprop Then
                                    moveRight = -1 * globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft
                                End If

                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 Then
                                    moveRight = 0
                                End If
                                drawPart(ca.posXprop - moveRight, ca.posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, 0, ca.widthprop + moveRight, globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, 0, cabConstants.nameSockel, "XZ", ca.idCAprop, "", 11)

                            End If

                            ' Back plinth panel. If the cabinet has bottom panels, the first
                            ' listed bottom part fixes its Y, computed differently for cabinet
                            ' rotations 0, 270 and 90; any other rotation draws no back panel.
                            ' Without bottom panels, the area's own depth is used instead.
                            If ca.cabAreaParameters.typeOfBottom <> 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthPanelBack Then
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsBottomPanel.Count > 0 Then
                                    Dim partID As Int32 = globalVars.cabParameterList(globalVars.cabParameterActive).cabIDsBottomPanel(0)
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Then
                                        ' Rotation 0: the plinth's back face ends
                                        ' cabPlinthOffsetBack in front of the bottom part's far
                                        ' edge. Bottom posY −560, width 540, thickness 16 and
                                        ' offset 30 give Y = −560 + 540 − 16 − 30 = −66.
                                        drawPart(ca.posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID).posYprop +
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID).partWidth - 1 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack, 0, ca.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, 0, cabConstants.nameSockel, "XZ", ca.idCAprop, "", 11)
                                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                                        ' Rotation 270 takes the bottom part's X as the depth
                                        ' reference and negates it, because the bottom runs along
                                        ' X in that orientation. Rotation 90 also subtracts
                                        ' roomWidth from the part's far X edge.
                                        drawPart(ca.posXprop, -(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes +
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack), 0, ca.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, 0, cabConstants.nameSockel, "XZ", ca.idCAprop, "", 11)
                                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                                        drawPart(ca.posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID).posXprop +
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partID).lengthXprop - roomWidth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes -
                                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack, 0, ca.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, 0, cabConstants.nameSockel, "XZ", ca.idCAprop, "", 11)
                                    End If
                                Else
                                    ' Without bottom panels, the plinth's back face sits
                                    ' cabPlinthOffsetBack in front of the area's back: posY −560,
                                    ' depth 560, thickness 16 and offset 30 give Y = −46.
                                    drawPart(ca.posXprop, ca.posYprop + ca.depthprop - 1 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack, 0, ca.widthprop, globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, 0, cabConstants.nameSockel, "XZ", ca.idCAprop, "", 11)
                                End If

                                ' Bottom trim in front of the plinth. It is drawn when the trim is
                                ' flush to the front or the left trim's front offset is under 10,
                                ' the bottom trim type is 2, and only while the loop is at area id
                                ' 1. That area must also pass the level, interior and zDiffBottom
                                ' tests above, or no bottom trim appears.
                                If (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Or globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOffsetFront < 10) Then
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimBottomType = 2 Then
                                        ' With all four gaps at zero, the bottom trim starts one
                                        ' partType(5) thickness left of area 0 and spans area 0's
                                        ' width plus both side thicknesses. Its Y is the plinth
                                        ' front minus its own thickness and cabOverlapBottomFront:
                                        ' cabPosY 0, depth 560, offset 30, thickness 19 and
                                        ' overlap 0 give −549.
                                        If ca.idCAprop = 1 Then
                                            Dim gapRight As Double = 0
                                            Dim gapLeft As Double = 0
                                            Dim gapBottom As Double = 0
                                            Dim gapTop As Double = 0

                                            drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness + gapRight,
             globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(47).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront,
             globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - gapBottom,
             globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - gapRight + gapLeft,
             globalVars.cabParameterList(globalVars.cabParameterActive).partType(47).partTypeThickness,
             globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + gapBottom + gapTop, 0, cabConstants.nameBlendeUnten, "XZ", globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).idCAprop, "f0")

                                        End If
                                    End If

                                End If
                            End If
                        End If

                    End If
                End If
            Next
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1000 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Then
            ' Plinth type 1000 with a flush trim gives one front plinth placed in front of the
            ' cabinet (Y = −cabDepth − thickness). It spans the cabinet width minus both gaps and
            ' is raised by half of partType(2) ThicknessGes minus half the bottom gap. Height 100,
            ' part thickness 19 and bottom gap 4 give 100 + 9.5 − 2 = 107.5.
            drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop,
             -globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes,
              0,
              globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop,
              globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes,
              globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop / 2,
              0, cabConstants.nameSockel, "XZ", 0, "", 11)
        Else
            ' Any other plinth setup first draws the standard plinth from area 0. A separate front
            ' plinth panel is then added only for type 1 with a flush trim and plinth legs trim.
            Dim gapLeft As Double
            Dim gapRight As Double
            Dim gapWidth As Double
            drawcabPlinthMiddle(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 Then
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegsTrim Then
                        ' When a side trim stands on the plinth, the front panel spans between the
                        ' gaps and is lowered by half the inside gap. The left-trim branch below
                        ' draws the identical panel, so which side triggers it does not change the
                        ' result.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType > 0 Then
                            drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop,
                             -globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes,
                              0,
                              globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop,
                              globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes,
                              globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2,
                              0, cabConstants.nameSockel, "XZ", 0, "", 11)
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType > 0 Then
                            drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop,
                             -globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes,
                              0,
                              globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop,
                              globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes,
                              globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2,
                              0, cabConstants.nameSockel, "XZ", 0, "", 11)
                        Else
                            ' Neither trim stands on the plinth. The panel starts at the left gap
                            ' across the full width, and each side with a trim loses the trim
                            ' height, half the side thickness and half the inside gap. Width 1200
                            ' with 50-high trims both sides, thicknesses 19 and gap 3 gives 1200 −
                            ' 100 − 9.5 − 1.5 − 9.5 − 1.5 = 1078, starting at 50 + 9.5 + 1.5 = 61.
                            gapWidth = globalVars.cabWidth
                            gapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop
                            gapRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop
                            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType > 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType > 0 Then
                                gapWidth = gapWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThicknessGes / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                                gapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                            ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType > 0 Then
                                gapWidth = gapWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                                gapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThicknessGes / 2 + globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                            ElseIf Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType > 0 Then
                                ' Only a right trim: the width shrinks on the right side, while
                                ' the start stays at cabGapLeftprop.
                                gapWidth = gapWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThicknessGes / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 0 Then
                                ' No trims at all: the panel fills the width between both gaps.
                                ' The height formula below is the same one used for plinth type
                                ' 1000.
                                gapWidth = gapWidth - gapLeft - gapRight
                            End If
                            drawPart(gapLeft,
                             -globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes,
                              0,
                              gapWidth,
                              globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThicknessGes,
                              globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThicknessGes / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop / 2,
                              0, cabConstants.nameSockel, "XZ", 0, "", 11)
                        End If
                    End If
                End If
            End If
        End If



        ' Top trim type 3 means a benchtop. leftOverlap and rightOverlap start as the benchtop
        ' side overhangs and become the back overhang on a side with an end return (type 5 or 6).
        ' partXValue defaults to the cabinet's left edge minus the back overhang.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType = 3 Then
            Dim leftOverlap As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft
            Dim rightOverlap As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight
            Dim benchtopOverlap2 As Boolean = False
            Dim partXValue As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack

            ' A left end return of type 5 or 6 gets its own benchtop piece over the return. Its X
            ' size is the return depth plus the back and front overhangs (return depth 600, back
            ' 10, front 20 gives 630). Its Y size runs from the return's far end to the cabinet
            ' front.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 6 Then
                leftOverlap = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack

                drawPanel(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack,
                  globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft,
                  globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness,
                  globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront,
                  globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft,
                  globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16)

                ' With a type-6 left end, benchtopOverlap2 is set; this suppresses the regular
                ' benchtop below. partXValue becomes the right edge (posX + lengthX) of the last
                ' entry in cabPartList. When the right side has no return and the cabinet has
                ' cabParaNoVDprop, a second piece then fills from that edge to cabWidth.
                If checkVersionOK(202133) And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 6 Then
                    benchtopOverlap2 = True
                    partXValue = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack +
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack +
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront
                    partXValue = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Last.lengthXprop
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop <> 5 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop <> 6 And globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop > 0 Then
                        drawPanel(partXValue,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness,
                           globalVars.cabWidth - partXValue,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft,
                           globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16)
                    End If

                End If
            End If

            ' Mirror of the left return: the piece starts at the cabinet's right edge minus the
            ' return depth and the front overhang, and uses the right overhang for its Y extent.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 5 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 6 Then
                rightOverlap = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack

                drawPanel(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront,
                  globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightLengthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight,
                  globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness,
                  globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront,
                  globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightLengthprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight,
                  globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16)
                ' A type-6 right end draws the middle benchtop piece up to the X of area
                ' cabParaNoVDprop + 1, which must exist in the area list. If the left side already
                ' produced a piece, it starts at partXValue; otherwise it starts at the cabinet's
                ' left edge minus the back overhang. benchtopOverlap2 is then set, so the regular
                ' benchtop is skipped.
                If checkVersionOK(202133) And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 6 Then

                    If benchtopOverlap2 And (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 6) Then
                        drawPanel(partXValue,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop + 1).posXprop - partXValue,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightLengthprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft,
                           globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16)
                    Else
                        partXValue = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack
                        drawPanel(partXValue,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop + 1).posXprop - partXValue,
                           globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightLengthprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft,
                           globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16)
                    End If
                    benchtopOverlap2 = True
                End If
            End If


            ' The regular (or divided) benchtop is used when mitred trims are off or the cabinet
            ' has no cabParaNoVDprop. Otherwise the automatic stepped benchtop with visible side
            ' panels in the Else part is drawn.
            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimMitre Or globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop = 0 Then

                ' Default benchtop Z: top of the cabinet minus the benchtop thickness, e.g. 720 −
                ' 19 = 701.
                Dim benchtopPosZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness

                ' A visible back panel that sticks up more than 20, under a back overhang of more
                ' than 20, lifts the benchtop by visibleBackOverlapTop (701 + 30 = 731). Taken
                ' together with the checks below, this happens only when visibleBackOverlapBottom
                ' is zero or negative, and when the back is not divided by level or the cabinet
                ' has cabParaNoVDprop.
                If globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackPanel And
                    globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom * -1 < globalVars.cabHeight And
                    globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop > 20 And
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack > 20 Then

                    If Not (globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom > 0 And
                        globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom < 5) AndAlso
                        (globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel = 0 Or
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabParaNoVDprop > 0) AndAlso
                        globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapBottom <= 0 Then
                        benchtopPosZ = benchtopPosZ + globalVars.cabParameterList(globalVars.cabParameterActive).visibleBackOverlapTop
                    End If
                End If

                ' When a return piece has already set benchtopOverlap2, nothing more is drawn for
                ' the top in this block.
                If Not benchtopOverlap2 Then

                    ' An undivided benchtop comes in four forms: raised on a frame (negative top
                    ' trim height), on corner feet (cabDistBenchtop), over a frame
                    ' (cabFrameBenchtop), or plain. The first three also require
                    ' checkVersionOK(202533).
                    If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimDivide Then
                        ' A negative cabTrimTopHeight is used as a positive frame height. The
                        ' benchtop is lifted by it, and a four-sided frame of partType(48) boards
                        ' fills the gap. Frame size is the cabinet size minus the top trim
                        ' offsets: width 1200 with offsets 20 and 20 gives 1160. Height −80 lifts
                        ' the benchtop by 80.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight < 0 And checkVersionOK(202533) Then
                            Dim tTH As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight * -1
                            Dim tTTh As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes
                            Dim tTX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetLeft
                            Dim tTY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront
                            Dim tTZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThicknessGes
                            Dim tTLe As Double = globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetRight
                            Dim tTDe As Double = globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetBack
                            drawPanel(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - leftOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront, benchtopPosZ + tTH,
                                      globalVars.cabWidth + leftOverlap + rightOverlap,
                                      globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack,
                                      globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16)

                            ' Front and back boards run the full frame length; the two side boards
                            ' run the full frame depth in the YZ plane.
                            drawPanel(tTX, tTY, tTZ, tTLe, tTTh, tTH, 0, cabConstants.nameSockelplatte, "XZ", 16)
                            drawPanel(tTX, tTY + tTDe - tTTh, tTZ, tTLe, tTTh, tTH, 0, cabConstants.nameSockelplatte, "XZ", 16)
                            drawPanel(tTX, tTY, tTZ, tTTh, tTDe, tTH, 0, cabConstants.nameSockelplatte, "YZ", 16)
                            drawPanel(tTX + tTLe - tTTh, tTY, tTZ, tTTh, tTDe, tTH, 0, cabConstants.nameSockelplatte, "YZ", 16)

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDistBenchtop And checkVersionOK(202533) Then
                            ' Corner feet: the benchtop stays at the normal top minus
                            ' ThicknessGes, because tTZ + tTH undoes the drop. Four 50-wide feet
                            ' of height tTH stand beneath it at the front and back corners. This
                            ' form does not apply the visible-back lift in benchtopPosZ.
                            Dim tTH As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight
                            Dim tTTh As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes
                            Dim tTX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetLeft
                            Dim tTY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront
                            Dim tTZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThicknessGes - tTH
                            Dim tTLe As Double = globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetRight
                            Dim tTDe As Double = globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetBack
                            drawPanel(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - leftOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront, tTZ + tTH,
                                      globalVars.cabWidth + leftOverlap + rightOverlap,
                                      globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack,
                                      globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16)
                            drawPanel(tTX, tTY, tTZ, 50, tTTh, tTH, 0, cabConstants.nameSockelfuss, "XZ", 16)
                            drawPanel(tTX, tTY + tTDe - tTTh, tTZ, 50, tTTh, tTH, 0, cabConstants.nameSockelfuss, "XZ", 16)
                            drawPanel(tTX + tTLe - 50, tTY, tTZ, 50, tTTh, tTH, 0, cabConstants.nameSockelfuss, "XZ", 0)
                            drawPanel(tTX + tTLe - 50, tTY + tTDe - tTTh, tTZ, 50, tTTh, tTH, 0, cabConstants.nameSockelfuss, "XZ", 0)

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabFrameBenchtop And checkVersionOK(202533) Then
                            ' Frame under the benchtop: the benchtop stays at benchtopPosZ and the
                            ' frame hangs below it. The side boards are shifted in and shortened
                            ' by two board thicknesses so they fit between the front and back
                            ' boards: depth 540 with 19 boards gives sides 502 long, starting 19
                            ' in.
                            Dim tTH As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight
                            Dim tTTh As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes
                            Dim tTX As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetLeft
                            Dim tTY As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront
                            Dim tTZ As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThicknessGes - tTH
                            Dim tTLe As Double = globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetRight
                            Dim tTDe As Double = globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetBack

                            drawPanel(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - leftOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront, benchtopPosZ,
                                      globalVars.cabWidth + leftOverlap + rightOverlap,
                                      globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack,
                                      globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16)

                            drawPanel(tTX, tTY, tTZ, tTLe, tTTh, tTH, 0, cabConstants.nameSockelplatte, "XZ", 16)
                            drawPanel(tTX, tTY + tTDe - tTTh, tTZ, tTLe, tTTh, tTH, 0, cabConstants.nameSockelplatte, "XZ", 16)
                            drawPanel(tTX, tTY + globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes, tTZ, tTTh, tTDe - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes, tTH, 0, cabConstants.nameSockelplatte, "YZ", 16)
                            drawPanel(tTX + tTLe - tTTh, tTY + globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes, tTZ, tTTh, tTDe - 2 * globalVars.cabParameterList(globalVars.cabParameterActive).partType(48).partTypeThicknessGes, tTH, 0, cabConstants.nameSockelplatte, "YZ", 16)
                        Else
                            ' Plain benchtop spanning the cabinet plus both side overhangs and the
                            ' front and back overhangs: width 1200 with 20 on each side gives
                            ' 1240.
                            drawPanel(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - leftOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront, benchtopPosZ,
                                      globalVars.cabWidth + leftOverlap + rightOverlap,
                                      globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack,
                                      globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16)
                        End If

                    Else

                        ' Divided benchtop: walks the areas from index 1 and starts a new piece
                        ' whenever the area's zDiffTop changes, cutting at the step with 45°
                        ' mitres. Trim thickness defaults to partType(8) on the right; cabDetailMS
                        ' = 2 switches to partType(30) and partType(29). areaPartXValue and
                        ' partZValue hold the start and height of the piece being built.
                        Dim nAr As Integer = 1
                        Dim cA As cabArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr)
                        Dim trimThicknessLeft As Double = 0
                        Dim trimThicknessRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                        Dim trimThicknessLeftMS As Double = 0
                        Dim trimThicknessRightMS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                            trimThicknessLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness
                            trimThicknessRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness
                            trimThicknessLeftMS = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness
                            trimThicknessRightMS = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness
                        End If
                        Dim areaPartXValue As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
                        Dim partYValue As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront
                        Dim partZValue As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness + cA.cabAreaParameters.zDiffTop
                        Dim areaZdiffTopLast As Double = cA.cabAreaParameters.zDiffTop
                        Dim areaTrimAngle As Integer = -45
                        ' The loop body runs at least once, so area index 2 is always read. nAr
                        ' advances only while another entry exists; at the last entry it stays
                        ' there, so the loop ends only on an area whose lastInRowprop is set.
                        Do
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count - 1 > nAr Then
                                nAr = nAr + 1
                            End If

                            cA = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr)


                            ' Step up. The current piece ends just before this area's trim and is
                            ' drawn at the old height. The next piece starts at this area minus
                            ' the MS trim thickness, at the new height. Areas 1 to 3 with zDiffTop
                            ' 0, 100, 100 draw one piece here when area 2 is reached; area 3 adds
                            ' nothing; the last piece is drawn after the loop.
                            If cA.cabAreaParameters.zDiffTop > areaZdiffTopLast Then
                                Dim moveLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft
                                ' The left overhang is kept unless the previous change (areas nAr
                                ' − 2 to nAr − 1) was a step down; in that case the piece starts
                                ' at a step and needs no overhang. AndAlso stops the lookup before
                                ' nAr − 2 when nAr is below 3.
                                If nAr >= 3 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr - 1).cabAreaParameters.zDiffTop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr - 2).cabAreaParameters.zDiffTop Then
                                    moveLeft = 0
                                End If
                                drawPanel(areaPartXValue - moveLeft, partYValue, partZValue, cA.posXprop - trimThicknessRight - areaPartXValue + moveLeft, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16, 0, 0, 0, areaTrimAngle, 45)
                                areaPartXValue = cA.posXprop - trimThicknessRightMS
                                partZValue = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness + cA.cabAreaParameters.zDiffTop
                                areaTrimAngle = -45
                            ElseIf cA.cabAreaParameters.zDiffTop < areaZdiffTopLast Then

                                ' Step down. The piece gets the right overhang, and a left
                                ' overhang only when the previous change was a step up. Its far
                                ' end is mitred at −45°, and the next piece starts with a +45°
                                ' mitre.
                                Dim moveLeft As Double = 0
                                If nAr >= 2 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr - 1).cabAreaParameters.zDiffTop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr - 2).cabAreaParameters.zDiffTop Then
                                    moveLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft
                                End If

                                Dim moveRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight

                                drawPanel(areaPartXValue - moveLeft, partYValue, partZValue, cA.posXprop - trimThicknessLeft - areaPartXValue + moveRight + moveLeft, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16, 0, 0, 0, areaTrimAngle, -45)

                                areaPartXValue = cA.posXprop - trimThicknessLeftMS
                                partZValue = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness + cA.cabAreaParameters.zDiffTop
                                areaTrimAngle = 45
                            End If

                            ' Equal heights draw nothing and only carry the height forward, so a
                            ' run of areas at the same zDiffTop becomes one piece.
                            areaZdiffTopLast = cA.cabAreaParameters.zDiffTop
                        Loop Until cA.lastInRowprop

                        ' The last piece takes its height from the final area. It runs to that
                        ' area's right edge plus the right trim thickness.
                        partZValue = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness + cA.cabAreaParameters.zDiffTop

                        If cA.cabAreaParameters.zDiffTop > areaZdiffTopLast Then

                            drawPanel(areaPartXValue, partYValue, partZValue, cA.posXprop + cA.widthprop + trimThicknessRight - areaPartXValue, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16, 0, 0, 0, areaTrimAngle, -45)

                        ElseIf cA.cabAreaParameters.zDiffTop <= areaZdiffTopLast Then
                            ' The last piece gets the right overhang. It gets the left overhang
                            ' only when the final area sits higher than the one before it.
                            Dim moveLeft As Double = 0
                            If nAr >= 2 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr).cabAreaParameters.zDiffTop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr - 1).cabAreaParameters.zDiffTop Then
                                moveLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft
                            End If
                            Dim moveRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight
                            drawPanel(areaPartXValue - moveLeft, partYValue, partZValue, cA.posXprop + cA.widthprop + trimThicknessRight - areaPartXValue + moveRight + moveLeft, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16, 0, 0, 0, areaTrimAngle, -45)

                        End If


                    End If

                End If

            Else
                'Automatische Benchtop rechts

                Dim nAr As Integer = 1
                ' Stepped benchtop for mitred trims, which also adds visible side panels
                ' (partType(49) on the left, partType(50) on the right) at every height change.
                ' The MS offsets include the side panel thickness. With cabDetailMS = 2 they
                ' switch to partType(30) and partType(29), plus the side panel thickness.
                Dim cA As cabArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr)
                Dim trimThicknessLeft2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness
                Dim trimThicknessRight2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                Dim trimThicknessLeftMS As Double = 0
                Dim trimThicknessRightMS As Double = globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                    trimThicknessLeft2 = globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness
                    trimThicknessRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).partType(30).partTypeThickness
                    trimThicknessLeftMS = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness
                    trimThicknessRightMS = globalVars.cabParameterList(globalVars.cabParameterActive).partType(29).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness
                End If
                Dim partXValue2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
                Dim partYValue2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront
                Dim partZValue2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness + cA.cabAreaParameters.zDiffTop
                Dim areaZdiffTopLast2 As Double = cA.cabAreaParameters.zDiffTop
                Dim areaTrimAngle2 As Integer = -45
                ' The benchtop's left end is mitred at −45° only for a left trim of type 2; any
                ' other type gives a square start.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType <> 2 Then
                    areaTrimAngle2 = 0
                End If
                ' nAr advances on every pass, so the row needs an area flagged lastInRowprop.
                ' Otherwise the index runs past the end of the list and the lookup throws. At
                ' least three areas are needed, because index 2 is read on the first pass.
                Do
                    nAr = nAr + 1
                    cA = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(nAr)


                    ' Step up: the lower piece ends at this area minus the right trim thickness. A
                    ' right side panel is drawn just left of that cut, as high as the rise plus
                    ' the benchtop thickness: a rise of 100 with a 19 top gives 119. The next
                    ' piece then starts at this area minus the right MS offset, at the new height.
                    If cA.cabAreaParameters.zDiffTop > areaZdiffTopLast2 Then

                        drawPanel(partXValue2, partYValue2, partZValue2, cA.posXprop - trimThicknessRight2 - partXValue2, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16, 0, 0, 0, areaTrimAngle2, 45)

                        drawPanel(cA.posXprop - trimThicknessRight2 - globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness, partYValue2, partZValue2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, cA.cabAreaParameters.zDiffTop - areaZdiffTopLast2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameSichtseiteRechts, "YZ", 50, 0, 0, 0, 45, -45)
                        partXValue2 = cA.posXprop - trimThicknessRightMS
                        partZValue2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness + cA.cabAreaParameters.zDiffTop
                        areaTrimAngle2 = -45

                    ElseIf cA.cabAreaParameters.zDiffTop < areaZdiffTopLast2 Then
                        drawPanel(partXValue2, partYValue2, partZValue2, cA.posXprop + trimThicknessLeft2 - partXValue2, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16, 0, 0, 0, areaTrimAngle2, -45)


                        partXValue2 = cA.posXprop - trimThicknessLeftMS
                        partZValue2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness + cA.cabAreaParameters.zDiffTop
                        drawPanel(cA.posXprop, partYValue2, partZValue2, globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, areaZdiffTopLast2 - cA.cabAreaParameters.zDiffTop, 0, cabConstants.nameSichtseiteLinks, "YZ", 49, 0, 0, 0, areaTrimAngle2, 45)
                        areaTrimAngle2 = 45
                    End If

                    areaZdiffTopLast2 = cA.cabAreaParameters.zDiffTop
                Loop Until cA.lastInRowprop

                ' After the loop, the final piece's height comes from the last area in the row.
                partZValue2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness + cA.cabAreaParameters.zDiffTop

                ' The right end defaults to a −45° mitre extended by partType(6) plus
                ' partType(50). A right trim type other than 2 gives a square end. That end is
                ' extended by partType(6) for type 3 and by the right benchtop overhang for any
                ' other type.
                trimThicknessRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness
                Dim areaTrimAngle3 As Integer = -45
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType <> 2 Then
                    areaTrimAngle3 = 0
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType <> 3 Then
                        trimThicknessRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight
                    Else
                        trimThicknessRight2 = globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                    End If
                End If

                ' With no height change in the row, partXValue2 is still cabPosXprop, so the
                ' benchtop gains the left overhang. After a step, the start of the last piece
                ' moves left instead.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType <> 3 Then
                    partXValue2 -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft
                End If

                If cA.cabAreaParameters.zDiffTop > areaZdiffTopLast2 Then
                    drawPanel(partXValue2, partYValue2, partZValue2, cA.posXprop + cA.widthprop + trimThicknessRight2 - partXValue2, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16, 0, 0, 0, areaTrimAngle2, areaTrimAngle3)
                ElseIf cA.cabAreaParameters.zDiffTop <= areaZdiffTopLast2 Then
                    ' The final piece runs to the last area's right edge plus the right end
                    ' extension and one more partType(50) thickness.
                    drawPanel(partXValue2, partYValue2, partZValue2, cA.posXprop + cA.widthprop + trimThicknessRight2 + globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness - partXValue2, globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack, globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness, 0, cabConstants.nameBenchtop, "XY", 16, 0, 0, 0, areaTrimAngle2, areaTrimAngle3)
                End If


            End If


            ' Left trim height starts from the cabinet height raised by area 1's zDiffTop, when
            ' the list has more than one area. A negative left benchtop overhang lowers it by the
            ' benchtop thickness, since the benchtop then sits between the trims.
            Dim benchtopHeight As Double = globalVars.cabHeight

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > 1 Then
                benchtopHeight = benchtopHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(1).cabAreaParameters.zDiffTop
            End If

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft < 0 Then
                benchtopHeight = benchtopHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness
            End If
            ' The left trim covers the full height plus both overlaps. Without a top overlap,
            ' without mitres and with a non-negative left benchtop overhang, it stops under the
            ' benchtop instead: 720 + 0 − 19 = 701.
            Dim trimLeftHeight As Double = benchtopHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapTop
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapTop = 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimMitre And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft >= 0 Then
                trimLeftHeight = benchtopHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness
            End If

            ' A trim standing on the plinth is shortened by the plinth height and later starts at
            ' the plinth top: 701 − 100 = 601, starting 100 higher.
            Dim trimOnPlinth As Double = 0
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth Then
                trimOnPlinth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
                trimLeftHeight = trimLeftHeight - trimOnPlinth
            End If
            ' Type-3 left trim on a type-5 left return: an XZ panel across the return, placed in
            ' front of area firstAreaIDLeft by the partType(5) and partType(49) thicknesses. Its
            ' height is the cabinet height plus both overlaps and ignores the plinth adjustment.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then

                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack,
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness,
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom,
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthLeftprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack,
                            globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness,
                            globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapTop, 0, cabConstants.nameSichtseiteLinks, "XZ", 0, "f0")

            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 3 Then
                ' Any other type-3 left trim is a YZ panel on the left face. An angled left end
                ' (type 1 or 3) keeps its angle depth, so the panel starts behind the diagonal.
                ' The depth removes that angle distance and the back angle width, then adds the
                ' front and back overlaps.
                Dim AngleDistDepthLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop <> 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop <> 3 Then
                    AngleDistDepthLeft = 0
                End If
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop,
                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + AngleDistDepthLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront,
                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + trimOnPlinth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBottom,
                         globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness,
                         globalVars.cabDepth - AngleDistDepthLeft - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthBackprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelLeftOverlapBack,
                         trimLeftHeight, 0, cabConstants.nameSichtseiteLinks, "YZ", 0, "f0")
            End If

            ' Right trim height uses the zDiffTop of area lastAreaIDMiddle − 1, but only when
            ' lastAreaIDMiddle is positive and below the list count.
            Dim trimRightHeight As Double = globalVars.cabHeight

            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDMiddle And globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDMiddle > 0 Then
                trimRightHeight = trimRightHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).lastAreaIDMiddle - 1).cabAreaParameters.zDiffTop
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight < 0 Then
                trimRightHeight = trimRightHeight - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness
            End If
            Dim trimRightHeight2 As Double = trimRightHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapTop
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapTop = 0 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimMitre And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight >= 0 Then
                trimRightHeight2 = trimRightHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness
            End If

            ' trimOnPlinth still holds the left side's value here, so it is reset before the right
            ' side is decided.
            trimOnPlinth = 0
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth Then
                trimOnPlinth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
                trimRightHeight2 = trimRightHeight2 - trimOnPlinth
            End If
            ' For a type-1 right end, the right trim is set back by cabEndRightAngleDistWidthprop,
            ' so it starts behind the angled corner.
            Dim trimRightAngleDistDepthRight As Double = 0
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 1 Then
                trimRightAngleDistDepthRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop
            End If

            ' Type-3 right trim on a type-5 right return: an XZ panel placed in front of area
            ' firstAreaIDRight by the partType(6) and partType(50) thicknesses. It is raised by
            ' the plinth height and shortened by it when the trim stands on the plinth.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 And globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 5 Then

                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthRightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront,
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDRight).posYprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness,
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + trimOnPlinth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom,
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthRightprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBack,
                            globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness,
                            globalVars.cabHeight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapTop - trimOnPlinth, 0, cabConstants.nameSichtseiteRechts, "XZ", 0, "f0")

            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 3 Then


                ' Any other type-3 right trim is a YZ panel whose outer face lines up with the
                ' cabinet's right edge (X = cabPosX + width − partType(50)).
                drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness,
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + trimRightAngleDistDepthRight - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront,
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + trimOnPlinth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBottom,
                        globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness,
                        globalVars.cabDepth - trimRightAngleDistDepthRight - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthBackprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapFront + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelRightOverlapBack,
                        trimRightHeight2, 0, cabConstants.nameSichtseiteRechts, "YZ", 0, "f0")

            End If

            ' Left trim of type 2, drawn only when it has a height or an overlap. An angled left
            ' end sets the depth offset when both of its distances are positive. A flush trim
            ' replaces that offset with −(front offset + partType(45)). The Y passed below then
            ' cancels the front offset, so the trim lands exactly partType(45) in front of the
            ' cabinet front.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType = 2 AndAlso (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight > 0 OrElse globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapLeft > 0) Then
                Dim trimAngleDistWidthLeft As Double
                Dim trimAngleDistDepthLeft As Double = 0
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistWidthprop > 0 AndAlso globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop > 0 Then
                    trimAngleDistDepthLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop
                End If

                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Then
                    trimAngleDistDepthLeft = -globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness
                    trimAngleDistWidthLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(49).partTypeThickness / 2
                    Dim gapLeft As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop / 2

                End If
                ' The trim starts at cabTrimLeftOffsetBottom, or at the plinth top when it stands
                ' on a plinth and a plinth exists (type > 0 or legs).
                Dim trimLeftHeight2 As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOffsetBottom
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOnPlinth And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType > 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegs) Then
                    trimLeftHeight2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
                End If
                ' A flush trim is widened by half the partType(6) thickness minus half the inside
                ' gap: 19 and 3 give 8.
                Dim trimbenchtopOverlapLeft As Double = 0
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Then
                    trimbenchtopOverlapLeft = globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                End If
                Dim trimTopOverlap As Double = 0
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1 Then
                    trimTopOverlap = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft
                End If

                ' On a type-5 left return, the left trim is an XZ board at the return's front. Its
                ' X size is the partType(45) thickness, its Y size is cabTrimLeftHeight, and it
                ' reaches from its start height to the underside of the benchtop.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 5 Then
                    drawPart(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop +
                       globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness,
                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop,
                         globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + trimLeftHeight2,
                         globalVars.cabParameterList(globalVars.cabParameterActive).partType(45).partTypeThickness,
                         globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight,
                         globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(16).partTypeThickness - trimLeftHeight2, 0, cabConstants.nameBlendeLinks, "XZ", 0, "f0")

                Else

                    ' Otherwise drawLeftTrim receives the depth offset, start height, top overlap,
                    ' the front Y and the widened trim height.
                    drawLeftTrim(trimAngleDistDepthLeft, trimLeftHeight2, trimTopOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + trimAngleDistDepthLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOffsetFront,
                             globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftHeight + trimbenchtopOverlapLeft)
                End If
            End If

            ' Right trim of type 2, drawn only with a height or an overlap. The angle depth
            ' applies only when a right end exists, it has an angle width, and a plinth or legs
            ' are present. A flush trim again cancels the front offset, so the trim lands
            ' partType(46) in front of the cabinet front.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType = 2 AndAlso (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight > 0 OrElse globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapRight > 0) Then
                Dim AngleDistDepthRight As Double = 0
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop <> 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistWidthprop > 0 AndAlso (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType > 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegs) Then
                        AngleDistDepthRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthprop
                    End If
                End If
                Dim trimAngleDistWidthRight As Double
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Then
                    AngleDistDepthRight = -globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOffsetFront - globalVars.cabParameterList(globalVars.cabParameterActive).partType(46).partTypeThickness
                    trimAngleDistWidthRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(50).partTypeThickness / 2
                    Dim gapRight As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop / 2
                End If
                ' The start height rule matches the left side: the offset, or the plinth height
                ' when standing on an existing plinth.
                Dim trimRightOffsetBottom As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOffsetBottom
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOnPlinth And (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType > 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthLegs) Then
                    trimRightOffsetBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight
                End If


                Dim trimbenchtopOverlapRight As Double = 0
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFlushToFront Then
                    trimbenchtopOverlapRight = globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness / 2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop / 2
                End If
                Dim trimTopOverlap As Double = 0
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1 Then
                    trimTopOverlap = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopRight
                End If

                ' drawRightTrim takes the same argument layout as drawLeftTrim. The top overlap
                ' applies only when cabDetailTopRightprop is 1.
                drawRightTrim(AngleDistDepthRight, trimRightOffsetBottom, trimTopOverlap, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop - globalVars.cabDepth + AngleDistDepthRight + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOffsetFront,
                              globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightHeight + trimbenchtopOverlapRight)

            End If
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopType <> 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftType <> 0 Or globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightType <> 0 Then


            ' Top trim profile for every non-benchtop top trim, or for side trims alone. It is a
            ' rectangle partType(10) thick and cabTrimTopHeight high, set back by the front
            ' offset: offset 0, thickness 19 and height 60 give (0,0), (19,0), (19,60), (0,60).
            ' drawTrimTopMiddle places it with Z = top − trim height, using area 0.
            pointsHelper = New List(Of vec3DTC)
            pointsHelper.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront, 0, 0))
            pointsHelper.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(10).partTypeThickness, 0, 0))
            pointsHelper.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(10).partTypeThickness, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight))
            pointsHelper.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight))

            drawTrimTopMiddle(pointsHelper, cabConstants.nameBlendeOben,
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop,
                        -globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront,
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + globalVars.cabHeight - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight,
                        globalVars.cabWidth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront,
                        globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront,
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight,
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0))

        End If





    End Sub

End Module
