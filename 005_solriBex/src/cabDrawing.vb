Imports System.Globalization.CultureInfo
Imports System.Windows
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Data
Imports System.Runtime.CompilerServices

Partial Module cabDrawing

    ''' <summary>
    ''' Records every joint between one back panel (partID1, with extents part1XS..part1ZE) and its
    ''' neighbours as connectionAreas in the active cabinet's cabConnectionAreas, and cuts grooves
    ''' into some neighbouring parts. It scans the parent area's bottom, left, right, back and front
    ''' lists, then the top parts of a chosen area and of every area with bottom parts, the side
    ''' lists of areas 1 onward, parts of type 900 and above, and finally a snapped cabinet. Each
    ''' neighbour's box goes through rotatePartBackToWallMiddle, position tests pick the joint, and
    ''' rotateConnectionAreaToWall then acts on the newest list index. At the end the panel is
    ''' flagged when it gained connectors but is thinner than the configured minimum.
    ''' </summary>
    Private Sub calcConnectorAreasRW(cabPart As cabParts, panelNameUsed As String, partID1 As Integer, part1XS As Double, part1XE As Double, part1YS As Double, part1YE As Double, part1ZS As Double, part1ZE As Double, areaMinX As Double, areaMaxX As Double, areaMinY As Double, areaMaxY As Double, areaMinZ As Double, areaMaxZ As Double)
        'x,z,y is used for position of area -> xMin - zMin - yMin
        'xMax, zMax, yMax for position of part or area -> for area, it is projected to floor level
        Dim xMin As Double
        Dim xMax As Double
        ' xi only counts the passes of the second top scan, from yMaxAreaStart to yMaxAreaEnd.
        Dim xi As Integer
        Dim zMax As Double
        Dim zMin As Double
        Dim yMin As Double
        Dim yMax As Double
        ' yMaxArea is the cabAreaList index whose idTopprop the first top scan walks; it starts at
        ' the panel's parent area and may move to area 0, the parent CA or the level-1 area.
        Dim yMaxArea As Integer
        ' drawConnectorPart, connectorAreaWidth and rotateYdeg are reused for every neighbour in
        ' every loop, and several branches don't assign them, so such a branch passes on whatever
        ' the previous neighbour or loop left behind; connectorAreaWidth is 0 until it is first
        ' set.
        Dim drawConnectorPart As Boolean = False
        ' yAreaMax is the panel's rear Y; faces that cross the panel thickness run from part1YS to
        ' this value.
        Dim yAreaMax As Double
        ' partID2 is reset to 0 for every neighbour and is only ever passed as the last
        ' connectionAreas argument.
        Dim partID2 As Integer
        Dim connectorAreaStart As Double
        Dim connectorAreaEnd As Double
        Dim connectorAreaWidth As Double
        ' The direction is XZ by default and YZ when the parent area's idSubAreaprop is 1 or 2;
        ' many adds pass a fixed direction string instead.
        Dim connectorAreaDirection As String
        Dim connectorOrientation As Double
        Dim connectorAreaPosY As Double
        Dim rotateYdeg As Double
        Dim connectorHeight As Double
        ' partGrooveCount counts how many of the panel's partListArray entries 66 and 67 contain
        ' "/", so it is 0, 1 or 2; the first top scan adds it to the expected corner count of the
        ' panel's bottom polygon.
        Dim partGrooveCount As Integer
        ' rotatedPart is set only when a rotated top part meets a four-point panel polygon; later
        ' it selects the polygon-based run and the fallback top face.
        Dim rotatedPart As Boolean

        yAreaMax = part1YE

        ' Index of the last connection area before this call (-1 for an empty list); the final
        ' thickness check compares against it to learn whether this call added anything.
        Dim CAlistCountStart As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1
        ' The connector thickness starts as the table thickness of the panel's own part type.
        Dim thickConnector As Double = cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness
        ' For cabinet angles 0, 90 and 270 the measured depth part1YE - part1YS replaces the table
        ' value when the two differ by more than 0.01, e.g. table 8 with part1YS 100 and part1YE
        ' 116 gives 16; any other angle keeps the table thickness. The three branches apply the
        ' same rule.
        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
            If Math.Abs(yAreaMax - part1YS - thickConnector) > 0.01 Then
                thickConnector = yAreaMax - part1YS
            End If
        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
            If Math.Abs(yAreaMax - part1YS - thickConnector) > 0.01 Then
                thickConnector = yAreaMax - part1YS
            End If
        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
            If Math.Abs(yAreaMax - part1YS - thickConnector) > 0.01 Then
                thickConnector = yAreaMax - part1YS
            End If
        End If
        ' Rounded to two decimals so the many edge tests against areaMaxX (tolerance 1, or a
        ' one-decimal comparison in the right scan) work on a stable value.
        areaMaxX = Math.Round(areaMaxX, 2)

        '--wall areas
        ' we are looping trough upper areas as we get the height of the area and part from the areas

        'backwall
        For Each connectorAreaID As Integer In cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idBottomprop
            ' Each part in the parent area's idBottomprop list is tested against the panel; only
            ' the first matching branch adds anything for that part.
            partID2 = 0
            connectorAreaDirection = "XZ"
            If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                connectorAreaDirection = "YZ"
            End If

            ' The neighbour's box is position plus length on each axis, e.g. posX 0 with lengthX
            ' 18 gives xMin 0 and xMax 18.
            xMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop
            yMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop
            zMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop
            xMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthXprop
            yMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
            zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthZprop

            rotateYdeg = 0
            ' The box and angle go to rotatePartBackToWallMiddle before any test, so every
            ' comparison below uses whatever coordinates that call leaves in these variables;
            ' bottom parts use 0, left 90, right 270, top 180.
            Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

            ' The run along X combines the panel span and the neighbour span through maxWert and
            ' minWert; connectorAreaEnd - connectorAreaStart is the length passed by most adds in
            ' this loop.
            connectorAreaStart = maxWert(part1XS, xMin)
            connectorAreaEnd = minWert(part1XE, xMax)

            'front, background of floor front /bottom
            If panelNameUsed = nameSichtRückwand Then
                ' A nameSichtRückwand panel joins only a bottom part whose X range meets the panel
                ' and whose rear face yMax lies within 1 of the panel's front face part1YS.
                If xMax > part1XS And xMin <= part1XE And Math.Abs(part1YS - yMax) < 1 Then
                    Dim partIDleft As Integer = partID1 'front panel
                    Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                    Dim positionCAx As Double = maxWert(xMin, part1XS)
                    Dim positionCAxE As Double = minWert(xMax, part1XE)
                    drawConnectorPart = True
                    ' The width is the bottom part's full Z depth, and the roles are swapped so
                    ' the part is first and the panel second; thickConnector is always passed
                    ' beside the first part.
                    connectorAreaWidth = zMax - zMin
                    partIDleft = connectorAreaID
                    partIDright = partID1
                    connectorOrientation = 0
                    If cabParameterList(cabParameterActive).cabAngleZprop <> 90 Then
                        connectorOrientation = 270
                    End If
                    ' The face lies flat at Y = part1YS over the X overlap and the part's Z range,
                    ' with orientation 0 at cabinet angle 90 and 270 at any other angle.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(positionCAx, part1YS, zMin, positionCAxE, part1YS, zMax, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, connectorOrientation, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                    ' rotateConnectionAreaToWall is handed Count - 1, the entry just added, so no
                    ' other add may come between the add and this call.
                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            ElseIf (Math.Abs(part1ZS - areaMinZ) < 1 And Math.Round(part1YS, 2) >= Math.Round(yMin, 2) And Math.Round(yAreaMax, 2) <= Math.Round(yMax, 2) And Math.Round(zMin, 2) <= Math.Round(areaMinZ, 2)) Then
                ' Reached when the panel's lower Z edge is within 1 of areaMinZ, the part's Y
                ' range holds part1YS..yAreaMax (both compared at two decimals) and the part
                ' starts at or below areaMinZ. A connector is drawn for a nameSeiteRechts panel, a
                ' nameSeite panel whose left edge sits at areaMaxX, or an area flagged
                ' noConnectors; otherwise it isn't.
                If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                    drawConnectorPart = True
                ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors = True Then
                    drawConnectorPart = True
                Else
                    drawConnectorPart = False
                End If
                'x,z for areas are moved to floor -> because of 3d calculation for angles we move the areas not with the same coordinates up/side
                If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                    ' Both adds place the face at Z = part1ZS from part1YS to yAreaMax over the X
                    ' run; sub areas 1 and 2 pass the panel depth yAreaMax - part1YS as length,
                    ' other areas the X run.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, part1ZS, connectorAreaEnd, yAreaMax, part1ZS, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, yAreaMax - part1YS, connectorAreaWidth, 0, partID2))
                Else
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, part1ZS, connectorAreaEnd, yAreaMax, part1ZS, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))
                End If

                Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                'cabinet back in middle of left side
            ElseIf ((zMax > part1ZS And zMax < part1ZE) And (part1YS < Math.Round(yMax, 2))) Then
                ' Reached when the part's top zMax lies strictly inside the panel's Z span and
                ' part1YS is in front of the part's rear face (rounded to two decimals); only a
                ' nameRW panel draws the connector.
                If panelNameUsed = nameRW Then
                    drawConnectorPart = True
                Else
                    drawConnectorPart = False
                End If
                'connector cabinet back to thickest back
                If Not (xMax < part1XS Or xMin > part1XE) Then
                    ' Runs only when the X ranges touch. For cabDetailBack other than 2 and 3 one
                    ' face is added at Z = zMax across the panel depth, with zMax - part1ZS in the
                    ' slot that elsewhere takes the groove or rebate depth; a panel from Z 0 and a
                    ' part top at 18 give 18.
                    If cabParameterList(cabParameterActive).cabDetailBack <> 2 And cabParameterList(cabParameterActive).cabDetailBack <> 3 Then
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMax, connectorAreaEnd, yAreaMax, zMax, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, zMax - part1ZS, partID2))

                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)

                    End If
                    ' cabDetailBack 2 adds the same face plus a mirrored XY face with the part
                    ' first and the panel second, at Y = part1YS from part1ZS up to zMax and width
                    ' zMax - part1ZS; its orientation is 90 for a nameSeiteLinks part and 270
                    ' otherwise. cabDetailBack 3 adds no face here.
                    If cabParameterList(cabParameterActive).cabDetailBack = 2 Then
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMax, connectorAreaEnd, yAreaMax, zMax, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, zMax - part1ZS, partID2))
                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        rotateYdeg = 270
                        If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partName = nameSeiteLinks Then
                            rotateYdeg = 90
                        End If
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, part1ZS, connectorAreaEnd, part1YS, zMax, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XY", connectorAreaEnd - connectorAreaStart, zMax - part1ZS, 0, partID2))
                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If

                End If
                'connector at wall left
            ElseIf (zMax > part1ZS And zMax < part1ZE And (Math.Abs(part1YS - yMax) < 1)) Then
                Dim partIDleft As Integer = partID1 'front panel
                Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                ' Reached when the part's top lies inside the panel's Z span and its rear face is
                ' within 1 of part1YS; positionCAy..positionCAyE is the Z overlap that becomes the
                ' face's Z extent.
                Dim positionCAy As Double = maxWert(zMin, part1ZS)
                Dim positionCAyE As Double = minWert(zMax, part1ZE)

                rotateYdeg = 270
                If panelNameUsed = nameRW Then
                    drawConnectorPart = True
                    ' For nameRW the width is how far the part's top rises above the panel's lower
                    ' edge, capped at the part's own Z depth: zMax 600, part1ZS 0 and zMin 582
                    ' give 600, capped to 18.
                    connectorAreaWidth = zMax - part1ZS
                    If connectorAreaWidth > zMax - zMin Then
                        connectorAreaWidth = zMax - zMin
                    End If
                    partIDleft = connectorAreaID
                    partIDright = partID1

                    ' At cabinet angle 90 a partType 2 part uses orientation 360, and a partType 3
                    ' part never draws the connector even for nameRW.
                    If cabParameterList(cabParameterActive).cabAngleZprop = 90 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 2 Then
                        rotateYdeg = 360
                    End If
                    If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 3 Then ' partnr new TelteDex
                        drawConnectorPart = False
                    End If
                Else
                    drawConnectorPart = False
                End If
                'exceptions for connectors to cabinet backside at bottom from type2 and type2-3
                If 0 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 2 And cabParameterList(cabParameterActive).bottomBehindBack Then

                Else
                    ' The face lies at Y = part1YS over the X run and the Z overlap, using the
                    ' roles, width and orientation chosen above for the panel name.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, positionCAy, connectorAreaEnd, part1YS, positionCAyE, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, rotateYdeg, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)

                End If

            End If
        Next

        'left area
        For Each connectorAreaID As Integer In cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idLeftprop
            ' A negative id ends the whole left scan, so any ids after it in idLeftprop are never
            ' looked at.
            If connectorAreaID < 0 Then Exit For
            partID2 = 0

            xMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop
            yMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop
            zMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop
            xMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthXprop
            yMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
            zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthZprop

            ' Left parts are turned with 90 degrees before the tests; the run now goes along Z.
            rotateYdeg = 90
            Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

            ' The Z run combines the panel's and the part's Z spans through maxWert and minWert,
            ' and the width defaults to the connector thickness.
            connectorAreaStart = maxWert(part1ZS, zMin)
            connectorAreaEnd = minWert(part1ZE, zMax)

            connectorAreaWidth = thickConnector

            ' Skipped entirely for cabDetailBack 1 when the panel touches only the area's right
            ' edge (right edge within 1 of areaMaxX, left edge more than 1 inside areaMinX), so
            ' such a panel gets no left joints.
            If Not (Math.Abs(part1XE - areaMaxX) < 1 And part1XS - areaMinX > 1 And cabParameterList(cabParameterActive).cabDetailBack = 1) Then
                'sides
                If Math.Abs(part1XS - areaMinX) < 1 And Math.Abs(part1XS - xMax) < 1 Then
                    ' Side case: the panel's left edge is within 1 of areaMinX and of the part's
                    ' right face. Drawing follows the panel-name and noConnectors rule of the
                    ' bottom scan.
                    If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                        drawConnectorPart = True
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors = True Then
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    ' Orientation is 270 at cabinet angle 90 and 90 otherwise; the ZX face lies at
                    ' X = part1XS across the panel depth and the Z run.
                    rotateYdeg = 270
                    If cabParameterList(cabParameterActive).cabAngleZprop <> 90 Then
                        rotateYdeg = 90
                    End If
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, part1YS, connectorAreaStart, part1XS, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "ZX", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf xMax > part1XS And xMin < part1XS And part1YS < yMax Then
                    'for fron, background of floor left connector
                    If panelNameUsed = nameRW Then
                        ' Groove case: the part straddles the panel's left edge and part1YS is in
                        ' front of its rear face, so the panel reaches xMax - part1XS into the
                        ' part; only nameRW draws.
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    'connector cabinet back to thickest back
                    If Not (cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2) Then
                        ' Sub areas 1 and 2 add nothing here. Otherwise cabDetailBack other than 2
                        ' and 3 adds one face at X = xMax, and 2 adds that face plus a mirrored YZ
                        ' face.
                        If cabParameterList(cabParameterActive).cabDetailBack <> 2 And cabParameterList(cabParameterActive).cabDetailBack <> 3 Then
                            ' At cabinet angle 0, when the part's bottom and top polygons differ
                            ' in Z at point 1, a run end within 19 of posZ + partLength is snapped
                            ' to it: posZ 0, partLength 720 and run end 705 give 720.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 And Not cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonBottom(1).z = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonTop(1).z Then
                                If Math.Abs(connectorAreaEnd - (cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partLength)) < 19 Then
                                    connectorAreaEnd = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partLength
                                End If
                            End If
                            ' The Y end is rounded to two decimals; the depth slot gets xMax -
                            ' part1XS, so a side from 0 to 18 and a panel starting at 8 give 10.
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(xMax, part1YS, connectorAreaStart, xMax, Math.Round(yAreaMax, 2), connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, xMax - part1XS, partID2))

                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                        If cabParameterList(cabParameterActive).cabDetailBack = 2 Then
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(xMax, part1YS, connectorAreaStart, xMax, Math.Round(yAreaMax, 2), connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, xMax - part1XS, partID2))
                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                            rotateYdeg = 270
                            ' In the mirrored face the part is first; its orientation becomes 90
                            ' only for a nameSeiteLinks part while startPelraTo is set, and 270
                            ' otherwise.
                            If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partName = nameSeiteLinks And startPelraTo Then
                                rotateYdeg = 90
                            End If
                            ' The mirrored face spans X from part1XS to xMax at Y = part1YS, with
                            ' that same reach xMax - part1XS as width.
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, part1YS, connectorAreaStart, xMax, part1YS, connectorAreaEnd, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, rotateYdeg, 0, drawConnectorPart, "YZ", connectorAreaEnd - connectorAreaStart, xMax - part1XS, 0, partID2))

                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                    End If

                ElseIf xMax > part1XS And xMin <= part1XS And Math.Abs(part1YS - yMax) < 1 Then
                    Dim partIDleft As Integer = partID1 'front panel
                    Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                    ' Flush case: the part's rear face is within 1 of part1YS and it reaches past
                    ' the panel's left edge; positionCAx..positionCAxE is the X overlap.
                    Dim positionCAx As Double = maxWert(xMin, part1XS)
                    Dim positionCAxE As Double = minWert(xMax, part1XE)

                    If panelNameUsed = nameRW Then
                        drawConnectorPart = True
                        ' nameRW and nameSichtRückwand both draw, take the X overlap as width and
                        ' put the part first; other panels don't draw.
                        connectorAreaWidth = positionCAxE - positionCAx
                        partIDleft = connectorAreaID
                        partIDright = partID1
                    ElseIf panelNameUsed = nameSichtRückwand Then
                        drawConnectorPart = True
                        connectorAreaWidth = positionCAxE - positionCAx
                        partIDleft = connectorAreaID
                        partIDright = partID1
                    Else
                        drawConnectorPart = False
                    End If

                    If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                        rotateYdeg = 111
                        drawConnectorPart = False
                        connectorAreaWidth = positionCAxE - positionCAx
                    End If

                    ' This add passes the constant orientation 270; at cabinet angle 90 the block
                    ' above turns drawing off and takes the X overlap as width.
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(positionCAx, part1YS, connectorAreaStart, positionCAxE, part1YS, connectorAreaEnd, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, 270, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))
                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)

                End If

            End If
        Next
        'right area
        For Each connectorAreaID As Integer In cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idRightprop
            partID2 = 0

            xMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop
            yMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop
            zMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop
            xMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthXprop
            yMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
            zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthZprop

            ' Right parts are turned with 270 degrees; unlike the left scan a negative id doesn't
            ' stop this loop.
            rotateYdeg = 270
            Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

            connectorAreaStart = maxWert(part1ZS, zMin)
            connectorAreaEnd = minWert(part1ZE, zMax)

            connectorAreaWidth = thickConnector
            'sides at right side, closing up back area

            If Not (Math.Abs(part1XS - areaMinX) < 1 And Math.Round(part1XE, 1) < Math.Round(areaMaxX, 1) And cabParameterList(cabParameterActive).cabDetailBack = 1) Then
                ' The whole right test is skipped for cabDetailBack 1 when the panel starts at
                ' areaMinX but ends short of areaMaxX (compared at one decimal). The side case
                ' needs the panel's right edge within 1 of areaMaxX and puts a ZX- face at X =
                ' part1XE.
                If Math.Abs(part1XE - areaMaxX) < 1 Then
                    If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                        drawConnectorPart = True
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors = True Then
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    ' rotateYdeg is forced to 270 except at cabinet angle 90, where it keeps what
                    ' it held after rotatePartBackToWallMiddle.
                    If cabParameterList(cabParameterActive).cabAngleZprop <> 90 Then
                        rotateYdeg = 270
                    End If
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XE, part1YS, connectorAreaStart, part1XE, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "ZX-", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf xMin < part1XE And xMax > part1XE And part1YS < yMax Then
                    ' Groove case mirrored: the part straddles the panel's right edge and part1YS
                    ' is in front of its rear face; only nameRW draws.
                    If panelNameUsed = nameRW Then
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    ' Sub areas 1 and 2 add one face across the full panel width at Y = yAreaMax;
                    ' other sub areas follow the cabDetailBack rules of the left scan with the
                    ' face at X = xMin and depth part1XE - xMin.
                    If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, yAreaMax, connectorAreaStart, part1XE, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, part1XE - xMin, partID2))
                    Else
                        If cabParameterList(cabParameterActive).cabDetailBack <> 2 And cabParameterList(cabParameterActive).cabDetailBack <> 3 Then
                            ' Same snapping of the run end within 19 of posZ + partLength as in
                            ' the left scan.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 And Not cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonBottom(1).z = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonTop(1).z Then
                                If Math.Abs(connectorAreaEnd - (cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partLength)) < 19 Then
                                    connectorAreaEnd = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partLength
                                End If
                            End If
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(xMin, part1YS, connectorAreaStart, xMin, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, part1XE - xMin, partID2))

                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                        If cabParameterList(cabParameterActive).cabDetailBack = 2 Then
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(xMin, part1YS, connectorAreaStart, xMin, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, part1XE - xMin, partID2))

                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                            rotateYdeg = 270
                            ' The mirrored face spans xMin to part1XE with width part1XE - xMin,
                            ' e.g. a part from 582 and a panel ending at 590 give 8; its
                            ' orientation is 90 only for a nameSeiteRechts part with startPelraTo.
                            If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partName = nameSeiteRechts And startPelraTo Then
                                rotateYdeg = 90
                            End If
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(xMin, part1YS, connectorAreaStart, part1XE, part1YS, connectorAreaEnd, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, rotateYdeg, 0, drawConnectorPart, "YZ", connectorAreaEnd - connectorAreaStart, part1XE - xMin, 0, partID2))

                        End If
                    End If

                    If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Or cabParameterList(cabParameterActive).cabDetailBack = 2 Then Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf xMin < part1XE And xMax >= part1XE And Math.Abs(part1YS - yMax) < 1 Then
                    Dim partIDleft As Integer = partID1 'front panel
                    Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                    ' Flush case on the right: the width is the X overlap; nameRW draws unless the
                    ' part is nameSeiteRechts, and nameSichtRückwand never draws.
                    Dim positionCAx As Double = maxWert(xMin, part1XS)
                    Dim positionCAxE As Double = minWert(xMax, part1XE)
                    rotateYdeg = 270
                    If panelNameUsed = nameRW Then
                        drawConnectorPart = True
                        If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partName = nameSeiteRechts Then
                            drawConnectorPart = False
                        End If
                        connectorAreaWidth = positionCAxE - positionCAx
                        partIDleft = connectorAreaID
                        partIDright = partID1
                    ElseIf panelNameUsed = nameSichtRückwand Then
                        drawConnectorPart = False
                        connectorAreaWidth = positionCAxE - positionCAx
                        partIDleft = connectorAreaID
                        partIDright = partID1
                    Else
                        drawConnectorPart = False
                    End If
                    ' The cabinet angle overrides the panel rule: 90 sets rotateYdeg 111 and
                    ' draws, 270 sets 122 and doesn't draw.
                    If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                        rotateYdeg = 111
                        drawConnectorPart = True
                        connectorAreaWidth = positionCAxE - positionCAx
                    End If
                    If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                        rotateYdeg = 122
                        drawConnectorPart = False
                        connectorAreaWidth = positionCAxE - positionCAx
                    End If

                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(positionCAx, part1YS, connectorAreaStart, positionCAxE, part1YS, connectorAreaEnd, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If
            End If
        Next

        ' Only sub areas 1 and 2 scan idBackprop and idFrontprop; their joints lie in planes of
        ' constant Y.
        If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
            'top side area
            For Each connectorAreaID As Integer In cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idBackprop
                ' Back-list parts are turned with 270 degrees and their run goes along Z like the
                ' side scans.
                partID2 = 0

                xMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop
                yMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop
                zMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop
                xMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthXprop
                yMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
                zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthZprop

                rotateYdeg = 270
                Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

                connectorAreaStart = maxWert(part1ZS, zMin)
                connectorAreaEnd = minWert(part1ZE, zMax)

                ' When the panel's rear face yAreaMax is within 1 of areaMaxY, a ZY face lies at Y
                ' = yAreaMax across the panel's X span, drawn by the usual panel-name and
                ' noConnectors rule.
                If Math.Abs(yAreaMax - areaMaxY) < 1 Then
                    If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                        drawConnectorPart = True
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors = True Then
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, yAreaMax, connectorAreaStart, part1XE, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "ZY", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf yMin < yAreaMax And yMin > part1YS And part1XS < xMax Then
                    ' Otherwise a part whose front yMin lies inside the panel depth gets a face at
                    ' Y = yMin with |yAreaMax - areaMaxY| in the depth slot; here noConnectors
                    ' doesn't force drawing.
                    If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, yMin, connectorAreaStart, part1XE, yMin, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "ZY", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, Math.Abs(yAreaMax - areaMaxY), partID2))

                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If

            Next
            'down bottom area
            For Each connectorAreaID As Integer In cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idFrontprop
                ' Front-list parts are turned with 90 degrees and take the connector thickness as
                ' width.
                partID2 = 0

                xMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop
                yMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop
                zMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop
                xMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthXprop
                yMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
                zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthZprop

                rotateYdeg = 90
                Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

                connectorAreaStart = maxWert(part1ZS, zMin)
                connectorAreaEnd = minWert(part1ZE, zMax)

                connectorAreaWidth = thickConnector

                'sides
                If Math.Abs(part1YS - areaMinY) < 1 Then
                    ' When part1YS is within 1 of areaMinY the face lies at Y = part1YS; otherwise
                    ' a part whose rear yMax lies inside the panel depth gets a face at Y = yMax
                    ' with |part1YS - areaMinY| as depth. Only the panel-name rule decides
                    ' drawing.
                    If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, part1YS, connectorAreaStart, part1XE, part1YS, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "ZX", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf yMax > part1YS And yMax < yAreaMax And part1XS < xMax Then
                    If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, yMax, connectorAreaStart, part1XE, yMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "ZX", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, Math.Abs(part1YS - areaMinY), partID2))

                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                End If

            Next
        End If

        ' Top parts normally come from the panel's parent area; an area without top parts falls
        ' back to area 0.
        yMaxArea = cabPart.idParentAreaprop
        If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop.Count = 0 Then yMaxArea = 0

        ' With fewer top parts than its parent CA, the parent CA's list is used when the area's
        ' first top part is rotated, is a nameRail while the parent CA has several, or passes the
        ' level-1 and angle test and also appears in the parent CA's list; a rail over an area
        ' whose parent CA holds three top parts switches. An area with no top parts stays on area
        ' 0, since every switch needs one.
        If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop.Count < cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idParentCAprop).idTopprop.Count Then
            'only calculate connectors between actual CA and CA above for connectors at front at lower bottom area of CA below,
            'if CA has no top parts or, in case CA has top parts all have to be without rotation
            If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop.Count <> 0 Then
                If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop.First).rotateYprop <> 0 Then
                    yMaxArea = cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idParentCAprop
                ElseIf cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop(0)).partName = nameRail And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idParentCAprop).idTopprop.Count > 1 Then
                    yMaxArea = cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idParentCAprop
                ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop.Count <> 0 AndAlso
                                Not (yMaxArea = cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.cabIDLevel1 And Not cabParameterList(cabParameterActive).cabAngleZprop = 0) AndAlso
                                cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idParentCAprop).idTopprop.Contains(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop(0)) Then
                    yMaxArea = cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idParentCAprop
                End If
            End If
        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop.Count < cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.cabIDLevel1).idTopprop.Count Then
            ' Otherwise, with fewer top parts than the level-1 area, the rotated and rail tests
            ' switch to cabIDLevel1 instead.
            If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop.Count <> 0 Then
                If cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop.First).rotateYprop <> 0 Then
                    yMaxArea = cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.cabIDLevel1
                ElseIf cabParameterList(cabParameterActive).cabPartList(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idTopprop(0)).partName = nameRail And cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.cabIDLevel1).idTopprop.Count > 1 Then
                    yMaxArea = cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.cabIDLevel1
                End If
            End If
        End If
        'top area - renamed from bottom to top list
        For Each connectorAreaID As Integer In cabParameterList(cabParameterActive).cabAreaList(yMaxArea).idTopprop
            ' The panel extents are saved because the rotation handling below overwrites part1XS,
            ' part1XE, part1ZS and part1ZE for a rotated part; they are put back at the end of
            ' every iteration.
            Dim areaPosX As Double = part1XS
            Dim areaLength As Double = part1XE
            Dim areaPosZ As Double = part1ZS
            Dim areaWidth As Double = part1ZE
            partID2 = 0
            connectorAreaDirection = "XZ"
            If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                connectorAreaDirection = "YZ"
            End If

            xMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop
            yMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop
            zMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop
            xMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthXprop
            yMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
            zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthZprop

            ' Top parts are turned with 180 degrees; the X run is computed only after the panel
            ' extents may have been rotated.
            rotateYdeg = 180
            Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

            partGrooveCount = 0
            ' A null entry counts 0, so a panel without entries 66 and 67 expects a five-point
            ' bottom polygon.
            If cabParameterList(cabParameterActive).cabPartList(partID1).partListArray(66) IsNot Nothing Then
                If cabParameterList(cabParameterActive).cabPartList(partID1).partListArray(66).Contains("/") Then
                    partGrooveCount += 1
                End If
            End If
            If cabParameterList(cabParameterActive).cabPartList(partID1).partListArray(67) IsNot Nothing Then
                If cabParameterList(cabParameterActive).cabPartList(partID1).partListArray(67).Contains("/") Then
                    partGrooveCount += 1
                End If
            End If

            rotatedPart = False
            ' For a rotated top part the panel's start and end corners are swung round the part's
            ' corner by its rotateYprop through rotateVertexY, replacing the panel's X and Z
            ' extents. Corner Z comes from the panel's bottom polygon: entries Count-2 and Count-3
            ' for 5 + partGrooveCount points (6 points give 4 and 3), entries 3 and 2 for 4
            ' points; any other count keeps the extents.
            If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop > 0 And cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count = 5 + partGrooveCount Then
                Dim p4Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XS, part1YS, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 2).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMin))
                Dim p1Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XE, part1YE, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 3).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMin))
                part1XS = p4Rotated.x
                part1ZS = p4Rotated.z
                part1XE = p1Rotated.x
                part1ZE = p1Rotated.z
            ElseIf cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop < 0 And cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count = 5 + partGrooveCount Then
                ' For a negative angle the pivot moves to the part's far Z edge, zMin plus the Z
                ' size of its entity idPartCAD in the application form's Model1, and zMax keeps
                ' that value for the tests below.
                zMax = zMin + My.Forms.TelteDex2017.Model1.Entities(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).idPartCAD).BoxSize.Z
                Dim p4Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XS, part1YS, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 2).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMax))
                Dim p1Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XE, part1YE, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 3).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMax))
                part1XS = p4Rotated.x
                part1ZS = p4Rotated.z
                part1XE = p1Rotated.x
                part1ZE = p1Rotated.z
            ElseIf cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop > 0 And cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count = 4 Then
                Dim p1Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XS, part1YS, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 1).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMin))
                Dim p2Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XE, part1YE, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 2).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMin))
                part1XS = p1Rotated.x
                part1ZS = p1Rotated.z
                part1XE = p2Rotated.x
                part1ZE = p2Rotated.z
                ' Only the four-point case sets rotatedPart.
                rotatedPart = True
            ElseIf cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop < 0 And cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count = 4 Then
                zMax = zMin + My.Forms.TelteDex2017.Model1.Entities(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).idPartCAD).BoxSize.Z
                Dim p2Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XS, part1YS, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 1).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMax))
                Dim p1rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XE, part1YE, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 2).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMax))
                part1XS = p2Rotated.x
                part1ZS = p2Rotated.z
                part1XE = p1rotated.x
                part1ZE = p1rotated.z
                rotatedPart = True
            End If

            connectorAreaStart = maxWert(part1XS, xMin)
            connectorAreaEnd = minWert(part1XE, xMax)

            ' The Y used by the wall test is the panel rear, except when it lies behind the part's
            ' rear face and the panel depth exceeds partType(9).partTypeThicknessGes; then the
            ' part's rear yMax is used.
            connectorAreaPosY = yAreaMax

            If yAreaMax > yMax And (yAreaMax - part1YS) > cabParameterList(cabParameterActive).partType(9).partTypeThicknessGes Then
                connectorAreaPosY = yMax
            End If
            ' connectorHeight is a Z tolerance for the top joint: a part whose underside is up to
            ' 12 above the panel's top edge still counts, e.g. part1ZE 700 with zMin 710.
            connectorHeight = 12

            'Exeption for front bottom panel if a top base trim is hidden on gola handle
            If Not (cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 28 And cabParameterList(cabParameterActive).cabPartList(partID1).partType = 9 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partOrientation <> "XY") Then
                ' For a nameSichtRückwand panel only two joints apply: one with a flush top part
                ' whose Z range meets the panel, else a flush X overlap.
                If panelNameUsed = nameSichtRückwand Then

                    If Math.Abs(part1YS - yMax) < 1 And xMax >= part1XS And xMin < part1XE And part1ZE >= zMin And part1ZS <= zMax + 1 And panelNameUsed <> nameFachBoden Then
                        'connector for visible back
                        If panelNameUsed = nameBodenUnten Then
                            drawConnectorPart = True
                        Else
                            drawConnectorPart = False
                        End If
                        ' A rotated panel stretches the run by 1/cos of its angle: start 0, end
                        ' 300 and 30 degrees give an end near 346.4.
                        If Not cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop = 0 Then
                            connectorAreaEnd = connectorAreaStart + (connectorAreaEnd - connectorAreaStart) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop))
                        End If
                        ' A negatively rotated top part shifts the run to end at the panel's
                        ' bottom polygon point 1 and start that point minus the run's excess over
                        ' points 0..1: points at 0 and 400 with a run of 450 give 350..400.
                        If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop < 0 Then
                            Dim connAreaLengthP1P2 As Double = cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(1).x - cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(0).x
                            Dim xMaxDiff As Double = connectorAreaEnd - connectorAreaStart
                            connectorAreaStart = cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(1).x - (xMaxDiff - connAreaLengthP1P2)
                            connectorAreaEnd = cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(1).x
                        End If
                        ' rotateYdegCA is 180 at cabinet angle 90 and 270 otherwise, and is used
                        ' only by the add for a part with zero or positive angle.
                        Dim rotateYdegCA As Double = 180
                        If cabParameterList(cabParameterActive).cabAngleZprop <> 90 Then
                            rotateYdegCA = 270
                        End If
                        Dim CAlistCountTop As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                        ' A rotated panel in a cabinet whose angle isn't 0 adds no face here.
                        If (Not cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop = 0) And (Not cabParameterList(cabParameterActive).cabAngleZprop = 0) Then
                            connectorAreaEnd = connectorAreaEnd 'due to angle the width of a side is xMax-xMin=width
                        ElseIf cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop < 0 Then
                            ' A negatively rotated panel gets a face at Y = yAreaMax one panel
                            ' thickness high, starting at part1ZS minus run times sin(angle): a
                            ' run of 300 at -30 degrees starts 150 above part1ZS.
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, yAreaMax, part1ZS - ((connectorAreaEnd - connectorAreaStart) * Math.Sin(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop))), connectorAreaEnd, yAreaMax, part1ZS + cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness - ((connectorAreaEnd - connectorAreaStart) * Math.Sin(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop))), partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XY", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))
                        ElseIf cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop >= 0 Then
                            ' For a top part with zero or positive angle the part is first and the
                            ' panel second; the face sits at Y = part1YS from zMin over one panel
                            ' thickness, with the part's Z depth as width.
                            connectorAreaWidth = zMax - zMin
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMin, connectorAreaEnd, part1YS, zMin + cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, rotateYdegCA, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                        End If
                        If CAlistCountTop < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)

                    ElseIf xMax > part1XS And xMin <= part1XE And Math.Abs(part1YS - yMax) < 1 Then
                        Dim partIDleft As Integer = partID1 'front panel
                        Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                        Dim positionCAx As Double = maxWert(xMin, part1XS)
                        Dim positionCAxE As Double = minWert(xMax, part1XE)
                        'connector back wall-center
                        drawConnectorPart = False
                        ' Flush X overlap without the Z contact above: never drawn, the width is
                        ' the part's Z depth, orientation 0 at cabinet angle 90 and 270 otherwise.
                        connectorAreaWidth = zMax - zMin
                        partIDleft = connectorAreaID
                        partIDright = partID1

                        rotateYdeg = 0
                        If cabParameterList(cabParameterActive).cabAngleZprop <> 90 Then
                            rotateYdeg = 270
                        End If

                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(positionCAx, part1YS, zMin, positionCAxE, part1YS, zMax, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))
                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If

                    'cabinet back at wall left/right
                ElseIf Math.Abs(part1ZE - areaMaxZ) < 1 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop = 0 And Math.Round(part1YS, 2) >= Math.Round(yMin, 2) And Math.Round(connectorAreaPosY, 2) <= Math.Round(yMax, 2) Then
                    ' Wall case: the panel's top edge is within 1 of areaMaxZ, the part is
                    ' unrotated and its Y range holds part1YS..connectorAreaPosY. The face lies at
                    ' Z = part1ZE; sub area 1 passes the panel depth as length, sub area 2 the
                    ' panel's X width as width, others the X run.
                    If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                        drawConnectorPart = True
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors = True Then
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    rotateYdeg = 180
                    If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Then
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, part1ZE, connectorAreaEnd, yAreaMax, part1ZE, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, connectorAreaDirection, yAreaMax - part1YS, connectorAreaWidth, 0, partID2))
                    ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                        Dim widthFix As Double = part1XE - part1XS
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, part1ZE, connectorAreaEnd, yAreaMax, part1ZE, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, connectorAreaDirection, yAreaMax - part1YS, widthFix, 0, partID2))
                    Else

                        rotateYdeg = 180
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, part1ZE, connectorAreaEnd, yAreaMax, part1ZE, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                    End If
                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    'cabinet back at top
                ElseIf zMin < part1ZE + connectorHeight And zMax > part1ZE And part1YS < yMax Then
                    ' Top joint: the part's underside is within connectorHeight above the panel's
                    ' top edge, the part reaches above that edge, and part1YS is in front of its
                    ' rear face. At cabinet angle 0 a rotated part stretches the run by 1/cos of
                    ' its angle.
                    If (Not cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop = 0) And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        connectorAreaEnd = connectorAreaStart + (connectorAreaEnd - connectorAreaStart) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop))
                    End If
                    If panelNameUsed = nameRW Then
                        drawConnectorPart = True
                    Else
                        drawConnectorPart = False
                    End If
                    ' The joint is a groove of cabBackGrooveDepth unless cabDetailBack is 2, which
                    ' makes it a rebate of cabBackRebateDepth; that depth fills the face's depth
                    ' slot.
                    Dim grooveORrebate As String = "Groove"
                    Dim grooveRebateDepth As Double = cabParameterList(cabParameterActive).cabBackGrooveDepth
                    If cabParameterList(cabParameterActive).cabDetailBack = 2 Then
                        grooveORrebate = "rebate"
                        grooveRebateDepth = cabParameterList(cabParameterActive).cabBackRebateDepth
                    End If
                    ' A negatively rotated part gets its face at Z = zMax with the groove or
                    ' rebate depth.
                    If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop < 0 Then 'problem with side connector width and orientation
                        Dim widthInvert As Double = (connectorAreaEnd - connectorAreaStart) * Math.Sin(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop))
                        widthInvert = 0
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMax - widthInvert, connectorAreaEnd, yAreaMax, zMax - widthInvert, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, grooveRebateDepth, partID2))
                    ElseIf cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop > 0 And Not (panelNameUsed = nameRW And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 1) Then
                        'cabinet back at top backfront at left, right rotated element
                        'extend width to fit crossing of backs
                        Dim widthExtend As Double = (connectorAreaEnd - connectorAreaStart) * Math.Sin(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop))
                        ' A positively rotated part, except a partType 1 part over a nameRW panel,
                        ' gets a face whose Z runs from zMin + run·sin(angle) to zMin and whose
                        ' length is run/cos(angle), with the groove depth even for rebates: a run
                        ' of 300 at 20 degrees gives 102.6 and 319.3.
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMin + widthExtend, connectorAreaEnd, yAreaMax, zMin, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, (connectorAreaEnd - connectorAreaStart) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop)), connectorAreaWidth, cabParameterList(cabParameterActive).cabBackGrooveDepth, partID2))
                    ElseIf cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop > 0 Then
                        ' The remaining positive case, partType 1 over nameRW, takes its run from
                        ' the part's bottom polygon points 0 and 1 when a four-point panel was
                        ' turned; otherwise the two adds match.
                        If rotatedPart Then
                            If cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count = 4 Then
                                connectorAreaStart = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonBottom(0).x
                                connectorAreaEnd = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonBottom(1).x
                            End If
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMin + 0, connectorAreaEnd, yAreaMax, zMin, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, (connectorAreaEnd - connectorAreaStart) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop)), connectorAreaWidth, grooveRebateDepth, partID2))
                        Else
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMin + 0, connectorAreaEnd, yAreaMax, zMin, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, (connectorAreaEnd - connectorAreaStart) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop)), connectorAreaWidth, grooveRebateDepth, partID2))
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop = 0 Then
                        'connector at top to cabinet back from middle
                        'avoid cabinet back at angle 90
                        'cabinet at angle 0
                        Dim lengthCA As Double = Math.Abs(connectorAreaEnd - connectorAreaStart)

                        ' An unrotated part caps connectorAreaWidth at the run length, e.g. width
                        ' 16 and run 10 give width 10.
                        If connectorAreaWidth > lengthCA Then
                            Dim tmpExchangeCalVar As Double = connectorAreaWidth
                            connectorAreaWidth = lengthCA
                            lengthCA = tmpExchangeCalVar
                        End If

                        ' cabDetailBack other than 2 and 3 adds one face at Z = zMin whose depth
                        ' is how far the panel rises above the part's underside: part1ZE 712 and
                        ' zMin 700 give 12.
                        If cabParameterList(cabParameterActive).cabDetailBack <> 2 And cabParameterList(cabParameterActive).cabDetailBack <> 3 Then
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMin, connectorAreaEnd, yAreaMax, zMin, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, part1ZE - zMin, partID2))
                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                        ' cabDetailBack 2 adds the same face plus a mirrored one with the part
                        ' first, orientation 90 for a nameSeiteLinks part and 270 otherwise,
                        ' running in Z from zMin over the rebate depth: zMin 700 and a rebate of
                        ' 10 give 710.
                        If cabParameterList(cabParameterActive).cabDetailBack = 2 Then
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMin, connectorAreaEnd, yAreaMax, zMin, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, part1ZE - zMin, partID2))
                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                            rotateYdeg = 270
                            If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partName = nameSeiteLinks Then
                                rotateYdeg = 90
                            End If
                            If cabParameterList(cabParameterActive).cabDetailBack = 2 Then zMax = zMin + cabParameterList(cabParameterActive).cabBackRebateDepth
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMin, connectorAreaEnd, part1YS, zMax, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, zMax - zMin, 0, partID2))
                        End If
                        ' When the part stored just before this one in cabPartList is rotated and
                        ' both are partType 1, a groove or rebate is cut into that previous part
                        ' along the panel, so this step relies on that list order.
                        If connectorAreaID > 0 Then
                            If Not cabParameterList(cabParameterActive).cabPartList(connectorAreaID - 1).rotateYprop = 0 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 1 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID - 1).partType = 1 Then
                                ' The Y range comes from point 0 of the panel's bottom and top
                                ' polygons; for a rebate the lower end is the current part's rear
                                ' face instead.
                                Dim rebateDepth As Double = cabParameterList(cabParameterActive).cabBackGrooveDepth
                                Dim colRemoveTopY As Double = cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(0).y
                                Dim colRemoveBottomY As Double = cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonTop(0).y
                                If cabParameterList(cabParameterActive).cabDetailBack = 2 Then
                                    rebateDepth = cabParameterList(cabParameterActive).cabBackRebateDepth
                                    colRemoveBottomY = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
                                End If
                                Dim grooveBackLength As Double = cabParameterList(cabParameterActive).cabPartList(connectorAreaID - 1).partPolygonBottom(0).x
                                Dim grooveBackMax As Double = cabParameterList(cabParameterActive).cabPartList(connectorAreaID - 1).partPolygonBottom(1).x
                                ' The default X span is the previous part's bottom polygon points
                                ' 0 and 1 with a length of partLength - 20; with startPelraTo a span
                                ' shorter than that minus 20 is extended: partLength 800 gives
                                ' 780, and a 700 span (under 760) becomes 780.
                                Dim cabPartStartLength As Double = cabParameterList(cabParameterActive).cabPartList(connectorAreaID - 1).partLength - 20
                                If grooveBackMax - grooveBackLength < cabPartStartLength - 20 And startPelraTo Then
                                    grooveBackMax = grooveBackLength + cabPartStartLength
                                End If
                                ' With startPelraTo the span follows the panel: from its posX over
                                ' its lengthX, and the length is lengthX divided by cos of the
                                ' previous part's angle.
                                If startPelraTo Then
                                    grooveBackLength = cabParameterList(cabParameterActive).cabPartList(partID1).posXprop
                                    cabPartStartLength = cabParameterList(cabParameterActive).cabPartList(partID1).lengthXprop / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(connectorAreaID - 1).rotateYprop))
                                    grooveBackMax = grooveBackLength + cabParameterList(cabParameterActive).cabPartList(partID1).lengthXprop
                                End If
                                ' The groove's normal points along +Z and its thickness is the
                                ' connector thickness.
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(cabParameterActive, connectorAreaID - 1, New cabParts.Groove(grooveBackLength, colRemoveTopY, cabParameterList(cabParameterActive).cabPartList(connectorAreaID - 1).partPolygonBottom(0).z, grooveBackMax, colRemoveBottomY, cabParameterList(cabParameterActive).cabPartList(connectorAreaID - 1).partPolygonBottom(1).z, rebateDepth, thickConnector, cabPartStartLength, grooveORrebate, New vec3DTC(0, 0, 1)))
                            End If
                        End If
                    End If
                    If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop <> 0 Or cabParameterList(cabParameterActive).cabDetailBack = 2 Then Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf zMin < part1ZE And zMax >= part1ZE And Math.Abs(part1YS - yMax) < 1 Then
                    Dim partIDleft As Integer = partID1 'front panel
                    Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                    ' Flush top case: the part's rear face is within 1 of part1YS and its Z range
                    ' covers the panel's top edge; positionCAy..positionCAyE is the Z overlap.
                    Dim positionCAy As Double = maxWert(zMin, part1ZS)
                    Dim positionCAyE As Double = minWert(zMax, part1ZE)
                    rotateYdeg = 270
                    ' For nameRW the connector is drawn only when the area is flagged
                    ' noConnectors, and the width ends up as the Z overlap.
                    If panelNameUsed = nameRW Then
                        'cabinet back at top front
                        If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors = True Then
                            drawConnectorPart = True
                        Else
                            drawConnectorPart = False
                        End If
                        connectorAreaWidth = part1ZE - zMin
                        connectorAreaWidth = positionCAyE - positionCAy
                        ' A negatively rotated partType 1 part thinner than that overlap caps the
                        ' width at its partThickness, sets zMax to zMin plus it, and slides the
                        ' run back by its excess over the panel's lengthX: a run of 620 and
                        ' lengthX 600 shift both ends by -20.
                        If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 1 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop < 0 Then
                            If connectorAreaWidth > cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partThickness Then
                                connectorAreaWidth = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partThickness
                                zMax = zMin + connectorAreaWidth
                                Dim overlap As Double = connectorAreaEnd - connectorAreaStart
                                overlap -= cabParameterList(cabParameterActive).cabPartList(partID1).lengthXprop
                                connectorAreaStart -= overlap
                                connectorAreaEnd -= overlap
                            End If
                        End If
                        partIDleft = connectorAreaID
                        partIDright = partID1

                        ' At cabinet angle 90 a partType 1 part uses orientation 360.
                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 1 Then
                            rotateYdeg = 360
                        End If
                    Else
                        drawConnectorPart = False
                    End If

                    'exceptions for connectors to cabinet backside at top from type1 and type1-3
                    If 0 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 1 And cabParameterList(cabParameterActive).topBehindBack Then

                    Else
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, positionCAy, connectorAreaEnd, part1YS, positionCAyE, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, rotateYdeg, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))
                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    End If
                ElseIf zMin < part1ZE And zMax >= part1ZE And Math.Abs(yAreaMax - yMin) < 1 Then
                    Dim partIDleft As Integer = partID1 'front panel
                    Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                    ' Behind case: the part's front yMin is within 1 of the panel's rear face and
                    ' it spans the panel's top edge; the face lies at Y = yAreaMax, and for nameRW
                    ' the width is part1ZE - zMin.
                    rotateYdeg = 90
                    If panelNameUsed = nameRW Then
                        drawConnectorPart = True
                        connectorAreaWidth = part1ZE - zMin
                        partIDleft = connectorAreaID
                        partIDright = partID1
                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 1 Then
                            rotateYdeg = 360
                        End If
                    Else
                        drawConnectorPart = False
                    End If
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, yAreaMax, zMin, connectorAreaEnd, yAreaMax, zMax, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, rotateYdeg, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))
                    Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                ElseIf rotatedPart Then
                    ' Fallback for a turned four-point panel that met no other test: a face at
                    ' zMin with cabBackGrooveDepth in the depth slot and length run/cos(angle); no
                    ' rotateConnectionAreaToWall follows this add.
                    Dim widthExtend As Double = cabParameterList(cabParameterActive).cabBackGrooveDepth
                    changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, part1YS, zMin + 0, connectorAreaEnd, yAreaMax, zMin, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, connectorAreaDirection, (connectorAreaEnd - connectorAreaStart) / Math.Cos(calcDegToRad(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop)), connectorAreaWidth, widthExtend, partID2))
                End If
            End If
            ' Restoring the saved extents undoes the rotation adjustment so the next top part is
            ' compared with the unturned panel.
            part1XS = areaPosX
            part1XE = areaLength
            part1ZS = areaPosZ
            part1ZE = areaWidth
        Next

        'second level bottom area
        Dim yMaxAreaStart As Integer = yMaxArea
        ' The second top scan normally makes a single pass for yMaxArea.
        Dim yMaxAreaEnd As Integer = yMaxArea

        ' With yMaxArea 0 and more areas present the passes end at 1, or at cabParaNoVDprop + 1
        ' when the list holds more areas than that: cabParaNoVDprop 2 with 5 areas gives passes 0
        ' to 3.
        If yMaxArea = 0 And cabParameterList(cabParameterActive).cabAreaList.Count > 1 Then
            yMaxAreaEnd = 1
            If yMaxArea = 0 And cabParameterList(cabParameterActive).cabAreaList.Count > cabParameterList(cabParameterActive).cabParaNoVDprop + 1 Then
                yMaxAreaEnd = cabParameterList(cabParameterActive).cabParaNoVDprop + 1
            End If
        End If

        For xi = yMaxAreaStart To yMaxAreaEnd
            ' Every area with at least one bottom part offers its top parts here, whether or not
            ' it is the panel's own area.
            For Each partAreaTop In cabParameterList(cabParameterActive).cabAreaList.Where(Function(x) x.idBottomprop.Count > 0).ToList
                For Each connectorAreaID In partAreaTop.idTopprop
                    Dim areaPosX As Double = part1XS
                    Dim areaLength As Double = part1XE
                    Dim areaPosZ As Double = part1ZS
                    Dim areaWidth As Double = part1ZE

                    partID2 = 0
                    connectorAreaDirection = "XZ"
                    If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                        connectorAreaDirection = "YZ"
                    End If

                    xMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop
                    yMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop
                    zMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop
                    xMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthXprop
                    yMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
                    zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthZprop

                    rotateYdeg = 180
                    Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

                    ' This scan applies the rotated-part adjustment only to a panel bottom polygon
                    ' of exactly five points, without the groove count used in the first top scan.
                    If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop > 0 And cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count = 5 Then
                        Dim p4Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XS, part1YS, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 2).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMin))
                        Dim p1Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XE, part1YE, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 3).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMin))
                        part1XS = p4Rotated.x
                        part1ZS = p4Rotated.z
                        part1XE = p1Rotated.x
                        part1ZE = p1Rotated.z
                    ElseIf cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop < 0 And cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count = 5 Then
                        zMax = zMin + My.Forms.TelteDex2017.Model1.Entities(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).idPartCAD).BoxSize.Z
                        Dim p4Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XS, part1YS, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 2).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMax))
                        Dim p1Rotated As vec3DTC = rotateVertexY(New vec3DTC(part1XE, part1YE, cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom(cabParameterList(cabParameterActive).cabPartList(partID1).partPolygonBottom.Count - 3).z), cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, New vec3DTC(xMin, yMin, zMax))
                        part1XS = p4Rotated.x
                        part1ZS = p4Rotated.z
                        part1XE = p1Rotated.x
                        part1ZE = p1Rotated.z
                    End If

                    connectorAreaStart = maxWert(part1XS, xMin)
                    connectorAreaEnd = minWert(part1XE, xMax)

                    ' nameSichtRückwand joins only an unrotated part whose rear face is within 1
                    ' of part1YS and whose X range meets the panel; never drawn, orientation 0 at
                    ' cabinet angle 90 and 270 otherwise.
                    If panelNameUsed = nameSichtRückwand Then
                        If xMax > part1XS And xMin <= part1XE And Math.Abs(part1YS - yMax) < 1 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop = 0 Then
                            Dim partIDleft As Integer = partID1 'front panel
                            Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                            Dim positionCAx As Double = maxWert(xMin, part1XS)
                            Dim positionCAxE As Double = minWert(xMax, part1XE)
                            drawConnectorPart = False
                            connectorAreaWidth = zMax - zMin
                            partIDleft = connectorAreaID
                            partIDright = partID1
                            rotateYdeg = 270
                            If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                rotateYdeg = 0
                            End If
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(positionCAx, part1YS, zMin, positionCAxE, part1YS, zMax, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))
                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                        End If
                    ElseIf part1XS < xMax And part1XE >= xMin And Math.Abs(part1YS - yMax) < 1 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partName <> nameFachBoden Then
                        Dim partIDleft As Integer = partID1 'front panel
                        Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                        ' Other panels join a flush part overlapping in X that isn't a
                        ' nameFachBoden; only nameRW sets drawing and the swapped roles.
                        rotateYdeg = 270
                        Dim drawCA As Boolean = False
                        If panelNameUsed = nameRW Then
                            drawConnectorPart = True
                            connectorAreaWidth = zMax - zMin
                            ' A part deeper than 100 in Z takes zMax from its top polygon point 1,
                            ' and at cabinet angle 0 a rotated nameBodenOben also takes its run
                            ' from bottom polygon points 0 and 1; the width was measured before
                            ' zMax changed.
                            If connectorAreaWidth > 100 Then
                                zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonTop(1).z
                                If cabParameterList(cabParameterActive).cabAngleZprop = 0 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partName = nameBodenOben And Not cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop = 0 Then
                                    connectorAreaStart = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonBottom(0).x
                                    connectorAreaEnd = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonBottom(1).x
                                End If
                            End If
                            partIDleft = connectorAreaID
                            partIDright = partID1
                            ' Orientation 360 at cabinet angle 90 for partType 1, 3 and 28; a
                            ' nameZwischenBoden is never drawn, and a rotated nameBodenOben at a
                            ' non-zero cabinet angle sets drawCA, which suppresses the add.
                            If cabParameterList(cabParameterActive).cabAngleZprop = 90 And (cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 1 Or cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 3 Or cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType = 28) Then
                                rotateYdeg = 360
                            End If
                            If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partName = nameZwischenBoden Then
                                drawConnectorPart = False
                            ElseIf Not cabParameterList(cabParameterActive).cabAngleZprop = 0 And cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partName = nameBodenOben And Not cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop = 0 Then
                                drawCA = True
                                connectorAreaStart = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonBottom(0).x
                                connectorAreaEnd = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partPolygonBottom(1).x
                            End If
                        Else
                            drawConnectorPart = False
                        End If

                        If Not drawCA Then
                            ' The count is taken before adding; only if the list grew is the new
                            ' entry's empty connectionAreaWidthDirection set to Z and the entry
                            ' rotated, so an older entry is never rotated from here.
                            Dim CAlistCount As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connectorAreaStart, yMax, zMin, connectorAreaEnd, yMax, zMax, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, rotateYdeg, 0, drawConnectorPart, connectorAreaDirection, connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))
                            'in case CA was added via Addconnectionareas with the input of partIDleft -> direction X, we replace it here to be in the front of the panels
                            If CAlistCount < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
                                If cabParameterList(cabParameterActive).cabConnectionAreas(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1).connectionAreaWidthDirection = "" Then
                                    cabParameterList(cabParameterActive).cabConnectionAreas(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1).connectionAreaWidthDirection = "Z"
                                End If

                                Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                            End If
                        End If
                    End If

                    ' The panel extents are restored for the next top part, as in the first top
                    ' scan.
                    part1XS = areaPosX
                    part1XE = areaLength
                    part1ZS = areaPosZ
                    part1ZE = areaWidth
                Next
            Next
        Next

        ' Areas are stepped by 2 when cabParaNoVDprop is above 0 and area 2's idSubAreaprop is 10
        ' or more.
        Dim areaStep As Integer = 1
        If cabParameterList(cabParameterActive).cabParaNoVDprop > 0 AndAlso cabParameterList(cabParameterActive).cabAreaList(2).idSubAreaprop >= 10 Then
            areaStep = 2
        End If

        ' Area indexes visited: cabParaNoVDprop 2 with step 2 gives 1, 3, 5, with step 1 gives 1,
        ' 2, 3; indexes beyond cabAreaList are skipped.
        For tmpLeftRight As Integer = 1 To (cabParameterList(cabParameterActive).cabParaNoVDprop + 1) * areaStep Step areaStep
            If cabParameterList(cabParameterActive).cabAreaList.Count > tmpLeftRight Then

                'left/right
                For Each connectorAreaID As Integer In cabParameterList(cabParameterActive).cabAreaList(tmpLeftRight).idRightprop
                    partID2 = 0
                    'make sure connector areas are only covered by one CA which belongs to actual CA

                    xMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop
                    yMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop
                    zMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop
                    xMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthXprop
                    yMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
                    zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthZprop

                    rotateYdeg = 270
                    Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

                    connectorAreaStart = maxWert(part1ZS, zMin)
                    connectorAreaEnd = minWert(part1ZE, zMax)

                    ' Besides the partType test below, a panel that starts at areaMinX but ends
                    ' short of areaMaxX with cabDetailBack 1 skips every part of this area.
                    connectorAreaWidth = thickConnector

                    If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType > 989 Then
                        'skip adding for ends door area classes
                        Continue For
                    End If

                    'special case for no back, too high wall left/right connector only for one CA
                    If Math.Abs(part1XS - areaMinX) < 1 And part1XE < areaMaxX And cabParameterList(cabParameterActive).cabDetailBack = 1 Then
                        Continue For
                    End If

                    'right sides
                    If Math.Abs(part1XE - areaMaxX) < 1 And Math.Abs(part1XE - xMin) < 10 Then
                        ' Here the panel's right edge may be up to 10 from the part's left face,
                        ' looser than the 1 used in the earlier right scan.
                        If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                            drawConnectorPart = True
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors = True Then
                            drawConnectorPart = True
                        Else
                            drawConnectorPart = False
                        End If
                        If cabParameterList(cabParameterActive).cabAngleZprop <> 90 Then
                            rotateYdeg = 270
                        End If
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XE, part1YS, connectorAreaStart, part1XE, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "ZX-", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    ElseIf xMin < part1XE And xMax > part1XE And part1YS < yMax Then
                        If panelNameUsed = nameRW Then
                            drawConnectorPart = True
                        Else
                            drawConnectorPart = False
                        End If

                        ' A straddling part gets the same sub-area split as the earlier right
                        ' scan, without any cabDetailBack distinction.
                        If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, yAreaMax, connectorAreaStart, part1XE, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, part1XE - xMin, partID2))
                        Else
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(xMin, part1YS, connectorAreaStart, xMin, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, part1XE - xMin, partID2))
                        End If

                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    ElseIf xMin < part1XE And xMax >= part1XE And Math.Abs(part1YS - yMax) < 1 Then
                        Dim partIDleft As Integer = partID1 'front panel
                        Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                        Dim positionCAx As Double = maxWert(xMin, part1XS)
                        Dim positionCAxE As Double = minWert(xMax, part1XE)
                        rotateYdeg = 270 'left side angle between sides and connectorarea - front and side panel
                        If panelNameUsed = nameRW Then
                            drawConnectorPart = True
                            connectorAreaWidth = positionCAxE - positionCAx
                            partIDleft = connectorAreaID
                            partIDright = partID1
                        ElseIf panelNameUsed = nameSichtRückwand Then
                            drawConnectorPart = False
                            connectorAreaWidth = positionCAxE - positionCAx
                            partIDleft = connectorAreaID
                            partIDright = partID1
                        Else
                            drawConnectorPart = False
                        End If
                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            rotateYdeg = 111
                            drawConnectorPart = True
                            connectorAreaWidth = positionCAxE - positionCAx
                        End If
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            rotateYdeg = 122
                            drawConnectorPart = False
                            connectorAreaWidth = positionCAxE - positionCAx
                        End If
                        'add only if there is something to add
                        Dim CAlistCount As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                        ' A face is added only when the X overlap exceeds 1, and the rotation runs
                        ' only when the list actually grew, so an overlap of 1 or less leaves the
                        ' list untouched.
                        If positionCAxE - positionCAx > 1 Then
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(positionCAx, part1YS, connectorAreaStart, positionCAxE, part1YS, connectorAreaEnd, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                        End If
                        If CAlistCount < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)

                        End If
                    End If
                Next

                ' The idLeftprop list gets the same tests as the idRightprop loop, comparing
                ' against the panel's right edge part1XE and the part's xMin.
                For Each connectorAreaID As Integer In cabParameterList(cabParameterActive).cabAreaList(tmpLeftRight).idLeftprop
                    partID2 = 0
                    'make sure connector areas are only covered by one CA which belongs to actual CA

                    xMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop
                    yMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop
                    zMin = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop
                    xMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posXprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthXprop
                    yMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posYprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthYprop
                    zMax = cabParameterList(cabParameterActive).cabPartList(connectorAreaID).posZprop + cabParameterList(cabParameterActive).cabPartList(connectorAreaID).lengthZprop

                    rotateYdeg = 270
                    Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

                    connectorAreaStart = maxWert(part1ZS, zMin)
                    connectorAreaEnd = minWert(part1ZE, zMax)

                    connectorAreaWidth = thickConnector

                    If cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType > 989 Then
                        'skip adding for ends door area classes
                        Continue For
                    End If
                    'special case for no back, too high wall left/right connector only for one CA
                    If Math.Abs(part1XS - areaMinX) < 1 And part1XE < areaMaxX And cabParameterList(cabParameterActive).cabDetailBack = 1 Then
                        Continue For
                    End If

                    'right sides
                    If Math.Abs(part1XE - areaMaxX) < 1 And Math.Abs(part1XE - xMin) < 10 Then
                        If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                            drawConnectorPart = True
                        ElseIf cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors = True Then
                            drawConnectorPart = True
                        Else
                            drawConnectorPart = False
                        End If
                        If cabParameterList(cabParameterActive).cabAngleZprop <> 90 Then
                            rotateYdeg = 270
                        End If
                        changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XE, part1YS, connectorAreaStart, part1XE, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "ZX-", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    ElseIf xMin < part1XE And xMax > part1XE And part1YS < yMax Then
                        If panelNameUsed = nameRW Then
                            drawConnectorPart = True
                        Else
                            drawConnectorPart = False
                        End If

                        If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 1 Or cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idSubAreaprop = 2 Then
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(part1XS, yAreaMax, connectorAreaStart, part1XE, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, part1XE - xMin, partID2))
                        Else
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(xMin, part1YS, connectorAreaStart, xMin, yAreaMax, connectorAreaEnd, partID1, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(connectorAreaID).rotateYprop, 0, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, part1XE - xMin, partID2))
                        End If

                        Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)
                    ElseIf xMin < part1XE And xMax >= part1XE And Math.Abs(part1YS - yMax) < 1 Then
                        Dim partIDleft As Integer = partID1 'front panel
                        Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                        Dim positionCAx As Double = maxWert(xMin, part1XS)
                        Dim positionCAxE As Double = minWert(xMax, part1XE)
                        rotateYdeg = 270 'left side angle between sides and connectorarea - front and side panel
                        If panelNameUsed = nameRW Then
                            drawConnectorPart = True
                            connectorAreaWidth = positionCAxE - positionCAx
                            partIDleft = connectorAreaID
                            partIDright = partID1
                        ElseIf panelNameUsed = nameSichtRückwand Then
                            drawConnectorPart = False
                            connectorAreaWidth = positionCAxE - positionCAx
                            partIDleft = connectorAreaID
                            partIDright = partID1
                        Else
                            drawConnectorPart = False
                        End If
                        If cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            rotateYdeg = 111
                            drawConnectorPart = True
                            connectorAreaWidth = positionCAxE - positionCAx
                        End If
                        If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            rotateYdeg = 122
                            drawConnectorPart = False
                            connectorAreaWidth = positionCAxE - positionCAx
                        End If
                        'add only if there is something to add
                        Dim CAlistCount As Integer = cabParameterList(cabParameterActive).cabConnectionAreas.Count
                        If positionCAxE - positionCAx > 1 Then
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(positionCAx, part1YS, connectorAreaStart, positionCAxE, part1YS, connectorAreaEnd, partIDleft, thickConnector, cabParameterList(cabParameterActive).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partIDright).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))

                        End If
                        If CAlistCount < cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
                            Call rotateConnectionAreaToWall(cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1)

                        End If
                    End If
                Next
            End If
        Next

        ' Parts with partType 900 and above are matched to a part id taken from partListArray(36):
        ' the last underscore-separated token minus 1, so "x_5" gives 4, and a token Val can't
        ' read gives -1.
        For Each tempPart In cabParameterList(cabParameterActive).cabPartList.Where(Function(pf) pf.partType >= 900).ToList
            xMin = tempPart.posXprop
            yMin = tempPart.posYprop
            zMin = tempPart.posZprop
            xMax = tempPart.posXprop + tempPart.lengthXprop
            yMax = tempPart.posYprop + tempPart.lengthYprop
            zMax = tempPart.posZprop + tempPart.lengthZprop

            Dim connAreaPosX As Double = maxWert(part1XS, xMin)
            Dim connAreaLength As Double = minWert(part1XE, xMax)

            Dim partID As Integer = CInt(Val(Split(tempPart.partListArray(36), "_").Last) - 1)
            ' connAreaWidth is the X overlap of panel and part and fills the length slot of the
            ' face.
            Dim connAreaWidth As Double = connAreaLength - connAreaPosX
            ' The width is the part's Z depth and the run its whole Z range; these faces are never
            ' drawn.
            connectorAreaWidth = zMax - zMin

            rotateYdeg = 90
            drawConnectorPart = False
            connectorAreaStart = zMin
            connectorAreaEnd = zMax

            ' Added only when the panel's Z span strictly contains the part's, their X ranges
            ' overlap and the part's name doesn't start with "__"; the face lies at Y = yAreaMax
            ' with the looked-up part first, and no rotation call follows.
            If part1ZS < zMin And part1ZE > zMax And
                part1XE > xMin And part1XS < xMax And Not tempPart.partName.StartsWith("__") Then
                changeVarsUI.cabParameterList_cabConnectionAreas_Add(cabParameterActive, New connectionAreas(connAreaPosX, yAreaMax, connectorAreaStart, connAreaLength, yAreaMax, connectorAreaEnd, partID, thickConnector, cabParameterList(cabParameterActive).cabPartList(partID).rotateYprop, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XZ", connAreaWidth, connectorAreaWidth, 0, partID2))
            End If

        Next

        'connectors and grooves to a snapped neighbour cabinet
        Dim snapCabID As Integer = -1
        ' Only the first matching snap case below is used, and snapCabID stays -1 when none
        ' matches.
        Dim snapAreaIDs As New List(Of Integer)
        Dim snapFront As Boolean = False
        Dim snapTop As Boolean = False
        ' A left snap whose cabIDAttachedToSnapLeft(1) isn't 5 offers area 0's idRightprop; behind
        ' the checkVersionOK gate, a left or right value 5 offers idFrontprop (snapFront) and a
        ' right value 31 offers idTopprop (snapTop). Each case also needs the panel's area to have
        ' no parts on that side.
        If cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idLeftprop.Count = 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) > -1 And Not cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 5 Then
            snapCabID = cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0)
            snapAreaIDs = cabParameterList(snapCabID).cabAreaList(0).idRightprop
        ElseIf checkVersionOK(202502) And cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idLeftprop.Count = 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 5 Then
            snapCabID = cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0)
            snapAreaIDs = cabParameterList(snapCabID).cabAreaList(0).idFrontprop
            snapFront = True
        ElseIf checkVersionOK(202502) And cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idRightprop.Count = 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(1) = 5 Then
            snapCabID = cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0)
            snapAreaIDs = cabParameterList(snapCabID).cabAreaList(0).idFrontprop
            snapFront = True
        ElseIf checkVersionOK(202502) And cabParameterList(cabParameterActive).cabAreaList(cabPart.idParentAreaprop).idBottomprop.Count = 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(1) = 31 Then
            snapCabID = cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0)
            snapAreaIDs = cabParameterList(snapCabID).cabAreaList(0).idTopprop
            snapTop = True
        End If

        If snapCabID > -1 Then
            For Each connectorAreaID As Integer In snapAreaIDs
                ' A negative id ends the scan, and ids beyond the snapped cabinet's part list are
                ' skipped.
                If connectorAreaID < 0 Then Exit For
                partID2 = 0
                If cabParameterList(snapCabID).cabPartList.Count > connectorAreaID Then
                    xMin = cabParameterList(snapCabID).cabPartList(connectorAreaID).posXprop
                    yMin = cabParameterList(snapCabID).cabPartList(connectorAreaID).posYprop
                    zMin = cabParameterList(snapCabID).cabPartList(connectorAreaID).posZprop
                    xMax = cabParameterList(snapCabID).cabPartList(connectorAreaID).posXprop + cabParameterList(snapCabID).cabPartList(connectorAreaID).lengthXprop
                    yMax = cabParameterList(snapCabID).cabPartList(connectorAreaID).posYprop + cabParameterList(snapCabID).cabPartList(connectorAreaID).lengthYprop
                    zMax = cabParameterList(snapCabID).cabPartList(connectorAreaID).posZprop + cabParameterList(snapCabID).cabPartList(connectorAreaID).lengthZprop

                    ' Snapped parts are turned with 90 degrees like left parts, and their
                    ' coordinates are compared with the panel's with no other transform between
                    ' the two cabinets.
                    rotateYdeg = 90
                    Call rotatePartBackToWallMiddle(xMin, yMin, zMin, xMax, yMax, zMax, rotateYdeg)

                    connectorAreaStart = maxWert(part1ZS, zMin)
                    connectorAreaEnd = minWert(part1ZE, zMax)

                    connectorAreaWidth = thickConnector

                    ' The same right-edge-only skip as the left scan, but using the snapped
                    ' cabinet's cabDetailBack, and never for a front snap; the noConnectors rule
                    ' reads the snapped cabinet's area at the panel's own parent-area index.
                    If Not (Math.Abs(part1XE - areaMaxX) < 1 And Math.Abs(part1XS - areaMinX) > 1 And cabParameterList(snapCabID).cabDetailBack = 1 And Not snapFront) Then
                        If Math.Abs(part1XS - areaMinX) < 1 And Math.Abs(part1XS - xMax) < 1 Then
                            If panelNameUsed = nameSeiteRechts Or (panelNameUsed = nameSeite And Math.Abs(part1XS - areaMaxX) < 1) Then
                                drawConnectorPart = True
                            ElseIf cabParameterList(snapCabID).cabAreaList(cabPart.idParentAreaprop).cabAreaParameters.noConnectors = True Then
                                drawConnectorPart = True
                            Else
                                drawConnectorPart = False
                            End If
                            rotateYdeg = 270
                            If cabParameterList(snapCabID).cabAngleZprop <> 90 Then
                                rotateYdeg = 90
                            End If
                            ' When the part's right face lies just past the panel's left edge, a
                            ' groove of that depth is cut into the snapped part; otherwise a
                            ' connection area goes through
                            ' cabParameterList_cabConnectionAreas_AddCab2ID, with
                            ' connectionAreaCabID2 naming the snapped cabinet when it differs from
                            ' the active one.
                            If xMax - part1XS > 0 Then
                                ' The groove runs from (xMax, part1YS, run start) to (xMax,
                                ' yAreaMax, run end), with depth xMax - part1XS, width the
                                ' connector thickness, length the panel's Z height and normal -X.
                                changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(snapCabID, connectorAreaID, New cabParts.Groove(xMax, part1YS, connectorAreaStart, xMax, yAreaMax, connectorAreaEnd, xMax - part1XS, connectorAreaWidth, part1ZE - part1ZS, "groove", New vec3DTC(-1, 0, 0)))
                            Else
                                Dim snapConnectionArea As New connectionAreas(part1XS, part1YS, connectorAreaStart, part1XS, yAreaMax, connectorAreaEnd, partID1, cabParameterList(cabParameterActive).partType(cabParameterList(cabParameterActive).cabPartList(partID1).partType).partTypeThickness, cabParameterList(cabParameterActive).cabPartList(partID1).rotateYprop, connectorAreaID, cabParameterList(cabParameterActive).partType(cabParameterList(snapCabID).cabPartList(connectorAreaID).partType).partTypeThickness, cabParameterList(snapCabID).cabPartList(connectorAreaID).rotateYprop, rotateYdeg, 0, drawConnectorPart, "XY", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2)
                                If snapCabID <> cabParameterActive Then
                                    snapConnectionArea.connectionAreaCabID2 = snapCabID
                                End If
                                changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(cabParameterActive, snapConnectionArea, snapCabID)
                                Call rotateConnectionAreaToWall(cabParameterList(snapCabID).cabConnectionAreas.Count - 1)
                            End If
                        ElseIf xMax > part1XS And xMin < part1XS And part1YS < yMax And cabParameterList(cabParameterActive).cabAngleZprop = 0 And Not snapTop Then
                            ' At cabinet angle 0 a snapped part straddling the panel's left edge
                            ' gets the same -X groove of depth xMax - part1XS; a top snap skips
                            ' this.
                            If panelNameUsed = nameRW Then
                                drawConnectorPart = True
                            Else
                                drawConnectorPart = False
                            End If
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(snapCabID, connectorAreaID, New cabParts.Groove(xMax, part1YS, connectorAreaStart, xMax, yAreaMax, connectorAreaEnd, xMax - part1XS, connectorAreaWidth, part1ZE - part1ZS, "groove", New vec3DTC(-1, 0, 0)))
                        ElseIf xMin <= part1XE And xMin > part1XS And part1YS < yMax And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            ' At cabinet angle 270 a part starting inside the panel gets a groove
                            ' in swapped axes: X from -yAreaMax to -part1YS, Y at xMin -
                            ' cabDimensions.roomDepth1, depth part1XE - xMin, normal +X.
                            If panelNameUsed = nameRW Then
                                drawConnectorPart = True
                            Else
                                drawConnectorPart = False
                            End If
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(snapCabID, connectorAreaID, New cabParts.Groove(-1 * yAreaMax, xMin - cabDimensions.roomDepth1, connectorAreaStart, -1 * part1YS, xMin - cabDimensions.roomDepth1, connectorAreaEnd, part1XE - xMin, connectorAreaWidth, part1ZE - part1ZS, "groove", New vec3DTC(1, 0, 0)))
                        ElseIf xMax >= part1XS And xMin < part1XS And part1YS < yMax And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            ' At cabinet angle 90 a part straddling the left edge gets X from
                            ' roomWidth + part1YS to roomWidth + yAreaMax and Y at -xMax, depth
                            ' xMax - part1XS, normal -X.
                            If panelNameUsed = nameRW Then
                                drawConnectorPart = True
                            Else
                                drawConnectorPart = False
                            End If
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(snapCabID, connectorAreaID, New cabParts.Groove(cabDimensions.roomWidth + part1YS, -1 * xMax, connectorAreaStart, cabDimensions.roomWidth + yAreaMax, -1 * xMax, connectorAreaEnd, xMax - part1XS, connectorAreaWidth, part1ZE - part1ZS, "groove", New vec3DTC(-1, 0, 0)))
                        ElseIf xMax > part1XS And xMin <= part1XS And Math.Abs(part1YS - yMax) < 1 Then
                            Dim partIDleft As Integer = partID1 'front panel
                            Dim partIDright As Integer = connectorAreaID 'connector area left/bottom
                            Dim cabIDleft As Integer = cabParameterActive
                            Dim cabIDright As Integer = snapCabID
                            ' Flush case: the face goes into the snapped cabinet's
                            ' cabConnectionAreas with the fixed orientation 270; nameRW takes xMax
                            ' - part1XS as width, nameSichtRückwand the X overlap.
                            Dim positionCAx As Double = maxWert(xMin, part1XS)
                            Dim positionCAxE As Double = minWert(xMax, part1XE)
                            If panelNameUsed = nameRW Then
                                drawConnectorPart = True
                                connectorAreaWidth = xMax - part1XS
                                partIDleft = connectorAreaID
                                partIDright = partID1
                                cabIDleft = snapCabID
                                cabIDright = cabParameterActive
                            ElseIf panelNameUsed = nameSichtRückwand Then
                                drawConnectorPart = True
                                connectorAreaWidth = positionCAxE - positionCAx
                                partIDleft = connectorAreaID
                                partIDright = partID1
                                cabIDleft = snapCabID
                                cabIDright = cabParameterActive
                            Else
                                drawConnectorPart = False
                            End If
                            If cabParameterList(snapCabID).cabAngleZprop = 90 Then
                                rotateYdeg = 111
                                drawConnectorPart = False
                                connectorAreaWidth = positionCAxE - positionCAx
                            End If
                            changeVarsUI.cabParameterList_cabConnectionAreas_Add(snapCabID, New connectionAreas(positionCAx, part1YS, connectorAreaStart, positionCAxE, part1YS, connectorAreaEnd, partIDleft, thickConnector, cabParameterList(cabIDleft).cabPartList(partIDleft).rotateYprop, partIDright, cabParameterList(cabIDright).partType(cabParameterList(cabIDright).cabPartList(partIDright).partType).partTypeThickness, cabParameterList(cabIDright).cabPartList(partIDright).rotateYprop, 270, 0, drawConnectorPart, "XZ", connectorAreaEnd - connectorAreaStart, connectorAreaWidth, 0, partID2))
                            Call rotateConnectionAreaToWall(cabParameterList(snapCabID).cabConnectionAreas.Count - 1)
                        ElseIf part1ZS < zMax And part1ZE > zMin And snapTop Then
                            ' Top snap: a part whose Z range meets the panel's gets a groove at Z
                            ' = run end across the panel's X span, with depth zMax - part1ZS and
                            ' length xMax - part1XS.
                            If panelNameUsed = nameRW Then
                                drawConnectorPart = True
                            Else
                                drawConnectorPart = False
                            End If
                            changeVarsUI.cabParameterList_cabPartList_partGrooves_Add(snapCabID, connectorAreaID, New cabParts.Groove(part1XS, part1YS, connectorAreaEnd, part1XE, yAreaMax, connectorAreaEnd, zMax - part1ZS, connectorAreaWidth, xMax - part1XS, "groove", New vec3DTC(-1, 0, 0)))
                        End If
                    End If
                End If
            Next
        End If

        ' The minimum comes from MinThicknessBackConnectors in the Design section; the default 16
        ' stays when the setting reads back empty.
        Dim minThicknessString As String = INI.Lesen("Design", "MinThicknessBackConnectors", iniTelteDex)
        Dim minThicknessBackConnectors As Double = 16
        If INI.Lesen("Design", "MinThicknessBackConnectors", iniTelteDex) <> "" Then
            minThicknessBackConnectors = valFromString(minThicknessString)
        End If
        ' Flagged when this call added at least one area (e.g. 9 at entry and 11 now), the panel
        ' is thinner than the minimum and cabDetailBack is 4; the message replaces the text "16"
        ' in rwTooThinForConnectors with the configured value.
        If CAlistCountStart < cabParameterList(cabParameterActive).cabConnectionAreas.Count - 1 And cabPart.partThickness < minThicknessBackConnectors And cabParameterList(cabParameterActive).cabDetailBack = 4 Then
            cabPart.partIsTooBig = True
            cabPart.partNameFull = " " & Replace(useLanguage.rwTooThinForConnectors, "16", minThicknessBackConnectors.ToString())
        ElseIf cabPart.partNameFull Is Nothing Then
            cabPart.partIsTooBig = False
            cabPart.partNameFull = ""
        ElseIf Not cabPart.partNameFull.StartsWith(msgKanteErr1) Then
            cabPart.partIsTooBig = False
            cabPart.partNameFull = ""
        End If

    End Sub

End Module
