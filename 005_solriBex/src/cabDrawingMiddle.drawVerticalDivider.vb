' Builds the vertical divider panels at the right edge of one cabinet area and records how they
' connect to the areas around them. It first works out how far each panel must reach past the area
' at the back, bottom, top and front. These offsets come from the active entry
' cabParameterList(cabParameterActive) and from the neighbouring area at index idCAprop + offsetX.
' A loop then draws one, two or three panels side by side, as set by cabDetailMS, each through
' drawPart. Each new cabPartList index is then written into the neighbour lists of nearby areas
' through the cabParameterList_cabAreaList_id*_Add helpers. The thickness values must be settled
' before the loop, and inside each pass the order is stiff values, front and back extensions,
' drawing, registration, then accumulation of rightDickeAdd.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Serialization
Imports devDept.Eyeshot.Labels
Imports System.Math
Imports System.Resources

Partial Module cabDrawingMiddle


    ''' <summary>
    ''' Takes the area that lies to the left of the divider. All work happens inside one outer If,
    ''' so areas with idSubAreaprop of 100 or more, or whose areaIDString contains "a" or "b", get
    ''' no panel and no neighbour entries. A GoTo to the ende label can also leave early for some
    ''' deeper subareas, again without drawing anything.
    ''' </summary>
    Sub drawcabVerticalDividerMiddle(ByVal cabAreaIn As cabArea)

        'Zeichnen der vertikalen Trennwände in mehreren Längenteilen:

        Dim cabArea = cabAreaIn
        ' The area is stored in a field declared outside this method before any other step, so
        ' code outside this method that reads dividerArea sees the current area while the panels
        ' are being built.
        dividerArea = cabArea

        'Dicke nach hinten:
        Dim backDicke As Double = 0
        'Dicke nach unten:
        Dim botDicke As Double = 0
        'Dicke nach oben
        Dim topDicke As Double = 0
        'Dicke nach rechts:
        Dim rightDicke As Double = 0
        'Differenz nach hinten:
        Dim backDiffDicke As Double = 0

        'aktuelle Dicke nach links:
        Dim leftDicke As Double

        ' Number of passes of the drawing loop, set from cabDetailMS. It is 1, 2, 3 or 0, and
        ' stays 0 when cabDetailMS is none of 1 to 4 at level 1 or below. Because For 1 To 0 runs
        ' no pass, the value 0 means no panel is drawn and no neighbour lists change.
        Dim leftDickeAdd As Integer
        'Dicke rechts versteift
        Dim rightDickeStiff As Double
        'Differenz hinten versteift
        Dim backDickeStiff As Double
        'Dicke oben versteift
        Dim topDickeStiff As Double
        'Dicke unten versteift
        Dim botDickeStiff As Double

        ' Default name for a single middle panel. It becomes nameSeite for cabDetailMS 2 and 3,
        ' and later, per pass, nameSeiteInnenRechts on the first pass and nameSeiteInnenLinks on
        ' the last. The name decides whether the panel thickness is read from the backup part list
        ' further down.
        Dim partnameVerticalDivider As String = cabConstants.nameMittelSeite

        Dim cabAreaID As Integer
        ' cabAreaID is the area id handed to drawPart as owner. It stays this area's id except on
        ' the last pass of a multi-panel divider, where it moves to idCAprop + 1.
        cabAreaID = cabArea.idCAprop

        ' addRight is handed to drawPart. It stays 0 for a single panel, is 1 on the first pass of
        ' a multi-panel divider and is 2 on the last pass.
        Dim addRight As Integer
        ' Index distance from this area to the neighbour on its right, whose zDiff and yDiff
        ' values give the step offsets.
        Dim offsetX As Integer

        ' Set when the top or bottom offset block finds offsetVerticalFront at 99.9 and resets it.
        ' After the panel is drawn, they make the code recalculate connector areas for the first
        ' top part (checkTopVD) or the first bottom part (checkTopVD2) of the area at idCAprop +
        ' 1.
        Dim checkTopVD As Boolean = False
        Dim checkTopVD2 As Boolean = False

        ' Entry gate: the area's idSubAreaprop must be below 100 and its areaIDString must contain
        ' neither "a" nor "b". Everything down to the ende label lies inside this If.
        If cabArea.idSubAreaprop < 100 AndAlso
            Not cabArea.cabAreaParameters.areaIDString.Contains("a") AndAlso
            Not cabArea.cabAreaParameters.areaIDString.Contains("b") Then

            offsetX = 1
            ' Normally the right neighbour is the next list entry. When that entry is a subarea
            ' (idSubAreaprop 10 or more), offsetX becomes 2 and the entry after it is used. For
            ' example, if idCAprop is 4 and entry 5 has idSubAreaprop 12, the neighbour is entry
            ' 6.
            If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).idSubAreaprop >= 10 Then offsetX = 2


            ' Chooses the pass count and panel thickness. Any area above level 1 takes the
            ' single-panel branch whatever cabDetailMS says. At level 1, cabDetailMS 2 or 3 gives
            ' two or three panels using the partType(7) thickness and the nameSeite name, and
            ' cabDetailMS 4 gives no panel. Example: cabDetailMS = 3 at level 1 gives leftDicke =
            ' partType(7) thickness and three passes.
            If cabParameterList(cabParameterActive).cabDetailMS = 1 Or cabArea.idLevelprop > 1 Then
                leftDicke = cabParameterList(cabParameterActive).partType(8).partTypeThickness
                leftDickeAdd = 1
            ElseIf cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                leftDicke = cabParameterList(cabParameterActive).partType(7).partTypeThickness
                leftDickeAdd = 2
                partnameVerticalDivider = cabConstants.nameSeite
            ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 Then
                leftDicke = cabParameterList(cabParameterActive).partType(7).partTypeThickness
                leftDickeAdd = 3
                partnameVerticalDivider = cabConstants.nameSeite
            ElseIf cabParameterList(cabParameterActive).cabDetailMS = 4 Then
                leftDicke = 0
                leftDickeAdd = 0
            End If

            ' V3.8.12.6 14.10.2016
            Dim addBackLevelH As Integer
            addBackLevelH = 0
            ' Only areas above level 0 get a back-level shift. The shift ends as the negative of
            ' the area's idAddBackLevel, or as -idLevelprop when the parent has idAddBackLevel 1
            ' and a parent index above 0. The shifted level is compared with cabDivideBackLevel
            ' below. Example: level 3 with idAddBackLevel 1 gives 3 - 1 = 2, so cabDivideBackLevel
            ' 2 still applies the back offset.
            If cabArea.idLevelprop > 0 Then
                addBackLevelH = cabArea.cabAreaParameters.idAddBackLevel
                addBackLevelH = -cabArea.cabAreaParameters.idAddBackLevel
                ' V3.8.12.8 24.10.2016
                If cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).cabAreaParameters.idAddBackLevel = 1 And
                    cabArea.idParentCAprop > 0 Then
                    addBackLevelH = -cabArea.idLevelprop
                End If
            End If


            ' Only deeper subareas (level 2 and up, idSubAreaprop 10 or more) that already have a
            ' right part are checked. They skip drawing when the previous area has the same first
            ' right part, is a main area, and has the same width and x, or when this area's right
            ' edge lies within 5 of its parent's right edge.
            If cabArea.idLevelprop > 1 And cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).idSubAreaprop >= 10 And
            cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).idRightprop.Count > 0 Then


                Dim posCheckX1 = cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).posXprop +
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).widthprop
                ' Right edges of the parent and of this area. Example: parent posX 0 and width 600
                ' give 600, this area posX 400 and width 198 give 598, and the difference of 2 is
                ' below 5, so the jump below is taken.
                Dim posCheckX2 = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).posXprop +
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).widthprop
                'V4.0.16d 03.01.2020
                If (cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop - 1).idRightprop.Count > 0 AndAlso
                (cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).idRightprop(0) =
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop - 1).idRightprop(0) And
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop - 1).idSubAreaprop = 0 And
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).widthprop =
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop - 1).widthprop) AndAlso
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).posXprop =
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop - 1).posXprop) OrElse Abs(posCheckX1 - posCheckX2) < 5 Then

                    ' Leaves the whole routine without drawing, so none of the neighbour lists for
                    ' this area are filled here.
                    GoTo ende

                End If

            End If

            'V3.8.12.6 14.10.2016
            'hinterer Versatz
            'gezeichnete Front aber kein ausgezeichnter Korpus im hinteren Bereich:
            If (cabParameterList(cabParameterActive).cabDivideBackLevel >= (cabArea.idLevelprop + addBackLevelH)) Or
                (cabParameterList(cabParameterActive).cabDetailBack = 0) Then

                ' Back offset used when the area's shifted level is within cabDivideBackLevel or
                ' when cabDetailBack is 0. It starts as partType(9) thickness plus
                ' cabDistanceBack. cabDetailBack 3 keeps only the distance. cabDetailBack 5, or a
                ' zero cabBackMinThicknessDivider with a back present and no yDiffBack, sets it to
                ' 0. Otherwise edge thickness is taken off once per level.
                backDicke = backDicke + cabParameterList(cabParameterActive).partType(9).partTypeThickness + cabParameterList(cabParameterActive).cabDistanceBack
                If cabParameterList(cabParameterActive).cabDetailBack = 3 Then
                    backDicke -= cabParameterList(cabParameterActive).partType(9).partTypeThickness
                ElseIf cabParameterList(cabParameterActive).cabDetailBack = 5 Or
                    (cabParameterList(cabParameterActive).cabBackMinThicknessDivider = 0 And
                    cabParameterList(cabParameterActive).cabDetailBack <> 0 And
                    cabArea.cabAreaParameters.yDiffBack = 0) Then
                    backDicke = 0
                Else
                    Dim addBackLevel As Integer = 0
                    If cabParameterList(cabParameterActive).cabDivideTop = False And
                    cabParameterList(cabParameterActive).cabDivideBottom = False And
                    cabParameterList(cabParameterActive).cabDividePlinth = False Then
                        ' addBackLevel changes how many levels of edge thickness are taken off. It
                        ' is +1 when top, bottom and plinth are all undivided, and -1 at level 1
                        ' when the top is divided together with the bottom or the plinth.
                        addBackLevel = 1
                    Else
                        If cabArea.idLevelprop = 1 And cabParameterList(cabParameterActive).cabDivideTop = True And
                        (cabParameterList(cabParameterActive).cabDivideBottom = True Or
                        cabParameterList(cabParameterActive).cabDividePlinth = True) Then
                            addBackLevel = -1
                        End If
                    End If

                    If cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And
                    cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                        ' Example: cabDistanceEdgeAutomatics 2 at level 2 with addBackLevel 1
                        ' takes 2 × 3 = 6 off backDicke. Without a fixed distance, the back edge
                        ' thickness of partType(5) is used instead, but only when that edge is
                        ' set.
                        backDicke = backDicke - cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics *
                        (cabArea.idLevelprop + addBackLevel)
                    ElseIf cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And
                    cabParameterList(cabParameterActive).partType(5).partTypeEdgeBack IsNot Nothing Then
                        backDicke = backDicke - cabParameterList(cabParameterActive).partType(5).partTypeEdgeBack.edgeThickness *
                        (cabArea.idLevelprop + addBackLevel)
                    End If

                End If
            End If


            'unterer Versatz:
            If cabParameterList(cabParameterActive).cabDivideBottom = True Or cabArea.cabAreaParameters.msThroughBottom = True Then
                ' Bottom offset starts at the partType(2) thickness whenever the bottom is divided
                ' globally or this area runs through the bottom. The plinth height is added when a
                ' plinth exists and is divided or run through.
                botDicke = cabParameterList(cabParameterActive).partType(2).partTypeThickness

                'V3.8.4.1 21.06.2016
                If (cabParameterList(cabParameterActive).cabDividePlinth = True Or cabArea.cabAreaParameters.msThroughPlinth = True) And
                cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                    botDicke = botDicke + cabParameterList(cabParameterActive).cabPlinthHeight
                End If

                'V3.8.4.6 08.07.2016
                If (cabArea.idLevelprop > 1 And cabArea.cabAreaParameters.offsetVerticalFront <> 99.9) Or
                (cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And leftDickeAdd > 1 And cabParameterList(cabParameterActive).cabDivideTop = True) Then
                    ' Above level 1, and when offsetVerticalFront is not 99.9, the bottom offset
                    ' is dropped unless the area sits at the same z as area 0 (within 0.1) and
                    ' runs through the bottom. The same rule applies to a top-right detail 3 with
                    ' divided top on a multi-panel divider.
                    If (Abs(cabArea.posZprop - cabParameterList(cabParameterActive).cabAreaList(0).posZprop) > 0.1) Or
                    cabArea.cabAreaParameters.msThroughBottom = False Then
                        botDicke = 0
                    End If
                ElseIf cabArea.idLevelprop > 1 And cabArea.cabAreaParameters.offsetVerticalFront = 99.9 Then
                    'V3.8.12.8 24.10.2016
                    If Abs((cabArea.posZprop + cabArea.heightprop) - (cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop)) > 0.1 Then
                        ' The reset to 0 is written back on the area, so a later call for the same
                        ' area no longer sees 99.9 and takes a different branch.
                        cabArea.cabAreaParameters.offsetVerticalFront = 0
                        checkTopVD2 = True
                    ElseIf cabArea.cabAreaParameters.msThroughBottom = False Then
                        botDicke = 0
                    End If
                ElseIf cabArea.idLevelprop > 1 And cabParameterList(cabParameterActive).bottomDeleted = False Then
                    ' For deeper areas whose cabinet bottom has not been deleted, no bottom offset
                    ' is used.
                    botDicke = 0
                End If

                ' The stiff values are what the panel's z start and height actually use. They
                ' begin equal to the plain offsets and are then adjusted per pass.
                botDickeStiff = botDicke
            End If
            'oberer Versatz:
            If cabParameterList(cabParameterActive).cabDivideTop = True Or cabArea.cabAreaParameters.msThroughTop = True Then
                ' Top offset starts at the partType(1) thickness. When the area's first top part
                ' is named nameRail, the partType(28) thickness is used instead. The list is
                ' checked for Count first so that idTopprop(0) is only read when present.
                topDicke = cabParameterList(cabParameterActive).partType(1).partTypeThickness
                If cabArea.idTopprop.Count <> 0 AndAlso
                    cabParameterList(cabParameterActive).cabPartList(cabArea.idTopprop(0)).partName =
                    cabConstants.nameRail Then
                    topDicke = cabParameterList(cabParameterActive).partType(28).partTypeThickness
                End If
                ' Same rule as for the bottom: deeper areas or the top-right detail 3 case drop
                ' the top offset. It is restored to the full top thickness only when the area runs
                ' through the top and its upper edge matches area 0's upper edge within 0.1.
                If (cabArea.idLevelprop > 1 And cabArea.cabAreaParameters.offsetVerticalFront <> 99.9) Or
                (cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And leftDickeAdd > 1 And cabParameterList(cabParameterActive).cabDivideTop = True) Then
                    topDicke = 0
                    If cabArea.cabAreaParameters.msThroughTop = True And
                        Abs((cabArea.posZprop + cabArea.heightprop) - (cabParameterList(cabParameterActive).cabAreaList(0).posZprop +
                        cabParameterList(cabParameterActive).cabAreaList(0).heightprop)) < 0.1 Then
                        topDicke = cabParameterList(cabParameterActive).partType(1).partTypeThickness
                    End If
                ElseIf cabArea.idLevelprop > 1 And cabArea.cabAreaParameters.offsetVerticalFront = 99.9 Then
                    cabArea.cabAreaParameters.offsetVerticalFront = 0
                    checkTopVD = True
                End If

                topDickeStiff = topDicke
            End If

            'V3.8.3.12 24.05.2016
            If cabArea.cabAreaParameters.shapeID > 1 And cabArea.cabAreaParameters.shapeID < 11 Then
                'nur vorderen Boden wegnehmen - beim Nischenboden finden:
                topDicke = cabParameterList(cabParameterActive).partType(1).partTypeThickness
                ' A shapeID from 2 to 10 on this area replaces the results above with the full top
                ' and bottom thicknesses (plus plinth height under the plinth rule), so the panel
                ' reaches past both.
                topDickeStiff = topDicke
                botDicke = cabParameterList(cabParameterActive).partType(2).partTypeThickness
                If (cabParameterList(cabParameterActive).cabDividePlinth = True Or cabArea.cabAreaParameters.msThroughPlinth = True) And
                    cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                    botDicke = botDicke + cabParameterList(cabParameterActive).cabPlinthHeight
                End If
                botDickeStiff = botDicke
            End If
            ' The same override applies when the right neighbour has a shapeID from 2 to 10.
            If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.shapeID > 1 And
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop +
                                                                 offsetX).cabAreaParameters.shapeID < 11 Then
                'nur vorderen Boden wegnehmen - beim Nischenboden finden:
                topDicke = cabParameterList(cabParameterActive).partType(1).partTypeThickness
                topDickeStiff = topDicke
                botDicke = cabParameterList(cabParameterActive).partType(2).partTypeThickness
                If (cabParameterList(cabParameterActive).cabDividePlinth = True Or cabArea.cabAreaParameters.msThroughPlinth = True) And
                    cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                    botDicke = botDicke + cabParameterList(cabParameterActive).cabPlinthHeight
                End If
                botDickeStiff = botDicke
            End If

            ' V3.8.13.12 04.02.2017
            'erste Spalte Dicken finden
            If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffTop > cabArea.cabAreaParameters.zDiffTop Then
                ' When the neighbour's top step is larger, the panel grows upward by the
                ' difference. Example: neighbour zDiffTop 30 and this area 10 add 20 to topDicke.
                topDicke = topDicke + cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffTop - cabArea.cabAreaParameters.zDiffTop
                topDickeStiff = topDicke
            End If
            If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffBottom < cabArea.cabAreaParameters.zDiffBottom Then
                ' When this area's bottom step is larger, the panel grows downward by the
                ' difference. Example: this area zDiffBottom 25 and neighbour 5 add 20 to
                ' botDicke.
                botDicke = botDicke + cabArea.cabAreaParameters.zDiffBottom - cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffBottom
                botDickeStiff = botDicke
            End If

            If cabArea.cabAreaParameters.yDiffFront > cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.yDiffFront Then
                ' Only runs when this area's yDiffFront is larger, so the added value is negative.
                ' Example: this 20 and neighbour 5 give -15. Since the y start adds
                ' rightDickeStiff and the depth subtracts it, the panel starts 15 further forward
                ' and is 15 deeper.
                rightDicke = rightDicke + cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.yDiffFront -
                cabArea.cabAreaParameters.yDiffFront
                rightDickeStiff = rightDicke
            End If
            If cabArea.cabAreaParameters.yDiffBack < cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.yDiffBack Then
                ' Also negative by construction. Example: this yDiffBack 0 and neighbour 10 give
                ' -10. Since the depth subtracts backDickeStiff, the panel becomes 10 deeper.
                backDiffDicke = backDiffDicke + cabArea.cabAreaParameters.yDiffBack -
                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.yDiffBack
                backDickeStiff = backDiffDicke
            End If

            ' V3.8.13.2 24.01.2017
            If cabArea.cabAreaParameters.yDiffFront <> cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.yDiffFront Or
                cabArea.cabAreaParameters.yDiffBack <> cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.yDiffBack Then


                ' When the front or back steps of the two sides differ, undivided tops with equal
                ' top steps get one more top thickness, and the bottom offset is rebuilt from the
                ' bottom thickness or 0, plus any bottom step. When the steps match instead, one
                ' top thickness is added to the stiff top only if both sides have a nonzero
                ' yDiffTopFront.
                If cabParameterList(cabParameterActive).cabDivideTop = False And cabArea.cabAreaParameters.divideTop = False Then
                    'V3.8.13.2 26.01.2017
                    If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffTop = cabArea.cabAreaParameters.zDiffTop Then
                        'Dicke oben versteift
                        topDicke = topDicke + cabParameterList(cabParameterActive).partType(1).partTypeThickness

                    End If
                    topDickeStiff = topDicke
                End If
                If cabParameterList(cabParameterActive).cabDivideBottom = False Then
                    'V3.8.13.2 26.01.2017
                    If cabParameterList(cabParameterActive).cabDivideBottom = True Or
                                cabArea.cabAreaParameters.msThroughBottom = True Or
                            cabParameterList(cabParameterActive).cabDivideTop = True Or
                                cabParameterList(cabParameterActive).cabDivideTop = True Or
                                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffBottom = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).cabAreaParameters.zDiffBottom Then
                        ' The bottom thickness is used when the area runs through the bottom, the
                        ' top is divided, or both sides have equal bottom steps. Otherwise the
                        ' bottom offset is 0 before the step difference is added.
                        botDicke = cabParameterList(cabParameterActive).partType(2).partTypeThickness
                    Else
                        botDicke = 0
                    End If
                    botDickeStiff = botDicke
                    If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffBottom < cabArea.cabAreaParameters.zDiffBottom Then
                        botDicke = botDicke + cabArea.cabAreaParameters.zDiffBottom - cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffBottom
                        botDickeStiff = botDicke
                    End If
                End If
            Else
                'V3.8.12.7 22.10.2016
                If cabArea.cabAreaParameters.yDiffTopFront <> 0 And
                    cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.yDiffTopFront <> 0 Then
                    'Dicke oben versteift
                    topDickeStiff = topDickeStiff + cabParameterList(cabParameterActive).partType(1).partTypeThickness

                End If
            End If
            ' V5.2.18.2
            If cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).posZprop = cabArea.posZprop And
            cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBottomprop.Count > 0 Then
                ' Only applies when the parent sits at the same z as this area and has a bottom
                ' part. For a cabinet rotated by 90 around z with an undivided bottom and a single
                ' panel, the panel reaches over bottom and plinth when the parent's first bottom
                ' part has posYprop at or beyond the negative of this area's right edge x.
                If cabParameterList(cabParameterActive).cabDivideBottom = False AndAlso
                    cabParameterList(cabParameterActive).cabAngleZprop <> 0 AndAlso
                    cabParameterList(cabParameterActive).cabAngleZprop = 90 AndAlso
                    (cabParameterList(cabParameterActive).cabPartList(
                        cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBottomprop(0)).posYprop >=
                    -(cabArea.posXprop + cabArea.widthprop) And leftDickeAdd = 1) Then
                    botDicke = cabParameterList(cabParameterActive).partType(2).partTypeThickness +
                    cabParameterList(cabParameterActive).cabPlinthHeight
                End If
                botDickeStiff = botDicke
            End If


            ' Sum of the thicknesses already drawn in earlier passes. Each panel's x is the area's
            ' right edge plus this sum, so the panels stack side by side. Example: two 19 panels
            ' put the second at right edge + 19.
            Dim rightDickeAdd As Double = 0
            'MITTELSEITE aber auch normale Seiten vertikal teilen
            For lj = 1 To leftDickeAdd

                ' Front and back stiff values per pass. The first of several panels spans the full
                ' depth (both set to 0). For cabDetailMS 2 the lj = 2 branch wins over the
                ' last-pass branch. For cabDetailMS 3 the last-pass branch only runs at lj = 3.
                ' Level-1 areas with cabDetailMS ≥ 2 that are forced to one pass still take the
                ' first branch.
                If cabParameterList(cabParameterActive).cabDetailMS >= 2 And lj = 1 Then
                    rightDickeStiff = 0
                    backDickeStiff = 0
                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 And lj = 2 Then
                    If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).cabAreaParameters.yDiffFront <
                        cabArea.cabAreaParameters.yDiffFront Then rightDickeStiff = 0
                    If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).cabAreaParameters.yDiffBack >
                        cabArea.cabAreaParameters.yDiffBack Then backDickeStiff = 0
                ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And lj = 2 Then
                    If rightDicke <> 0 Then rightDickeStiff = rightDicke
                    If cabArea.cabAreaParameters.yDiffFront <
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.yDiffFront Then
                        rightDicke = rightDicke + cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.yDiffFront -
                        cabArea.cabAreaParameters.yDiffFront
                        rightDickeStiff = rightDicke
                    End If
                    ' Example: this area's yDiffBack 10 and the next area's 4 give backDickeStiff
                    ' 6, which takes 6 off the second panel's depth.
                    backDickeStiff = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).cabAreaParameters.yDiffBack -
                    cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).cabAreaParameters.yDiffBack
                ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And lj = cabParameterList(cabParameterActive).cabDetailMS Then

                    If rightDicke = 0 Then
                        ' On the third pass, front and back are stepped to match the next area,
                        ' but only when the earlier step comparisons left rightDicke or
                        ' backDiffDicke at 0.
                        rightDickeStiff = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).cabAreaParameters.yDiffFront - cabArea.cabAreaParameters.yDiffFront
                    End If
                    If backDiffDicke = 0 Then
                        backDickeStiff = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).cabAreaParameters.yDiffBack - cabArea.cabAreaParameters.yDiffBack
                    End If
                End If

                '-------------------------------------------------------------------------------------------------------------------------------
                '******** Seitenpartslist
                If cabParameterList(cabParameterActive).cabDetailMS >= 2 And lj = 1 And cabArea.idLevelprop < 2 Then
                    ' First of several panels at level 1: the top and bottom stiff values are
                    ' rebuilt from the global divide flags alone, so step differences do not
                    ' affect this panel. The bottom also gets the plinth height under the usual
                    ' plinth rule.
                    topDickeStiff = 0
                    If cabParameterList(cabParameterActive).cabDivideTop = True Or cabArea.cabAreaParameters.msThroughTop = True Then
                        topDickeStiff = topDickeStiff + cabParameterList(cabParameterActive).partType(1).partTypeThickness
                    End If
                    If cabArea.idLevelprop > 1 Or (cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 And leftDickeAdd > 1 And cabParameterList(cabParameterActive).cabDivideTop = True) Then
                        topDickeStiff = 0
                    End If
                    botDickeStiff = 0
                    If cabParameterList(cabParameterActive).cabDivideBottom = True Or cabArea.cabAreaParameters.msThroughBottom = True Then
                        botDickeStiff = botDickeStiff + cabParameterList(cabParameterActive).partType(2).partTypeThickness
                        If (cabParameterList(cabParameterActive).cabDividePlinth = True Or cabArea.cabAreaParameters.msThroughPlinth = True) And
                            cabParameterList(cabParameterActive).cabPlinthType <> 0 Then
                            botDickeStiff = botDickeStiff + cabParameterList(cabParameterActive).cabPlinthHeight
                        End If
                    End If
                    If cabArea.idLevelprop > 1 Or (cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3 And leftDickeAdd > 1 And cabParameterList(cabParameterActive).cabDivideTop = True) Then
                        botDickeStiff = 0
                    End If
                    '*******************************************************************************
                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 And lj = 2 And
                        cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffTop < cabArea.cabAreaParameters.zDiffTop Then
                    ' Three panels with the neighbour's top step lower: the middle panel reaches
                    ' past the top by the top thickness only.
                    topDickeStiff = cabParameterList(cabParameterActive).partType(1).partTypeThickness
                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 And lj = 3 And
                        cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffTop < cabArea.cabAreaParameters.zDiffTop Then
                    ' On the third panel the (negative) step difference is added to the top
                    ' thickness. Example: neighbour zDiffTop 0, this area 20 and thickness 19 give
                    ' (0 - 20) + 19 = -1.
                    topDickeStiff = (cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffTop -
                    cabArea.cabAreaParameters.zDiffTop) +
                     cabParameterList(cabParameterActive).partType(1).partTypeThickness
                ElseIf cabParameterList(cabParameterActive).cabDetailMS >= 2 And lj = cabParameterList(cabParameterActive).cabDetailMS Then
                    ' On the last panel a top offset that carries a step (neither 0 nor the plain
                    ' top thickness) is kept. Otherwise it is derived from the neighbour's step.
                    ' Example: topDicke 19 equal to the thickness, neighbour zDiffTop 30 and this
                    ' area 10 give 20, plus 19 when the top is divided, so 39.
                    If topDicke <> 0 And topDicke <> cabParameterList(cabParameterActive).partType(1).partTypeThickness Then
                        topDickeStiff = topDicke

                    ElseIf topDicke = 0 Or topDicke = cabParameterList(cabParameterActive).partType(1).partTypeThickness Then
                        topDickeStiff = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffTop - cabArea.cabAreaParameters.zDiffTop
                        If cabParameterList(cabParameterActive).cabDivideTop = True Or cabArea.cabAreaParameters.msThroughTop = True Then topDickeStiff = topDickeStiff + cabParameterList(cabParameterActive).partType(1).partTypeThickness

                        If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And leftDickeAdd > 1 And cabParameterList(cabParameterActive).cabDivideTop = True Then topDickeStiff = 0
                    End If
                    If botDicke <> 0 And botDicke <> cabParameterList(cabParameterActive).partType(2).partTypeThickness Then
                        botDickeStiff = botDicke
                    ElseIf botDicke = 0 Or botDicke = cabParameterList(cabParameterActive).partType(2).partTypeThickness Then
                        ' Bottom counterpart of the last-panel rule: the step is this area's
                        ' zDiffBottom minus the neighbour's, plus the bottom thickness when the
                        ' bottom is divided or run through. It is 0 for a bottom-left detail 3
                        ' with divided bottom on a multi-panel divider.
                        botDickeStiff = cabArea.cabAreaParameters.zDiffBottom - cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffBottom

                        If cabParameterList(cabParameterActive).cabDivideBottom = True Or cabArea.cabAreaParameters.msThroughBottom = True Then
                            botDickeStiff = botDickeStiff + cabParameterList(cabParameterActive).partType(2).partTypeThickness
                            'V3.8.2.8 02.02.2016
                            topDickeStiff = topDickeStiff
                            If cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3 And leftDickeAdd > 1 And cabParameterList(cabParameterActive).cabDivideBottom = True Then botDickeStiff = 0
                        End If
                    End If
                End If

                'V3.8.3.15 19.06.2016
                If cabArea.idLevelprop = 1 And cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And
                    cabParameterList(cabParameterActive).cabDivideTop = cabParameterList(cabParameterActive).cabDivideBottom And
                    cabParameterList(cabParameterActive).cabDivideTop = True Then

                    ' At level 1 with edge automatics and both top and bottom divided, both ends
                    ' grow by the fixed edge distance. Without one, the top grows by the left edge
                    ' thickness and the bottom by the right edge thickness of partType(5), so
                    ' those edges must be set in that case.
                    If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                        topDickeStiff = topDickeStiff + cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                        botDickeStiff = botDickeStiff + cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics
                    Else
                        topDickeStiff = topDickeStiff + cabParameterList(cabParameterActive).partType(5).partTypeEdgeLeft.edgeThickness
                        botDickeStiff = botDickeStiff + cabParameterList(cabParameterActive).partType(5).partTypeEdgeRight.edgeThickness
                    End If
                End If


                'setzt die Partname Dicke bei Teilung nach unten für MS
                If leftDickeAdd = 3 And lj = 2 Then
                    ' The middle panel of a three-panel divider uses the partType(15) thickness
                    ' for this pass only. The partType(7) thickness is put back after drawing.
                    leftDicke = cabParameterList(cabParameterActive).partType(15).partTypeThickness
                End If

                'Erster Durchgang = Start der original Seiten bei mehrfachen Seiten + Beginn Dicken für den zweiten Teil
                If leftDickeAdd > 1 And lj = 1 Then
                    addRight = 1
                ElseIf leftDickeAdd > 1 And lj = leftDickeAdd Then
                    addRight = 2
                    ' The last panel is attributed to the next area in the list rather than to
                    ' this one.
                    cabAreaID = cabArea.idCAprop + 1

                End If


                ' Amount the panel's front is moved back: it is added to the y start and taken off
                ' the depth.
                Dim diffPartSizeFrontIN As Double

                ' Extra depth added at the back.
                Dim diffPartSizeBackIN As Double

                ' A negative offsetBack lengthens the back. Example: offsetVerticalBack 0,
                ' offsetBack -50, overlap 0 and cabDistanceBack 10 give 0 + 50 + 0 - 10 = 40.
                If cabArea.cabAreaParameters.offsetBack < 0 Then

                    diffPartSizeFrontIN = cabArea.cabAreaParameters.offsetVerticalFront -
                    cabArea.cabAreaParameters.overlapVerticalFront
                    diffPartSizeBackIN = cabArea.cabAreaParameters.offsetVerticalBack -
                    cabArea.cabAreaParameters.offsetBack +
                        cabArea.cabAreaParameters.overlapVerticalBack -
                        cabParameterList(cabParameterActive).cabDistanceBack


                    'V3.8.13.16 23.03.2017
                ElseIf cabArea.cabAreaParameters.offsetBack > 0 And cabArea.idLevelprop <=
                        cabParameterList(cabParameterActive).cabDivideBackLevel Then

                    ' Positive offsetBack within the back-level range. When the right neighbour is
                    ' two entries away, the back reaches over the partType(9) thickness and the
                    ' depth of the subarea in between. For one or two panels, the back is cabDepth
                    ' minus offsetBack minus backDicke.
                    diffPartSizeFrontIN = cabArea.cabAreaParameters.offsetVerticalFront -
                     cabArea.cabAreaParameters.overlapVerticalFront
                    If offsetX > 1 Then
                        diffPartSizeBackIN = cabArea.cabAreaParameters.offsetVerticalBack + cabArea.cabAreaParameters.overlapVerticalBack +
                    cabParameterList(cabParameterActive).partType(9).partTypeThickness +
                    cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).depthprop -
                    backDicke
                    Else
                        If leftDickeAdd = 2 Or leftDickeAdd = 1 Then
                            diffPartSizeBackIN = cabDepth -
                        cabArea.cabAreaParameters.offsetBack - backDicke
                        Else
                            diffPartSizeBackIN = cabArea.cabAreaParameters.offsetVerticalBack +
                                cabArea.cabAreaParameters.overlapVerticalBack +
                            cabParameterList(cabParameterActive).partType(9).partTypeThickness +
                            backDicke
                        End If

                    End If

                Else

                    diffPartSizeFrontIN = cabArea.cabAreaParameters.offsetVerticalFront -
                     cabArea.cabAreaParameters.overlapVerticalFront

                    ' Default case: only the vertical back offset and overlap extend the back.
                    diffPartSizeBackIN = cabArea.cabAreaParameters.offsetVerticalBack +
                        cabArea.cabAreaParameters.overlapVerticalBack

                    ' V5.4.14.0 03.07.2024
                    Dim thickInnerBack As Double
                    thickInnerBack = cabParameterList(cabParameterActive).partType(31).partTypeThickness

                    ' A single front of typeID 90 on this area, or on the next area when this one
                    ' is not last in its row, moves the front back by the partType(31) thickness.
                    ' Each case requires checkVersionOK(202349), and both can add.
                    If cabArea.cabAreaParameters.fronts.Count = 1 AndAlso
                        cabArea.cabAreaParameters.fronts(0).typeID = 90 AndAlso
                        checkVersionOK(202349) Then

                        diffPartSizeFrontIN = diffPartSizeFrontIN + thickInnerBack

                    End If

                    If cabArea.lastInRowprop = False AndAlso
                        cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).cabAreaParameters.fronts.Count = 1 AndAlso
                         cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).cabAreaParameters.fronts(0).typeID = 90 AndAlso
                        checkVersionOK(202349) Then
                        diffPartSizeFrontIN = diffPartSizeFrontIN + thickInnerBack

                    End If


                    Dim checkAreaCB1 As cabArea
                    checkAreaCB1 = cabArea
                    ' For main areas, climbs from this area through idParentCAprop to the root.
                    ' The first ancestor at a lower level with Fronttype 2 and fronts moves the
                    ' panel front back by its first front part's thickness, or by the partType(12)
                    ' total thickness when it has no front part. The start area never matches its
                    ' own level test, and the walk ends after the area with idCAprop 0.
                    If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).idSubAreaprop < 10 Then

                        Do Until checkAreaCB1 Is Nothing
                            If checkAreaCB1.cabAreaParameters.Fronttype = 2 And checkAreaCB1.cabAreaParameters.fronts.Count > 0 And
                            checkAreaCB1.idLevelprop < cabArea.idLevelprop Then
                                If checkAreaCB1.idFrontprop.Count > 0 Then
                                    diffPartSizeFrontIN = diffPartSizeFrontIN + cabParameterList(cabParameterActive).cabPartList(
                                    checkAreaCB1.idFrontprop(0)).partThickness
                                Else
                                    diffPartSizeFrontIN = diffPartSizeFrontIN + cabParameterList(cabParameterActive).partType(12).partTypeThicknessGes
                                End If
                                Exit Do
                            Else
                                If checkAreaCB1.idCAprop > 0 Then
                                    checkAreaCB1 = cabParameterList(cabParameterActive).cabAreaList(checkAreaCB1.idParentCAprop)
                                Else
                                    checkAreaCB1 = Nothing
                                End If
                            End If
                        Loop

                    End If


                End If

                ' Applied after the branches above, so with cabDetailMS below 1 a type 90 front on
                ' this area can add the partType(31) thickness here as well.
                If cabArea.cabAreaParameters.fronts.Count > 0 Then
                    If (From a In cabArea.cabAreaParameters.fronts
                        Where a.typeID = 90).ToList.Count > 0 And cabParameterList(cabParameterActive).cabDetailMS < 1 Then
                        diffPartSizeFrontIN = diffPartSizeFrontIN + cabParameterList(cabParameterActive).partType(31).partTypeThickness
                    End If
                Else

                    'V5.4.14.0 13.08.2024
                    'Fehler vorderen Abstand liegende Vollauszug

                    Dim checkAreaC1 As New Predicate(Of cabArea)(AddressOf reachesAcrossDivider)

                    Dim cabAreaCheck As List(Of cabArea)
                    cabAreaCheck = cabParameterList(cabParameterActive).cabAreaList.FindAll(checkAreaC1)

                    ' An area without fronts looks at the areas matched by reachesAcrossDivider. The
                    ' first one with a type 90 front adds partType 31 once.
                    If cabAreaCheck.Count > 0 Then
                        For ij = 0 To cabAreaCheck.Count - 1
                            If (From a In cabAreaCheck(ij).cabAreaParameters.fronts
                        Where a.typeID = 90).ToList.Count > 0 And cabParameterList(cabParameterActive).cabDetailMS < 1 Then
                                diffPartSizeFrontIN = diffPartSizeFrontIN + cabParameterList(cabParameterActive).partType(31).partTypeThickness
                                Exit For
                            End If

                        Next
                    End If

                End If

                ' Overlaps are added last, on top of the pass-specific values. Example:
                ' botDickeStiff 19 with overlapVerticalBottom 2 starts the panel 21 below posZ.
                botDickeStiff = botDickeStiff + cabArea.cabAreaParameters.overlapVerticalBottom
                topDickeStiff = topDickeStiff + cabArea.cabAreaParameters.overlapVerticalTop

                If lj = 1 And leftDickeAdd > 1 Then
                    ' First of several panels: inner right name and partType(30) thickness.
                    partnameVerticalDivider = cabConstants.nameSeiteInnenRechts
                    leftDicke = cabParameterList(cabParameterActive).partType(30).partTypeThickness
                    Dim posFirstAreaId As Double
                    posFirstAreaId = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).cabAreaParameters.zDiffBottom

                End If

                'letzten Durchgang rechte Dicken dazuzählen:
                Dim posLastAreaId As Double
                If lj = leftDickeAdd And leftDickeAdd > 1 Then
                    ' Last panel: inner left name and partType(29) thickness. When only the left
                    ' top detail is 3 with a divided top, a stiff top of 0 is raised back to the
                    ' top thickness.
                    partnameVerticalDivider = cabConstants.nameSeiteInnenLinks
                    leftDicke = cabParameterList(cabParameterActive).partType(29).partTypeThickness
                    If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 And leftDickeAdd > 1 And
                        cabParameterList(cabParameterActive).cabDivideTop = True And
                        topDickeStiff = 0 And cabParameterList(cabParameterActive).cabDetailTopRightprop <> 3 Then
                        topDickeStiff = cabParameterList(cabParameterActive).partType(1).partTypeThickness
                    End If

                    posLastAreaId = cabParameterList(cabParameterActive).cabAreaList(cabAreaID).cabAreaParameters.zDiffBottom
                End If

                If cabArea.idLevelprop = 1 And diffPartSizeFrontIN = 0 And cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True And
                    cabParameterList(cabParameterActive).cabDivideTop = cabParameterList(cabParameterActive).cabDivideBottom And
                    cabParameterList(cabParameterActive).cabDivideTop = True Then

                    diffPartSizeFrontIN = 0
                    If cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics > 0 Then
                        diffPartSizeFrontIN = 0
                    End If
                End If

                ' For a middle panel the thickness defaults to partType(8), total thickness at
                ' level 1 or below. A backup part whose partIDStr is this areaIDString plus
                ' "_part_" plus the name overrides it with panel + both veneers + both surfaces.
                ' Example: 16 + 0.5 + 0.5 + 0.2 + 0.2 = 17.4. Veneers and surfaces are read
                ' whenever the panel is set.
                If partnameVerticalDivider = cabConstants.nameMittelSeite Then

                    If cabArea.idLevelprop < 2 Then
                        leftDicke = cabParameterList(cabParameterActive).partType(8).partTypeThicknessGes
                    Else
                        leftDicke = cabParameterList(cabParameterActive).partType(8).partTypeThickness
                    End If

                    Dim searchName As String
                    searchName = cabArea.cabAreaParameters.areaIDString & "_part_" & partnameVerticalDivider
                    Dim findParts = (From a In cabPartsBackupList
                                     Where a.partIDStr = searchName).ToList

                    If findParts.Count > 0 AndAlso
                        findParts(0).partMaterialPanel IsNot Nothing Then
                        leftDicke = findParts(0).partMaterialPanel.panelThickness +
                                    findParts(0).partMaterialVeneerInside.veneerThickness +
                                    findParts(0).partMaterialVeneerOutside.veneerThickness +
                                    findParts(0).partMaterialSurfaceInside.surfaceThickness +
                                    findParts(0).partMaterialSurfaceOutside.surfaceThickness
                    End If

                End If

                Dim partVerticalCorrected As Boolean = False
                ' Part count before this pass. Comparing against it shows whether this pass drew
                ' anything, which controls both right-part registration and cutout cleanup.
                Dim partCountBefore As Integer = cabParameterList(cabParameterActive).cabPartList.Count

                'V3.8.5.12 20.09.2016
                If cabParameterList(cabParameterActive).cabAreaList.Count > 1 And leftDickeAdd > 1 And lj = leftDickeAdd Then

                    Dim checkAreaC1 As New Predicate(Of cabArea)(AddressOf reachesAcrossDivider)

                    Dim cabAreaCheck As List(Of cabArea)
                    cabAreaCheck = cabParameterList(cabParameterActive).cabAreaList.FindAll(checkAreaC1)

                    Dim cabAreaSort As List(Of cabArea)
                    cabAreaSort = (From b In cabAreaCheck
                                  Order By b.posZprop).ToList

                    If cabAreaSort.Count > 0 Then

                        ' Example: posZ 100 and botDicke 19 start at 81. A crossing area at z 400
                        ' with height 200 gives a 319-high segment and moves lastCheckZ to 600.
                        ' The end is 81 + 700 + 19 + 19 + 0 = 819, so the top segment is 219 high.
                        Dim lastCheckZ As Double = cabArea.posZprop - botDicke
                        Dim endCheckZ As Double = lastCheckZ + cabArea.heightprop + botDicke + topDicke +
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + offsetX).cabAreaParameters.zDiffTop

                        Dim newHeight As Double
                        newHeight = cabArea.heightprop

                        Dim firstPartID As Integer = -1
                        Dim lastPartid As Double = -1
                        For Each checkArea In cabAreaSort
                            newHeight = checkArea.posZprop - lastCheckZ

                            If checkArea.posZprop - lastCheckZ > 50 Then
                                drawPart(cabArea.posXprop + cabArea.widthprop + rightDickeAdd,
                                cabArea.posYprop + rightDickeStiff + diffPartSizeFrontIN, lastCheckZ,
                                leftDicke,
                                cabArea.depthprop + backDicke - rightDickeStiff - backDickeStiff - (diffPartSizeFrontIN) + diffPartSizeBackIN, newHeight,
                                cabArea.idCAprop, partnameVerticalDivider, "YZ", cabAreaID, 0, addRight, 0, 0, 0, 0, 0)
                                ' Index of the first segment drawn in this pass. Together with
                                ' lastPartid it bounds the parts that are registered to
                                ' neighbouring areas.
                                If firstPartID = -1 Then firstPartID = cabParameterList(cabParameterActive).cabPartList.Count - 1
                            End If

                            lastCheckZ = checkArea.posZprop + checkArea.heightprop
                        Next

                        newHeight = endCheckZ - lastCheckZ

                        If newHeight > cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes + 1 Then
                            drawPart(cabArea.posXprop + cabArea.widthprop + rightDickeAdd,
                                cabArea.posYprop + rightDickeStiff + diffPartSizeFrontIN, lastCheckZ,
                                leftDicke,
                                cabArea.depthprop + backDicke - rightDickeStiff - backDickeStiff - (diffPartSizeFrontIN) + diffPartSizeBackIN, newHeight,
                                cabArea.idCAprop, partnameVerticalDivider, "YZ", cabAreaID, 0, addRight, 0, 0, 0, 0, 0)

                        End If
                        lastPartid = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        ' When no segment was drawn, the range shrinks to the last part in the
                        ' list. With an empty part list, Exit For ends the whole pass loop.
                        If firstPartID = -1 Then
                            firstPartID = lastPartid
                            If firstPartID = -1 Then
                                Exit For
                            End If
                        End If

                        Dim checkArea2 As New Predicate(Of cabArea)(AddressOf liesRightOfDivider)

                        Dim cabAreaCheck2 As List(Of cabArea)
                        cabAreaCheck2 = cabParameterList(cabParameterActive).cabAreaList.FindAll(checkArea2)

                        Dim cabAreaSort2 As List(Of cabArea)
                        cabAreaSort2 = (From b In cabAreaCheck2
                                        Order By b.posZprop).ToList


                        For Each checkArea In cabAreaSort2

                            For checkPart As Integer = firstPartID To lastPartid
                                ' A segment touches an area when it starts at or below the area's
                                ' top and ends above its bottom. Example: a segment from 81 to 400
                                ' and an area from 300 to 500 give 81 ≤ 500 and 400 > 300, so the
                                ' segment becomes that area's left part.
                                If cabParameterList(cabParameterActive).cabPartList(checkPart).posZprop <=
                                checkArea.posZprop + checkArea.heightprop And
                                cabParameterList(cabParameterActive).cabPartList(checkPart).posZprop +
                                cabParameterList(cabParameterActive).cabPartList(checkPart).lengthZprop >
                                checkArea.posZprop Then
                                    cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, checkArea.idCAprop,
                                checkPart)
                                End If
                            Next
                        Next
                        ' Marks that neighbour lists were already filled here, so the generic
                        ' registration after drawing is skipped for the first pass.
                        partVerticalCorrected = True
                    Else
                        ' Without crossing areas one full-height panel is drawn, and the back
                        ' extension is reduced by yDiffFront. Example: yDiffFront 15 makes the
                        ' panel 15 shallower, and -10 makes it 10 deeper.
                        If cabArea.cabAreaParameters.yDiffFront <> 0 Then
                            If cabArea.cabAreaParameters.yDiffFront > 0 Then
                                diffPartSizeBackIN = diffPartSizeBackIN - cabArea.cabAreaParameters.yDiffFront
                            Else
                                diffPartSizeBackIN = diffPartSizeBackIN - cabArea.cabAreaParameters.yDiffFront
                            End If
                        End If
                        drawPart(cabArea.posXprop + cabArea.widthprop + rightDickeAdd, cabArea.posYprop + rightDickeStiff + diffPartSizeFrontIN, cabArea.posZprop - botDickeStiff,
                    leftDicke, cabArea.depthprop + backDicke - rightDickeStiff - backDickeStiff - (diffPartSizeFrontIN) + diffPartSizeBackIN, cabArea.heightprop + topDickeStiff + botDickeStiff, cabArea.idCAprop, partnameVerticalDivider, "YZ", cabAreaID, 0, addRight, 0, 0, 0, 0, 0)
                    End If

                ElseIf cabParameterList(cabParameterActive).cabAreaList.Count > 1 And leftDickeAdd > 1 And lj = 1 And cabArea.idLevelprop < 2 Then 'V3.8.5.7 - Code 411
                    ' First of several panels at level 1: the same segmenting as on the last pass,
                    ' but the top end uses this area's own zDiffTop, and segments are registered
                    ' as right parts of the areas that liesLeftOfDivider selects.
                    Dim cabAreaSort As List(Of cabArea)

                    Dim checkAreaC1 As New Predicate(Of cabArea)(AddressOf reachesAcrossDivider)

                    Dim cabAreaCheck As List(Of cabArea)
                    cabAreaCheck = cabParameterList(cabParameterActive).cabAreaList.FindAll(checkAreaC1)

                    cabAreaSort = (From b In cabAreaCheck
                                  Order By b.posZprop).ToList

                    If cabAreaSort.Count > 0 Then
                        ' Segments start at posZ minus the plain botDicke, not the stiff value, so
                        ' the pass-specific bottom adjustments and overlaps do not move segment
                        ' starts.
                        Dim lastCheckZ As Double = cabArea.posZprop - botDicke
                        Dim endCheckZ As Double = lastCheckZ + cabArea.heightprop + botDicke + topDicke +
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).cabAreaParameters.zDiffTop

                        Dim newHeight As Double
                        newHeight = cabArea.heightprop

                        Dim firstPartID As Integer = -1
                        Dim lastPartid As Double = -1

                        For Each checkArea In cabAreaSort
                            newHeight = checkArea.posZprop - lastCheckZ
                            If checkArea.posZprop - lastCheckZ > 50 Then
                                drawPart(cabArea.posXprop + cabArea.widthprop + rightDickeAdd,
                                cabArea.posYprop + rightDickeStiff + diffPartSizeFrontIN, lastCheckZ, leftDicke,
                                cabArea.depthprop + backDicke - rightDickeStiff - backDickeStiff - (diffPartSizeFrontIN) + diffPartSizeBackIN, newHeight,
                                cabArea.idCAprop, partnameVerticalDivider, "YZ", cabAreaID, 0, addRight, 0, 0, 0, 0, 0)
                                If firstPartID = -1 Then firstPartID = cabParameterList(cabParameterActive).cabPartList.Count - 1
                            End If
                            lastCheckZ = checkArea.posZprop + checkArea.heightprop

                        Next
                        newHeight = endCheckZ - lastCheckZ
                        If newHeight > cabParameterList(cabParameterActive).partType(1).partTypeThicknessGes + 1 Then
                            drawPart(cabArea.posXprop + cabArea.widthprop + rightDickeAdd,
                                cabArea.posYprop + rightDickeStiff + diffPartSizeFrontIN, lastCheckZ, leftDicke,
                                cabArea.depthprop + backDicke - rightDickeStiff - backDickeStiff - (diffPartSizeFrontIN) + diffPartSizeBackIN, newHeight,
                                cabArea.idCAprop, partnameVerticalDivider, "YZ", cabAreaID, 0, addRight, 0, 0, 0, 0, 0)
                        End If
                        lastPartid = cabParameterList(cabParameterActive).cabPartList.Count - 1

                        If firstPartID = -1 Then
                            firstPartID = lastPartid
                            If firstPartID = -1 Then
                                Exit For
                            End If
                        End If


                        Dim checkArea2 As New Predicate(Of cabArea)(AddressOf liesLeftOfDivider)
                        Dim cabAreaCheck2 As List(Of cabArea)
                        cabAreaCheck2 = cabParameterList(cabParameterActive).cabAreaList.FindAll(checkArea2)

                        Dim cabAreaSort2 As List(Of cabArea)
                        cabAreaSort2 = (From b In cabAreaCheck2
                                        Order By b.posZprop).ToList

                        For Each checkArea In cabAreaSort2

                            For checkPart As Integer = firstPartID To lastPartid
                                If cabParameterList(cabParameterActive).cabPartList(checkPart).posZprop <=
                                checkArea.posZprop + checkArea.heightprop And
                                cabParameterList(cabParameterActive).cabPartList(checkPart).posZprop +
                                cabParameterList(cabParameterActive).cabPartList(checkPart).lengthZprop >
                                checkArea.posZprop Then
                                    ' Each segment overlapping an area in z becomes that area's
                                    ' right part, using the same overlap test as on the last pass.
                                    cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, checkArea.idCAprop,
                                checkPart)
                                End If
                            Next
                        Next
                        partVerticalCorrected = True
                    Else
                        If cabArea.cabAreaParameters.yDiffFront <> 0 Then
                            If cabArea.cabAreaParameters.yDiffFront > 0 Then
                                diffPartSizeBackIN = diffPartSizeBackIN - cabArea.cabAreaParameters.yDiffFront
                            Else
                                diffPartSizeBackIN = diffPartSizeBackIN - cabArea.cabAreaParameters.yDiffFront
                            End If
                        End If

                        drawPart(cabArea.posXprop + cabArea.widthprop + rightDickeAdd, cabArea.posYprop + rightDickeStiff + diffPartSizeFrontIN, cabArea.posZprop - botDickeStiff,
                    leftDicke, cabArea.depthprop + backDicke - rightDickeStiff - backDickeStiff - (diffPartSizeFrontIN) + diffPartSizeBackIN, cabArea.heightprop + topDickeStiff + botDickeStiff, cabArea.idCAprop, partnameVerticalDivider, "YZ", cabAreaID, 0, addRight, 0, 0, 0, 0, 0)

                    End If
                ElseIf cabArea.cabAreaParameters.openArea = False Or partnameVerticalDivider = cabConstants.nameMittelSeite Then
                    'normale Berechnung

                    ' V5.1.15.1 06.09.2018
                    Dim diffPartSizeBackIN2 As Double
                    ' Normal case: the depth starts from the area depth, adjusted by back offset,
                    ' front and back stiff values, front pull-back and back extension. Example:
                    ' depth 560 with all other terms 0 gives 560. The result must stay above 0 for
                    ' a panel to be drawn.
                    diffPartSizeBackIN2 = cabArea.depthprop + backDicke - rightDickeStiff - backDickeStiff - (diffPartSizeFrontIN) + diffPartSizeBackIN


                    ' When the next entry is a subarea and this area is a main area, the depth is
                    ' measured from this area's y to the cabinet's full depth. Example:
                    ' cabParaDepthprop 600 with this area 20 behind area 0 gives 580. Beyond the
                    ' back level the parent's depth is used instead.
                    If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).idSubAreaprop >= 10 And
                        cabArea.idSubAreaprop < 10 Then

                        Dim diffBackPos = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).posYprop -
                            cabParameterList(cabParameterActive).cabAreaList(0).posYprop


                        diffPartSizeBackIN2 = cabParameterList(cabParameterActive).cabParaDepthprop - diffBackPos
                        If cabArea.idCAprop > 0 And cabArea.idLevelprop > cabParameterList(cabParameterActive).cabDivideBackLevel Then
                            diffPartSizeBackIN2 = cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).depthprop
                        End If

                        If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).idSubAreaprop >= 10 And
                        cabArea.idSubAreaprop < 10 And cabArea.idLevelprop <= cabParameterList(cabParameterActive).cabDivideBackLevel Then
                            diffPartSizeBackIN2 = diffPartSizeBackIN2 + cabArea.cabAreaParameters.overlapVerticalFront
                        End If

                    ElseIf (cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop + 1).idSubAreaprop >= 10 And
                            cabArea.idSubAreaprop < 10) AndAlso
                            (cabArea.idCAprop > 0 And cabArea.idLevelprop > cabParameterList(cabParameterActive).cabDivideBackLevel) Then
                        diffPartSizeBackIN2 = cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).depthprop -
                                    diffPartSizeFrontIN

                        ' V5.2.8.1 28.11.2020
                        diffPartSizeBackIN2 = cabArea.depthprop - diffPartSizeFrontIN

                    End If

                    'V4.0.16 15.12.2019
                    'nach hinten rausziehen der 3 Bereichsfronten
                    If cabArea.idRightprop.Count > 0 And cabArea.idSubAreaprop < 10 Then
                        ' When the area's first right part already sits exactly at this panel's x
                        ' and at the area's z, the depth becomes -1, so no second panel is drawn
                        ' at the same place.
                        If cabParameterList(cabParameterActive).cabPartList(
                            cabArea.idRightprop(0)).posXprop =
                            cabArea.posXprop + cabArea.widthprop + rightDickeAdd Then
                            Dim cabAreaPosZ As Double = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).posZprop
                            If cabParameterList(cabParameterActive).cabPartList(
                                cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop).idRightprop(0)).posZprop =
                                cabAreaPosZ Then
                                diffPartSizeBackIN2 = -1
                            End If
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabParaNoVDprop = 0 Then

                        diffPartSizeBackIN2 = diffPartSizeBackIN2

                        ' Without a back detail, the front pull-back is the parent's y minus this
                        ' area's y minus the front overlap plus the parent's offsetParts. Example:
                        ' 0 - 30 - 0 + 5 = -25.
                        If cabParameterList(cabParameterActive).cabDetailBack = 0 Then
                            'V5.3.5.0 09.11.2021 - Für Tür in Offsetback
                            diffPartSizeFrontIN = cabParameterList(cabParameterActive).cabAreaList(
                            cabArea.idParentCAprop).posYprop - cabArea.posYprop - cabArea.cabAreaParameters.overlapVerticalFront +
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).cabAreaParameters.offsetParts
                        End If

                        ' A subarea followed by a main area gets depth 0 and no panel. The Count
                        ' check keeps the idCAprop + 1 lookup inside the list.
                        If cabParameterList(cabParameterActive).cabAreaList.Count > cabArea.idCAprop + 1 AndAlso
                            (cabParameterList(cabParameterActive).cabAreaList(
                            cabArea.idCAprop).idSubAreaprop >= 10 And
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop +
                                                                             1).idSubAreaprop < 10) Then
                            diffPartSizeBackIN2 = 0
                        End If
                    ElseIf cabArea.idSubAreaprop >= 10 And
                        cabParameterList(cabParameterActive).cabAreaList(
                        cabArea.idParentCAprop).idSubAreaprop < 10 Then
                        diffPartSizeBackIN2 = 0
                    End If

                    'V5.4.16.5 03.02.2025
                    If cabParameterList(cabParameterActive).cabAreaList(
                            cabArea.cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront > 0 Then
                        ' A positive front step on the area's level-1 ancestor shortens the panel
                        ' by that step. Example: 580 - 20 = 560.
                        diffPartSizeBackIN2 = diffPartSizeBackIN2 - cabParameterList(cabParameterActive).cabAreaList(
                            cabArea.cabAreaParameters.cabIDLevel1).cabAreaParameters.yDiffFront
                    End If

                    ' Depth 0 or -1 from the cases above suppresses the panel, and so does any
                    ' other non-positive result.
                    If diffPartSizeBackIN2 > 0 Then

                        ' Draws the panel in the YZ plane: x at the right edge plus earlier
                        ' panels, y at the front plus stiff and pull-back offsets, z starting
                        ' below posZ by the stiff bottom, with leftDicke as thickness.
                        drawPart(cabArea.posXprop + cabArea.widthprop + rightDickeAdd, cabArea.posYprop + rightDickeStiff + diffPartSizeFrontIN, cabArea.posZprop - botDickeStiff,
        leftDicke, diffPartSizeBackIN2, cabArea.heightprop + topDickeStiff + botDickeStiff, cabArea.idCAprop, partnameVerticalDivider, "YZ", cabAreaID, 0, addRight, 0, 0, 0, 0, 0)

                        If checkTopVD = True Then
                            '4.0.13 06.08.2019
                            Dim upperBackArea As cabArea = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1)
                            ' The upper area's first top part has its connector areas
                            ' recalculated. The part's and the area's boxes are passed as min/max
                            ' pairs in x, y and z, and "noCheck" is appended to the part name.
                            If upperBackArea.idTopprop.Count > 0 Then

                                Dim upperBackPart As cabParts = cabParameterList(cabParameterActive).cabPartList(upperBackArea.idTopprop(0))
                                calcConnectorAreasXYShort(upperBackPart, upperBackPart.partName & "noCheck", upperBackArea.idTopprop(0),
                                upperBackPart.posXprop, upperBackPart.posXprop + upperBackPart.lengthXprop,
                            upperBackPart.posYprop, upperBackPart.posYprop + upperBackPart.lengthYprop,
                            upperBackPart.posZprop, upperBackPart.posZprop + upperBackPart.lengthZprop,
                            upperBackArea.posXprop, upperBackArea.posXprop + upperBackArea.widthprop,
                            upperBackArea.posYprop, upperBackArea.posYprop + upperBackArea.depthprop,
                            upperBackArea.posZprop, upperBackArea.posZprop + upperBackArea.heightprop)

                            End If

                        ElseIf checkTopVD2 = True Then
                            '4.0.13 06.08.2019

                            Dim upperBackArea As cabArea = cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1)
                            ' Same recalculation for the first bottom part of the area at idCAprop
                            ' + 1.
                            If upperBackArea.idBottomprop.Count > 0 Then

                                Dim upperBackPart As cabParts = cabParameterList(cabParameterActive).cabPartList(upperBackArea.idBottomprop(0))
                                calcConnectorAreasXYShort(upperBackPart, upperBackPart.partName & "noCheck", upperBackArea.idBottomprop(0),
                                upperBackPart.posXprop, upperBackPart.posXprop + upperBackPart.lengthXprop,
                            upperBackPart.posYprop, upperBackPart.posYprop + upperBackPart.lengthYprop,
                            upperBackPart.posZprop, upperBackPart.posZprop + upperBackPart.lengthZprop,
                            upperBackArea.posXprop, upperBackArea.posXprop + upperBackArea.widthprop,
                            upperBackArea.posYprop, upperBackArea.posYprop + upperBackArea.depthprop,
                            upperBackArea.posZprop, upperBackArea.posZprop + upperBackArea.heightprop)

                            End If
                        End If

                    End If
                End If


                'draw MS-TC Insert
                If lj = 1 And partVerticalCorrected = False Then
                    ' The newest part becomes this area's right part. It is registered only when
                    ' a panel was drawn in this pass. The area also inherits the parent's first
                    ' bottom part and, when first in its row, the parent's first left part.
                    If cabParameterList(cabParameterActive).cabPartList.Count > partCountBefore Then
                        cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, cabArea.idCAprop,
                        cabParameterList(cabParameterActive).cabPartList.Count - 1)
                    End If

                    'V3.8.10.10 21.08.2016
                    If cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBottomprop.Count > 0 Then
                        ' The area takes over the parent's first bottom part as its own bottom.
                        cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, cabArea.idCAprop,
                    cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBottomprop(0))
                    End If

                    If cabArea.firstInRowprop = True And
                        cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idLeftprop.Count > 0 Then
                        cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, cabArea.idCAprop,
                    cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idLeftprop(0))
                    End If
                    ' For a single panel, the newest part also becomes the left part of the right
                    ' neighbour when this area is a main area and not last in its row.
                    If cabArea.lastInRowprop = False And leftDickeAdd = 1 And cabArea.idSubAreaprop < 10 Then
                        cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, cabArea.idCAprop + offsetX,
                                                                    cabParameterList(cabParameterActive).cabPartList.Count - 1)
                    End If

                    'V3.8.5.9 16.09.2016
                    If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).idSubAreaprop >= 10 And cabArea.idSubAreaprop < 10 Then
                        If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 2).lastInRowprop Then
                            If cabArea.firstInRowprop = True And
                                cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idRightprop.Count > 0 Then
                                cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, cabArea.idCAprop + 2,
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idRightprop(0))
                            End If
                            If cabArea.firstInRowprop = True And
                                cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idTopprop.Count > 0 Then
                                cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, cabArea.idCAprop + 2,
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idTopprop(0))
                            End If
                            If cabArea.firstInRowprop = True And
                                cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBottomprop.Count > 0 Then
                                cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, cabArea.idCAprop + 2,
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBottomprop(0))
                            End If
                        End If
                    Else
                        If cabParameterList(cabParameterActive).cabAreaList(cabArea.idCAprop + 1).lastInRowprop Then
                            If cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idRightprop.Count > 0 Then
                                cabParameterList_cabAreaList_idRightprop_Add(cabParameterActive, cabArea.idCAprop + 1,
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idRightprop(0))
                            End If
                            If cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idTopprop.Count > 0 Then
                                cabParameterList_cabAreaList_idTopprop_Add(cabParameterActive, cabArea.idCAprop + 1,
                              cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idTopprop(0))
                            End If
                            If cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBottomprop.Count > 0 Then
                                cabParameterList_cabAreaList_idBottomprop_Add(cabParameterActive, cabArea.idCAprop + 1,
                            cabParameterList(cabParameterActive).cabAreaList(cabArea.idParentCAprop).idBottomprop(0))
                            End If
                        End If
                    End If
                ElseIf lj = leftDickeAdd Then


                    ' Reached on the last pass of a two- or three-panel divider. The newest part
                    ' becomes the left part of the right neighbour unless this area is last in its
                    ' row.
                    If cabArea.lastInRowprop = False Then
                        cabParameterList_cabAreaList_idLeftprop_Add(cabParameterActive, cabArea.idCAprop + offsetX,
                            cabParameterList(cabParameterActive).cabPartList.Count - 1)
                    End If

                End If

                'START DRAW CUBE FURNITURE
                ' 4.0.13 15.08.2019
                If cabArea.cabAreaParameters.cabIDLevel < 2 Then

                    ' Cube marker for areas whose cabIDLevel is below 2. It is placed 1 left of
                    ' the panel's x, at the panel's front y, and at the middle of its z span.
                    ' Example: posZ 100, botDicke 19, height 700 and stiff top 19 give 81 + 738 /
                    ' 2 = 450.
                    My.Forms.TelteDex2017.drawCubeTCmidways((cabArea.posXprop + cabArea.widthprop + rightDickeAdd - 1), cabArea.posYprop + rightDickeStiff + diffPartSizeFrontIN,
                    cabArea.posZprop - botDicke + (cabArea.heightprop + botDicke + topDickeStiff) / 2, cubeTCSize, 0, 0, Math.PI / 2, "cubeMLV" & cabArea.idCAprop)

                End If

                'ENDE DRAW CUBE FURNITURE

                rightDickeAdd = rightDickeAdd + leftDicke
                ' Keeps this pass's thickness, because the three-panel case restores leftDicke
                ' just below while the insert still needs the drawn value.
                Dim drawnDicke As Double = leftDicke

                If leftDickeAdd = 3 And lj = 2 Then
                    ' Restores the partType(7) thickness after the three-panel middle pass.
                    leftDicke = cabParameterList(cabParameterActive).partType(7).partTypeThickness
                End If

                'V4.0.17 16.12.2019 - OK
                If cabParameterList(cabParameterActive).cabPartList.Count > partCountBefore Then
                    'orginale V3.7.9 07.08.2015
                    cabParameterList(cabParameterActive).cabPartList(
                        cabParameterList(cabParameterActive).cabPartList.Count - 1).partCutouts.RemoveAll(
                            Function(a) a.cutoutString Is Nothing Or a.cutoutString = "")
                    ' Removes cutouts whose string contains "Profile" from the newest part.
                    ' Cutouts with no string are removed first, because Contains would fail on
                    ' Nothing.
                    cabParameterList(cabParameterActive).cabPartList(
                    cabParameterList(cabParameterActive).cabPartList.Count - 1).partCutouts.RemoveAll(
                        Function(a) a.cutoutString.Contains("Profile"))

                End If

                'Insert
                If cabParameterList(cabParameterActive).cabGapInsideprop > 57 Then
                    ' An insert is drawn only when cabGapInsideprop is above 57. It is narrowed by
                    ' 5 on each side and centred on the panel's middle. Example: gap 60 and
                    ' drawnDicke 19 give a width of 50 starting 25 left of the panel centre. It
                    ' sits in front of the panel by the partType(44) total thickness, in the XZ
                    ' plane, with the panel's height.
                    Dim correctWidth As Double = 5
                    Dim cabBottomDickeGes As Double = cabParameterList(cabParameterActive).partType(44).partTypeThicknessGes
                    drawPart(cabArea.posXprop + cabArea.widthprop + rightDickeAdd - drawnDicke / 2 - cabParameterList(cabParameterActive).cabGapInsideprop / 2 + correctWidth, cabArea.posYprop + rightDickeStiff + diffPartSizeFrontIN - cabBottomDickeGes, cabArea.posZprop - botDickeStiff,
                cabParameterList(cabParameterActive).cabGapInsideprop - correctWidth * 2, cabBottomDickeGes, cabArea.heightprop + topDickeStiff + botDickeStiff, cabArea.idCAprop, cabConstants.nameFrontBlende, "XZ", cabAreaID, 0, addRight, 0, 0, 0, 0, 0)
                End If

            Next


' Target of the early exit. It lies inside the entry If, so the skipped path leaves this area with
' no panels and no neighbour entries added here.
ende:
        End If

    End Sub

End Module
