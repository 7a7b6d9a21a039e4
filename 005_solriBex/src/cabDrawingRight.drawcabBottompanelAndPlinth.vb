' Draws the bottom panels and the plinth under them for the areas one level below a given cabinet
' area, reading everything from the active entry of globalVars.cabParameterList and passing
' finished geometry to drawPart or drawPlinthLeft. Both methods collect the child areas in the
' same subarea. When there are several, they walk cabAreaList from the first child's idCAprop to
' the last. While walking, they grow a run of adjacent areas and close it into one piece when a
' break condition holds: msThroughBottom, a shapeID, or a change in zDiffBottom, yDiffFront or
' yDiffBack. The next run then starts at the following area. Otherwise a single piece is sized
' from the given area or from the cabEndLeft values. The bottom panel run advances along Y and the
' plinth run along X, and part thicknesses come from fixed partType indices.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Module cabDrawingRight


#Region "drawcabBottompanel"
    ''' <summary>
    ''' Draws nothing when bottomDeleted is set. In merged mode a panel's Y extent runs from ypos,
    ''' the start of the current run, to backYpos, the far edge of the area that closes it, so one
    ''' drawPart call can span several areas. Its X position and length come from the closing area's
    ''' posX and width.
    ''' </summary>
    Public Sub drawcabBottompanelRight(cabAreaIn As cabArea)

        Dim index As Integer
        Dim dist As Double
        Dim xpos As Double
        Dim ypos As Double
        Dim height As Double
        Dim backYpos As Double
        ' The level below the passed area; together with the passed area's subarea id it selects
        ' the child areas.
        Dim idBorder1 As Integer = cabAreaIn.idLevelprop + 1
        Dim idBorder2 = cabAreaIn.idSubAreaprop

        'get all cabinet Areas lying in the same subarea (idBorder1) as the passed cabinet Area for the bottompanels
        Dim caList As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(value) value.idSubAreaprop = idBorder2 And value.idLevelprop = idBorder1).ToList
        ' Starting overlaps. The merged loop overwrites them for each area, so these values only
        ' reach the single-area drawPart call.
        Dim cabOverlapFront As Double = cabParameterList(cabParameterActive).cabOverlapBottomFront
        Dim cabOverlapBack As Double = cabParameterList(cabParameterActive).cabOverlapBottomBack

        'if the bottompanels have not been deleted draw them
        If Not cabParameterList(cabParameterActive).bottomDeleted Then

            ' dist3 adjusts the panel length in X for the back panel. Example: partType(9)
            ' thickness 8 and cabDistanceBack 10 give 18 when cabDivideBackLevel is at or above
            ' this level. Adding cabDetailBack 3 lowers it to 10, and cabDetailBack 3 alone gives
            ' -8.
            Dim dist3 As Double = 0

            If cabParameterList(cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
                dist3 += globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
                dist3 -= globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            End If

            'create one long bottompanel from start to end of leftmost until rightmost cabinet piece
            If caList.Count > 1 And Not cabParameterList(cabParameterActive).cabDivideBottom Then

                ' These idCAprop values are used directly as cabAreaList indices, so every list
                ' entry between them is visited, including entries that are not in caList.
                Dim startCA As Long = caList.First.idCAprop
                Dim endCA As Long = caList.Last.idCAprop
                ' ypos is the Y start of the panel being accumulated and is moved forward after
                ' each panel is drawn.
                ypos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(startCA).posYprop

                ' Set when a run ends because of a height or depth change; together with
                ' cabDetailMS 2 it selects the partType(8) extension at the far end.
                Dim msInBottom As Boolean = False
                Dim zDifferenceBottom As Double
                Dim zDifferenceBottomNext As Double

                Dim yDifferenceFrontHere As Double
                Dim yDifferenceBackHere As Double
                Dim yDifferenceFrontNext As Double
                Dim yDifferenceBackNext As Double
                Dim msThroughBottom As Boolean

                ' Each pass compares the area with its neighbour at index + 1, or at index + 2
                ' when the entry in between is skipped.
                For index = startCA To endCA - 1
                    Dim drawBottompanel As Boolean = False

                    ' Default far edge is posY plus depth of the current area; the branches below
                    ' may reassign or extend it.
                    backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).depthprop

                    ' Per-area bottom offsets take the place of the global overlaps when computing
                    ' X position and length.
                    cabOverlapFront = globalVars.cabParameterList(cabParameterActive).cabAreaList(index).cabAreaParameters.offsetBottomFront
                    cabOverlapBack = globalVars.cabParameterList(cabParameterActive).cabAreaList(index).cabAreaParameters.offsetBottomBack

                    ' Example: posX 0 and offsetBottomFront 2 give xpos 2; width 560,
                    ' offsetBottomBack 3 and dist3 0 give dist 561.
                    xpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posXprop + cabOverlapFront

                    dist = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).widthprop - cabOverlapFront + cabOverlapBack + dist3

                    ' The current area's Z step and its front and back Y offsets, compared with
                    ' the neighbour to decide whether the run breaks here.
                    zDifferenceBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.zDiffBottom
                    yDifferenceFrontHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.yDiffFront
                    yDifferenceBackHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.yDiffBack

                    msThroughBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.msThroughBottom


                    ' A neighbour with subarea id 10 or above is skipped and the area after it is
                    ' compared instead. Example: index 3 with area 4 in subarea 12 reads its
                    ' values from area 5.
                    If index < endCA And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).idSubAreaprop >= 10 Then
                        zDifferenceBottomNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 2).cabAreaParameters.zDiffBottom
                        yDifferenceFrontNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 2).cabAreaParameters.yDiffFront
                        yDifferenceBackNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 2).cabAreaParameters.yDiffBack

                    Else
                        zDifferenceBottomNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).cabAreaParameters.zDiffBottom
                        yDifferenceFrontNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).cabAreaParameters.yDiffFront
                        yDifferenceBackNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).cabAreaParameters.yDiffBack
                    End If

                    ' Break conditions are tested in order and the first one that holds closes the
                    ' panel at this area; msThroughBottom always closes it.
                    If msThroughBottom = True Then
                        drawBottompanel = True

                    ElseIf index = endCA Then
                        drawBottompanel = True

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).idSubAreaprop < 10 Then

                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.msThroughBottom Then
                            backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).depthprop
                            drawBottompanel = True

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.shapeID > 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.shapeID < 11 Then
                            backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).depthprop
                            drawBottompanel = True

                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).cabAreaParameters.shapeID > 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).cabAreaParameters.shapeID < 11 Then
                            backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).depthprop
                            drawBottompanel = True

                        ElseIf zDifferenceBottom <> zDifferenceBottomNext Or
                               yDifferenceFrontHere <> yDifferenceFrontNext Or
                               yDifferenceBackHere <> yDifferenceBackNext Then
                            backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).depthprop
                            msInBottom = True
                            drawBottompanel = True
                        End If

                    End If

                    If drawBottompanel Then
                        ' The left-end extension applies only while ypos still equals the start
                        ' area's posY, that is, to the first panel of the run. Example:
                        ' partType(5) thickness 19 plus cabOverlapBottomLeft 1 moves ypos back by
                        ' 20.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 2 And ypos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(startCA).posYprop Then
                            ypos = ypos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                        End If
                        ' Only one far-end extension applies. The right end gets partType(6) plus
                        ' cabOverlapBottomRight. Otherwise partType(8) is added when the run broke
                        ' on a step with cabDetailMS 2, or when the next area has a larger
                        ' zDiffBottom and the current one is not msThroughBottom.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 2 And index = endCA Then
                            backYpos = backYpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 And msInBottom Then
                            backYpos = backYpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                        ElseIf zDifferenceBottom < zDifferenceBottomNext And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.msThroughBottom Then
                            backYpos = backYpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                        End If

                        ' The Y span of the panel. Example: ypos -20 and backYpos 1200 give 1220.
                        height = backYpos - ypos

                        ' The threshold is the depth of the area at firstAreaIDLeft. A span at
                        ' least that large has the global overlaps trimmed from X and is drawn
                        ' with parent 0 and id index. A shorter span uses the offsetBack rules and
                        ' passes the area's own parent id and idCAprop.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).depthprop <= height Then

                            cabOverlapFront = globalVars.cabParameterList(cabParameterActive).cabOverlapBottomFront
                            cabOverlapBack = globalVars.cabParameterList(cabParameterActive).cabOverlapBottomBack

                            ' The global overlaps are applied on top of the per-area offsets
                            ' already in xpos and dist. Example: xpos 2 + 1 = 3, and dist 561 - 1
                            ' - 1 = 559.
                            xpos = xpos + cabOverlapFront
                            dist = dist - cabOverlapFront - cabOverlapBack

                            ' The Z value puts the panel's top face at the area's posZ, with
                            ' partType(2) thickness extending downward.
                            drawPart(xpos, ypos,
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness,
                                     dist,
                                     height,
                                     globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness,
                                     0,
                                     nameBodenUnten, "XY",
                                     index, "f0", 0, 0, 0, 0, 0, 0)

                        Else
                            ' offsetBack shortens the length; a positive offsetBack instead
                            ' recomputes it from cabEndLeftDepthprop minus posX minus dist3.
                            ' Example: 600 - 0 - 18 = 582.
                            dist = dist - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.offsetBack
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.offsetBack > 0 Then
                                dist = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posXprop - dist3
                            End If

                            drawPart(xpos, ypos,
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness,
                                     dist,
                                     height,
                                     globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness,
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).idParentCAprop,
                                     nameBodenUnten, "XY",
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                        End If

                        ' Earlier areas with an empty idBottomprop take the current area's
                        ' idBottomprop, so areas absorbed into this panel refer to it. Areas
                        ' already filled by an earlier panel keep their own value.
                        For actIndex = (index - 1) To 0 Step -1
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(actIndex).idBottomprop.Count = 0 Then
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(actIndex).idBottomprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).idBottomprop
                            End If
                        Next

                        ' Cleared so the next area starts a fresh run.
                        drawBottompanel = False
                        msInBottom = False

                        ' The next run starts at the following area's posY, or at the one after it
                        ' when the following area has a subarea id of 10 or above and is not
                        ' endCA.
                        If index < endCA Then
                            ypos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).posYprop
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).idSubAreaprop >= 10 And index + 1 < endCA Then
                                ypos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 2).posYprop
                            End If
                        End If


                        ' Pulls the next run's start back by partType(8) thickness unless
                        ' msThroughBottom is set. With cabDetailMS 2 this always happens;
                        ' otherwise only when the current zDiffBottom is larger than the
                        ' neighbour's. Together with the far-end extension above, the panel with
                        ' the smaller zDiffBottom takes the extra thickness in either direction.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.msThroughBottom Then
                                If Not msThroughBottom Then
                                    ypos = ypos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                                End If
                            End If
                        Else
                            If zDifferenceBottom > zDifferenceBottomNext Then
                                If Not msThroughBottom Then
                                    ypos = ypos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                                End If
                            End If
                        End If

                    End If
                Next

            Else
                ' A single panel is drawn only for an area in subarea 2 that is not last in its
                ' row; any other cabAreaIn produces nothing here.
                If cabAreaIn.lastInRowprop = False And cabAreaIn.idSubAreaprop = 2 Then
                    xpos = cabAreaIn.posXprop
                    dist = cabAreaIn.widthprop

                    ypos = cabAreaIn.posYprop
                    height = cabAreaIn.depthprop

                    ' With cabDetailBottomLeftprop 2 the start moves back and the depth grows by
                    ' partType(5) thickness plus cabOverlapBottomLeft. With
                    ' cabDetailBottomRightprop 2 only the depth grows.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 2 Then
                        ypos = ypos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                        height = height + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 2 Then
                        height = height + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness + cabParameterList(cabParameterActive).cabOverlapBottomRight
                    End If

                    ' A negative offsetBack lengthens the panel. Example: width 560 with
                    ' offsetBack -10 gives 570.
                    If cabAreaIn.cabAreaParameters.offsetBack < 0 Then
                        dist = dist - cabAreaIn.cabAreaParameters.offsetBack
                    End If
                    ' Uses the global overlaps read at the top, plus dist3. Example: dist 570,
                    ' dist3 18 and overlaps 1 and 1 give length 588, starting at posX + 1.
                    drawPart(xpos + cabOverlapFront, ypos,
                             cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness,
                             dist + dist3 - cabOverlapFront + cabOverlapBack,
                             height,
                             globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness,
                             cabAreaIn.idCAprop,
                             nameBodenUnten, "XY",
                             cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)

                End If
            End If
        End If

    End Sub
