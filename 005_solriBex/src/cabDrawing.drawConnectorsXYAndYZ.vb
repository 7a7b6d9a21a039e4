' Turns a named connector into CNC drill holes for a pair of cabinet parts, with one routine for
' connectors lying in the XY plane and one for connectors in the YZ plane. Each routine takes the
' last connection definition with a matching name and walks through its patterns. For each pattern
' it builds every hole's start and end points from the part thicknesses and the insert offset
' along the connector line, then applies mirroring, the connector's own rotation and any tilt of
' the part, the connection area or the cabinet. Each finished hole is stored in the drilled part's
' partDrillings, relative to that part's position, and is also drawn as a cylinder. Both routines
' read shared state from cabParameterList(cabParameterActive), cabCNCConnectionList and
' cabCNCPatternList, which must already be filled when either one is called.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Serialization
Imports System.Collections.Generic
Partial Module cabDrawing

    ''' <summary>
    ''' Places the holes for a connector that starts at (posXS, posYS, posZS) and runs in the XY
    ''' plane, turned about Z by connectorRotateZ degrees. Insert offsets are measured along
    ''' connectionAreaLength. Holes with holePartDrilled 0 go into partIDPart1 and holes with
    ''' holePartDrilled 1 go into partIDPart2. Drillings are appended without any check for
    ''' duplicates, so calling this twice for the same connector records its holes twice.
    ''' </summary>
    Public Sub drawConnectorsXY(ByVal posXS As Double, ByVal posYS As Double, ByVal posZS As Double, ByVal posXE As Double, ByVal posYE As Double, ByVal posZE As Double, ByVal connectorRotateZ As Double, ByVal connectorMirrored As Boolean, ByVal connectorName As String, ByVal partIDPart1 As Integer, ByVal partIDPart2 As Integer, ByVal connectionAreaLength As Double, ByVal connectionAreaIN As connectionAreas)

        Dim actualConnectorTagName As String = connectorName
        Dim actualConnectorLineLength As Double = connectionAreaLength

        ' itemY is the type code stored with each drilling. It starts each hole at 5, becomes 0
        ' when the connector is mirrored, and becomes 1 to 4 for holeType 1 holes drilled in part
        ' 1, depending on connectorRotateZ.
        Dim itemY As Integer = 5
        ' itemSolid counts the connection's patterns, skipped ones included, and indexes
        ' connectionInsertPY, so that array needs an entry for every pattern position.
        Dim itemSolid As Integer = 0

        Dim actualConnectionPoint1X As Double
        Dim actualConnectionPoint1Y As Double
        Dim actualConnectionPoint1Z As Double
        Dim actualConnectionPoint2X As Double
        Dim actualConnectionPoint2Y As Double
        Dim actualConnectionPoint2Z As Double

        ' YPos holds the offset along the connector line, recomputed for each hole. XPos receives
        ' that offset only when the connector is turned 90 or 270 degrees; for any other rotation
        ' XPos stays 0 for the whole call.
        Dim actualConnectionPoint1YPos As Double = 0
        Dim actualConnectionPoint1XPos As Double = 0

        Dim actualHoleY As Double
        Dim actualHoleYPos As Double

        ' Pivot for tilting holes about Y. It is taken from the first hole of each pattern (t2 =
        ' 0) and reused for that pattern's later holes.
        Dim rotationCenterX As Double = 0
        Dim rotationCenterZ As Double = 0
        ' Holds the extra height caused by a tilt. It is set only while handling holeType 1 holes,
        ' keeps its value across holes and patterns, and is added by later holeType 2 holes.
        Dim recordOriginalValue As Double = 0

        Dim cylinder As Mesh
        Dim cylinders3D As New List(Of Mesh)
        Dim draw3D As Boolean


        'check, whether drawn in 2D or 3D
        draw3D = False

        ' The part type indexes the active parameter set's partType table. The thicknesses read
        ' from it scale the fractional hole heights and depths below.
        Dim part1Type As Integer = cabParameterList(cabParameterActive).cabPartList(partIDPart1).partType
        Dim part2Type As Integer = cabParameterList(cabParameterActive).cabPartList(partIDPart2).partType

        Dim part1Thickness As Double = cabParameterList(cabParameterActive).partType(part1Type).partTypeThickness
        Dim part2Thickness As Double = cabParameterList(cabParameterActive).partType(part2Type).partTypeThickness


        'Searching for the connection List 
        Dim cabSelectedConnectionList As List(Of cncConnections) = cabCNCConnectionList.Where(Function(x) x.connectionName = actualConnectorTagName).ToList

        ' t starts at 0 and is only ever negated, so it stays 0 and subtracting it later leaves Z
        ' unchanged.
        Dim cmbox, t As Integer

        If cabSelectedConnectionList.Count > 0 Then

            'search for last entry in the cabCNCConnectionList
            cmbox = cabSelectedConnectionList.Count - 1

            'Now the list of all patterns is searched for the selected connectors, which contains the needed holeparameters.
            For Each connectionsPatterns As cncPatterns In cabSelectedConnectionList(cmbox).connectionPatterns
                Dim patternNameActual As String = connectionsPatterns.patternName

                ' A base pattern (patternType 0) is replaced by the connection's angular
                ' replacement when part 1 or the connection area is tilted about Y and the cabinet
                ' has no Z angle. If no replacement is defined, the name becomes empty and the
                ' pattern is skipped.
                If (cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop <> 0 Or connectionAreaIN.connectionAreaRotateY <> 0) And cabParameterList(cabParameterActive).cabAngleZprop = 0 And connectionsPatterns.patternType = 0 Then
                    If cabSelectedConnectionList(cmbox).connectionReplaceAngular Is Nothing Then
                        patternNameActual = ""
                    Else
                        patternNameActual = cabSelectedConnectionList(cmbox).connectionReplaceAngular
                        ' When both parts have type 1, the angular pattern "WinkelMinifix" is
                        ' replaced by "DoppelWinkelMinifix".
                        If patternNameActual = "WinkelMinifix" And cabParameterList(cabParameterActive).cabPartList(partIDPart1).partType = cabParameterList(cabParameterActive).cabPartList(partIDPart2).partType And cabParameterList(cabParameterActive).cabPartList(partIDPart1).partType = 1 Then
                            patternNameActual = "DoppelWinkelMinifix"
                        End If
                    End If
                End If


                'Now all patternParameters are put together to make the holes.
                If patternNameActual <> "" Then
                    'search for last entry in the cabCNCPatternList
                    Dim cabSelectedPatternList As List(Of cncPatterns) = cabCNCPatternList.Where(Function(x) x.patternName = patternNameActual).ToList
                    ' t2 numbers the holes within this pattern. It marks the first hole for
                    ' choosing the rotation pivot and also forms the suffix of each drilling's
                    ' name.
                    Dim t2 As Integer = 0
                    ' Only the first pattern with this name is used. If no pattern has the name,
                    ' indexing with (0) throws ArgumentOutOfRangeException.
                    For Each patternHoles As cncHoles In cabSelectedPatternList(0).patternHoles
                        itemY = 5            ' type of cylinder defined in EntityTypes; Plufix/Plugarage, Woodscrew, Minifix, Pin_End_Plate 

                        'Define length of connection
                        If cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid) >= 1 Then
                            ' Insert offset rule: a value of 1 or more is an absolute distance, a
                            ' value of -1 or less counts back from the line end, and anything in
                            ' between is a fraction of the line length. With a length of 600, 32
                            ' gives 32, -32 gives 568 and 0.5 gives 300.
                            actualConnectionPoint1YPos = cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid)
                        ElseIf cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid) <= -1 Then
                            actualConnectionPoint1YPos = actualConnectorLineLength + cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid)
                        ElseIf cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid) < 1 Then
                            ' Reaching this test means the value lies strictly between -1 and 1,
                            ' so this condition always holds here.
                            actualConnectionPoint1YPos = actualConnectorLineLength * cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid)
                        End If

                        'Zuerst wird der Positionsversatz ermittelt
                        ' 0/0 entspricht Mittelpunkts-Versatz 
                        'connectionInsertX = beim Muster MINUS Basispunkt, hier zB "0" 
                        'connectionInsertY = beim Muster MINUS Basispunkt, hier zB der Abstand zum Rand der LG entspricht x
                        'connectionInsertPZ = der Wert ungerade/gerade *-1 Puffer entspricht x
                        'dann wird nur verschoben - entweder über Y oder Z,  oder gedreht - entweder über Y oder Z - um die Versätze auszugleichen

                        'Define position of x-value
                        If patternHoles.holePosZ > 1 Or patternHoles.holePosZ < 0 Then
                            ' define height, if holePosz=0  drill half height or length; if holePosZ > 1, height is set by thickness! otherwise start coordinates are defined by cabinetthickness:  factor*holePosZ = startCoordinate x= value
                            actualHoleY = patternHoles.holePosZ
                        Else
                            ' A holePosZ from 0 to 1 scales part 1's thickness; with a thickness
                            ' of 19, 0.5 puts the hole at a height of 9.5. Values outside that
                            ' range are used as absolute heights.
                            actualHoleY = part1Thickness * patternHoles.holePosZ
                        End If

                        'If rotation is on part x, then y is needed! y displaces x!
                        If cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop < 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 And patternHoles.holeType = 1 Then
                            ' For a negative tilt of part 1 the height is kept unchanged, so
                            ' recordOriginalValue ends up 0.
                            recordOriginalValue = actualHoleY
                            actualHoleY = actualHoleY
                            recordOriginalValue = actualHoleY - recordOriginalValue
                        ElseIf cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop > 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 And patternHoles.holeType = 1 Then
                            recordOriginalValue = actualHoleY
                            ' rotateYprop is treated as radians here, and sin(pi/2 - a) equals
                            ' cos(a), so the height is stretched onto the tilted face. For
                            ' example, 9.5 at 0.5236 rad (30 degrees) gives 9.5 / 0.866 = 10.97,
                            ' and recordOriginalValue becomes 1.47.
                            actualHoleY = actualHoleY / Math.Sin(Math.PI / 2 - cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop)
                            recordOriginalValue = actualHoleY - recordOriginalValue
                        ElseIf connectionAreaIN.connectionAreaRotateY <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 And patternHoles.holeType = 1 Then
                            ' When only the connection area is tilted, recordOriginalValue keeps
                            ' the whole height. The area branch below later multiplies it by the
                            ' tangent of the angle to shift X.
                            recordOriginalValue = actualHoleY
                        End If

                        'define depth of Hole
                        If patternHoles.holeDepth > 1 Or patternHoles.holeDepth < 0 Then
                            ' define depth, if h olePosz > 0  drill half height or length; if holeDepth > 1 then it is absolute; and if holeDepth < 0 it is full-hole dia 
                            actualHoleYPos = patternHoles.holeDepth
                        ElseIf patternHoles.holePartDrilled = 0 Then
                            ' Fractional depths scale the thickness of the part being drilled:
                            ' part 1 when holePartDrilled is 0, otherwise part 2.
                            actualHoleYPos = part1Thickness * patternHoles.holeDepth
                        Else
                            actualHoleYPos = part2Thickness * patternHoles.holeDepth
                        End If

                        ' Now height and depth of pattern is known.
                        actualConnectionPoint1X = patternHoles.holePosX
                        actualConnectionPoint1Y = patternHoles.holePosY
                        actualConnectionPoint1Z = actualHoleY
                        ' The end point is the start point plus holeDirection times the depth. For
                        ' example, start (0, 32, 9.5) with direction (0, 0, -1) and depth 12 gives
                        ' an end of (0, 32, -2.5).
                        actualConnectionPoint2X = actualConnectionPoint1X + patternHoles.holeDirection.x * actualHoleYPos
                        actualConnectionPoint2Y = actualConnectionPoint1Y + patternHoles.holeDirection.y * actualHoleYPos
                        actualConnectionPoint2Z = actualConnectionPoint1Z + patternHoles.holeDirection.z * actualHoleYPos

                        ' midvertex1 and midvertex2 keep the pattern-local points. The "a" copies
                        ' take the mirrored version, and without mirroring they stay equal to the
                        ' originals.
                        Dim midvertex1 As New vec3DTC(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z, "")
                        Dim midvertex2 As New vec3DTC(actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z, "")

                        Dim midvertex1a As New vec3DTC(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z, "")
                        Dim midvertex2a As New vec3DTC(actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z, "")

                        'Now define onmy settings for mirrored connections:
                        If connectorMirrored = True Then
                            ' Mirroring turns both points 180 degrees with cabMath.rotateVertexX,
                            ' then shifts them in Z by the connector's Z extent, posZE - posZS.
                            midvertex1a = cabMath.rotateVertexX(midvertex1, 180, New vec3DTC(1, 0, 0, ""))
                            midvertex2a = cabMath.rotateVertexX(midvertex2, 180, New vec3DTC(1, 0, 0, ""))
                            midvertex1a.z = midvertex1a.z + (posZE - posZS)
                            midvertex2a.z = midvertex2a.z + (posZE - posZS)
                            'Math.abs to achieve only negative numbers, to be substracted later
                            t = Math.Abs(t)
                            t = 0 - t
                            ' A mirrored hole gets type code 0, unless the holeType 1 rule for
                            ' part 1 below overrides it.
                            itemY = 0
                        End If

                        'now rotate x-y coordinates for all pattern:
                        midvertex1 = cabMath.rotateVertexZ(midvertex1a, connectorRotateZ, New vec3DTC(0, 0, 1, ""))
                        midvertex2 = cabMath.rotateVertexZ(midvertex2a, connectorRotateZ, New vec3DTC(0, 0, 1, ""))

                        'Now check for connections where connection-rotation is 90° or 270°
                        If Math.Abs(connectorRotateZ) = 90 Or Math.Abs(connectorRotateZ) = 270 Then
                            ' since y and x is rotated, swap x and y 
                            actualConnectionPoint1XPos = actualConnectionPoint1YPos
                            actualConnectionPoint1YPos = 0
                        End If

                        ' Points become absolute by adding the connector start, the rotated
                        ' pattern point and the along-line offset. That offset lands in X or in Y,
                        ' depending on the swap above.
                        actualConnectionPoint1X = posXS + midvertex1.x + actualConnectionPoint1XPos
                        actualConnectionPoint1Y = posYS + midvertex1.y + actualConnectionPoint1YPos
                        actualConnectionPoint1Z = posZS + midvertex1.z - t
                        actualConnectionPoint2X = posXS + midvertex2.x + actualConnectionPoint1XPos
                        actualConnectionPoint2Y = posYS + midvertex2.y + actualConnectionPoint1YPos
                        actualConnectionPoint2Z = posZS + midvertex2.z - t

                        ' p5 and p6 are the absolute start and end points that the tilt branches
                        ' below may move.
                        Dim p5 As New vec3DTC(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z, "")
                        Dim p6 As New vec3DTC(actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z, "")

                        'Implement translation or rotation
                        If cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop < 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 And cabParameterList(cabParameterActive).cabPartList(partIDPart1).partType = cabParameterList(cabParameterActive).cabPartList(partIDPart2).partType And cabParameterList(cabParameterActive).cabPartList(partIDPart1).partType = 1 Then
                            ' The first hole of a pattern fixes the pivot at the connector's X
                            ' start and at that hole's own absolute height, so every hole of the
                            ' pattern tilts about the same point.
                            If (t2 = 0) Then
                                rotationCenterX = posXS
                                rotationCenterZ = actualConnectionPoint1Z
                            ElseIf patternHoles.holeType = 2 And patternHoles.holePartDrilled = 1 Then
                                ' holeType 2 holes drilled in part 2 are raised by the height
                                ' change recorded earlier from a holeType 1 hole.
                                p5.z = p5.z + recordOriginalValue
                                p6.z = p6.z + recordOriginalValue
                            End If


                            p5.x = p5.x
                            p6.x = p6.x
                            ' Only holes with holePartDrilled 11 are tilted, by -rotateYprop
                            ' converted from radians to degrees; all others pass through with an
                            ' angle of 0. Holes marked 11 are drawn but are not added to either
                            ' part's partDrillings, which only takes 0 and 1.
                            If patternHoles.holePartDrilled = 11 Then
                                midvertex1 = cabMath.rotateVertexY(p5, -cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop / Math.PI * 180, New vec3DTC(rotationCenterX, 0, rotationCenterZ, ""))
                                midvertex2 = cabMath.rotateVertexY(p6, -cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop / Math.PI * 180, New vec3DTC(rotationCenterX, 0, rotationCenterZ, ""))
                            Else
                                midvertex1 = cabMath.rotateVertexY(p5, 0, New vec3DTC(rotationCenterX, 0, rotationCenterZ, ""))
                                midvertex2 = cabMath.rotateVertexY(p6, 0, New vec3DTC(rotationCenterX, 0, rotationCenterZ, ""))
                            End If

                            actualConnectionPoint1X = 0 + midvertex1.x
                            actualConnectionPoint1Y = 0 + midvertex1.y + 0
                            actualConnectionPoint1Z = 0 + midvertex1.z
                            actualConnectionPoint2X = 0 + midvertex2.x
                            actualConnectionPoint2Y = 0 + midvertex2.y + 0
                            actualConnectionPoint2Z = 0 + midvertex2.z

                        ElseIf cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                            If (t2 = 0) Then
                                rotationCenterX = posXS
                                rotationCenterZ = actualConnectionPoint1Z
                            ElseIf patternHoles.holeType = 2 Then
                                p5.z = p5.z + recordOriginalValue
                                p6.z = p6.z + recordOriginalValue
                            End If

                            'Rotation of cross-holes
                            If patternHoles.holePartDrilled = 0 Then
                                midvertex1 = cabMath.rotateVertexY(p5, -cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop / Math.PI * 180, New vec3DTC(rotationCenterX, 0, rotationCenterZ, ""))
                                midvertex2 = cabMath.rotateVertexY(p6, -cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop / Math.PI * 180, New vec3DTC(rotationCenterX, 0, rotationCenterZ, ""))
                            Else
                                midvertex1 = cabMath.rotateVertexY(p5, 0, New vec3DTC(rotationCenterX, 0, rotationCenterZ, ""))
                                midvertex2 = cabMath.rotateVertexY(p6, 0, New vec3DTC(rotationCenterX, 0, rotationCenterZ, ""))
                            End If

                            actualConnectionPoint1X = 0 + midvertex1.x
                            actualConnectionPoint1Y = 0 + midvertex1.y + 0
                            actualConnectionPoint1Z = 0 + midvertex1.z
                            actualConnectionPoint2X = 0 + midvertex2.x
                            actualConnectionPoint2Y = 0 + midvertex2.y + 0
                            actualConnectionPoint2Z = 0 + midvertex2.z


                        ElseIf connectionAreaIN.connectionAreaRotateY <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                            p5.x = (p5.x) + recordOriginalValue * Math.Tan(connectionAreaIN.connectionAreaRotateY / 180 * Math.PI)
                            p6.x = (p6.x) + recordOriginalValue * Math.Tan(connectionAreaIN.connectionAreaRotateY / 180 * Math.PI)
                            ' Holes in part 2 also turn by the area angle, about the shifted start
                            ' X and the start Z. Holes in part 1 keep their Y and Z, and only
                            ' their shifted X is copied back.
                            If patternHoles.holePartDrilled = 1 Then
                                midvertex1 = cabMath.rotateVertexY(p5, connectionAreaIN.connectionAreaRotateY, New vec3DTC(p5.x, 0, actualConnectionPoint1Z, ""))
                                midvertex2 = cabMath.rotateVertexY(p6, connectionAreaIN.connectionAreaRotateY, New vec3DTC(p5.x, 0, actualConnectionPoint1Z, ""))
                                actualConnectionPoint1X = 0 + midvertex1.x
                                actualConnectionPoint1Y = 0 + midvertex1.y + 0
                                actualConnectionPoint1Z = 0 + midvertex1.z
                                actualConnectionPoint2X = 0 + midvertex2.x
                                actualConnectionPoint2Y = 0 + midvertex2.y + 0
                                actualConnectionPoint2Z = 0 + midvertex2.z

                            Else
                                actualConnectionPoint1X = p5.x
                                actualConnectionPoint2X = p6.x


                            End If

                        ElseIf cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                            midvertex1 = cabMath.rotateVertexY(p5, -cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop / Math.PI * 180, New vec3DTC(posXE, 0, posZE, ""))
                            midvertex2 = cabMath.rotateVertexY(p6, -cabParameterList(cabParameterActive).cabPartList(partIDPart1).rotateYprop / Math.PI * 180, New vec3DTC(posXE, 0, posZE, ""))

                            actualConnectionPoint1X = 0 + midvertex1.x
                            actualConnectionPoint1Y = 0 + midvertex1.y + 0
                            actualConnectionPoint1Z = 0 + midvertex1.z
                            actualConnectionPoint2X = 0 + midvertex2.x
                            actualConnectionPoint2Y = 0 + midvertex2.y + 0
                            actualConnectionPoint2Z = 0 + midvertex2.z

                        End If

                        ' Holes in part 1 of holeType 1 encode the connector rotation, ignoring
                        ' its sign: 2 for 90, 3 for 180, 4 for 270, and 1 for any other angle.
                        If patternHoles.holePartDrilled = 0 Then
                            If patternHoles.holeType = 1 Then
                                itemY = 1
                                If Math.Abs(connectorRotateZ) = 90 Then
                                    itemY = 2
                                ElseIf Math.Abs(connectorRotateZ) = 180 Then
                                    itemY = 3
                                ElseIf Math.Abs(connectorRotateZ) = 270 Then
                                    itemY = 4
                                End If
                            End If
                            ' generates a List of all drillings within a cabparts - defined during cnc - to make drillings more flexible 
                            cabParameterList(cabParameterActive).cabPartList(partIDPart1).partDrillings.Add(New cabParts.Drilling(actualConnectionPoint1X - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posXprop, actualConnectionPoint1Y - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posYprop, actualConnectionPoint1Z - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posZprop, actualConnectionPoint2X - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posXprop, actualConnectionPoint2Y - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posYprop, actualConnectionPoint2Z - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posZprop, patternHoles.holeDiameter, patternHoles.holeDepth, patternNameActual & "_" & t2, itemY))
                        ElseIf patternHoles.holePartDrilled = 1 Then
                            ' generates a List of all drillings within a cabparts - defined during cnc - to make drillings more flexible 
                            cabParameterList(cabParameterActive).cabPartList(partIDPart2).partDrillings.Add(New cabParts.Drilling(actualConnectionPoint1X - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posXprop, actualConnectionPoint1Y - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posYprop, actualConnectionPoint1Z - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posZprop, actualConnectionPoint2X - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posXprop, actualConnectionPoint2Y - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posYprop, actualConnectionPoint2Z - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posZprop, patternHoles.holeDiameter, patternHoles.holeDepth, patternNameActual & "_" & t2, itemY))
                        End If
                        ' t2 counts every hole, including those recorded in neither part, so a
                        ' name such as "WinkelMinifix_0" always matches the hole's position in the
                        ' pattern.
                        t2 = t2 + 1

                        If draw3D Then
                            ' Mesh cylinder with radius equal to half the hole diameter and 8
                            ' slices. All cylinders are collected and added to Model1 in one batch
                            ' after the loop.
                            cylinder = devDept.Eyeshot.Entities.Mesh.CreateCylinder(patternHoles.holeDiameter / 2, New devDept.Geometry.Point3D(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z), New devDept.Geometry.Point3D(actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z), 8)
                            cylinders3D.Add(cylinder)
                        Else
                            ' Draws the hole between its absolute start and end points, with
                            ' radius equal to half the hole diameter.
                            TelteDex2017.drawCylinderTC(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z, actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z, patternHoles.holeDiameter / 2, "", False)
                        End If

                    Next

                End If
                ' itemSolid advances even for skipped patterns, so connectionInsertPY stays
                ' aligned with pattern positions.
                itemSolid = itemSolid + 1

            Next

            If draw3D Then
                ' All collected cylinders are added at once rather than one per hole.
                TelteDex2017.Model1.Entities.AddRange(cylinders3D)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Does the same job as drawConnectorsXY for a connector in the YZ plane, turned about X by
    ''' connectorRotateX degrees. Here patterns are swapped for angular versions only when the
    ''' connection area is tilted. Fractional depths always scale part 2's thickness. The pattern's
    ''' X maps to Z, and the hole height is measured into part 1 from its far face.
    ''' </summary>
    Public Sub drawConnectorsYZ(ByVal posXS As Double, ByVal posYS As Double, ByVal posZS As Double, ByVal posXE As Double, ByVal posYE As Double, ByVal posZE As Double, ByVal connectorRotateX As Double, ByVal connectorMirrored As Boolean, ByVal connectorName As String, ByVal partIDPart1 As Integer, ByVal partIDPart2 As Integer, ByVal connectionAreaLength As Double, ByVal connectionAreaIN As connectionAreas)

        Dim actualConnectorTagName As String = connectorName
        Dim actualConnectorLineLength As Double = connectionAreaLength

        ' Nothing in this routine reassigns itemY, so every drilling it records carries type code
        ' 5.
        Dim itemY As Integer = 5
        Dim itemSolid As Integer = 0

        Dim actualConnectionPoint1X As Double
        Dim actualConnectionPoint1Y As Double
        Dim actualConnectionPoint1Z As Double
        Dim actualConnectionPoint2X As Double
        Dim actualConnectionPoint2Y As Double
        Dim actualConnectionPoint2Z As Double

        ' ZPos holds the along-line offset, but it is added to Y unless the cabinet has a Z angle.
        ' YPos only receives it when the connector is turned 90 or 270 degrees.
        Dim actualConnectionPoint1ZPos As Double = 0
        Dim actualConnectionPoint1YPos As Double = 0

        Dim actualHoleY As Double
        Dim actualHoleYPos As Double


        Dim cylinder As Mesh
        Dim cylinders3D As New List(Of Mesh)
        Dim draw3D As Boolean


        'check, whether drawn in 2D or 3D
        draw3D = False

        Dim part1Type As Integer = cabParameterList(cabParameterActive).cabPartList(partIDPart1).partType
        Dim part2Type As Integer = cabParameterList(cabParameterActive).cabPartList(partIDPart2).partType

        Dim part1Thickness As Double = cabParameterList(cabParameterActive).partType(part1Type).partTypeThickness
        ' As in the XY routine, these thicknesses scale fractional heights (part 1) and depths
        ' (part 2).
        Dim part2Thickness As Double = cabParameterList(cabParameterActive).partType(part2Type).partTypeThickness


        'Searching for the connection List 
        Dim cabSelectedConnectionList As List(Of cncConnections) = cabCNCConnectionList.Where(Function(x) x.connectionName = actualConnectorTagName).ToList

        ' i numbers the holes within each pattern for drilling names. As in the XY routine, t
        ' starts at 0 and only changes sign, so it stays 0.
        Dim cmbox, i, t As Integer

        If cabSelectedConnectionList.Count > 0 Then

            'search for last entry in the cabCNCConnectionList
            cmbox = cabSelectedConnectionList.Count - 1

            'Now the list of all patterns is searched for the selected connectors, which contains the needed holeparameters.
            For Each connectionsPatterns As cncPatterns In cabSelectedConnectionList(cmbox).connectionPatterns
                Dim patternNameActual As String = connectionsPatterns.patternName

                ' Unlike the XY routine, a tilt of part 1 alone does not trigger the angular
                ' replacement; only the connection area's Y angle does.
                If connectionAreaIN.connectionAreaRotateY <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 And connectionsPatterns.patternType = 0 Then
                    If cabSelectedConnectionList(cmbox).connectionReplaceAngular Is Nothing Then
                        patternNameActual = ""
                    Else
                        patternNameActual = cabSelectedConnectionList(cmbox).connectionReplaceAngular
                    End If
                End If
                'search for last entry in the cabCNCPatternList
                Dim cabSelectedPatternList As List(Of cncPatterns) = cabCNCPatternList.Where(Function(x) x.patternName = patternNameActual).ToList
                If patternNameActual <> "" Then
                    ' Restarting i for each pattern makes drilling names count from _0 within
                    ' every pattern.
                    i = 0
                    For Each patternHoles As cncHoles In cabSelectedPatternList(0).patternHoles

                        'Define length of connection
                        If cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid) >= 1 Then
                            ' Same insert rule as the XY routine: with a length of 600, -32 gives
                            ' 568 and 0.25 gives 150.
                            actualConnectionPoint1ZPos = cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid)
                        ElseIf cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid) <= -1 Then
                            actualConnectionPoint1ZPos = actualConnectorLineLength + cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid)
                        ElseIf cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid) < 1 Then
                            actualConnectionPoint1ZPos = actualConnectorLineLength * cabSelectedConnectionList(cmbox).connectionInsertPY(itemSolid)
                        End If

                        'Zuerst wird der Positionsversatz ermittelt
                        ' 0/0 entspricht Mittelpunkts-Versatz 
                        'connectionInsertX = beim Muster MINUS Basispunkt, hier zB "0" 
                        'connectionInsertY = beim Muster MINUS Basispunkt, hier zB der Abstand zum Rand der LG entspricht x
                        'connectionInsertPZ = der Wert ungerade/gerade *-1 Puffer entspricht x
                        'dann wird nur verschoben - entweder über Y oder Z,  oder gedreht - entweder über Y oder Z - um die Versätze auszugleichen

                        'Define position of x-value
                        If patternHoles.holePosZ > 1 Or patternHoles.holePosZ < 0 Then
                            ' define height, if holePosz=0  drill half height or length; if holePosZ > 1, height is set by thickness! otherwise start coordinates are defined by cabinetthickness:  factor*holePosZ = startCoordinate x= value
                            actualHoleY = patternHoles.holePosZ
                        Else
                            ' A holePosZ from 0 to 1 scales part 1's thickness; values outside
                            ' that range are used as absolute heights.
                            actualHoleY = part1Thickness * patternHoles.holePosZ
                        End If

                        'define depth of Hole
                        If patternHoles.holeDepth > 1 Or patternHoles.holeDepth < 0 Then
                            ' define depth, if h olePosz > 0  drill half height or length; if holeDepth > 1 then it is absolute; and if holeDepth < 0 it is full-hole dia 
                            actualHoleYPos = patternHoles.holeDepth
                        Else
                            ' Fractional depths scale part 2's thickness here whatever
                            ' holePartDrilled says.
                            actualHoleYPos = part2Thickness * patternHoles.holeDepth
                        End If

                        ' Now height and depth of pattern is known.
                        actualConnectionPoint1Z = patternHoles.holePosX

                        ' The pattern's X goes to Z and its Y stays Y. The start X is
                        ' part1Thickness minus the height, so with a thickness of 19 and a height
                        ' of 4 the hole starts at X = 15.
                        actualConnectionPoint1Y = patternHoles.holePosY

                        'Before y is drawn to the correct x-value (depth) needs to be calculated

                        actualConnectionPoint1X = -actualHoleY + part1Thickness

                        'actualConnectionPoint2X, actualConnectionPoint2Y and actualCOnnectionPoint2Z take in account depth of pattern
                        actualConnectionPoint2Z = actualConnectionPoint1Z + patternHoles.holeDirection.x * actualHoleYPos
                        ' Direction components are remapped the same way: direction x drives Z, y
                        ' drives Y, and z drives X with a negative sign, so a pattern hole
                        ' pointing along +z heads toward smaller X.
                        actualConnectionPoint2Y = actualConnectionPoint1Y + patternHoles.holeDirection.y * actualHoleYPos
                        actualConnectionPoint2X = actualConnectionPoint1X - patternHoles.holeDirection.z * actualHoleYPos

                        ' Pattern-local points; the "a" copies take mirroring and equal the
                        ' originals otherwise.
                        Dim midvertex1 As New vec3DTC(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z, "")
                        Dim midvertex2 As New vec3DTC(actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z, "")

                        Dim midvertex1a As New vec3DTC(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z, "")
                        Dim midvertex2a As New vec3DTC(actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z, "")

                        'Now define onmy settings for mirrored connections:
                        If connectorMirrored = True Then
                            ' Mirroring turns both points 180 degrees with cabMath.rotateVertexZ,
                            ' then shifts X by part1Thickness to bring them back across the part.
                            midvertex1a = cabMath.rotateVertexZ(midvertex1, 180, New vec3DTC(0, 0, 1, ""))
                            midvertex2a = cabMath.rotateVertexZ(midvertex2, 180, New vec3DTC(0, 0, 1, ""))
                            midvertex1a.x = midvertex1a.x + part1Thickness
                            midvertex2a.x = midvertex2a.x + part1Thickness
                            'Math.abs to achieve only negative numbers, to be substracted later
                            t = Math.Abs(t)
                            t = 0 - t
                        End If

                        ' The connector's own rotation about X, in degrees, is applied after
                        ' mirroring.
                        midvertex1 = cabMath.rotateVertexX(midvertex1a, connectorRotateX, New vec3DTC(1, 0, 0, ""))
                        midvertex2 = cabMath.rotateVertexX(midvertex2a, connectorRotateX, New vec3DTC(1, 0, 0, ""))

                        'Now check for connections where connection-rotation is 90° or 270°
                        If Math.Abs(connectorRotateX) = 90 Or Math.Abs(connectorRotateX) = 270 Then
                            ' since y and x is rotated, swap x and y 
                            actualConnectionPoint1YPos = actualConnectionPoint1ZPos
                            ' Both 90 and 270 degrees move the along-line offset into Z, as in
                            ' the XY case.
                            actualConnectionPoint1ZPos = 0
                        End If

                        'Porting if cabinet is rotated (turkey bird)

                        'Sheet is rotated in x-y-plane
                        If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                            ' With a cabinet Z angle, the points are also turned by cabAngleZprop.
                            ' The along-line offset is then added to X instead of Y, and t is
                            ' taken from Y.
                            midvertex1a = cabMath.rotateVertexZ(midvertex1, cabParameterList(cabParameterActive).cabAngleZprop, New vec3DTC(0, 0, 1, ""))
                            midvertex2a = cabMath.rotateVertexZ(midvertex2, cabParameterList(cabParameterActive).cabAngleZprop, New vec3DTC(0, 0, 1, ""))
                            'reassignment or repositioning in case rotation is turkey or longeronAngle
                            midvertex1 = midvertex1a
                            midvertex2 = midvertex2a


                            actualConnectionPoint1X = posXS + midvertex1.x + actualConnectionPoint1ZPos
                            actualConnectionPoint1Y = posYS + midvertex1.y - t
                            actualConnectionPoint1Z = posZS + midvertex1.z + actualConnectionPoint1YPos
                            actualConnectionPoint2X = posXS + midvertex2.x + actualConnectionPoint1ZPos
                            actualConnectionPoint2Y = posYS + midvertex2.y - t
                            actualConnectionPoint2Z = posZS + midvertex2.z + actualConnectionPoint1YPos

                            'changes in the x-value not effected by RotateY if there is rotateY then rotate Y
                        Else

                            ' Without a Z angle, the along-line offset goes to Y, the swapped
                            ' offset goes to Z, and t (0) is taken from X.
                            actualConnectionPoint1X = posXS + midvertex1.x - t
                            actualConnectionPoint1Y = posYS + midvertex1.y + actualConnectionPoint1ZPos
                            actualConnectionPoint1Z = posZS + midvertex1.z + actualConnectionPoint1YPos
                            actualConnectionPoint2X = posXS + midvertex2.x - t
                            actualConnectionPoint2Y = posYS + midvertex2.y + actualConnectionPoint1ZPos
                            actualConnectionPoint2Z = posZS + midvertex2.z + actualConnectionPoint1YPos

                        End If

                        'overwrites values of actualConnectionPoint1Z and actualConnectionPoint2Z
                        If connectionAreaIN.connectionAreaRotateY <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 And patternHoles.holePartDrilled = 1 Then
                            ' With the area tilted and no cabinet Z angle, both Z values drop by
                            ' height times the tangent of the area angle; a height of 9.5 at 45
                            ' degrees lowers them by 9.5. Holes in part 2 then also turn by the
                            ' negative area angle about their lowered start point.
                            actualConnectionPoint1Z = actualConnectionPoint1Z - actualHoleY * Math.Tan(connectionAreaIN.connectionAreaRotateY / 180 * Math.PI)
                            actualConnectionPoint2Z = actualConnectionPoint2Z - actualHoleY * Math.Tan(connectionAreaIN.connectionAreaRotateY / 180 * Math.PI)
                            Dim midvertex1aa As New vec3DTC(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z, "")
                            Dim midvertex2aa As New vec3DTC(actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z, "")

                            midvertex1 = cabMath.rotateVertexY(midvertex1aa, -connectionAreaIN.connectionAreaRotateY, New vec3DTC(actualConnectionPoint1X, 0, actualConnectionPoint1Z, ""))
                            midvertex2 = cabMath.rotateVertexY(midvertex2aa, -connectionAreaIN.connectionAreaRotateY, New vec3DTC(actualConnectionPoint1X, 0, actualConnectionPoint1Z, ""))

                            actualConnectionPoint1X = 0 + midvertex1.x
                            actualConnectionPoint1Y = 0 + midvertex1.y + 0
                            actualConnectionPoint1Z = 0 + midvertex1.z
                            actualConnectionPoint2X = 0 + midvertex2.x
                            actualConnectionPoint2Y = 0 + midvertex2.y + 0
                            actualConnectionPoint2Z = 0 + midvertex2.z


                        ElseIf connectionAreaIN.connectionAreaRotateY <> 0 And cabParameterList(cabParameterActive).cabAngleZprop = 0 And patternHoles.holePartDrilled = 0 Then
                            ' Holes in part 1 keep only the Z shift and are not turned.
                            actualConnectionPoint1Z = actualConnectionPoint1Z - actualHoleY * Math.Tan(connectionAreaIN.connectionAreaRotateY / 180 * Math.PI)
                            actualConnectionPoint2Z = actualConnectionPoint2Z - actualHoleY * Math.Tan(connectionAreaIN.connectionAreaRotateY / 180 * Math.PI)
                        End If

                        ' Drillings are stored relative to the drilled part's position. Holes with
                        ' holePartDrilled other than 0 or 1 are drawn but not recorded.
                        If patternHoles.holePartDrilled = 0 Then
                            ' generates a List of all drillings within a cabparts - defined during cnc - to make drillings more flexible 
                            cabParameterList(cabParameterActive).cabPartList(partIDPart1).partDrillings.Add(New cabParts.Drilling(actualConnectionPoint1X - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posXprop, actualConnectionPoint1Y - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posYprop, actualConnectionPoint1Z - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posZprop, actualConnectionPoint2X - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posXprop, actualConnectionPoint2Y - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posYprop, actualConnectionPoint2Z - cabParameterList(cabParameterActive).cabPartList(partIDPart1).posZprop, patternHoles.holeDiameter, patternHoles.holeDepth, patternNameActual & "_" & i, itemY))
                        ElseIf patternHoles.holePartDrilled = 1 Then
                            ' generates a List of all drillings within a cabparts - defined during cnc - to make drillings more flexible 
                            cabParameterList(cabParameterActive).cabPartList(partIDPart2).partDrillings.Add(New cabParts.Drilling(actualConnectionPoint1X - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posXprop, actualConnectionPoint1Y - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posYprop, actualConnectionPoint1Z - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posZprop, actualConnectionPoint2X - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posXprop, actualConnectionPoint2Y - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posYprop, actualConnectionPoint2Z - cabParameterList(cabParameterActive).cabPartList(partIDPart2).posZprop, patternHoles.holeDiameter, patternHoles.holeDepth, patternNameActual & "_" & i, itemY))
                        End If
                        ' i counts every hole, recorded or not, so names follow hole position
                        ' within the pattern.
                        i = i + 1

                        If draw3D Then
                            ' Mesh cylinder with radius equal to half the diameter and 8 slices,
                            ' added to Model1 in one batch after the loop.
                            cylinder = devDept.Eyeshot.Entities.Mesh.CreateCylinder(patternHoles.holeDiameter / 2, New devDept.Geometry.Point3D(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z), New devDept.Geometry.Point3D(actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z), 8)
                            cylinders3D.Add(cylinder)
                        Else
                            ' Draws the hole between its absolute start and end points, with
                            ' radius equal to half the hole diameter.
                            TelteDex2017.drawCylinderTC(actualConnectionPoint1X, actualConnectionPoint1Y, actualConnectionPoint1Z, actualConnectionPoint2X, actualConnectionPoint2Y, actualConnectionPoint2Z, patternHoles.holeDiameter / 2, "", False)
                        End If

                    Next
                End If
                ' itemSolid advances for skipped patterns too, keeping connectionInsertPY aligned
                ' with pattern positions.
                itemSolid = itemSolid + 1

            Next

            If draw3D Then
                ' All collected cylinders are added at once after every pattern is handled.
                TelteDex2017.Model1.Entities.AddRange(cylinders3D)
            End If

        End If

    End Sub
End Module
