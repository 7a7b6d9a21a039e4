' Builds the blind-connection areas for one part (part1) against the neighbour parts recorded on
' its parent area: the bottom, left and right lists, then the top list. For each neighbour it
' loads the neighbour's box and passes it through rotatePartBackToWallMiddle. It then tests which
' face of part1 touches the neighbour, within 1 unit. A touching face leads to a connectionAreas
' entry added through changeVarsUI.cabParameterList_cabConnectionAreas_Add, followed at once by
' rotateConnectionAreaToWall on the last list index. Whether an area is created, its angle and its
' panelToWall flag depend on the panel name, the active cabinet's Z angle, the area's noConnectors
' flag and the cabConnectionBlind text.
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports System.Drawing.Drawing2D
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Labels
Imports devDept.Graphics
Imports solriBex.cabMain
Imports devDept.Serialization

Partial Module cabDrawing

    ''' <summary>
    ''' part1XS..part1ZE is part1's box in the same frame as the rotated neighbour bounds. part1XS
    ''' is reassigned inside the left loop, so later iterations and the right and top loops see that
    ''' narrowed value. Each ElseIf chain below handles at most one face per neighbour, so a
    ''' neighbour touching two faces gets only the first matching area.
    ''' </summary>
    Private Sub calcConnectorAreasBlind(ByVal cabPart As cabParts, ByVal panelNameUsed As String, ByVal partID1 As Integer, ByVal part1XS As Double, ByVal part1XE As Double, ByVal part1YS As Double, ByVal part1YE As Double, ByVal part1ZS As Double, ByVal part1ZE As Double, ByVal areaMinX As Double, ByVal areaMaxX As Double, ByVal areaMinY As Double, ByVal areaMaxY As Double, ByVal areaMinZ As Double, ByVal areaMaxZ As Double)
        'calculate if part is connectedToWall5
        Dim panelToWall As Boolean = False
        ' Reloaded from the neighbour's posX/Y/Z plus its lengths at the top of every loop
        ' iteration, so nothing carries over between neighbours except what the code reassigns
        ' itself.
        Dim part2XS As Double
        Dim part2XE As Double
        Dim part2YS As Double
        Dim part2YE As Double
        Dim part2ZS As Double
        Dim part2ZE As Double

        ' Reset before each rotatePartBackToWallMiddle call: 90 for bottom, left and right
        ' neighbours, 180 for top ones. Each face branch then overrides it as needed.
        Dim connectionAngle As Double
        ' Starts as the nominal thickness of part1's part type. It is the default gapWidth
        ' whenever a branch does not set its own.
        Dim connectionThickness As Double = cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness
        Dim gapWidth As Double
        Dim connectorID As Integer
        Dim connectorPosX1 As Double
        Dim connectorPosX2 As Double
        ' Only at Z angle 0 is the measured Y extent preferred. For example, a type thickness of
        ' 19 and a Y extent of 16 differ by 3, which is more than 0.01, so 16 is used.
        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
            If Math.Abs(part1YE - part1YS - connectionThickness) > 0.01 Then
                connectionThickness = part1YE - part1YS
            End If

        End If

        ' Bottom neighbours of part1's parent area.
        For Each idw As Integer In cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idBottomprop
            ' connectorID is never changed in this method, so every area added here carries 0.
            connectorID = 0
            part2XS = cabParameterList(cabParameterActive).cabPartList(idw).posXprop
            part2YS = cabParameterList(cabParameterActive).cabPartList(idw).posYprop
            part2ZS = cabParameterList(cabParameterActive).cabPartList(idw).posZprop
            part2XE = cabParameterList(cabParameterActive).cabPartList(idw).posXprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthXprop
            part2YE = cabParameterList(cabParameterActive).cabPartList(idw).posYprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthYprop
            part2ZE = cabParameterList(cabParameterActive).cabPartList(idw).posZprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthZprop
            connectionAngle = 90
            ' Called before the face tests, which compare part1 against the part2 bounds as this
            ' call leaves them.
            rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, connectionAngle)
            ' X overlap of the two parts. For example, part1 X 0..600 and part2 X 18..582 give
            ' 18..582, and the area length passed below is 564.
            connectorPosX1 = cabMath.maxWert(part1XS, part2XS)
            connectorPosX2 = cabMath.minWert(part1XE, part2XE)
            gapWidth = connectionThickness
            ' Face test: part1's Y end meets the neighbour's Y start within 1 unit, and the X
            ' ranges overlap with strict inequalities, so parts that only touch at an X edge do
            ' not count.
            If Math.Abs(part1YE - part2YS) < 1 And part1XE > part2XS And part1XS < part2XE Then
                ' A lower floor always counts as to-wall. An intermediate floor counts only when
                ' its Z start is at or below part1's Z start.
                If cabParameterList(cabParameterActive).cabPartList(idw).partName = cabConstants.nameBodenUnten Or (cabParameterList(cabParameterActive).cabPartList(idw).partName = cabConstants.nameZwischenBoden And part2ZS <= part1ZS) Then
                    panelToWall = True
                Else
                    panelToWall = False
                End If
                ' When the area is flagged noConnectors, the to-wall flag is inverted, not
                ' cleared.
                If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors Then
                    panelToWall = Not (panelToWall)
                End If
                ' In this branch the gap is the neighbour's own thickness, not part1's.
                gapWidth = cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness
                Dim connector As Boolean = True
                ' A part type 3 neighbour disables the short-overlap skip below, but only when a
                ' blind connection is configured.
                If cabParameterList(cabParameterActive).cabConnectionBlind IsNot Nothing AndAlso cabParameterList(cabParameterActive).cabPartList(idw).partType = 3 Then
                    connector = False
                End If
                ' The Then branch is intentionally empty. The area is skipped when the neighbour's
                ' Z end is at most 8 above part1's Z start and connector is True. For example, 100
                ' - 95 = 5 skips it, unless the neighbour is type 3 with a blind connection set.
                If part2ZE - part1ZS <= 8 And connector Then
                Else
                    ' The area lies in the neighbour's Y start plane, spans the X overlap, and
                    ' rises in Z from part2ZS by gapWidth. The neighbour goes in the first part
                    ' slot and part1 in the second.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorPosX1, part2YS, part2ZS, connectorPosX2, part2YS, part2ZS + gapWidth, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectionAngle, 0, panelToWall, "XY", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                    ' Passes the last index of cabConnectionAreas, so it must follow the add
                    ' directly for the area just created to be the one rotated.
                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            ElseIf Math.Abs(part1YS - part2YE) < 1 And part1XE > part2XS And part1XS < part2XE Then
                ' Same to-wall rule as the face above, for the opposite Y face where part1's Y
                ' start meets the neighbour's Y end.
                If cabParameterList(cabParameterActive).cabPartList(idw).partName = cabConstants.nameBodenUnten Or (cabParameterList(cabParameterActive).cabPartList(idw).partName = cabConstants.nameZwischenBoden And part2ZS <= part1ZS) Then
                    panelToWall = True
                Else
                    panelToWall = False
                End If
                If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors Then
                    panelToWall = Not (panelToWall)
                End If
                ' The opposite Y face is marked with angle 270.
                connectionAngle = 270
                ' Unlike the face above, there is no connector exception here: the area is created
                ' only when the neighbour's Z end is more than 8 above part1's Z start.
                If part2ZE - part1ZS > 8 Then
                    ' The area sits in the neighbour's Y end plane. Its Z height uses the
                    ' neighbour's thickness, while the gapWidth argument keeps
                    ' connectionThickness.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorPosX1, part2YE, part2ZS, connectorPosX2, part2YE, part2ZS + cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectionAngle, 0, panelToWall, "XY", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            ElseIf Math.Abs(part1ZS - part2ZE) < 1 And part1YS >= part2YS And part1YE <= part2YE Then
                ' Here part1 sits on the neighbour, with part1's Z start at the neighbour's Z end
                ' and part1's Y range inside the neighbour's. To-wall depends only on the panel
                ' name, and noConnectors is not applied.
                If panelNameUsed = cabConstants.nameRW Or panelNameUsed = cabConstants.nameFrontBlende Then
                    panelToWall = True
                Else
                    panelToWall = False
                End If
                ' The area is flat at part1's Z start and spans part1's Y range. Part1 goes in the
                ' first part slot and the angle is 0.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorPosX1, part1YS, part1ZS, connectorPosX2, part1YE, part1ZS, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, 0, 0, panelToWall, "XY", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
            End If
        Next idw

        ' Left neighbours of the parent area.
        For Each idw As Integer In cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idLeftprop
            ' A negative ID ends the whole loop, so IDs after it in the list are not processed.
            If idw < 0 Then Exit For
            connectorID = 0
            part2XS = cabParameterList(cabParameterActive).cabPartList(idw).posXprop
            part2YS = cabParameterList(cabParameterActive).cabPartList(idw).posYprop
            part2ZS = cabParameterList(cabParameterActive).cabPartList(idw).posZprop
            part2XE = cabParameterList(cabParameterActive).cabPartList(idw).posXprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthXprop
            part2YE = cabParameterList(cabParameterActive).cabPartList(idw).posYprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthYprop
            part2ZE = cabParameterList(cabParameterActive).cabPartList(idw).posZprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthZprop
            connectionAngle = 90
            rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, connectionAngle)
            ' For left and right neighbours these two variables hold the Z overlap, not an X
            ' overlap. Their difference is passed as the area length.
            connectorPosX1 = cabMath.maxWert(part2ZS, part1ZS)
            connectorPosX2 = cabMath.minWert(part2ZE, part1ZE)
            gapWidth = connectionThickness
            If Math.Abs(part1YE - part2YS) < 1 And part1XE > part2XS And part1XS < part2XE Then
                'drawing connectorarea in ylooking direction
                If panelNameUsed = cabConstants.nameRW Or panelNameUsed = cabConstants.nameFrontBlende Then
                    ' A rear wall or front panel counts as to-wall. noConnectors inverts this just
                    ' below.
                    panelToWall = True
                Else
                    panelToWall = False
                End If
                If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors Then
                    panelToWall = Not (panelToWall)
                End If
                ' Clamps part1's X start to the neighbour's, so the area starts where both parts
                ' exist.
                part1XS = cabMath.maxWert(part1XS, part2XS)
                ' Width of the neighbour that lies over part1. For example, a neighbour at X 0..19
                ' with part1XS 0 gives 19, which passes the 12 threshold below.
                gapWidth = part2XE - part1XS

                ' A blind connection whose text contains Keku or Universalwinkel forces the area
                ' to be created even when the width is below 12.
                Dim connector As Boolean = True
                If cabParameterList(cabParameterActive).cabConnectionBlind IsNot Nothing Then
                    If cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Keku") Then
                        connector = False
                    ElseIf cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Universalwinkel") Then
                        connector = False
                    End If
                End If

                ' Cabinet Z angle 270 turns the area to 0. Angle 90 forces to-wall and uses 270,
                ' overriding the noConnectors inversion above.
                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                    connectionAngle = 0
                ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                    panelToWall = True
                    connectionAngle = 270
                End If
                ' Areas narrower than 12 are dropped unless connector was cleared above.
                If gapWidth >= 12 Or Not connector Then
                    ' The area lies in the neighbour's Y start plane, from the clamped part1XS to
                    ' part2XE in X and over the Z overlap in Z, with orientation XZ.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, part2YS, connectorPosX1, part2XE, part2YS, connectorPosX2, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectionAngle, 0, panelToWall, "XZ", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            ElseIf Math.Abs(part1YS - part2YE) < 1 And part1XE > part2XS And part1XS < part2XE Then
                ' Same handling for part1's Y start meeting the neighbour's Y end.
                If panelNameUsed = cabConstants.nameRW Or panelNameUsed = cabConstants.nameFrontBlende Then
                    panelToWall = True
                Else
                    panelToWall = False
                End If
                If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors Then
                    panelToWall = Not (panelToWall)
                End If
                ' The narrowed part1XS persists beyond this branch, like the one in the face
                ' above.
                part1XS = cabMath.maxWert(part1XS, part2XS)
                gapWidth = part2XE - part1XS

                Dim connector As Boolean = True
                If cabParameterList(cabParameterActive).cabConnectionBlind IsNot Nothing Then
                    If cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Keku") Then
                        connector = False
                    ElseIf cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Universalwinkel") Then
                        connector = False
                    End If
                End If
                ' This face is always marked 270 here, whatever the cabinet's Z angle.
                connectionAngle = 270
                If gapWidth >= 12 Or Not connector Then
                    ' The area is placed in the neighbour's Y end plane.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, part2YE, connectorPosX1, part2XE, part2YE, connectorPosX2, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectionAngle, 0, panelToWall, "XZ", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            ElseIf Math.Abs(part1XS - part2XE) < 1 And part1YS >= part2YS And part1YE < part2YE Then
                ' Here part1's X start meets the neighbour's X end, and part1's Y range lies
                ' within the neighbour's, with a strict upper bound. No noConnectors inversion and
                ' no width threshold apply.
                If panelNameUsed = cabConstants.nameRW Or panelNameUsed = cabConstants.nameFrontBlende Then
                    panelToWall = True
                Else
                    panelToWall = False
                End If
                ' The angle stays 90 from before the rotation unless the cabinet's Z angle is 90.
                If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then connectionAngle = 270
                ' Part1 is placed in the first part slot. The area spans X from part1XS to the
                ' neighbour's X end, part1's Y range and the Z overlap.
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, part1YS, connectorPosX1, part2XE, part1YE, connectorPosX2, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, connectionAngle, 0, panelToWall, "XZ", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
            End If
        Next idw

        ' By default only part1's own parent area is searched for right neighbours.
        Dim minArea As Integer = cabPart.idParentAreaprop
        Dim maxArea As Integer = cabPart.idParentAreaprop

        ' For parent area 0 with a positive cabParaNoVDprop, the right lists of areas 1 to
        ' cabParaNoVDprop + 1 are searched instead. For example, a value of 2 searches areas 1, 2
        ' and 3.
        If cabPart.idParentAreaprop = 0 And cabParameterList(cabParameterActive).cabParaNoVDprop > 0 Then
            minArea = 1
            maxArea = cabParameterList(cabParameterActive).cabParaNoVDprop + 1
        End If
        For j = minArea To maxArea
            ' Unlike the left loop, there is no negative-ID check here.
            For Each idw As Integer In cabParameterList(cabParameterActive).cabAreaList(j).idRightprop
                connectorID = 0
                part2XS = cabParameterList(cabParameterActive).cabPartList(idw).posXprop
                part2YS = cabParameterList(cabParameterActive).cabPartList(idw).posYprop
                part2ZS = cabParameterList(cabParameterActive).cabPartList(idw).posZprop
                part2XE = cabParameterList(cabParameterActive).cabPartList(idw).posXprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthXprop
                part2YE = cabParameterList(cabParameterActive).cabPartList(idw).posYprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthYprop
                part2ZE = cabParameterList(cabParameterActive).cabPartList(idw).posZprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthZprop
                connectionAngle = 90
                rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, connectionAngle)
                connectorPosX1 = cabMath.maxWert(part2ZS, part1ZS)
                connectorPosX2 = cabMath.minWert(part2ZE, part1ZE)
                gapWidth = connectionThickness
                If Math.Abs(part1YE - part2YS) < 1 And part1XE > part2XS And part1XS < part2XE Then
                    'drawing connectorarea in ylooking direction
                    If panelNameUsed = cabConstants.nameRW Then
                        ' For right neighbours only the rear wall counts as to-wall in the two Y
                        ' faces. The front panel does not.
                        panelToWall = True
                    Else
                        panelToWall = False
                    End If
                    ' noConnectors is read from the area j being scanned, not from part1's parent
                    ' area.
                    If cabParameterList(cabParameterActive).cabAreaList(j).cabAreaParameters.noConnectors Then
                        panelToWall = Not (panelToWall)
                    End If
                    ' With Z angle 270, a 360 left by the rotation call becomes 270. Z angle 90
                    ' forces to-wall and uses 270.
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                        If connectionAngle = 360 Then
                            connectionAngle = 270
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                        panelToWall = True
                        connectionAngle = 270
                    End If
                    ' Width from the neighbour's X start to the nearer X end. For example, a
                    ' neighbour at X 582..600 with part1XE 600 gives 18.
                    gapWidth = cabMath.minWert(part2XE, part1XE) - part2XS
                    Dim connector As Boolean = True
                    If cabParameterList(cabParameterActive).cabConnectionBlind IsNot Nothing Then
                        If cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Keku") Then
                            connector = False
                        ElseIf cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Universalwinkel") Then
                            connector = False
                        End If
                    End If
                    ' Same 12 threshold and blind-connection exception as for left neighbours.
                    If gapWidth >= 12 Or Not connector Then
                        ' The area spans X from the neighbour's start to the smaller X end, in the
                        ' neighbour's Y start plane, over the Z overlap.
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part2XS, part2YS, connectorPosX1, cabMath.minWert(part2XE, part1XE), part2YS, connectorPosX2, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectionAngle, 0, panelToWall, "XZ", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                ElseIf Math.Abs(part1YS - part2YE) < 1 And part1XE > part2XS And part1XS < part2XE Then
                    ' Mirror of the face above for part1's Y start meeting the neighbour's Y end.
                    If panelNameUsed = cabConstants.nameRW Then
                        panelToWall = True
                    Else
                        panelToWall = False
                    End If
                    If cabParameterList(cabParameterActive).cabAreaList(j).cabAreaParameters.noConnectors Then
                        panelToWall = Not (panelToWall)
                    End If
                    ' Only the to-wall forcing for Z angle 90 outlasts these checks, because the
                    ' angle is set again below.
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                        connectionAngle = 270
                    ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                        panelToWall = True
                        connectionAngle = 270
                    End If
                    ' Same width rule as the face above.
                    gapWidth = cabMath.minWert(part2XE, part1XE) - part2XS
                    Dim connector As Boolean = True
                    If cabParameterList(cabParameterActive).cabConnectionBlind IsNot Nothing Then
                        If cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Keku") Then
                            connector = False
                        ElseIf cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Universalwinkel") Then
                            connector = False
                        End If
                    End If
                    ' The angle ends as 270 for this face, whichever branch ran above.
                    connectionAngle = 270
                    If gapWidth >= 12 Or Not connector Then
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part2XS, part2YE, connectorPosX1, cabMath.minWert(part2XE, part1XE), part2YE, connectorPosX2, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectionAngle, 0, panelToWall, "XZ", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                        rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                ElseIf Math.Abs(part1XE - part2XS) < 1 And part1YS >= part2YS And part1YE < part2YE Then
                    ' Here part1's X end meets the neighbour's X start, with part1's Y range
                    ' inside the neighbour's. A rear wall or front panel counts as to-wall.
                    If panelNameUsed = cabConstants.nameRW Or panelNameUsed = cabConstants.nameFrontBlende Then
                        panelToWall = True
                    Else
                        panelToWall = False
                    End If
                    ' 270 by default, or 180 when the cabinet's Z angle is 90.
                    connectionAngle = 270
                    If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then connectionAngle = 180
                    ' Part1 goes in the first part slot. The area spans X from the neighbour's
                    ' start to part1's end, part1's Y range and the Z overlap.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part2XS, part1YS, connectorPosX1, part1XE, part1YE, connectorPosX2, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, connectionAngle, 0, panelToWall, "XZ", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            Next idw
        Next j


        ' Top neighbours of the parent area. No gapWidth reset happens at the start of each
        ' iteration, so the bottom-face branch inherits the value left by an earlier iteration or
        ' loop.
        For Each idw As Integer In cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop
            connectorID = 0
            part2XS = cabParameterList(cabParameterActive).cabPartList(idw).posXprop
            part2YS = cabParameterList(cabParameterActive).cabPartList(idw).posYprop
            part2ZS = cabParameterList(cabParameterActive).cabPartList(idw).posZprop
            part2XE = cabParameterList(cabParameterActive).cabPartList(idw).posXprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthXprop
            part2YE = cabParameterList(cabParameterActive).cabPartList(idw).posYprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthYprop
            part2ZE = cabParameterList(cabParameterActive).cabPartList(idw).posZprop + cabParameterList(cabParameterActive).cabPartList(idw).lengthZprop
            ' Top neighbours start at 180 before the rotation call.
            connectionAngle = 180
            rotatePartBackToWallMiddle(part2XS, part2YS, part2ZS, part2XE, part2YE, part2ZE, connectionAngle)
            ' X overlap, used as the area's X span in all three top faces.
            connectorPosX1 = cabMath.maxWert(part2XS, part1XS)
            connectorPosX2 = cabMath.minWert(part2XE, part1XE)
            ' Only top neighbours with no Y rotation are handled. Rotated top neighbours get no
            ' area from this method.
            If cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop = 0 Then
                ' Part1's Y end meets the neighbour's Y start, with the X ranges overlapping.
                If Math.Abs(part1YE - part2YS) < 1 And part1XE > part2XS And part1XS < part2XE Then
                    ' A rear wall or front panel is to-wall only when it starts higher in Z than
                    ' the neighbour. Every other panel is not, before the noConnectors inversion.
                    If panelNameUsed = cabConstants.nameRW Or panelNameUsed = cabConstants.nameFrontBlende Then
                        panelToWall = False
                        If part1ZS > part2ZS Then panelToWall = True
                    Else : panelToWall = False
                    End If
                    If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors Then
                        panelToWall = Not (panelToWall)
                    End If
                    If cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop <> 0 Then
                        'new calculation with rotated part
                        part2ZS -= cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness
                        connectorPosX2 = connectorPosX1 + (connectorPosX2 - connectorPosX1) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop))
                    End If
                    gapWidth = connectionThickness

                    ' Cabinet Z angle 270 turns this face to 0. Otherwise the value left by the
                    ' rotation call is used.
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                        connectionAngle = 0
                    End If
                    ' Distance from the neighbour's Z start to part1's higher Z bound. For
                    ' example, a neighbour at Z 700 and part1 at Z 0..695 give 5.
                    Dim gapToWall As Double = Math.Abs(part2ZS - cabMath.maxWert(part1ZS, part1ZE))

                    ' If the neighbour straddles part1's Z start, the distance to that start is
                    ' used instead.
                    If part2ZS < part1ZS And part2ZE > part1ZS Then
                        gapToWall = Math.Abs(part2ZS - part1ZS)
                    End If
                    ' The area height is the neighbour's own thickness.
                    gapWidth = cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness
                    Dim connector As Boolean = True
                    ' Here the blind-connection exception applies only to type 3 neighbours whose
                    ' blind text contains Keku or Universalwinkel.
                    If cabParameterList(cabParameterActive).cabConnectionBlind IsNot Nothing Then
                        If cabParameterList(cabParameterActive).cabPartList(idw).partType = 3 And cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Keku") Then
                            connector = False
                        ElseIf cabParameterList(cabParameterActive).cabPartList(idw).partType = 3 And cabParameterList(cabParameterActive).cabConnectionBlind.Contains("Universalwinkel") Then
                            connector = False
                        End If
                    End If
                    ' A front panel closer than 10 to the neighbour gets no area, unless the
                    ' exception above cleared connector.
                    If Not (gapToWall < 10 And panelNameUsed = cabConstants.nameFrontBlende And connector) Then
                        'test if part is corpbody then don't create connectorarea
                        If cabParameterList(cabParameterActive).cabPartList(idw).partOrientation <> "XZ" Then
                            ' The area sits in the neighbour's Y start plane over the X overlap,
                            ' from the neighbour's Z start up by its thickness.
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorPosX1, part2YS, part2ZS, connectorPosX2, part2YS, part2ZS + gapWidth, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectionAngle, 0, panelToWall, "XY", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                            rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                    End If
                ElseIf Math.Abs(part1YS - part2YE) < 1 And part1XE > part2XS And part1XS < part2XE And cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop >= 10 Then
                    ' The opposite Y face is used only when the parent area's idSubAreaprop is 10
                    ' or more. The to-wall rule matches the face above.
                    If panelNameUsed = cabConstants.nameRW Or panelNameUsed = cabConstants.nameFrontBlende Then
                        panelToWall = False
                        If part1ZS > part2ZS Then panelToWall = True
                    Else : panelToWall = False
                    End If
                    ' 270 by default, or 0 when the cabinet's Z angle is 270. This face has no
                    ' distance or orientation skip, so a matching neighbour always gets an area.
                    connectionAngle = 270
                    If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors Then
                        panelToWall = Not (panelToWall)
                    End If
                    If cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop <> 0 Then
                        'new calculation with rotated part
                        part2ZS -= cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness
                        connectorPosX2 = connectorPosX1 + (connectorPosX2 - connectorPosX1) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop))
                    End If
                    gapWidth = connectionThickness
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                        connectionAngle = 0
                    End If

                    ' The area is placed in the neighbour's Y end plane, with height equal to the
                    ' neighbour's thickness.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorPosX1, part2YE, part2ZS, connectorPosX2, part2YE, part2ZS + cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectionAngle, 0, panelToWall, "XY", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf Math.Abs(part1ZE - part2ZS) < 1 And part1YS >= part2YS And part1YE <= part2YE Then
                    'drawing connectorarea in zlooking direction
                    If panelNameUsed = cabConstants.nameRW Or panelNameUsed = cabConstants.nameFrontBlende Then
                        ' Here part1's Z end meets the neighbour's Z start from below, with
                        ' part1's Y range inside the neighbour's. To-wall follows the panel name
                        ' only, without noConnectors.
                        panelToWall = True
                    Else
                        panelToWall = False
                    End If
                    ' This face is always marked 180.
                    connectionAngle = 180
                    ' Part1's Y rotation goes with the area, except for a part flagged
                    ' partNonRectangular = 1, which uses 0.
                    Dim connectorAngle2 As Double = cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop
                    If cabParameterList(cabParameterActive).cabPartList(partID1).partNonRectangular = 1 Then connectorAngle2 = 0
                    ' The area is flat at the neighbour's Z start, over the X overlap and part1's
                    ' Y range, with part1 in the first part slot.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorPosX1, part1YS, part2ZS, connectorPosX2, part1YE, part2ZS, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, connectorAngle2, idw, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(idw).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(idw).rotateYprop, connectionAngle, 0, panelToWall, "XY", connectorPosX2 - connectorPosX1, gapWidth, 0, connectorID))
                    rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            End If
        Next idw


    End Sub

End Module
