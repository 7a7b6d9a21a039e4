' Draws the top panel or panels of the active cabinet configuration and passes each panel's
' position, size and thickness to drawPart. When more than one top-level area exists and
' cabDivideTop is False, it walks the areas by their idCAprop values. Runs of neighbours that
' share the same top height and front offsets are merged into one wide panel, and edges are
' widened or trimmed by part thicknesses where neighbours differ. Otherwise it draws one panel
' sized to the area passed in. Both paths add the back allowance computed at the start to the
' panel depth.
Imports System.Windows.Forms
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Graphics
Imports devDept.Geometry
Imports Newtonsoft.Json
Imports RestSharp
Imports devDept.Eyeshot
Imports System.Runtime.InteropServices
Imports devDept.Serialization
Imports System.Data
Imports System.Math
Imports System.Collections.Generic

Partial Module cabDrawingMiddle

    ''' <summary>
    ''' cabAreaIn sets the back allowance, and on the single-panel path it is also the panel itself;
    ''' the merging path rebuilds every panel from the active configuration.
    ''' </summary>
    Public Sub drawcabToppanelMiddleFastNeu(ByVal cabAreaIn As cabArea)
        ' Candidate areas are those at level 1, with dividers in direction 1, that are not
        ' sub-areas. Only their count and their first and last idCAprop are used; the loop below
        ' indexes cabAreaList directly.
        Dim cabAreaListLocal As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(a) a.idLevelprop = 1 And a.directionDividersprop = 1 And a.idSubAreaprop = 0).ToList
        Dim i As Integer
        Dim c As Integer

        Dim xpos, Epos, xNew, ypos, ypos2, ynew, ynew2, zpos, yVorne, zHinten As Double
        Dim yVorneTopFront As Double ' Differenz Vorderkante obere Pannele zum Nachbarn
        Dim zDiff, yDiff, yDiffTop, yDiffTopFront As Double ' Differenz nächsten
        Dim throughSideSpace As Boolean

        ' Breite der einzelnen Platten
        Dim widthPanels, overlapTopFront, overlapTopBack, backParts As Double
        ' These configuration-wide overlaps are what the single-panel path uses; the merging loop
        ' overwrites them for each area.
        overlapTopFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopFront
        overlapTopBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopBack
        backParts = 0

        ' When the back is divided at or above this area's level, every drawn depth grows by the
        ' partType(9) thickness plus cabDistanceBack.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
            backParts = backParts + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
        End If

        ' The merging path runs only for several areas with an undivided top, and it leaves the
        ' sub before the single-panel code.
        If cabAreaListLocal.Count > 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop = False Then ' Wenn durchgehend zeichnen

            Dim idFirst As Long = cabAreaListLocal.First.idCAprop
            Dim idLast As Long = cabAreaListLocal.Last.idCAprop

            ' idCAprop values serve as indices into cabAreaList, so areas idFirst..idLast are
            ' assumed to sit at those positions. i is also moved by hand at the end, so each pass
            ' starts at the first area the previous panel did not absorb.
            For i = idFirst To idLast

                throughSideSpace = False

                overlapTopFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).cabAreaParameters.offsetTopFront
                overlapTopBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).cabAreaParameters.offsetTopBack

                xpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).posXprop
                Epos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).widthprop
                ' Front edge moves in by offsetTopFront, and the depth is trimmed by the same
                ' amount and extended by offsetTopBack. Example: posY 0, depth 600, offsets 20 and
                ' 10 give front 20 and depth 590, so the back edge lies 10 beyond the area.
                ypos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).posYprop + overlapTopFront
                ypos2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).depthprop - overlapTopFront + overlapTopBack
                zpos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).cabAreaParameters.zDiffTop
                yVorne = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).cabAreaParameters.yDiffFront

                yVorneTopFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).cabAreaParameters.yDiffTopFront
                ' Negative top-front offsets are ignored. Shifting the front and shortening the
                ' depth by the same amount keeps the back edge fixed: with 5, the example becomes
                ' front 25 and depth 585.
                If yVorneTopFront < 0 Then yVorneTopFront = 0
                ypos = ypos + yVorneTopFront
                ypos2 = ypos2 - yVorneTopFront

                Dim msThrough As Boolean = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).cabAreaParameters.msThroughTop

                ' The area to the left is compared only for the left edge; the right edge is
                ' decided by the scan below.
                If i > idFirst Then 'falls es sich nicht um die vorderste Fläche handelt
                    zDiff = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i - 1).cabAreaParameters.zDiffTop
                    yDiff = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i - 1).cabAreaParameters.yDiffFront
                    If i > idFirst And (zpos > zDiff Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2) _
                        AndAlso (Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i - 1).cabAreaParameters.msThroughTop Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 _
                        And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i - 1).cabAreaParameters.msThroughTop = False) Then
                        ' The panel reaches left by the partType(8) thickness when this top is
                        ' higher than the left neighbour's zDiffTop or cabDetailMS is 2, unless
                        ' the left neighbour is msThroughTop. And binds tighter than Or in the
                        ' second group.
                        xpos = xpos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                    End If

                    ' With cabDetailMS 2 the right edge is pushed out by the same thickness; later
                    ' branches may keep it or take it back.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                        Epos = Epos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                    End If
                End If

                ' An msThroughTop area forms a panel of its own; c = i + 1 starts the next pass at
                ' the following area, and with cabDetailMS 2 the right extension added above is
                ' removed.
                If msThrough Then
                    throughSideSpace = True
                    c = i + 1
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                        Epos = Epos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                    End If
                Else
                    'Andere flächen überprüfen
                    For c = i + 1 To idLast

                        ' Each neighbour is compared with area i itself, not with the last merged
                        ' one, on zDiffTop, yDiffFront and the clamped yDiffTopFront. A break
                        ' leaves c on the first area not merged; finishing the loop leaves c at
                        ' idLast + 1.
                        zDiff = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(c).cabAreaParameters.zDiffTop
                        yDiff = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(c).cabAreaParameters.yDiffFront
                        yDiffTopFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(c).cabAreaParameters.yDiffTopFront
                        If yDiffTopFront < 0 Then yDiffTopFront = 0

                        ' Areas with idSubAreaprop 10 or more are skipped without ending the run.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(c).idSubAreaprop >= 10 Then Continue For

                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(c).cabAreaParameters.msThroughTop Then
                            ' An msThroughTop area further than the direct neighbour is absorbed:
                            ' the panel runs to its right edge and c moves past it.
                            If c - i > 1 Then
                                Epos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(c).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(c).widthprop
                                c = c + 1
                                Exit For
                            Else
                                ' For a directly adjacent msThroughTop neighbour, cabDetailMS 2
                                ' keeps the edge as already set; otherwise the panel reaches under
                                ' it by the partType(8) thickness.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                                    Exit For
                                End If
                                ''Wenn ms auf beiden Seiten sind
                                Epos = Epos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                                Exit For
                            End If

                        ElseIf zpos = zDiff And yVorne = yDiff And yVorneTopFront = yDiffTopFront Then
                            ' Equal height and offsets: the neighbour joins this panel, its right
                            ' edge becomes the panel's, and the scan goes on.
                            Epos = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(c).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(c).widthprop
                        ElseIf zpos < zDiff Or yVorne < yDiff Or yVorneTopFront < yDiffTopFront Then
                            ' A neighbour that is higher or set further back on any measure ends
                            ' the panel at the current right edge, whatever cabDetailMS is.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                                Exit For
                            Else
                                Exit For
                            End If
                        ElseIf zpos > zDiff Or yVorne > yDiff Or yVorneTopFront > yDiffTopFront Or globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                            ' At equal height with both front offsets larger, the front edge
                            ' shifts by minus yVorne and the depth grows by yVorne. A partial
                            ' difference at equal height, or cabDetailMS 2, just stops. A lower
                            ' neighbour lets the panel reach over it by the partType(8) thickness.
                            If zpos = zDiff And yVorne > yDiff And yVorneTopFront > yDiffTopFront Then
                                ypos = ypos - yVorne
                                ypos2 = ypos2 + yVorne
                                Exit For
                            ElseIf zpos = zDiff And (yVorne > yDiff Or yVorneTopFront > yDiffTopFront) OrElse globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                                Exit For
                            Else
                                Epos = Epos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(8).partTypeThickness
                                Exit For
                            End If
                        End If
                    Next c
                    ' throughSideSpace is set on both branches, so a panel is drawn for every run
                    ' that starts at i.
                    throughSideSpace = True
                End If

                If throughSideSpace Then

                    ' Side details add the partType(5) or partType(6) thickness only at the outer
                    ' ends: the left one when i is 1, and the right one when the run ended at
                    ' idLast.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 2 And i = 1 Then
                        xpos = xpos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 2 And c - 1 = idLast Then
                        Epos = Epos + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
                    End If

                    widthPanels = Epos - xpos

                    ' A merged width at least as wide as cabAreaList(0) adds the
                    ' configuration-wide overlaps on top of the per-area offsets and passes 0 as
                    ' parent and id. Otherwise offsetBack trims the depth and the panel is tied to
                    ' area i's parent and id.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop <= widthPanels Then
                        overlapTopFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopFront
                        overlapTopBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopBack
                        ypos = ypos + overlapTopFront
                        ypos2 = ypos2 - overlapTopFront + overlapTopBack
                        ' The panel sits at the top of area i (posZprop + heightprop) even when it
                        ' spans several areas; its thickness is partType(1).
                        drawPart(xpos, ypos, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).heightprop,
                             widthPanels, ypos2 + backParts,
                             globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness,
                             0,
                             cabConstants.nameBodenOben,
                             "XY",
                             0, "f0", 0, 0, 0, 0, 0, 0)
                    Else

                        ' A narrower panel keeps the per-area front and back offsets and loses
                        ' offsetBack from its depth.
                        ypos2 = ypos2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).cabAreaParameters.offsetBack

                        drawPart(xpos, ypos, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).posZprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).heightprop,
                     widthPanels, ypos2 + backParts,
                     globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness,
                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).idParentCAprop,
                             cabConstants.nameBodenOben,
                     "XY",
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(i).idCAprop,
                    "f0", 0, 0, 0, 0, 0, 0)
                    End If

                    throughSideSpace = False
                End If
                ' Next then moves i to c. Example: idFirst 1 and idLast 4, area 2 matches area 1,
                ' and area 3 is higher. The scan stops at c = 3, the panel covers areas 1 and 2,
                ' and the next pass starts at 3.
                i = c - 1
            Next
            Exit Sub
        End If

        ' On the single-panel path only areas with idSubAreaprop 0 get a panel. It uses the
        ' configuration-wide overlaps and an unclamped yDiffTopFront.
        If cabAreaIn.idSubAreaprop = 0 Then
            yDiffTopFront = cabAreaIn.cabAreaParameters.yDiffTopFront
            xpos = cabAreaIn.posXprop
            widthPanels = cabAreaIn.widthprop
            ypos = cabAreaIn.posYprop
            ypos2 = cabAreaIn.depthprop

            ' A left detail moves the start left and widens by the same amount, so the right edge
            ' stays put; a right detail only widens.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 2 Then
                xpos = xpos - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
                widthPanels = widthPanels + globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 2 Then
                widthPanels = widthPanels + globalVars.cabParameterList(globalVars.cabParameterActive).partType(6).partTypeThickness
            End If

            ' The front edge is posY + overlapTopFront + yDiffTopFront. The depth removes those
            ' shifts and adds overlapTopBack and backParts, so the back edge lands at posY + depth
            ' + overlapTopBack + backParts. Example: posY 0, depth 600, overlaps 20 and 10, no
            ' other shifts give front 20 and depth 590.
            drawPart(xpos, ypos + overlapTopFront + yDiffTopFront, cabAreaIn.posZprop + cabAreaIn.heightprop,
                    widthPanels, ypos2 + backParts - overlapTopFront + overlapTopBack - yDiffTopFront,
                     globalVars.cabParameterList(globalVars.cabParameterActive).partType(1).partTypeThickness,
                     cabAreaIn.idCAprop,
                     cabConstants.nameBodenOben,
                     "XY",
                    cabAreaIn.idCAprop,
                    "f0", 0, 0, 0, 0, 0, 0)
        End If

    End Sub

End Module
