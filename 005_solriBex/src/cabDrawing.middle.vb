' Places the plinth legs under one cabinet area. Each leg is drawn as a square "Sockelfuss" part
' through drawPart, and each is paired with a drawPlinthLegHolesMiddle call that gets the leg
' centre and a position code. All settings come from the shared
' cabParameterList(cabParameterActive) entry, the global startPelraTo flag and the first record in
' globalVars.cabCNCPlinthLegList that matches the configured leg name. The method first computes
' the four edge offsets and the leg diameter. It then decides separately whether the left leg pair
' and the right leg pair belong to this area, draws optional centre legs, and ends with an
' optional plinth trim panel.
Option Explicit On
Imports devDept.Eyeshot
Imports devDept.Geometry
Partial Module cabDrawingMiddle
    ''' <summary>
    ''' Reads neighbouring areas in cabAreaList by index idCAprop-1 and idCAprop+1, so idCAprop is
    ''' used as the list position of this area. The method returns nothing and only adds parts and
    ''' hole records.
    ''' </summary>
    Public Sub drawcabPlinthLegsMiddle(ByVal cabAreaC As cabArea)
        ' Sub-areas numbered 10 or above get no legs. The same threshold later marks the cabinet
        ' as having a bottom with back when the back leg depth is chosen.
        If cabAreaC.idSubAreaprop >= 10 Then ' Abbruch aus Mittel Aufruf
            Exit Sub
        End If
        ' The count check keeps the index from failing on an empty front list. Only the first
        ' front is examined, and a front of type 903 suppresses all legs and the trim.
        If cabAreaC.cabAreaParameters.fronts.Count > 0 Then
            If cabAreaC.cabAreaParameters.fronts(0).typeID = 903 Then
                Exit Sub
            End If
        End If
        ' This start value is always replaced once a matching leg record is found, because the
        ' method returns before then if no record matches.
        Dim legDiameter As Double = 30
        ' Each edge offset is the leg offset plus the plinth offset for that side. For example, a
        ' leg front offset of 50 and a plinth front offset of 20 give 70.
        Dim cabOffsetFront As Double = cabParameterList(cabParameterActive).cabPlinthLegOffsetFront + cabParameterList(cabParameterActive).cabPlinthOffsetFront
        Dim cabOffsetBack As Double = cabParameterList(cabParameterActive).cabPlinthLegOffsetBack + cabParameterList(cabParameterActive).cabPlinthOffsetBack
        Dim cabOffsetLeft As Double = cabParameterList(cabParameterActive).cabPlinthLegOffsetLeft + cabParameterList(cabParameterActive).cabPlinthOffsetLeft
        Dim cabOffsetRight As Double = cabParameterList(cabParameterActive).cabPlinthLegOffsetRight + cabParameterList(cabParameterActive).cabPlinthOffsetRight
        ' A negative combined back offset falls back to the leg offset alone. For example, a leg
        ' back offset of 40 with a plinth back offset of -60 gives -20, which is replaced by 40.
        If cabOffsetBack < 0 Then
            cabOffsetBack = cabParameterList(cabParameterActive).cabPlinthLegOffsetBack
        End If
        ' A negative bottom back overlap pushes the legs further forward by its magnitude. For
        ' example, an overlap of -5 turns a back offset of 40 into 45.
        If cabAreaC.cabAreaParameters.overlapHorizontalBottomBack < 0 Then
            cabOffsetBack = cabOffsetBack - cabAreaC.cabAreaParameters.overlapHorizontalBottomBack
        End If
        ' Plinth type 1 ignores the plinth offsets on the left and right sides.
        If cabParameterList(cabParameterActive).cabPlinthType = 1 Then
            cabOffsetLeft = cabParameterList(cabParameterActive).cabPlinthLegOffsetLeft
            cabOffsetRight = cabParameterList(cabParameterActive).cabPlinthLegOffsetRight
        End If
        ' A negative plinth offset on a side is dropped for that side, leaving only the leg
        ' offset.
        If cabParameterList(cabParameterActive).cabPlinthOffsetRight < 0 Then
            cabOffsetRight = cabParameterList(cabParameterActive).cabPlinthLegOffsetRight
        End If
        If cabParameterList(cabParameterActive).cabPlinthOffsetLeft < 0 Then
            cabOffsetLeft = cabParameterList(cabParameterActive).cabPlinthLegOffsetLeft
        End If
        ' This flag starts as the area's last-in-row flag and can be changed further down. It is
        ' one of the triggers for drawing the right leg pair.
        Dim lastInRowBottom As Boolean = cabAreaC.lastInRowprop
        ' This flag gates the whole left leg block. It is cleared when this area or the first area
        ' of the row must not carry left legs.
        Dim leftLegsAllowed As Boolean = True
        Dim legsUnderVertical As Boolean = cabParameterList(cabParameterActive).cabPlinthLegsUnderVertical
        ' offsetLBottom is the Y start of the legs. Level-1 areas subtract the offsetParts value
        ' of the first area in the list.
        Dim offsetLBottom As Double = cabAreaC.posYprop
        If cabAreaC.idLevelprop = 1 Then
            offsetLBottom = offsetLBottom - cabParameterList(cabParameterActive).cabAreaList(0).cabAreaParameters.offsetParts
        End If
        Dim legPosX As Double, legPosXOrigin As Double
        'cncPlinthleg
        Dim cabPlinthLegString As String = cabParameterList(cabParameterActive).cabPlinthLegName
        ' The leg record is looked up by name, and only the first match is used for the diameter,
        ' the square flag and the holes. With no match the method returns, so neither the legs nor
        ' the trim are drawn.
        Dim cncPlinthLegList As List(Of cncPlinthLeg) = globalVars.cabCNCPlinthLegList.Where(Function(ls) ls.legName = cabPlinthLegString).ToList
        If cncPlinthLegList.Count = 0 Then Exit Sub
        ' Default Sockelfuss-Durchmesser ist 30mm
        If cncPlinthLegList(0).legDiameter > 0 Then
            legDiameter = cncPlinthLegList(0).legDiameter
        Else
            legDiameter = 30
        End If
        ' Square legs are widened by 0.15, so a diameter of 30 becomes 30.15.
        If cncPlinthLegList(0).legSquare = True Then
            legDiameter = legDiameter + 0.15
        End If
        ' Under startPelraTo the offsets are measured to the leg edge, so half the diameter is
        ' added on all four sides. For example, a left offset of 70 with a diameter of 30 becomes
        ' 85.
        If startPelraTo = True Then
            cabOffsetLeft = cabOffsetLeft + legDiameter / 2
            cabOffsetRight = cabOffsetRight + legDiameter / 2
            cabOffsetFront = cabOffsetFront + legDiameter / 2
            cabOffsetBack = cabOffsetBack + legDiameter / 2
            If cabParameterList(cabParameterActive).cabPlinthType = 1 Then ' bei kleinen Podestlage ist die L-Bohrung 140 vorne
                cabOffsetFront = cabOffsetFront + cabParameterList(cabParameterActive).partType(11).partTypeThickness
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 2 Then ' bei bereich Podestlage ist die L-Bohrung 285 vorne
                cabOffsetFront = cabOffsetFront + cabParameterList(cabParameterActive).partType(11).partTypeThickness
            ElseIf cabParameterList(cabParameterActive).cabPlinthType = 0 Then
                cabOffsetLeft = cabOffsetLeft - cabParameterList(cabParameterActive).cabPlinthOffsetLeft
                cabOffsetRight = cabOffsetRight - cabParameterList(cabParameterActive).cabPlinthOffsetRight
                cabOffsetFront = cabOffsetFront - cabParameterList(cabParameterActive).cabPlinthOffsetFront
            End If
        Else
            ' Without startPelraTo, only plinth type 1 moves the side offsets inward by half the
            ' diameter. Front and back offsets stay unchanged.
            If cabParameterList(cabParameterActive).cabPlinthType = 1 Then
                cabOffsetLeft = cabOffsetLeft + legDiameter / 2
                cabOffsetRight = cabOffsetRight + legDiameter / 2
            End If
        End If
        ' legPosX is the leg centre minus half the diameter and is passed to drawPart.
        ' legPosXOrigin is the centre itself and is passed to the hole routine. For example, posX
        ' 100, left offset 85 and diameter 30 give 170 and 185.
        legPosX = cabAreaC.posXprop + cabOffsetLeft - legDiameter / 2
        legPosXOrigin = cabAreaC.posXprop + cabOffsetLeft
        If startPelraTo = True Then
            ' Areas after the first shift the left leg by cabPlinthLegsDistMS. The origin is
            ' recomputed from the shifted legPosX, so it remains the centre.
            If cabAreaC.idCAprop > 1 Then
                legPosX = legPosX + cabParameterList(cabParameterActive).cabPlinthLegsDistMS
                legPosXOrigin = legPosX + legDiameter / 2
            End If
        Else
            ' For areas that are not first in their row, the left leg is measured from the divider
            ' at posX: half the partType(8) thickness back, then cabPlinthLegsDistMS forward. For
            ' example, posX 600, thickness 19, diameter 30 and distance 50 give legPosX 625.5 and
            ' a centre at 640.5.
            If (cabParameterList(cabParameterActive).cabDetailMS = 1 Or cabParameterList(cabParameterActive).cabDivideBottom = False Or cabParameterList(cabParameterActive).cabPlinthType = 4) And cabAreaC.firstInRowprop = False Then
                legPosX = cabAreaC.posXprop - cabParameterList(cabParameterActive).partType(8).partTypeThickness / 2 - legDiameter / 2 + cabParameterList(cabParameterActive).cabPlinthLegsDistMS
                legPosXOrigin = cabAreaC.posXprop - cabParameterList(cabParameterActive).partType(8).partTypeThickness / 2 + cabParameterList(cabParameterActive).cabPlinthLegsDistMS
                ' On level 1, an area counts as separate when it is open, has a non-zero
                ' zDiffBottom, or has bottom type 0 while the bottom or plinth is divided. The
                ' checks below apply this test to the previous area, the next area and this area.
                If cabAreaC.idLevelprop = 1 Then
                    ' If the previous area is separate, this area keeps the ordinary left offset
                    ' instead of the divider-based position.
                    If cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop - 1).cabAreaParameters.openArea Or cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop - 1).cabAreaParameters.zDiffBottom <> 0 _
                            Or (cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop - 1).cabAreaParameters.typeOfBottom = 0 And (cabParameterList(cabParameterActive).cabDivideBottom Or cabParameterList(cabParameterActive).cabDividePlinth)) Then
                        legPosX = cabAreaC.posXprop + cabOffsetLeft - legDiameter / 2
                        legPosXOrigin = cabAreaC.posXprop + cabOffsetLeft
                    Else
                        ' The next area is read only when this area is not last in the row, which
                        ' keeps the idCAprop+1 index inside the row.
                        If cabAreaC.lastInRowprop = False Then
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop + 1).cabAreaParameters.openArea Or cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop + 1).cabAreaParameters.zDiffBottom <> 0 _
                    Or (cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop + 1).cabAreaParameters.typeOfBottom = 0 And (cabParameterList(cabParameterActive).cabDivideBottom Or cabParameterList(cabParameterActive).cabDividePlinth)) Then
                                ' A separate next area makes this area draw its own right legs,
                                ' unless this area is itself separate.
                                lastInRowBottom = True
                                If cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop).cabAreaParameters.openArea Or cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop).cabAreaParameters.zDiffBottom <> 0 _
                                 Or (cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop).cabAreaParameters.typeOfBottom = 0 And (cabParameterList(cabParameterActive).cabDivideBottom Or cabParameterList(cabParameterActive).cabDividePlinth)) Then
                                    lastInRowBottom = False
                                End If
                            Else
                                ' When the next area is not separate but this one has an undivided
                                ' bottom of type 0, the under-vertical setting no longer forces
                                ' left legs.
                                If cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop).cabAreaParameters.typeOfBottom = 0 And (cabParameterList(cabParameterActive).cabDivideBottom Or cabParameterList(cabParameterActive).cabDividePlinth) Then
                                    legsUnderVertical = False
                                End If
                            End If
                        End If
                    End If
                    ' A separate area draws no left legs. This check runs after the previous-area
                    ' branch, whatever that branch decided.
                    If cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop).cabAreaParameters.openArea Or cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop).cabAreaParameters.zDiffBottom <> 0 _
                                 Or (cabParameterList(cabParameterActive).cabAreaList(cabAreaC.idCAprop).cabAreaParameters.typeOfBottom = 0 And (cabParameterList(cabParameterActive).cabDivideBottom Or cabParameterList(cabParameterActive).cabDividePlinth)) Then
                        leftLegsAllowed = False
                    End If
                End If
            End If
        End If
        ' The first area of a row with divider direction 1 and no vertical dividers gets no left
        ' legs.
        If cabAreaC.idCAprop = 1 And cabAreaC.directionDividersprop = 1 And cabAreaC.firstInRowprop = True And cabParameterList(cabParameterActive).cabParaNoVDprop = 0 Then
            leftLegsAllowed = False
        End If
        ' This is the thickness of partType(11) minus 19, so a thickness of 19 adds nothing and 25
        ' moves the front legs and their holes 6 further back.
        Dim offsetLeftMiddle As Double = cabParameterList(cabParameterActive).partType(11).partTypeThickness - 19
        ' Left legs need one of four triggers: detail 2 with a divided bottom, legs under vertical
        ' dividers on left and right, first in row, or legsUnderVertical. leftLegsAllowed must
        ' also be True.
        If ((cabParameterList(cabParameterActive).cabDetailMS = 2 And cabParameterList(cabParameterActive).cabDivideBottom) Or cabParameterList(cabParameterActive).cabPlinthLegsUnderVerticalLR = True Or cabAreaC.firstInRowprop = True Or legsUnderVertical = True) _
            And leftLegsAllowed = True Then
            ' offsetFrontL places the drawn leg, while offsetFrontLStandard places its holes. The
            ' two start equal and differ only when the level-1 end adjustment below moves the leg
            ' alone.
            Dim offsetFrontL As Double = offsetLBottom - cabAreaC.cabAreaParameters.overlapHorizontalBottomFront
            Dim offsetFrontLStandard As Double = offsetLBottom - cabAreaC.cabAreaParameters.overlapHorizontalBottomFront
            ' Plinth type 4 also subtracts the area's front depth difference from both values.
            If cabParameterList(cabParameterActive).cabPlinthType = 4 Then
                offsetFrontL = offsetFrontL - cabAreaC.cabAreaParameters.yDiffFront
                offsetFrontLStandard = offsetFrontLStandard - cabAreaC.cabAreaParameters.yDiffFront
            End If
            ' In the first area, a left end of type 1 with a positive angle depth moves the front
            ' legs back by that depth, and the hole position follows.
            If cabAreaC.idCAprop < 2 And cabParameterList(cabParameterActive).cabEndLeftprop = 1 And cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop > 0 Then
                offsetFrontL = offsetFrontL + cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop
                offsetFrontLStandard = offsetFrontL
            End If
            If cabAreaC.idCAprop < 2 And cabParameterList(cabParameterActive).cabEndRightprop = 1 And cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 Then
                offsetFrontL = offsetFrontL
                offsetFrontLStandard = offsetFrontL
            End If
            ' For a first-in-row level-1 area with a left end type from 1 to 4, the angle depth is
            ' added to the drawn leg only, not to offsetFrontLStandard.
            If cabAreaC.idLevelprop = 1 And cabAreaC.firstInRowprop = True And cabParameterList(cabParameterActive).cabEndLeftprop > 0 And cabParameterList(cabParameterActive).cabEndLeftprop < 5 Then
                offsetFrontL = offsetFrontL + cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop
            End If
            ' Front Y is the area front plus the front offset and offsetLeftMiddle, minus half the
            ' diameter for the part. The holes receive the centre with position code 1.
            If cabParameterList(cabParameterActive).cabPlinthLegsFrontLeft = True Then
                drawPart(legPosX, offsetFrontL + cabOffsetFront + offsetLeftMiddle - legDiameter / 2, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, offsetFrontLStandard + cabOffsetFront + offsetLeftMiddle, legPosXOrigin, 1)
                ' A first-in-row area with a left end type of 5 or 6 gets an extra leg along the
                ' end, placed from the cabinet Y minus the end length.
                If cabAreaC.firstInRowprop = True And (cabParameterList(cabParameterActive).cabEndLeftprop = 5 Or cabParameterList(cabParameterActive).cabEndLeftprop = 6) Then ' oder Leiste + 1cm falls Eckfaktor dort eingetragen
                    ' trimThickness is half the diameter minus the partType(5) thickness. For
                    ' example, 15 minus 19 gives -4, which moves the leg 4 the other way.
                    Dim trimThickness As Double = legDiameter / 2 - cabParameterList(cabParameterActive).partType(5).partTypeThickness
                    drawPart(legPosX, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop + cabOffsetLeft - trimThickness, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                    drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop + cabOffsetLeft + cabParameterList(cabParameterActive).partType(5).partTypeThickness, legPosXOrigin, 8)
                    ' Left ends deeper than 300 get a second end leg. Its X is measured from
                    ' cabPosXprop plus the end depth, minus the front offset. Its holes use
                    ' position code 6.
                    If cabParameterList(cabParameterActive).cabEndLeftDepthprop > 300 Then
                        drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabEndLeftDepthprop - cabOffsetFront - legDiameter / 2, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop + cabOffsetLeft - trimThickness, 0, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                        drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndLeftLengthprop + cabOffsetLeft + cabParameterList(cabParameterActive).partType(5).partTypeThickness, cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabEndLeftDepthprop - cabOffsetFront - 0, 6)
                    End If
                End If
            End If
            ' Each back-left leg scans all areas for a sub-area numbered 10 or above. That result,
            ' together with more than two areas, decides whether the back Y uses the cabinet depth
            ' or the depth of the first area.
            If cabParameterList(cabParameterActive).cabPlinthLegsBackLeft = True Then
                Dim legPosY As Double = 0
                Dim bottomWithBack As Boolean = False
                For Each cabAreaBthis In cabParameterList(cabParameterActive).cabAreaList
                    If cabAreaBthis.idSubAreaprop >= 10 Then
                        bottomWithBack = True
                        Exit For
                    End If
                Next
                ' offsetDepth is the back offset corrected by this area's back and front depth
                ' differences. For example, 55 - 10 + 0 = 45, so with offsetLBottom 0 and depth
                ' 560 the leg centre lies at 515.
                Dim offsetDepth As Double = cabOffsetBack - cabAreaC.cabAreaParameters.yDiffBack + cabAreaC.cabAreaParameters.yDiffFront
                If cabParameterList(cabParameterActive).cabAreaList.Count > 2 And bottomWithBack = True Then
                    drawPart(legPosX, offsetLBottom + cabParameterList(cabParameterActive).cabParaDepthprop - offsetDepth - legDiameter / 2, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                    legPosY = offsetLBottom + cabParameterList(cabParameterActive).cabParaDepthprop - offsetDepth
                Else
                    drawPart(legPosX, offsetLBottom + cabParameterList(cabParameterActive).cabAreaList(0).depthprop - offsetDepth - legDiameter / 2, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                    legPosY = offsetLBottom + cabParameterList(cabParameterActive).cabAreaList(0).depthprop - offsetDepth
                End If
                drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, legPosY, legPosXOrigin, 4)
            End If
            ' A positive cabPlinthLegsCenterFrom smaller than the area width adds one leg at mid
            ' width and at half the depth of the first area, with holes code 4.
            If cabParameterList(cabParameterActive).cabPlinthLegsCenterFrom > 0 And cabParameterList(cabParameterActive).cabPlinthLegsCenterFrom < cabAreaC.widthprop Then
                legPosX = cabAreaC.posXprop + cabAreaC.widthprop / 2 - legDiameter / 2
                ' Areas flagged noVDivider = 1 move the centre leg right by cabPlinthLegsDistMS.
                If cabAreaC.cabAreaParameters.noVDivider = 1 Then
                    legPosX = legPosX + cabParameterList(cabParameterActive).cabPlinthLegsDistMS
                End If
                drawPart(legPosX, offsetLBottom + cabParameterList(cabParameterActive).cabAreaList(0).depthprop / 2 - legDiameter / 2, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, offsetLBottom + cabParameterList(cabParameterActive).cabAreaList(0).depthprop / 2, legPosX + legDiameter / 2, 4)
            ElseIf cabParameterList(cabParameterActive).cabPlinthLegsCenterFrom < 0 And Math.Abs(cabParameterList(cabParameterActive).cabPlinthLegsCenterFrom) < cabAreaC.widthprop And checkVersionOK(202305) Then
                legPosX = cabAreaC.posXprop + cabAreaC.widthprop / 2 - legDiameter / 2
                If cabAreaC.cabAreaParameters.noVDivider = 1 Then
                    legPosX = legPosX + cabParameterList(cabParameterActive).cabPlinthLegsDistMS
                End If
                drawPart(legPosX, offsetFrontL + cabOffsetFront - legDiameter / 2, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, offsetFrontLStandard + cabOffsetFront, legPosX + legDiameter / 2, 1)
                ' The back centre leg uses this area's own depth and the plain back offset, not
                ' offsetDepth.
                drawPart(legPosX, offsetLBottom + cabAreaC.depthprop - cabOffsetBack - legDiameter / 2, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, offsetLBottom + cabAreaC.depthprop - cabOffsetBack, legPosX + legDiameter / 2, 4)
            End If
        End If
        ' The first area of a row with divider direction 1 does not draw right legs through the
        ' last-in-row path.
        If cabAreaC.idCAprop = 1 And cabAreaC.directionDividersprop = 1 And cabAreaC.firstInRowprop = True Then
            lastInRowBottom = False
        End If
        ' Right legs need one of these triggers: detail 2 with a divided bottom on a plinth other
        ' than type 4, legs under vertical dividers on left and right, lastInRowBottom, or the
        ' first area with divider direction 2.
        If (cabParameterList(cabParameterActive).cabDetailMS = 2 And cabParameterList(cabParameterActive).cabDivideBottom And cabParameterList(cabParameterActive).cabPlinthType <> 4) Or cabParameterList(cabParameterActive).cabPlinthLegsUnderVerticalLR = True _
            Or lastInRowBottom = True _
            Or (cabAreaC.idCAprop = 1 And cabAreaC.directionDividersprop = 2) Then
            ' As on the left side, the R value places the leg and the Standard value places its
            ' holes.
            Dim offsetFrontR As Double = offsetLBottom - cabAreaC.cabAreaParameters.overlapHorizontalBottomFront
            Dim offsetFrontRStandard As Double = offsetLBottom - cabAreaC.cabAreaParameters.overlapHorizontalBottomFront
            ' A right end of type 1 with a positive angle depth in the first area moves the right
            ' front legs back by that depth.
            If cabAreaC.idCAprop < 2 And cabParameterList(cabParameterActive).cabEndRightprop = 1 And cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop > 0 Then
                offsetFrontR = offsetFrontR + cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop
                offsetFrontRStandard = offsetFrontR
            End If
            ' A left angled end scales its angle depth by cabOffsetRight over the angle width. For
            ' example, depth 100, width 400 and right offset 80 move the leg back 20.
            If cabAreaC.idCAprop < 2 And cabParameterList(cabParameterActive).cabEndLeftprop = 1 And cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop > 0 Then
                offsetFrontR = offsetFrontR + cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop / cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop * cabOffsetRight
                offsetFrontRStandard = offsetFrontR
            End If
            ' With startPelraTo and no right end, level 1 areas that are not last move the right leg
            ' inward by the middle-section distance.
            If startPelraTo = True And cabParameterList(cabParameterActive).cabEndRightprop = 0 Then
                If cabAreaC.idLevelprop = 1 And cabAreaC.lastInRowprop = False Then
                    cabOffsetRight = cabOffsetRight + cabParameterList(cabParameterActive).cabPlinthLegsDistMS
                End If
            Else
                ' Level-1 areas that are not last, with detail 1 or an undivided bottom and at
                ' least one vertical divider, replace the right offset. The new value is
                ' cabPlinthLegsDistMS minus half the partType(8) thickness, for example 50 - 9.5 =
                ' 40.5.
                If cabAreaC.idLevelprop = 1 And cabAreaC.lastInRowprop = False And (cabParameterList(cabParameterActive).cabDetailMS = 1 Or cabParameterList(cabParameterActive).cabDivideBottom = False) _
                    And cabParameterList(cabParameterActive).cabParaNoVDprop > 0 And cabAreaC.lastInRowprop = False Then
                    cabOffsetRight = cabParameterList(cabParameterActive).cabPlinthLegsDistMS - cabParameterList(cabParameterActive).partType(8).partTypeThickness / 2
                ElseIf cabAreaC.idLevelprop = 1 And cabAreaC.lastInRowprop = False And (cabParameterList(cabParameterActive).cabDetailMS = 2 And cabParameterList(cabParameterActive).cabDivideBottom) _
                    And cabParameterList(cabParameterActive).cabParaNoVDprop > 0 And cabAreaC.lastInRowprop = False Then
                    cabOffsetRight = cabOffsetRight
                ElseIf cabAreaC.idLevelprop = 1 And cabAreaC.lastInRowprop = True And cabParameterList(cabParameterActive).cabParaNoHDprop = 0 And cabParameterList(cabParameterActive).cabEndRightprop > 0 And cabParameterList(cabParameterActive).cabEndRightprop < 5 Then
                    offsetFrontR = offsetFrontR + cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop
                End If
            End If
            ' Right legs are drawn only if the area has bottoms, the inside gap exceeds 57, or
            ' startPelraTo is set.
            If cabParameterList(cabParameterActive).cabPlinthLegsFrontRight = True And (cabAreaC.idBottomprop.Count > 0 Or cabParameterList(cabParameterActive).cabGapInsideprop > 57 Or startPelraTo = True) Then
                ' Right X is the area's right edge minus the right offset minus half the diameter.
                ' For example, 600 + 600 - 85 - 15 gives 1100, and the holes get the centre at
                ' 1115 with code 2.
                drawPart(cabAreaC.posXprop + cabAreaC.widthprop - cabOffsetRight - legDiameter / 2, offsetFrontR + cabOffsetFront + offsetLeftMiddle - legDiameter / 2, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, offsetFrontRStandard + cabOffsetFront + offsetLeftMiddle, cabAreaC.posXprop + cabAreaC.widthprop - cabOffsetRight, 2)
                ' For the last area with a right end of type 5 or 6, two legs are placed along the
                ' end at the cabinet Y minus the end length. Both use hole code 5.
                If cabAreaC.lastInRowprop = True And (cabParameterList(cabParameterActive).cabEndRightprop = 5 Or cabParameterList(cabParameterActive).cabEndRightprop = 6) Then ' oder Leiste + 1cm falls Eckfaktor dort eingetragen
                    Dim cabOffsetRightOriginTrim As Double = cabOffsetRight
                    ' Right trim type 2 adds cabTrimRightHeight to the Y offset of both end legs
                    ' and their holes.
                    If cabParameterList(cabParameterActive).cabTrimRightType = 2 Then
                        cabOffsetRightOriginTrim = cabOffsetRightOriginTrim + cabParameterList(cabParameterActive).cabTrimRightHeight
                    End If
                    ' The first end leg is also pulled left by cabOffsetBack. The second end leg
                    ' is measured from the right edge minus cabEndRightDepthprop plus the front
                    ' offset.
                    drawPart(cabAreaC.posXprop + cabAreaC.widthprop - cabOffsetRight - legDiameter / 2 - cabOffsetBack, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + cabOffsetRight + cabOffsetRightOriginTrim, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                    drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + cabOffsetRight + cabOffsetRightOriginTrim + cabParameterList(cabParameterActive).partType(5).partTypeThickness, cabAreaC.posXprop + cabAreaC.widthprop - cabOffsetRight - cabOffsetBack, 5)
                    drawPart(cabAreaC.posXprop + cabAreaC.widthprop - cabParameterList(cabParameterActive).cabEndRightDepthprop + cabOffsetFront, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + cabOffsetRight + cabOffsetRightOriginTrim, 0, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                    ' The hole X of the second end leg adds the partType(5) thickness and
                    ' cabCornerDistanceBack to the drawn leg position.
                    drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPosYprop - cabParameterList(cabParameterActive).cabEndRightLengthprop + cabOffsetRight + cabOffsetRightOriginTrim + cabParameterList(cabParameterActive).partType(5).partTypeThickness, cabAreaC.posXprop + cabAreaC.widthprop - cabParameterList(cabParameterActive).cabEndRightDepthprop + cabOffsetFront + cabParameterList(cabParameterActive).partType(5).partTypeThickness + cabParameterList(cabParameterActive).cabCornerDistanceBack, 5)
                End If
            End If
            ' The back-right leg mirrors the back-left depth choice, with X taken from the right
            ' edge and hole code 3.
            If cabParameterList(cabParameterActive).cabPlinthLegsBackRight = True And (cabAreaC.idBottomprop.Count > 0 Or cabParameterList(cabParameterActive).cabGapInsideprop > 57 Or startPelraTo = True) Then
                Dim legPosY As Double = 0
                Dim bottomWithBack As Boolean = False
                For Each cabAreaBthis In cabParameterList(cabParameterActive).cabAreaList
                    If cabAreaBthis.idSubAreaprop >= 10 Then
                        bottomWithBack = True
                        Exit For
                    End If
                Next
                Dim offsetDepth As Double = cabOffsetBack - cabAreaC.cabAreaParameters.yDiffBack + cabAreaC.cabAreaParameters.yDiffFront
                If cabParameterList(cabParameterActive).cabAreaList.Count > 2 And bottomWithBack = True Then
                    drawPart(cabAreaC.posXprop + cabAreaC.widthprop - cabOffsetRight - legDiameter / 2, offsetLBottom + cabParameterList(cabParameterActive).cabParaDepthprop - offsetDepth - legDiameter / 2, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                    legPosY = offsetLBottom + cabParameterList(cabParameterActive).cabParaDepthprop - offsetDepth
                Else
                    drawPart(cabAreaC.posXprop + cabAreaC.widthprop - cabOffsetRight - legDiameter / 2, offsetLBottom + cabParameterList(cabParameterActive).cabAreaList(0).depthprop - offsetDepth - legDiameter / 2, cabParameterList(cabParameterActive).cabPosZprop, legDiameter, legDiameter, cabParameterList(cabParameterActive).cabPlinthHeight, cabAreaC.idCAprop, "Sockelfuss", "XY", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
                    legPosY = offsetLBottom + cabParameterList(cabParameterActive).cabAreaList(0).depthprop - offsetDepth
                End If
                drawPlinthLegHolesMiddle(cabAreaC, cncPlinthLegList(0), cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, cabParameterList(cabParameterActive).cabPlinthHeight, legPosY, cabAreaC.posXprop + cabAreaC.widthprop - cabOffsetRight, 3)
            End If
        End If
        ' The trim panel thickness comes from partType(47).
        Dim legTrimThickness As Double = cabParameterList(cabParameterActive).partType(47).partTypeThickness
        ' Solabdeckung Sockel mittig
        If cabParameterList(cabParameterActive).cabPlinthLegsTrim = True And (cabAreaC.idLevelprop = 0 Or (cabParameterList(cabParameterActive).cabParaNoVDprop > 0 And cabAreaC.cabAreaParameters.areaIDString = "1_1") _
            Or (cabParameterList(cabParameterActive).cabParaNoHDprop > 0 And cabAreaC.cabAreaParameters.areaIDString = "1_1")) _
            And cabParameterList(cabParameterActive).cabPlinthType = 0 Then
            ' The trim spans the whole cabinet width less the left and right plinth offsets. The
            ' block is entered only for plinth type 0, on level 0 or on the area "1_1" of a
            ' divided cabinet.
            Dim cabOffsetLeftMD As Double = cabParameterList(cabParameterActive).cabPlinthOffsetLeft
            Dim cabOffsetRightMD As Double = cabParameterList(cabParameterActive).cabPlinthOffsetRight
            ' offsetLMD3 is the trim thickness minus the partType(11) thickness. It is used only
            ' on the BlendeLikeSockel path.
            Dim offsetLMD3 As Double = legTrimThickness - cabParameterList(cabParameterActive).partType(11).partTypeThickness
            ' Under startPelraTo the trim reaches both cabinet sides because the side offsets are
            ' zeroed.
            If startPelraTo = True AndAlso cabParameterList(cabParameterActive).cabPlinthType = 0 Then
                cabOffsetLeftMD = 0
                cabOffsetRightMD = 0
            End If
            ' A left bottom detail of 1 with an overlap above 10 shortens the trim on that side by
            ' the partType(5) thickness, and the right side below works the same way.
            If cabParameterList(cabParameterActive).cabPlinthType = 1 Or (cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 1 And cabParameterList(cabParameterActive).cabOverlapBottomLeft > 10) Then
                cabOffsetLeftMD = cabOffsetLeftMD + cabParameterList(cabParameterActive).partType(5).partTypeThickness
            End If
            If cabParameterList(cabParameterActive).cabPlinthType = 1 Or (cabParameterList(cabParameterActive).cabDetailBottomRightprop = 1 And cabParameterList(cabParameterActive).cabOverlapBottomRight > 10) Then
                cabOffsetRightMD = cabOffsetRightMD + cabParameterList(cabParameterActive).partType(5).partTypeThickness
            End If
            ' baseDist lifts the trim and shortens it by cabPlinthDistBottom. For example, a
            ' plinth height of 100 with a distance of 10 gives a trim from Z 10 that is 90 high.
            Dim baseDist As Double = 0
            If cabParameterList(cabParameterActive).cabPlinthType = 0 Then baseDist = cabParameterList(cabParameterActive).cabPlinthDistBottom
            ' When INI.Lesen returns "1" for BlendeLikeSockel, the trim Y follows the plinth front
            ' offset. Otherwise it sits just in front of the legs, at the front offset minus half
            ' the diameter minus the trim thickness.
            If INI.Lesen("Design", "BlendeLikeSockel", iniTelteDex) = "1" Then
                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabOffsetLeftMD, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabParameterList(cabParameterActive).cabPlinthOffsetFront - offsetLMD3, 0 + baseDist, cabParameterList(cabParameterActive).cabParaWidthprop - cabOffsetLeftMD - cabOffsetRightMD, legTrimThickness, cabParameterList(cabParameterActive).cabPlinthHeight - baseDist, cabAreaC.idCAprop, nameBlendeUnten, "XZ", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
            Else
                drawPart(cabParameterList(cabParameterActive).cabPosXprop + cabOffsetLeftMD, cabParameterList(cabParameterActive).cabPosYprop - cabDepth + cabOffsetFront - legDiameter / 2 - legTrimThickness, 0 + baseDist, cabParameterList(cabParameterActive).cabParaWidthprop - cabOffsetLeftMD - cabOffsetRightMD, legTrimThickness, cabParameterList(cabParameterActive).cabPlinthHeight - baseDist, cabAreaC.idCAprop, nameBlendeUnten, "XZ", cabAreaC.idCAprop, 0, 0, 0, 0, 0, 0, 0)
            End If
        End If
    End Sub
End Module
