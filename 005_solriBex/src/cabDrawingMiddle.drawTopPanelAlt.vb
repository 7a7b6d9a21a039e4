' Builds the top panels for the active cabinet parameter set and passes each one to drawPart at
' the top of its area, using partType(1) thickness and nameBodenOben. The top may be undivided and
' span more than one qualifying top-level area. In that case, neighbouring areas are merged into
' one panel while their top and front shifts match, and a new panel starts where these shifts
' change. Otherwise a single panel is drawn over cabAreaIn alone. At each covered seam, the panel
' width grows by the partType(8) thickness, and left and right details add the partType(5) and
' partType(6) thickness. A depth addition from the back division applies to every panel.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports System.Math
Imports devDept.Graphics
Imports netDxf.Entities

Partial Module cabDrawingMiddle

    Sub drawcabToppanelMiddleAlt(cabAreaIn As cabArea)
        Dim i, j As Integer
        ' msInsertHeight holds the panel's extent along X and is passed as the width argument.
        ' msInsertDepth holds its extent along Y.
        Dim msInsertX, msInsertHeight, msInsertY, msInsertDepth As Double
        Dim skip As Boolean
        ' Only the count of this list and the idCAprop of its first and last entries are used.
        Dim toplist = (From a In cabParameterList(cabParameterActive).cabAreaList
                       Where a.idLevelprop = 1 And a.directionDividersprop = 1 _
                       And a.idSubAreaprop = 0
                       Select a).ToList
        ' These cabinet-wide overlaps are used directly only in the single-panel branch. The
        ' multi-area loop overwrites them with each area's own offsets, then reads them again for
        ' full-width panels.
        Dim overlapTopFront As Double = cabParameterList(cabParameterActive).cabOverlapTopFront
        Dim overlapTopBack As Double = cabParameterList(cabParameterActive).cabOverlapTopBack
        Dim addDepth As Double = 0
        ' When the back division reaches this area's level, every panel is deepened at the back.
        ' For example, a partType(9) thickness of 8 plus cabDistanceBack of 10 gives 18.
        If cabParameterList(cabParameterActive).cabDivideBackLevel >=
            cabAreaIn.idLevelprop Then
            addDepth = addDepth + cabParameterList(cabParameterActive).partType(9).partTypeThickness +
                    cabParameterList(cabParameterActive).cabDistanceBack
        End If

        ' Several top areas with an undivided top go through the merging loop. A single area, or a
        ' divided top, draws only cabAreaIn.
        If toplist.Count > 1 And Not cabParameterList(cabParameterActive).cabDivideTop Then
            ' The first and last idCAprop values are used directly as positions in cabAreaList.
            ' Every area between them is visited, including areas that are not in toplist.
            Dim cnt1 As Long = toplist.First.idCAprop
            Dim cnt2 As Long = toplist.Last.idCAprop
            ' i is reassigned at the end of each pass, so areas already merged into a panel are
            ' not visited again.
            For i = cnt1 To cnt2
                skip = False
                overlapTopFront = cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.offsetTopFront
                overlapTopBack = cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.offsetTopBack
                msInsertX = cabParameterList(cabParameterActive).cabAreaList(i).posXprop
                msInsertHeight = cabParameterList(cabParameterActive).cabAreaList(i).widthprop
                ' The area's front offset moves the panel back and shortens it, while its back
                ' offset lengthens it.
                msInsertY = cabParameterList(cabParameterActive).cabAreaList(i).posYprop + overlapTopFront
                msInsertDepth = cabParameterList(cabParameterActive).cabAreaList(i).depthprop - overlapTopFront + overlapTopBack
                Dim zDiffTop As Double = cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.zDiffTop
                Dim yDiffFront As Double = cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.yDiffFront
                Dim yDiffTopFront As Double = cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.yDiffTopFront
                ' Negative front shifts are ignored. A shift of 15 moves Y back by 15 and reduces
                ' the depth by 15.
                If yDiffTopFront < 0 Then
                    yDiffTopFront = 0
                End If
                msInsertY = msInsertY + yDiffTopFront
                msInsertDepth = msInsertDepth - yDiffTopFront
                Dim msThroughTop As Boolean = cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.msThroughTop
                ' If this area's top is higher than the previous one, or cabDetailMS is 2, the
                ' panel reaches left over the seam. For example, posX 519 and width 500 with a
                ' thickness of 19 become X 500 and width 519.
                If i > cnt1 Then
                    Dim lastzDiffTop As Double = cabParameterList(cabParameterActive).cabAreaList(i - 1).cabAreaParameters.zDiffTop
                    Dim lastyDiffFront As Double = cabParameterList(cabParameterActive).cabAreaList(i - 1).cabAreaParameters.yDiffFront
                    If zDiffTop > lastzDiffTop Or cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                        msInsertHeight = msInsertHeight + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                        msInsertX = msInsertX - cabParameterList(cabParameterActive).partType(8).partTypeThickness
                    End If
                End If

                ' A through-top area gets a panel of its own. Setting j to i+1 makes the run this
                ' area alone.
                If msThroughTop = True Then
                    skip = True
                    j = i + 1
                Else
                    ' The scan leaves j at the first area that was not merged. If every area up to
                    ' cnt2 merges, j ends at cnt2+1.
                    For j = i + 1 To cnt2
                        Dim nextzDiffTop As Double = cabParameterList(cabParameterActive).cabAreaList(j).cabAreaParameters.zDiffTop
                        Dim nextyDiffFront As Double = cabParameterList(cabParameterActive).cabAreaList(j).cabAreaParameters.yDiffFront
                        Dim nextyDiffTopFront As Double = cabParameterList(cabParameterActive).cabAreaList(j).cabAreaParameters.yDiffTopFront
                        If nextyDiffTopFront < 0 Then
                            nextyDiffTopFront = 0
                        End If
                        ' Areas with idSubAreaprop of 10 or more are passed over: they are neither
                        ' merged nor end the run.
                        If cabParameterList(cabParameterActive).cabAreaList(j).idSubAreaprop < 10 Then
                            ' A following through-top area is absorbed into this panel and ends
                            ' the run. j moves past it, so the outer loop does not draw it again.
                            If cabParameterList(cabParameterActive).cabAreaList(j).cabAreaParameters.msThroughTop Then
                                msInsertHeight = msInsertHeight + cabParameterList(cabParameterActive).partType(8).partTypeThickness + cabParameterList(cabParameterActive).cabAreaList(j).widthprop
                                j = j + 1
                                Exit For

                            Else
                                ' Identical top and front shifts merge the next area, seam
                                ' included. Three areas of width 500 with a thickness of 19 give
                                ' 500+519+519 = 1538.
                                If zDiffTop = nextzDiffTop And yDiffFront = nextyDiffFront And yDiffTopFront = nextyDiffTopFront Then
                                    msInsertHeight = msInsertHeight + cabParameterList(cabParameterActive).partType(8).partTypeThickness + cabParameterList(cabParameterActive).cabAreaList(j).widthprop
                                ElseIf zDiffTop < nextzDiffTop Or yDiffFront < nextyDiffFront Or yDiffTopFront < nextyDiffTopFront Then
                                    If cabParameterList(cabParameterActive).cabDetailMS <> 2 Then
                                        Exit For
                                    Else
                                        msInsertHeight = msInsertHeight + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                        Exit For
                                    End If
                                Else
                                    ' This branch is reached only when at least one of this area's
                                    ' values exceeds the next area's value.
                                    If zDiffTop > nextzDiffTop Or yDiffFront > nextyDiffFront Or yDiffTopFront > nextyDiffTopFront Or cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                                        ' With an equal top and both front shifts larger, the
                                        ' panel moves forward by yDiffFront and gains the same
                                        ' depth before the run ends.
                                        If zDiffTop = nextzDiffTop And (yDiffFront > nextyDiffFront And yDiffTopFront > nextyDiffTopFront) Then
                                            msInsertY = msInsertY - yDiffFront
                                            msInsertDepth = msInsertDepth + yDiffFront
                                            Exit For
                                        ElseIf zDiffTop = nextzDiffTop And (yDiffFront > nextyDiffFront Or yDiffTopFront > nextyDiffTopFront) Then
                                            Exit For
                                        Else
                                            ' A higher top than the next area makes this panel
                                            ' cover the seam to its right.
                                            msInsertHeight = msInsertHeight + cabParameterList(cabParameterActive).partType(8).partTypeThickness
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                    skip = True
                End If
                If skip Then
                    ' The left detail applies only when the run starts at position 1.
                    If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 And i = 1 Then
                        msInsertX = msInsertX - cabParameterList(cabParameterActive).partType(5).partTypeThickness
                        msInsertHeight = msInsertHeight + cabParameterList(cabParameterActive).partType(5).partTypeThickness
                    End If
                    ' j - 1 equals cnt2 only when the run included the last area, so the right
                    ' detail is added to that panel alone.
                    If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 And j - 1 = cnt2 Then
                        msInsertHeight = msInsertHeight + cabParameterList(cabParameterActive).partType(6).partTypeThickness
                    End If

                    ' A panel at least as wide as area 0 adds the cabinet-wide overlaps on top of
                    ' the area offsets already applied, and is drawn with ids of 0. A narrower
                    ' panel is shortened by the area's offsetBack and carries its parent and own
                    ' ids.
                    If cabParameterList(cabParameterActive).cabAreaList(0).widthprop <= msInsertHeight Then
                        overlapTopFront = cabParameterList(cabParameterActive).cabOverlapTopFront
                        overlapTopBack = cabParameterList(cabParameterActive).cabOverlapTopBack
                        msInsertY = msInsertY + overlapTopFront
                        msInsertDepth = msInsertDepth - overlapTopFront + overlapTopBack
                        drawPart(msInsertX, msInsertY,
                                  cabParameterList(cabParameterActive).cabAreaList(i).posZprop +
                                   cabParameterList(cabParameterActive).cabAreaList(i).heightprop,
                                  msInsertHeight, msInsertDepth + addDepth,
                                  cabParameterList(cabParameterActive).partType(1).partTypeThickness,
                                  0,
                                  nameBodenOben, "XY",
                                  0, "f0", 0, 0, 0, 0, 0, 0)
                    Else
                        msInsertDepth = msInsertDepth - cabParameterList(cabParameterActive).cabAreaList(i).cabAreaParameters.offsetBack
                        drawPart(msInsertX, msInsertY,
                                  cabParameterList(cabParameterActive).cabAreaList(i).posZprop +
                                  cabParameterList(cabParameterActive).cabAreaList(i).heightprop,
                                 msInsertHeight, msInsertDepth + addDepth,
                                 cabParameterList(cabParameterActive).partType(1).partTypeThickness,
                                 cabParameterList(cabParameterActive).cabAreaList(i).idParentCAprop,
                                 nameBodenOben, "XY",
                                 cabParameterList(cabParameterActive).cabAreaList(i).idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                    End If
                    skip = False
                End If
                ' Setting i to j - 1 means the loop's Next continues at j, the first area not
                ' covered by this panel.
                i = j - 1
            Next

        Else
            ' The front shift is taken from cabAreaIn; a negative value is treated as 0.
            Dim yDiffTopFront As Double = cabAreaIn.cabAreaParameters.yDiffTopFront
            If yDiffTopFront < 0 Then
                yDiffTopFront = 0
            End If
            ' The single panel uses cabAreaIn's own rectangle. Both left and right details apply
            ' without a position check.
            msInsertX = cabAreaIn.posXprop
            msInsertHeight = cabAreaIn.widthprop
            msInsertY = cabAreaIn.posYprop
            msInsertDepth = cabAreaIn.depthprop
            If cabParameterList(cabParameterActive).cabDetailTopLeftprop = 2 Then
                msInsertX = msInsertX - cabParameterList(cabParameterActive).partType(5).partTypeThickness
                msInsertHeight = msInsertHeight + cabParameterList(cabParameterActive).partType(5).partTypeThickness
            End If
            If cabParameterList(cabParameterActive).cabDetailTopRightprop = 2 Then
                msInsertHeight = msInsertHeight + cabParameterList(cabParameterActive).partType(6).partTypeThickness
            End If
            ' The cabinet-wide overlaps and the clamped front shift are applied here: Y moves back
            ' by both, and the depth loses them while gaining the back overlap and addDepth.
            drawPart(msInsertX, msInsertY + overlapTopFront + yDiffTopFront,
                             cabAreaIn.posZprop + cabAreaIn.heightprop,
                         msInsertHeight, msInsertDepth + addDepth - overlapTopFront + overlapTopBack - yDiffTopFront,
                         cabParameterList(cabParameterActive).partType(1).partTypeThickness,
                         cabAreaIn.idCAprop,
                         nameBodenOben, "XY",
                         cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
        End If
    End Sub

End Module
