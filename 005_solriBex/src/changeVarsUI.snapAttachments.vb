' Writes snap-attachment index pairs into entries of globalVars.cabParameterList and trims
' connection areas to the part outlines they actually meet. Each public setter takes the cab index
' first and does nothing when that index is past the end of the list. The remaining arguments are
' stored at slots 0 and 1 of the chosen pair, or as a single value for the width-right snap.
' Setting a left snap with both values non-negative also makes the cab take the wall, position
' angle and Z angle of the cab it attaches to. Setting any of the four top snap areas clears the
' left snap and the other three areas. checkSizeOfConnArea narrows a connection area's PSY/PEY
' span and length to the range of matching outline vertices of its first part, mapped onto the
' cab's own axis for Z angles 0, 90 and 270.
Imports Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Partial Public Module changeVarsUI

    ''' <summary>
    ''' Stores the left-snap pair on cab valVar1 and, when both values are non-negative, copies
    ''' placement from cab valVar2. In that case valVar2 is used directly as an index into
    ''' cabParameterList, so it has to name an existing cab. Passing -1 in either argument records
    ''' the pair and may seed the wall polygon, but copies nothing.
    ''' </summary>
    Public Sub cabParameterList_cabIDAttachedToSnapLeft(ByVal valVar1 As Integer, valVar2 As Integer, valVar3 As Integer)
        If valVar1 <= globalVars.cabParameterList.Count - 1 Then

            If valVar2 = -1 Then
                valVar2 = valVar2
            End If

            ' The pair is written before any copying, so it is stored even when both copy branches
            ' below are skipped.
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(0) = valVar2
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(1) = valVar3


            ' A missing wall polygon is seeded with a single origin point. Count is then 1, so a
            ' call that seeds it always takes the shorter ElseIf branch below, never the one that
            ' also copies the wall origin.
            If globalVars.cabWallPolygon Is Nothing Then globalVars.cabWallPolygon = New List(Of vec3DTC) From {
                New vec3DTC(0, 0, 0, "")
            }
            ' The full copy, including the wall origin, needs at least two wall polygon points.
            ' With fewer points, the ElseIf branch copies only the position angle, wall and Z
            ' angle.
            If valVar2 >= 0 And valVar3 >= 0 And globalVars.cabWallPolygon.Count >= 2 Then
                ' The target origin is created before its fields are written. x, y and
                ' edgePosition are copied when the neighbour has an origin, but z is not.
                If globalVars.cabParameterList.Item(valVar1).cabWallOrigin Is Nothing Then globalVars.cabParameterList.Item(valVar1).cabWallOrigin = New vec3DTC(0, 0, 0, "")

                ' Position angle, wall and Z angle are overwritten with the neighbour's values, so
                ' both cabs share a wall and a rotation afterwards.
                globalVars.cabParameterList.Item(valVar1).cabPosAngle = globalVars.cabParameterList.Item(valVar2).cabPosAngle
                globalVars.cabParameterList.Item(valVar1).cabWall = globalVars.cabParameterList.Item(valVar2).cabWall
                globalVars.cabParameterList.Item(valVar1).cabAngleZprop = globalVars.cabParameterList.Item(valVar2).cabAngleZprop
                ' When the neighbour has no origin, the own origin keeps the values it already
                ' had, or zeros if it was just created above.
                If globalVars.cabParameterList.Item(valVar2).cabWallOrigin IsNot Nothing Then
                    globalVars.cabParameterList.Item(valVar1).cabWallOrigin.x = globalVars.cabParameterList.Item(valVar2).cabWallOrigin.x
                    globalVars.cabParameterList.Item(valVar1).cabWallOrigin.y = globalVars.cabParameterList.Item(valVar2).cabWallOrigin.y
                    globalVars.cabParameterList.Item(valVar1).cabWallOrigin.edgePosition = globalVars.cabParameterList.Item(valVar2).cabWallOrigin.edgePosition
                End If

            ElseIf valVar2 >= 0 And valVar3 >= 0 Then

                ' These are the same three fields as in the branch above. No origin values are
                ' touched here.
                globalVars.cabParameterList.Item(valVar1).cabPosAngle = globalVars.cabParameterList.Item(valVar2).cabPosAngle
                globalVars.cabParameterList.Item(valVar1).cabWall = globalVars.cabParameterList.Item(valVar2).cabWall
                globalVars.cabParameterList.Item(valVar1).cabAngleZprop = globalVars.cabParameterList.Item(valVar2).cabAngleZprop

            End If

        End If

    End Sub
    ''' <summary>
    ''' Only records the right-snap pair. Unlike the left snap, it copies no placement and clears no
    ''' other attachment.
    ''' </summary>
    Public Sub cabParameterList_cabIDAttachedToSnapRight(ByVal valVar1 As Integer, valVar2 As Integer, valVar3 As Integer)
        If valVar1 <= globalVars.cabParameterList.Count - 1 Then
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapRight(0) = valVar2
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapRight(1) = valVar3
        End If
    End Sub
    ''' <summary>
    ''' The four top snap areas and the left snap are kept mutually exclusive: setting this area
    ''' writes -1 into both slots of the left snap and of the other three areas. The right snap, the
    ''' width snaps and the general snap area are left as they are.
    ''' </summary>
    Public Sub cabParameterList_cabIDAttachedToSnapAreaLeftTopFront(ByVal valVar1 As Integer, valVar2 As Integer, valVar3 As Integer)
        If valVar1 <= globalVars.cabParameterList.Count - 1 Then
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopFront(0) = valVar2
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopFront(1) = valVar3
            ' Clearing is done by direct writes, not through
            ' cabParameterList_cabIDAttachedToSnapLeft, so no wall, angle or origin values are
            ' copied or reset.
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopFront(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopFront(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopBack(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopBack(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopBack(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopBack(1) = -1
        End If
    End Sub
    ''' <summary>
    ''' Follows the same pattern as the left-top-front setter: it stores this pair and resets the
    ''' left snap and the other three top areas to -1.
    ''' </summary>
    Public Sub cabParameterList_cabIDAttachedToSnapAreaLeftTopBack(ByVal valVar1 As Integer, valVar2 As Integer, valVar3 As Integer)
        If valVar1 <= globalVars.cabParameterList.Count - 1 Then
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopBack(0) = valVar2
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopBack(1) = valVar3
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopFront(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopFront(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopBack(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopBack(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopFront(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopFront(1) = -1
        End If
    End Sub
    ''' <summary>
    ''' Stores the right-top-front pair and resets the left snap and the other three top areas to
    ''' -1. The right snap is not cleared.
    ''' </summary>
    Public Sub cabParameterList_cabIDAttachedToSnapAreaRightTopFront(ByVal valVar1 As Integer, valVar2 As Integer, valVar3 As Integer)
        If valVar1 <= globalVars.cabParameterList.Count - 1 Then
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopFront(0) = valVar2
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopFront(1) = valVar3
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopBack(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopBack(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopBack(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopBack(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopFront(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopFront(1) = -1
        End If
    End Sub
    ''' <summary>
    ''' Stores the right-top-back pair and resets the left snap and the other three top areas to -1,
    ''' leaving the right and width snaps untouched.
    ''' </summary>
    Public Sub cabParameterList_cabIDAttachedToSnapAreaRightTopBack(ByVal valVar1 As Integer, valVar2 As Integer, valVar3 As Integer)
        If valVar1 <= globalVars.cabParameterList.Count - 1 Then
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopBack(0) = valVar2
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopBack(1) = valVar3
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapLeft(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopFront(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaRightTopFront(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopBack(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopBack(1) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopFront(0) = -1
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaLeftTopFront(1) = -1
        End If
    End Sub
    ''' <summary>
    ''' The width-right snap holds one index rather than a pair, so only valVar2 is stored.
    ''' </summary>
    Public Sub cabParameterList_cabIDAttachedToSnapWidthRight(ByVal valVar1 As Integer, valVar2 As Integer)
        If valVar1 <= globalVars.cabParameterList.Count - 1 Then
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapWidthRight = valVar2
        End If
    End Sub
    ''' <summary>
    ''' Stores the pair only; no other attachment is cleared.
    ''' </summary>
    Public Sub cabParameterList_cabIDAttachedToSnapAreaWidthRight(ByVal valVar1 As Integer, valVar2 As Integer, valVar3 As Integer)
        If valVar1 <= globalVars.cabParameterList.Count - 1 Then
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaWidthRight(0) = valVar2
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapAreaWidthRight(1) = valVar3
        End If
    End Sub
    ''' <summary>
    ''' Stores the general snap-area pair without clearing any of the four top areas set by the
    ''' setters above.
    ''' </summary>
    Public Sub cabParameterList_cabIDAttachedToSnapArea(ByVal valVar1 As Integer, valVar2 As Integer, valVar3 As Integer)
        If valVar1 <= globalVars.cabParameterList.Count - 1 Then
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapArea(0) = valVar2
            globalVars.cabParameterList.Item(valVar1).cabIDAttachedToSnapArea(1) = valVar3
        End If
    End Sub

    ''' <summary>
    ''' Narrows valVar's start PSY, end PEY and length so the area covers only where the first
    ''' part's outline meets the joint. All three are written as fields of valVar. At most one of
    ''' the two scan blocks can run per call, because one needs the first part in "YZ" and the other
    ''' needs it in "XY".
    ''' </summary>
    Private Sub checkSizeOfConnArea(cabParameterActiveIN As Integer, valVar As connectionAreas)
        ' 9999 and -9999 act as empty markers. A vertex scan that matches nothing leaves ValYmin
        ' at 9999, and the later check on that value then skips every write.
        Dim ValYmin As Double = 9999
        Dim ValYmax As Double = -9999
        'TOP and Bottom
        If valVar.connectionAreaPartID1 >= 0 And valVar.connectionAreaPartID2 >= 0 Then
            ' Both part IDs must be non-negative and the first part must not be the cover part;
            ' otherwise the area keeps its current span.
            If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName <> cabConstants.nameCoverUp Then
                'First Part is Bottom and second part is the side
                If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partOrientation = "YZ" And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partOrientation = "XY" Then
                    Dim zValueToCheck As Double
                    ' Matching uses the area's end Z, PEZ, so only outline vertices lying within
                    ' 0.1 of that Z plane count.
                    zValueToCheck = valVar.connectionAreaPEZ

                    ' The Z angle decides which vertex coordinate is read along the span: y at 0,
                    ' negated x at 270, and x minus roomWidth at 90. Any other angle collects
                    ' nothing, so the area is left unchanged.
                    If globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 Then
                        For Each vPos In globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partPolygonBottom
                            If Math.Abs(vPos.z - zValueToCheck) < 0.1 Then
                                If vPos.y < ValYmin Then
                                    ValYmin = vPos.y
                                End If
                                If vPos.y > ValYmax Then
                                    ValYmax = vPos.y
                                End If
                            End If
                        Next
                    ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 270 Then
                        For Each vPos In globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partPolygonBottom
                            If Math.Abs(vPos.z - zValueToCheck) < 0.1 Then
                                ' At 270 the span runs along negative x. For example, vertices at
                                ' x = -120 and x = -680 give a range from 120 to 680.
                                If vPos.x * -1 < ValYmin Then
                                    ValYmin = vPos.x * -1
                                End If
                                If vPos.x * -1 > ValYmax Then
                                    ValYmax = vPos.x * -1
                                End If
                            End If
                        Next
                    ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 Then
                        For Each vPos In globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partPolygonBottom
                            If Math.Abs(vPos.z - zValueToCheck) < 0.1 Then
                                ' At 90 the value is x measured back from roomWidth. With
                                ' roomWidth 4000, a vertex at x = 3400 gives -600.
                                If (-1 * (cabDimensions.roomWidth - vPos.x)) < ValYmin Then
                                    ValYmin = (-1 * (cabDimensions.roomWidth - vPos.x))
                                End If
                                If (-1 * (cabDimensions.roomWidth - vPos.x)) > ValYmax Then
                                    ValYmax = (-1 * (cabDimensions.roomWidth - vPos.x))
                                End If
                            End If
                        Next
                    End If

                    ' Runs only when at least one vertex matched, judged by ValYmin having left
                    ' its 9999 marker.
                    If Not ValYmin = 9999 And Not ValYmin = -9999 Then
                        ' The vertex range is clamped against the area's existing span through
                        ' cabMath.maxWert and cabMath.minWert before it replaces PSY and PEY.
                        ValYmin = cabMath.maxWert(ValYmin, valVar.connectionAreaPSY)
                        ValYmax = cabMath.minWert(ValYmax, valVar.connectionAreaPEY)
                        valVar.connectionAreaPSY = ValYmin
                        valVar.connectionAreaPEY = ValYmax
                        ' Unlike the second block, this one writes the clamped span and its length
                        ' without first checking that the length is positive.
                        valVar.connectionAreaLength = ValYmax - ValYmin
                    End If

                End If
                ' The second block is skipped in two cases: the second part is the left side and
                ' the active cab has a left side outline of more than one point, or the same holds
                ' for the right side. These counts come from the cab at
                ' globalVars.cabParameterActive, not from cabParameterActiveIN.
                If Not (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = cabConstants.nameSeiteLinks And
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabSideLeftPolygon.Count > 1) AndAlso Not _
                    (globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = cabConstants.nameSeiteRechts And
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabSideRightPolygon.Count > 1) Then

                    ' Here the first part lies in XY and the second in YZ, the reverse of the
                    ' first block. Vertices are therefore matched against a face position of the
                    ' second part rather than a Z value.
                    If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partOrientation = "XY" And globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partOrientation = "YZ" Then
                        Dim xValueToCheck As Double
                        If globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 0 Then
                            ' At angle 0 the face defaults to the second part's start X. It moves
                            ' to the far face, posXprop plus lengthXprop, when the part is the
                            ' left side or starts before the first part. Example: a second part at
                            ' X 0 with length 19 and a first part at X 19 give xValueToCheck 19.
                            xValueToCheck = globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posXprop
                            If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).partName = cabConstants.nameSeiteLinks Then
                                xValueToCheck = globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posXprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).lengthXprop
                            End If
                            If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posXprop < globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posXprop Then
                                xValueToCheck = globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posXprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).lengthXprop
                            End If

                            ' The bottom part is matched on its top outline; every other first
                            ' part is matched on its bottom outline.
                            If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = cabConstants.nameBodenUnten Then
                                For Each vPos In globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partPolygonTop
                                    If Math.Abs(vPos.x - xValueToCheck) < 0.1 Then
                                        If vPos.y < ValYmin Then
                                            ValYmin = vPos.y
                                        End If
                                        If vPos.y > ValYmax Then
                                            ValYmax = vPos.y
                                        End If
                                    End If
                                Next
                            Else
                                For Each vPos In globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partPolygonBottom
                                    If Math.Abs(vPos.x - xValueToCheck) < 0.1 Then
                                        If vPos.y < ValYmin Then
                                            ValYmin = vPos.y
                                        End If
                                        If vPos.y > ValYmax Then
                                            ValYmax = vPos.y
                                        End If
                                    End If
                                Next
                            End If

                        ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 270 And Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = cabConstants.nameFachBoden And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).rotateYprop <> 0 Then
                            ' At 270 only non-shelf first parts whose rotateYprop equals 0 reach
                            ' here, and that rotation is read from the cab at
                            ' globalVars.cabParameterActive. The face is the second part's start
                            ' Y, or its far face at posYprop plus lengthYprop when it starts
                            ' before the first part.
                            Dim yValueToCheck As Double = globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posYprop
                            If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posYprop < globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop Then
                                yValueToCheck = globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posYprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).lengthYprop
                            End If

                            ' Vertices on that Y face contribute negated x, matching the 270
                            ' mapping of the first block.
                            For Each vPos In globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partPolygonBottom
                                If Math.Abs(vPos.y - yValueToCheck) < 0.1 Then
                                    If vPos.x * -1 < ValYmin Then
                                        ValYmin = vPos.x * -1
                                    End If
                                    If vPos.x * -1 > ValYmax Then
                                        ValYmax = vPos.x * -1
                                    End If
                                End If
                            Next
                        ElseIf globalVars.cabParameterList(cabParameterActiveIN).cabAngleZprop = 90 And Not globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partName = cabConstants.nameFachBoden And Not globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(valVar.connectionAreaPartID1).rotateYprop <> 0 Then
                            ' At 90 the choice is mirrored: the far face, posYprop plus
                            ' lengthYprop, is the default, and the start Y is used when the second
                            ' part starts after the first. Example: a second part at Y 600 with
                            ' length 19 and a first part at Y 0 give yValueToCheck 600.
                            Dim yValueToCheck As Double = globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posYprop + globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).lengthYprop
                            If globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posYprop > globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).posYprop Then
                                yValueToCheck = globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID2).posYprop
                            End If
                            For Each vPos In globalVars.cabParameterList(cabParameterActiveIN).cabPartList(valVar.connectionAreaPartID1).partPolygonBottom
                                If Math.Abs(vPos.y - yValueToCheck) < 0.1 Then
                                    ' Vertices on that face contribute x minus roomWidth, as in
                                    ' the 90 case of the first block.
                                    If (-1 * (cabDimensions.roomWidth - vPos.x)) < ValYmin Then
                                        ValYmin = (-1 * (cabDimensions.roomWidth - vPos.x))
                                    End If
                                    If (-1 * (cabDimensions.roomWidth - vPos.x)) > ValYmax Then
                                        ValYmax = (-1 * (cabDimensions.roomWidth - vPos.x))
                                    End If
                                End If
                            Next
                        End If

                        ' Skips every write when no vertex matched, so an area with no matching
                        ' outline keeps its old span.
                        If Not ValYmin = 9999 And Not ValYmin = -9999 Then
                            ValYmin = cabMath.maxWert(ValYmin, valVar.connectionAreaPSY)
                            ValYmax = cabMath.minWert(ValYmax, valVar.connectionAreaPEY)
                            ' A clamped span with no positive length is discarded, leaving PSY,
                            ' PEY and length as they were.
                            If ValYmax - ValYmin > 0 Then
                                valVar.connectionAreaPSY = ValYmin
                                valVar.connectionAreaPEY = ValYmax
                                valVar.connectionAreaLength = ValYmax - ValYmin
                            End If
                        End If

                    End If
                End If
            End If
        End If
    End Sub

End Module