#End Region

#Region "drawcabPlinth"
    ''' <summary>
    ''' Draws the plinth through drawPlinthLeft using a four-point profile. Runs here are
    ''' accumulated along X, from posX to posX plus width. Areas are merged only when
    ''' cabDivideBottom is on, which is the opposite of the bottom panel rule.
    ''' </summary>
    Public Sub drawcabPlinthRight(cabAreaIn As cabArea)

        Dim index As Integer
        Dim depth As Double

        Dim xpos As Double
        Dim ypos As Double
        Dim backYpos As Double
        Dim idBorder1 As Integer = cabAreaIn.idLevelprop + 1
        Dim idBorder2 = cabAreaIn.idSubAreaprop

        'get all cabinet Areas lying in the same subarea (idBorder1) as the passed cabinet Area for the bottompanels
        Dim caList As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(value) value.idSubAreaprop = idBorder2 And value.idLevelprop = idBorder1).ToList

        ' Starting values only; the loop replaces them with per-area offsets and then with the
        ' global bottom overlaps before each draw.
        Dim cabOverlapFront As Double = cabParameterList(cabParameterActive).cabPlinthOffsetFront
        Dim cabOverlapBack As Double = cabParameterList(cabParameterActive).cabPlinthOffsetBack

        Dim zposIncrease As Double = 0

        If cabParameterList(cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
            zposIncrease += globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
        End If

        'For right plinth we need a rotation
        Dim set3DList As New List(Of vec3DTC)

        ' A rectangle in the XZ plane: partType(11) thickness along X starting at
        ' cabPlinthOffsetFront, and cabPlinthHeight along Z. Example: offset 50, thickness 16 and
        ' height 100 give corners (50,0,0), (66,0,0), (66,0,100) and (50,0,100).
        set3DList.Add(New vec3DTC(cabParameterList(cabParameterActive).cabPlinthOffsetFront, 0, 0, ""))
        set3DList.Add(New vec3DTC(cabParameterList(cabParameterActive).cabPlinthOffsetFront + cabParameterList(cabParameterActive).partType(11).partTypeThickness, 0, 0, ""))
        set3DList.Add(New vec3DTC(cabParameterList(cabParameterActive).cabPlinthOffsetFront + cabParameterList(cabParameterActive).partType(11).partTypeThickness, 0, cabParameterList(cabParameterActive).cabPlinthHeight, ""))
        set3DList.Add(New vec3DTC(cabParameterList(cabParameterActive).cabPlinthOffsetFront, 0, cabParameterList(cabParameterActive).cabPlinthHeight, ""))

        'draw one long plinth from start to end of bottompanels
        If caList.Count > 1 And cabParameterList(cabParameterActive).cabDivideBottom Then

            Dim startCA As Long = caList.First.idCAprop
            Dim endCA As Long = caList.Last.idCAprop
            Dim width As Double
            ' xpos is the X start of the current plinth run.
            xpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(startCA).posXprop

            Dim msInBottom As Boolean = False
            Dim zDifferenceBottom As Double
            Dim zDifferenceBottomNext As Double
            Dim yDifferenceFrontHere As Double
            Dim yDifferenceBackHere As Double
            Dim yDifferenceFrontNext As Double
            Dim yDifferenceBackNext As Double
            Dim msThroughBottom As Boolean

            ' endCA is included here, so the last area closes the final plinth through the index =
            ' endCA test.
            For index = startCA To endCA
                Dim drawBottompanel As Boolean = False

                ' Despite its name, backYpos holds an X value here: the area's far X edge.
                backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).widthprop
                cabOverlapFront = globalVars.cabParameterList(cabParameterActive).cabAreaList(index).cabAreaParameters.offsetBottomFront
                cabOverlapBack = globalVars.cabParameterList(cabParameterActive).cabAreaList(index).cabAreaParameters.offsetBottomBack

                ypos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posYprop + cabOverlapFront

                depth = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).depthprop - cabOverlapFront + cabOverlapBack

                zDifferenceBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.zDiffBottom
                yDifferenceFrontHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.yDiffFront
                yDifferenceBackHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.yDiffBack

                msThroughBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.msThroughBottom

                ' The directly following area is compared; areas with a subarea id of 10 or above
                ' are not skipped at this step.
                If index < endCA Then
                    zDifferenceBottomNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).cabAreaParameters.zDiffBottom
                    yDifferenceFrontNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).cabAreaParameters.yDiffFront
                    yDifferenceBackNext = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).cabAreaParameters.yDiffBack

                End If
                ' The same break order as the bottom panel, except that any shapeID above 0 forces
                ' a break.
                If msThroughBottom = True Then
                    drawBottompanel = True

                ElseIf index = endCA Then
                    drawBottompanel = True

                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).idSubAreaprop < 10 Then

                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.msThroughBottom Then
                        backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).widthprop
                        drawBottompanel = True

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.shapeID > 0 Then
                        backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).widthprop
                        drawBottompanel = True

                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).cabAreaParameters.shapeID > 0 Then
                        backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).widthprop
                        drawBottompanel = True

                    ElseIf zDifferenceBottom <> zDifferenceBottomNext Or yDifferenceFrontHere <> yDifferenceFrontNext Or yDifferenceBackHere <> yDifferenceBackNext Then
                        backYpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).widthprop
                        msInBottom = True
                        drawBottompanel = True
                    End If
                End If

                If drawBottompanel Then
                    'deduct bottom thicknesses depending on settings
                    If Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1) Then
                        ' The end extensions require cabPlinthType other than 1 and the detail
                        ' props equal to 1. The left one applies only to the first plinth, while
                        ' xpos still equals the start area's posX.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1 And xpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(startCA).posXprop Then
                            xpos = xpos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                        End If
                    End If

                    ' Only one far-end extension applies: partType(6) plus cabOverlapBottomRight
                    ' at endCA, otherwise partType(8) under the same step rules as the bottom
                    ' panel.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1 And Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1) And index = endCA Then
                        backYpos = backYpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 And msInBottom Then
                        backYpos = backYpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                    ElseIf zDifferenceBottom < zDifferenceBottomNext And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.msThroughBottom Then
                        backYpos = backYpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                    End If

                    ' The X length of the plinth. Example: xpos -20 and far edge 1200 give 1220.
                    width = backYpos - xpos

                    ' The threshold is the width of cabAreaList(0). Both branches pass
                    ' drawPlinthLeft the same depth argument: cabParaDepthprop minus the front and
                    ' back plinth offsets.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop <= width Then
                        cabOverlapFront = globalVars.cabParameterList(cabParameterActive).cabOverlapBottomFront
                        cabOverlapBack = globalVars.cabParameterList(cabParameterActive).cabOverlapBottomBack

                        ypos = ypos + cabOverlapFront
                        depth = depth - cabOverlapFront + cabOverlapBack

                        ' Y is the area's posY plus the offsets plus cabPlinthOffsetFront. Z puts
                        ' the plinth's top against the bottom panel's underside. Example: posZ
                        ' 150, partType(2) thickness 19 and plinth height 100 give 31.
                        drawPlinthLeft(set3DList,
                                 nameSockel,
                                 xpos, ypos + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posZprop -
                                 globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness -
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                 width,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index))

                    Else

                        depth = depth - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.offsetBack

                        drawPlinthLeft(set3DList,
                                 nameSockel,
                                 xpos, ypos + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posZprop -
                                 globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness -
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                                 width,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index))

                    End If

                    drawBottompanel = False
                    msInBottom = False

                    ' The next run begins at the following area's posX, skipping an area with a
                    ' subarea id of 10 or above unless it is endCA.
                    If index < endCA Then
                        xpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).posXprop
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 1).idSubAreaprop >= 10 And index + 1 < endCA Then
                            xpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index + 2).posXprop
                        End If

                    End If
                    ' The same partType(8) pull-back as for the bottom panel, applied along X.
                    ' With cabDetailMS 2 it depends only on the current area's msThroughBottom.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                        'msthrough
                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).cabAreaParameters.msThroughBottom Then
                            xpos = xpos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                        End If
                    Else
                        If zDifferenceBottom > zDifferenceBottomNext Then
                            xpos = xpos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                        End If
                    End If
                End If
            Next
        Else

            ' Single plinth: X starts at 0. The width is cabEndLeftDepthprop minus the back and
            ' front plinth offsets, and the depth is cabEndLeftLengthprop plus the front offset.
            ' Example: 600 - 20 - 50 = 530 wide and 1000 + 50 = 1050 deep.
            xpos = 0
            depth = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop
            ypos = cabAreaIn.posYprop
            backYpos = cabAreaIn.depthprop
            ' With cabDetailBottomLeftprop 1 and cabPlinthType not 1, ypos moves back by
            ' partType(5) thickness plus cabOverlapBottomLeft.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1 And Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1) Then
                ypos = ypos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                backYpos = backYpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1 And Not (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1) Then
                backYpos = backYpos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight
            End If

            ' No loop ran on this path, so index holds the Integer default 0, and cabAreaList(0)
            ' supplies the Z value and is passed as the area. The Y offset here is
            ' cabPlinthOffsetLeft rather than the front offset.
            drawPlinthLeft(set3DList,
                     nameSockel,
                     xpos, ypos + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft,
                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index).posZprop -
                     globalVars.cabParameterList(globalVars.cabParameterActive).partType(2).partTypeThickness -
                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                     depth - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                     globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront,
                     globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(index))
        End If
    End Sub

#End Region

End Module
