' Builds the bottom panel and the plinth of a cabinet laid out along the left side. Every
' dimension is read from the active entry of globalVars.cabParameterList. Both routines first
' gather the areas one level above the given area that share its sub-area id. When there are
' several of these, the routines walk them by their idCAprop index range and cut the run into
' segments, emitting one part per segment. A segment closes where an ms goes through the bottom,
' where a shaped area starts or ends, or where the bottom height or front/back offsets differ from
' the next area. The bottom routine segments only when cabDivideBottom is off, and the plinth
' routine only when it is on; otherwise each draws a single piece.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports DevComponents.DotNetBar
Imports System.Math
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators
Imports devDept.Serialization
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Environment
Imports devDept.Eyeshot.Entities.Hatch
Imports devDept.Eyeshot.Fonts
Imports devDept.Eyeshot.Nodes
Imports System.Windows.Forms.Application
Imports solriBex.cabDrawing
Imports System.Linq
Imports System.Collections.Generic

Partial Module cabDrawingLeft

    ''' <summary>
    ''' Draws the bottom panel or panels under cabAreaIn. In the segmented path the run advances
    ''' along Y (posYprop and depthprop of each area), and X carries the panel width, with backX
    ''' stretching it toward the back. In the single-area path a panel is drawn only for a sub-area
    ''' 1 area with idCI 0 that is not last in its row.
    ''' </summary>
    Public Sub drawcabBottompanelLeft(cabAreaIn As cabArea)

        ' The areas that share this bottom sit one level up with the same sub-area id; more than
        ' one of them means the bottom must be joined or split across them.
        Dim idLevelUpper As Long = cabAreaIn.idLevelprop + 1
        Dim idSubAreaAct As Integer = cabAreaIn.idSubAreaprop
        ' Filtered from the active parameter set in cabAreaList order; First and Last below depend
        ' on that order.
        Dim cabAreasInLevelC As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(i) (i.idLevelprop = idLevelUpper) And (i.idSubAreaprop = idSubAreaAct)).ToList
        Dim CAi As Integer
        Dim x1i As Double
        Dim y1i As Double
        Dim x2i As Double
        Dim y2i As Double
        Dim hi As Double
        Dim wi As Double
        Dim ti As Double
        ' The start values are the cabinet-wide overlaps. The segmented loop overwrites them per
        ' area and restores these globals only for a segment at least as long as the depth of
        ' firstAreaIDLeft.
        Dim bottomFrontIn As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront
        Dim bottomBackIn As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomBack
        Dim zDiffBottomHere As Double
        Dim yDiffFrontHere As Double
        Dim yDiffBackHere As Double
        Dim zDiffBottomAfter As Double
        Dim yDiffFrontAfter As Double
        Dim yDiffBackAfter As Double
        Dim msThroughBottomHere As Boolean 'ms through bottom in row
        Dim msDivideHere As Boolean
        ' MSindex marks that the current area closes a segment, so a panel is emitted for
        ' y1i..y2i. msDivideHere records that the close came from a change in bottom height or
        ' front/back offset rather than from an ms or a shape.
        Dim MSindex As Boolean = False
        ' backX is the extra length at the back; it is subtracted from the X start and added to
        ' the width so the bottom reaches toward the rear back panel.
        Dim backX As Double = 0

        ' A deleted bottom yields no part at all, in either path.
        If Not globalVars.cabParameterList(globalVars.cabParameterActive).bottomDeleted Then
            ' When the back is divided at this level or above, backX is the rear panel thickness
            ' plus the back gap; for example, thickness 8 and gap 10 give backX 18.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
                backX = backX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.backpanelRear).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
            End If
            ' With back detail 3 (incision) the rear panel thickness is taken off again, so with
            ' the numbers above backX drops from 18 to 10.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then 'incision
                backX = backX - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.backpanelRear).partTypeThickness
            End If
            ' Segmented path: several areas share this bottom and the bottom is not divided per
            ' area, so consecutive areas are merged into one panel until a break rule fires.
            If cabAreasInLevelC.Count > 1 And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom Then

                ' The idCAprop values of the first and last child are used directly as indexes
                ' into cabAreaList, so the children must occupy a contiguous index range in list
                ' order.
                Dim CAiFirst As Long = cabAreasInLevelC.First.idCAprop
                Dim CAiLast As Long = cabAreasInLevelC.Last.idCAprop
                ' y1i holds the start of the open segment and changes only when a segment closes.
                y1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAiFirst).posYprop
                msDivideHere = False
                ' CAi + 1 and CAi + 2 are read as lookahead on each pass, so those indexes must
                ' exist in cabAreaList.
                For CAi = CAiFirst To CAiLast - 1
                    MSindex = False
                    ' y2i is reset each pass to the far edge of the current area, so a closing
                    ' segment ends at that edge before any extension.
                    y2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).depthprop
                    bottomFrontIn = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.offsetBottomFront
                    bottomBackIn = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.offsetBottomBack
                    ' The X start is posX shifted by the area's front offset and pulled back by
                    ' backX. The width gets back the front offset, plus the back offset, plus
                    ' backX. Example: posX 0, width 560, front 2, back 0 and backX 18 give x1i -16
                    ' and wi 576.
                    x1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posXprop + bottomFrontIn - backX
                    wi = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).widthprop - bottomFrontIn + bottomBackIn + backX
                    zDiffBottomHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.zDiffBottom
                    yDiffFrontHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.yDiffFront
                    yDiffBackHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.yDiffBack
                    msThroughBottomHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.msThroughBottom
                    ' If the next entry is an ms (sub-area id 10 or more), the comparisons use the
                    ' area after it. A divider between two areas with equal bottoms therefore does
                    ' not split the panel by itself.
                    If CAi < CAiLast And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).idSubAreaprop >= 10 Then
                        'ms is next
                        zDiffBottomAfter = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 2).cabAreaParameters.zDiffBottom
                        yDiffFrontAfter = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 2).cabAreaParameters.yDiffFront
                        yDiffBackAfter = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 2).cabAreaParameters.yDiffBack
                    Else
                        zDiffBottomAfter = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).cabAreaParameters.zDiffBottom
                        yDiffFrontAfter = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).cabAreaParameters.yDiffFront
                        yDiffBackAfter = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).cabAreaParameters.yDiffBack
                    End If

                    ' The first matching break rule wins. Either this area's ms passes through the
                    ' bottom, or, for an ordinary area (id below 10), one of three things holds:
                    ' this or the next area is shaped, or the bottom height or front/back offsets
                    ' differ from the next area. An ms area that does not pass through the bottom
                    ' leaves the segment open.
                    If msThroughBottomHere Then
                        MSindex = True
                    ElseIf CAi = CAiLast Then
                        MSindex = True
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).idSubAreaprop < 10 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.msThroughBottom Then
                            y2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).depthprop
                            MSindex = True
                        Else
                            ' A shapeID from 2 to 10 marks a shaped area, which always ends the
                            ' segment at its own far edge.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.shapeID > 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.shapeID < 11 Then
                                y2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).depthprop
                                MSindex = True
                            Else
                                ' A shaped next area also closes the current segment, so the
                                ' shaped area starts a panel of its own.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).cabAreaParameters.shapeID > 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).cabAreaParameters.shapeID < 11 Then
                                    y2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).depthprop
                                    MSindex = True
                                ElseIf zDiffBottomHere <> zDiffBottomAfter Or yDiffFrontHere <> yDiffFrontAfter Or yDiffBackHere <> yDiffBackAfter Then
                                    y2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posYprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).depthprop
                                    msDivideHere = True
                                    MSindex = True
                                End If
                            End If
                        End If
                    End If

                    ' The right-hand extensions below are mutually exclusive, and the left
                    ' extension can be added on top of any of them.
                    If MSindex Then
                        ' The left side extension applies only to the first segment, recognised by
                        ' y1i still being at the first child's posY. For example, side thickness
                        ' 19 and overlap 0 move y1i from 0 to -19.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 2 And y1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAiFirst).posYprop Then
                            y1i = y1i - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelLeft).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 2 And CAi = CAiLast Then
                            y2i = y2i + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelRight).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight
                        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 And msDivideHere Then
                            y2i = y2i + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.divider).partTypeThickness
                        ElseIf zDiffBottomHere < zDiffBottomAfter And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.msThroughBottom Then
                            y2i = y2i + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.divider).partTypeThickness
                        End If
                        ' hi is the panel length along Y; drawPart takes it as the second in-plane
                        ' size, with wi as the first.
                        hi = y2i - y1i
                        ' A segment at least as long as the depth of the area at firstAreaIDLeft
                        ' is drawn with the cabinet-wide overlaps and with zero area ids. Shorter
                        ' segments keep the per-area values and are tied to the closing area.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).depthprop <= hi Then
                            bottomFrontIn = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront
                            bottomBackIn = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomBack
                            ' x1i and wi already carry the last area's per-area offsets. The
                            ' global back overlap is added to the start, and both global overlaps
                            ' are taken off the width on top of those.
                            x1i = x1i + bottomBackIn
                            wi = wi - bottomFrontIn - bottomBackIn
                            ' The panel lies in the XY plane with its Z start at posZ minus the
                            ' bottom panel thickness, so its top face meets the area at posZ.
                            drawPart(x1i, y1i, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posZprop -
                                     globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.bottompanel).partTypeThickness, wi, hi, globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.bottompanel).partTypeThickness,
                                     0, cabConstants.nameBodenUnten, "XY", 0, "f0", 0, 0, 0, 0, 0, 0)
                        Else
                            ' The closing area's offsetBack shortens the width. If offsetBack is
                            ' positive, the width becomes -posX - backX instead, because the two
                            ' cabEndLeftDepthprop terms cancel; for example, posX -600 and backX
                            ' 18 give 582.
                            wi = wi - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.offsetBack
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.offsetBack > 0 Then
                                wi = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posXprop) - backX
                            End If
                            drawPart(x1i, y1i, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posZprop -
                                     globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.bottompanel).partTypeThickness, wi, hi, globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.bottompanel).partTypeThickness,
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).idParentCAprop, cabConstants.nameBodenUnten, "XY", globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                            ' Each area below CAi in the list whose idBottomprop is still empty
                            ' takes the closing area's idBottomprop, so earlier areas, merged ones
                            ' included, refer to the same bottom. Areas that already hold ids are
                            ' left as they are.
                            For k = CAi - 1 To 0 Step -1
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(k).idBottomprop.Count = 0 Then
                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(k).idBottomprop = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).idBottomprop
                                End If
                            Next
                        End If
                        ' Both flags are cleared so the next area starts a fresh break decision.
                        MSindex = False
                        msDivideHere = False

                        ' The next segment starts at the next child's posY. When that next entry
                        ' is an ms and is not the last child, the start skips to the area after it
                        ' instead.
                        If CAi < CAiLast Then
                            y1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).posYprop
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).idSubAreaprop >= 10 And CAi + 1 < CAiLast Then
                                'ms is next
                                y1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 2).posYprop
                            End If
                        End If
                        ' This mirrors the y2i rules. With cabDetailMS 2, the next start moves
                        ' back by the divider thickness unless this area's ms passes through the
                        ' bottom. Otherwise it moves back only when this zDiffBottom exceeds the
                        ' next one's, the opposite comparison to the y2i extension, so the divider
                        ' goes to one side only.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                            If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.msThroughBottom And Not msThroughBottomHere Then
                                y1i = y1i - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.divider).partTypeThickness
                            End If

                        ElseIf zDiffBottomHere > zDiffBottomAfter And Not msThroughBottomHere Then
                            y1i = y1i - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.divider).partTypeThickness

                        End If
                    End If
                Next

                Exit Sub

            Else
                ' Single-area path: a bottom is drawn for cabAreaIn itself only when it has
                ' sub-area 1 and idCI 0 and is not last in its row; any other area gets nothing
                ' here.
                If Not cabAreaIn.lastInRowprop And cabAreaIn.idSubAreaprop = 1 And cabAreaIn.idCI = 0 Then
                    ' Position and size come straight from the area. The cabinet-wide front/back
                    ' overlaps, not the per-area offsets, are applied along Y in the draw call.
                    x1i = cabAreaIn.posXprop - backX
                    wi = cabAreaIn.widthprop
                    y1i = cabAreaIn.posYprop
                    hi = cabAreaIn.depthprop
                    ' Side extensions are skipped for plinth type 1. The left one shifts the start
                    ' and lengthens hi, while the right one only lengthens hi.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 1 Then
                        y1i = y1i - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelLeft).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                        hi = hi + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelLeft).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                    End If
                    If Not cabAreaIn.firstInRowprop And globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 2 _
                   And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 1 Then
                        hi = hi + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelRight).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight
                    End If
                    ' A negative offsetBack lengthens the width by its magnitude; a zero or
                    ' positive value leaves the width unchanged here.
                    If cabAreaIn.cabAreaParameters.offsetBack < 0 Then
                        wi = wi - cabAreaIn.cabAreaParameters.offsetBack
                    End If
                    ' The Y start moves forward by the front overlap, and the length changes by
                    ' back minus front; for example, y1i 0, hi 600, front 2 and back 5 give a
                    ' start of 2 and a length of 603. backX was taken off x1i and is added back to
                    ' the width, so the far X edge stays at posX + width.
                    drawPart(x1i, y1i + bottomFrontIn, cabAreaIn.posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.bottompanel).partTypeThickness, wi + backX, hi - bottomFrontIn + bottomBackIn,
                                 globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.bottompanel).partTypeThickness,
                                 cabAreaIn.idCAprop, cabConstants.nameBodenUnten, "XY", cabAreaIn.idCAprop, "f0", 0, 0, 0, 0, 0, 0)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Draws the plinth under cabAreaIn through drawPlinthLeft, using the rectangular profile in
    ''' ccList. With several shared areas and cabDivideBottom set, one plinth per segment is drawn
    ''' along X with break rules close to the bottom's. Otherwise one plinth is drawn from the
    ''' cabinet's left-end depth and length.
    ''' </summary>
    Public Sub drawcabPlinthLeft(cabAreaIn As cabArea)
        Dim idLevelUpper As Long = cabAreaIn.idLevelprop + 1
        Dim idSubAreaAct As Integer = cabAreaIn.idSubAreaprop
        Dim cabAreasInLevelC As List(Of cabArea) = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Where(Function(i) (i.idLevelprop = idLevelUpper) And (i.idSubAreaprop = idSubAreaAct)).ToList
        Dim CAi As Integer
        Dim x1i As Double
        Dim y1i As Double
        Dim x2i As Double
        Dim y2i As Double
        Dim hi As Double
        Dim wi As Double
        Dim ti As Double
        ' The plinth offsets are only starting values; the loop replaces them with each area's
        ' bottom offsets.
        Dim bottomFrontIn As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront
        Dim bottomBackIn As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack
        Dim zDiffBottomHere As Double
        Dim yDiffFrontHere As Double
        Dim yDiffBackHere As Double
        Dim zDiffBottomAfter As Double
        Dim yDiffFrontAfter As Double
        Dim yDiffBackAfter As Double
        Dim msThroughBottomHere As Boolean
        Dim msDivideHere As Boolean
        Dim MSindex As Boolean
        Dim backX As Double = 0
        Dim ccList As New List(Of vec3DTC)

        ' backX is worked out as for the bottom panel, but without the incision correction or the
        ' deleted-bottom check.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBackLevel >= cabAreaIn.idLevelprop Then
            backX = backX + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.backpanelRear).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack
        End If

        ' These are the four corners of a closed rectangle in the X–Z plane at Y 0. X runs from
        ' cabPlinthOffsetFront to that plus the thickness of partType(11), and Z runs from 0 to
        ' cabPlinthHeight. For example, offset 50, thickness 16 and height 100 give (50,0,0),
        ' (66,0,0), (66,0,100) and (50,0,100).
        ccList.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, 0, 0, ""))
        ccList.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness, 0, 0, ""))
        ccList.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront + globalVars.cabParameterList(globalVars.cabParameterActive).partType(11).partTypeThickness, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, ""))
        ccList.Add(New vec3DTC(globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, 0, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight, ""))

        ' The plinth is segmented only when cabDivideBottom is set, which is the opposite of the
        ' bottom panel's condition.
        If cabAreasInLevelC.Count > 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom Then

            Dim CAiFirst As Long = cabAreasInLevelC.First.idCAprop
            Dim CAiLast As Long = cabAreasInLevelC.Last.idCAprop
            ' Plinth segments advance along X (posXprop and widthprop), whereas the bottom
            ' segments advance along Y.
            x1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAiFirst).posXprop
            msDivideHere = False
            ' This loop includes CAiLast, so the last child always closes and draws the final
            ' segment.
            For CAi = CAiFirst To CAiLast
                MSindex = False
                x2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).widthprop
                bottomFrontIn = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.offsetBottomFront
                bottomBackIn = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.offsetBottomBack
                ' y1i and hi follow the area's bottom front/back offsets; for example, posY 0,
                ' depth 580, front 2 and back 3 give y1i 2 and hi 581.
                y1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posYprop + bottomFrontIn
                hi = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).depthprop - bottomFrontIn + bottomBackIn
                zDiffBottomHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.zDiffBottom
                yDiffFrontHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.yDiffFront
                yDiffBackHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.yDiffBack
                msThroughBottomHere = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.msThroughBottom
                ' For the last child the "after" values keep those of the previous pass, and this
                ' lookahead does not skip ms entries.
                If CAi < CAiLast Then
                    zDiffBottomAfter = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).cabAreaParameters.zDiffBottom
                    yDiffFrontAfter = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).cabAreaParameters.yDiffFront
                    yDiffBackAfter = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).cabAreaParameters.yDiffBack
                End If

                ' Same break order as the bottom, except that a shape is any shapeID above 0. An
                ' ms area (id 10 or more) closes a segment only when its ms passes through the
                ' bottom or it is the last child.
                If msThroughBottomHere Then
                    MSindex = True
                ElseIf CAi = CAiLast Then
                    MSindex = True
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).idSubAreaprop < 10 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.msThroughBottom Then
                        x2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).widthprop
                        MSindex = True
                    Else
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.shapeID > 0 Then
                            x2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).widthprop
                            MSindex = True
                        Else
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).cabAreaParameters.shapeID > 0 Then
                                x2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).widthprop
                                MSindex = True
                            ElseIf zDiffBottomHere <> zDiffBottomAfter Or yDiffFrontHere <> yDiffFrontAfter Or yDiffBackHere <> yDiffBackAfter Then
                                x2i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posXprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).widthprop
                                msDivideHere = True
                                MSindex = True
                                'ms ok, large cabinet have to be devided
                            End If
                        End If
                    End If
                End If
                If MSindex Then
                    ' Side extensions use detail value 1 here, where the bottom uses 2, and are
                    ' suppressed for plinth type 1. The left one applies only while x1i is still
                    ' at the first child's posX.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 1 And x1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAiFirst).posXprop Then
                        x1i = x1i - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelLeft).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                    End If
                    ' Right extension for the last child; otherwise the divider rules match those
                    ' of the bottom panel.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 1 And CAi = CAiLast Then
                        x2i = x2i + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelRight).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 And msDivideHere Then
                        x2i = x2i + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.divider).partTypeThickness
                    ElseIf zDiffBottomHere < zDiffBottomAfter And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.msThroughBottom Then
                        x2i = x2i + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.divider).partTypeThickness
                    End If

                    ' wi is the segment length along X and is passed straight to drawPlinthLeft.
                    wi = x2i - x1i

                    ' The test compares against the width of cabAreaList(0). For longer segments
                    ' y1i is also shifted by the cabinet-wide front overlap, and that shift is the
                    ' only change that reaches the call.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(0).widthprop <= wi Then
                        bottomFrontIn = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront
                        bottomBackIn = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomBack
                        y1i = y1i + bottomFrontIn
                        hi = hi - bottomFrontIn + bottomBackIn
                        ' The Y start moves by the plinth front offset. Z is posZ minus the bottom
                        ' thickness minus the plinth height, so the plinth top meets the underside
                        ' of the bottom panel. The depth is cabParaDepthprop minus both plinth
                        ' offsets; for example, 600 with offsets 50 and 20 gives 530.
                        drawPlinthLeft(ccList, cabConstants.nameSockel, x1i,
                        y1i + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.bottompanel).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                        wi, globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                          globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi))
                    Else
                        hi = hi - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.offsetBack
                        drawPlinthLeft(ccList, cabConstants.nameSockel, x1i,
                        y1i + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.bottompanel).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                        wi, globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
                          globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi))
                    End If

                    MSindex = False
                    msDivideHere = False
                    ' The next segment starts at the next child's posX, skipping an ms entry that
                    ' is not the last child.
                    If CAi < CAiLast Then
                        x1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).posXprop
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 1).idSubAreaprop >= 10 And CAi + 1 < CAiLast Then
                            'ms is next
                            x1i = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi + 2).posXprop
                        End If

                    End If
                    ' With cabDetailMS 2, the start moves back by the divider thickness unless
                    ' this area's ms passes through the bottom. Otherwise it moves back only when
                    ' this zDiffBottom exceeds the next one's; unlike the bottom,
                    ' msThroughBottomHere is not checked on that path.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
                        If Not globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).cabAreaParameters.msThroughBottom Then
                            x1i = x1i - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.divider).partTypeThickness
                        End If
                    Else
                        If zDiffBottomHere > zDiffBottomAfter Then
                            x1i = x1i - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.divider).partTypeThickness
                        End If
                    End If

                End If
            Next
        Else 'mono cabinet
            ' Single plinth: it starts at X 0 and takes its X extent from cabEndLeftDepthprop, so
            ' it does not follow this area's X position.
            x1i = 0
            wi = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftDepthprop
            y1i = cabAreaIn.posYprop
            hi = cabAreaIn.depthprop
            ' Side extensions need detail value 1 and a plinth type other than 1. The left one
            ' moves y1i and therefore the plinth's Y start.
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 1 Then
                y1i = y1i - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelLeft).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
                hi = hi + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelLeft).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
            End If
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1 And globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 1 Then
                hi = hi + globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.SidePanelRight).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight
            End If
            ' CAi is not assigned on this path, so it is still 0, and the Z level and the area
            ' passed come from cabAreaList(0). The Y start is y1i plus cabPlinthOffsetLeft. The X
            ' size is the left-end depth minus the front and back plinth offsets, and the Y size
            ' is cabEndLeftLengthprop plus the front offset.
            drawPlinthLeft(ccList, cabConstants.nameSockel, x1i,
            y1i + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetLeft, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi).posZprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(cabConstants.bottompanel).partTypeThickness - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
            wi - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthOffsetFront, globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight,
            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CAi))
        End If

    End Sub
End Module
