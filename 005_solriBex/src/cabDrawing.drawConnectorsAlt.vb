' Converts one connection area between two cabinet parts into drill holes, or hands it to
' drawGroove when the area has a depth. It takes the last CNC connection entry whose name matches
' and resolves each of its patterns to a hole pattern, swapping in an angular replacement where
' the area needs one. For every hole it derives a local start and end point from the pattern data
' and the area length. An orientation, angle, tilt and part-rotation cascade then moves both
' points into cabinet coordinates. Each result goes into one part's partDrillings in the active
' parameter set and is drawn as a cylinder.
Imports System.Linq
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Tracking
Imports devDept.Eyeshot.Environment

Partial Module cabDrawing
    ''' <summary>
    ''' Works only through side effects: it appends Drilling records to parts of
    ''' cabParameterList(cabParameterActive) and draws cylinders. Some orientation branches
    ''' overwrite ca.connectionAreaAngle (to 90 or 0). That change persists for the remaining holes
    ''' and patterns of this call, so later branch tests, the hole colour and the next pattern's
    ''' angleOrientate all see the new value.
    ''' </summary>
    Sub drawConnectorsAlt(ByVal connectorName As String, ByVal ca As connectionAreas)
        ' The hole* variables end up holding absolute start and end coordinates for the current
        ' hole. Each orientation branch below recomputes them from holeBase/holeEnd, and the
        ' results feed both the Drilling record and the drawn cylinder.
        Dim holeX As Double
        Dim holeEndX As Double
        Dim holeY As Double
        Dim holeEndY As Double
        Dim holeZ As Double
        Dim holeEndZ As Double
        ' Counts patterns, not holes. It indexes connectionInsertPY, so each pattern of the
        ' connection has its own insert position along the area.
        Dim index As Integer = 0
        ' Colour code stored with each Drilling: 1001 by default, 1000 when the area is mirrored,
        ' and the whole-number area angle for holes of holeType 1. The cylinder drawn at the end
        ' does not receive it.
        Dim cylindercolor As Integer = 1001
        ' Position of the current pattern along the area length. The same value is used for every
        ' hole of the pattern and serves as the centre of some rotations.
        Dim pivot As Double = 0
        Dim meshList As New List(Of Mesh)
        Dim cylinderX As Double
        Dim cylinderX2 As Double
        Dim cylinderY As Double
        Dim cylinderY2 As Double
        Dim cylinderZ As Double
        Dim cylinderZ2 As Double
        Dim partType1 As Integer
        Dim partType2 As Integer
        Dim part1Thickness As Double
        Dim part2Thickness As Double
        Dim cylinderLength As Double
        Dim areaWidth As Double = 0
        ' Both parts are looked up before the groove check. part1Thickness centres hole Z values
        ' and offsets several branches. Each thickness scales fractional hole depths for holes
        ' drilled into its own part.
        partType1 = cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).partType
        partType2 = cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID2).partType
        part1Thickness = cabParameterList(cabParameterActive).partType(partType1).partTypeThickness
        part2Thickness = cabParameterList(cabParameterActive).partType(partType2).partTypeThickness


        ' A non-zero area depth means a groove rather than drilled connectors, so drawing is
        ' delegated to drawGroove and no holes are produced here.
        If ca.connectionAreaDepth <> 0 Then
            drawGroove(connectorName, ca)
            Exit Sub
        End If

        ' Collects every CNC connection definition whose name equals connectorName exactly
        ' (case-sensitive).
        Dim lcnc As List(Of cncConnections) = cabCNCConnectionList.Where(Function(p1) p1.connectionName = connectorName).ToList
        Dim lcncMaxElementID As Integer

        ' With no matching definition, nothing is drilled or drawn for this area.
        If lcnc.Count > 0 Then
            ' When several definitions share the name, only the last one in cabCNCConnectionList
            ' is used.
            lcncMaxElementID = lcnc.Count - 1
            For Each lp In lcnc(lcncMaxElementID).connectionPatterns
                Dim connectionPatternName = lp.patternName
                ' An area needing a pattern type other than 0 or 180 (for example 90) cannot use a
                ' type-0 pattern as is. Such a pattern is replaced by the connection's angular
                ' replacement, or dropped when none is set.
                If ca.connectionPatternTypeNeeded <> 0 And ca.connectionPatternTypeNeeded <> 180 Then
                    If lp.patternType = 0 Then
                        ' With no replacement name, the empty string makes the pattern skipped
                        ' below, while index still advances.
                        If lcnc(lcncMaxElementID).connectionReplaceAngular Is Nothing Then
                            connectionPatternName = ""
                        Else
                            connectionPatternName = lcnc(lcncMaxElementID).connectionReplaceAngular
                            ' A replacement spelled "winkelminifix" in any letter case becomes
                            ' "DoppelWinkelMinifix" in seven part-type pairings. These are two
                            ' parts of type 1, or part1 of type 1 or 2 against part2 of type 5, 6
                            ' or 7 when the matching top or bottom, left or right detail property
                            ' equals 3. Type 5 pairs check the left property; types 6 and 7 check
                            ' the right one.
                            If connectionPatternName.ToLower = "winkelminifix" And partType2 = partType1 And partType1 = 1 Then
                                connectionPatternName = "DoppelWinkelMinifix"
                            ElseIf connectionPatternName.ToLower = "winkelminifix" And partType2 = 5 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3 Then
                                connectionPatternName = "DoppelWinkelMinifix"
                            ElseIf connectionPatternName.ToLower = "winkelminifix" And partType2 = 6 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 Then
                                connectionPatternName = "DoppelWinkelMinifix"
                            ElseIf connectionPatternName.ToLower = "winkelminifix" And partType2 = 7 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3 Then
                                connectionPatternName = "DoppelWinkelMinifix"
                            ElseIf connectionPatternName.ToLower = "winkelminifix" And partType2 = 5 And partType1 = 2 And cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3 Then
                                connectionPatternName = "DoppelWinkelMinifix"
                            ElseIf connectionPatternName.ToLower = "winkelminifix" And partType2 = 6 And partType1 = 2 And cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3 Then
                                connectionPatternName = "DoppelWinkelMinifix"
                            ElseIf connectionPatternName.ToLower = "winkelminifix" And partType2 = 7 And partType1 = 2 And cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3 Then
                                connectionPatternName = "DoppelWinkelMinifix"
                            End If
                        End If
                    End If
                End If
                ' Patterns resolved to an empty name contribute no holes.
                If connectionPatternName <> "" Then
                    ' Only the first pattern with this exact name is used. A name missing from
                    ' cabCNCPatternList leaves t empty, and t(0) then raises an index exception.
                    Dim t = cabCNCPatternList.Where(Function(p1) p1.patternName = connectionPatternName).ToList
                    ' Running hole number within this pattern, appended to the drilling name as
                    ' _0, _1, … in hole order.
                    Dim index2 As Integer = 0
                    '●Neu eingefügt - 1.10.2019
                    Dim angleOrientate As Boolean = False
                    ' True when the area angle is a whole multiple of 180. For example, 540/180 =
                    ' 3 equals Int(3), so true; 90/180 = 0.5 but Int gives 0, so false. It is
                    ' evaluated once per pattern, before any branch rewrites the angle.
                    If (ca.connectionAreaAngle / 180) = Int(ca.connectionAreaAngle / 180) Then
                        angleOrientate = True 'gleiche Orientierung beider Teile an Verbindungsstelle
                    End If
                    ' Every hole of the pattern is positioned, recorded and drawn separately.
                    For Each lh In t(0).patternHoles
                        ' The colour is reset per hole, so a mirrored or angle colour from the
                        ' previous hole does not carry over.
                        cylindercolor = 1001
                        ' Insert value v gives pivot as follows. v ≥ 1 is an absolute offset from
                        ' the area start: 37 → 37. v ≤ -1 is measured back from the end: length
                        ' 600 and -37 → 563. Anything between -1 and 1 is a fraction of the
                        ' length: 0.5 → 300, and -0.5 → -300.
                        If lcnc(lcncMaxElementID).connectionInsertPY(index) >= 1 Then
                            'hole position = connectionInsertPY(index)
                            pivot = lcnc(lcncMaxElementID).connectionInsertPY(index)
                        ElseIf lcnc(lcncMaxElementID).connectionInsertPY(index) <= -1 Then
                            'hole position = Length - connectionInsertPY(index)
                            pivot = ca.connectionAreaLength + lcnc(lcncMaxElementID).connectionInsertPY(index)
                        ElseIf lcnc(lcncMaxElementID).connectionInsertPY(index) < 1 Then
                            'if connectionInsertPY(index) is between 0 and 1 take percentual value to calc position within the wall 
                            pivot = ca.connectionAreaLength * lcnc(lcncMaxElementID).connectionInsertPY(index)
                        End If

                        ' Depths above 1 or below 0 are absolute lengths. Values from 0 to 1 are a
                        ' fraction of the thickness of the drilled part: part1 when
                        ' holePartDrilled is 0, part2 otherwise. For example, depth 0.5 on a 19
                        ' thick part → 9.5, and depth 1 drills the full thickness.
                        If lh.holeDepth > 1 Or lh.holeDepth < 0 Then
                            cylinderLength = lh.holeDepth
                        Else
                            If lh.holePartDrilled = 0 Then
                                cylinderLength = part1Thickness * lh.holeDepth
                            Else
                                cylinderLength = part2Thickness * lh.holeDepth
                            End If
                        End If

                        ' Z is taken relative to part1's mid-plane. With thickness 19, holePosZ
                        ' 0.5 gives 9.5 - 9.5 = 0 (centre), and an absolute 3 gives 3 - 9.5 =
                        ' -6.5.
                        If lh.holePosZ > 1 Or lh.holePosZ < 0 Then 'if holePosZ > 1 or < 0 --> indicates fix dimension
                            cylinderZ = lh.holePosZ - part1Thickness / 2
                        Else
                            cylinderZ = part1Thickness * lh.holePosZ - part1Thickness / 2
                        End If

                        '●Neu eingefügt - 5.10.2019
                        Dim connectionAreaMirrored As Boolean = ca.connectionAreaMirrored

                        ' Pattern-local hole start: X from the pattern, Y shifted along the area
                        ' by pivot, Z from the mid-plane value above.
                        holeX = lh.holePosX
                        holeY = lh.holePosY + pivot 'wandparameter und LÖcher addieren
                        holeZ = cylinderZ  'z-Pos vom lh ausgeben

                        ' The end point lies cylinderLength along holeDirection from the start.
                        ' For example, start Z -6.5, direction (0,0,1) and length 12 → end Z 5.5.
                        holeEndX = holeX + lh.holeDirection.x * cylinderLength
                        holeEndY = holeY + lh.holeDirection.y * cylinderLength
                        holeEndZ = holeZ + lh.holeDirection.z * cylinderLength

                        'relative 3Dpointcoordinates for all patterns

                        Dim holeBase As New vec3DTC(holeX, holeY, holeZ, "")
                        ' holeBase/holeEnd are the points the orientation branches transform.
                        ' Several branches use them unchanged from here when no earlier rotation
                        ' replaced them.
                        Dim holeEnd As New vec3DTC(holeEndX, holeEndY, holeEndZ, "")

                        ' Separate copies that receive the mirroring below. Only the pivot
                        ' rotation and the fallback branch read these; the other branches keep
                        ' using holeBase/holeEnd.
                        Dim holeBaseRel As New vec3DTC(holeX, holeY, holeZ, "")
                        Dim holeEndRel As New vec3DTC(holeEndX, holeEndY, holeEndZ, "")

                        ' A mirrored area flips the copies' Z about part1's mid-plane and switches
                        ' the hole colour to 1000.
                        If connectionAreaMirrored = True Then
                            holeBaseRel.z = -holeBaseRel.z
                            holeEndRel.z = -holeEndRel.z
                            cylindercolor = 1000 'V5.0
                        End If


                        '●Neu einfügen - 1.10.2019    'wenn rotwink dann SPEZIALBEARB. sonst Übergang in diese Ebene
                        If angleOrientate Then
                            ' For angles that are multiples of 180, both mirrored copies are
                            ' turned about Z by the area angle around (0, pivot, 0). This replaces
                            ' holeBase/holeEnd before the orientation branches run.
                            holeBase = cabMath.rotateVertexZ(holeBaseRel, ca.connectionAreaAngle, New vec3DTC(0, pivot, 0, ""))
                            holeEnd = cabMath.rotateVertexZ(holeEndRel, ca.connectionAreaAngle, New vec3DTC(0, pivot, 0, ""))
                        End If


                        If partType1 = 8 Then
                            partType1 = 8
                        End If

                        '●●●Transposition allgemein
                        Dim areaPartID1 As Integer = ca.connectionAreaPartID1
                        ' Default targets for the Drilling records. The tilt and rotated-part
                        ' branches swap them for DoppelWinkelMinifix patterns, which interacts
                        ' with the inverted mapping at the end.
                        Dim areaPartID2 As Integer = ca.connectionAreaPartID2

                        '●●●EINZELTRANSPOSITION FÜR DEN QUERSCHNITTDMO

                        If ca.connectionAreaOrientation = "XZ" And ca.connectionAreaPEY - ca.connectionAreaPSY > ca.connectionAreaPEX - ca.connectionAreaPSX Then
                            ' Only cabAngleZprop 270 rewrites the coordinates. For any other value
                            ' the hole* variables keep their pattern-local values from above.
                            If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                    holeBase = cabMath.rotateVertexY(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                                    holeEnd = cabMath.rotateVertexY(holeEnd, 90, New vec3DTC(0, 0, 0, ""))
                                    holeBase.x = holeBase.x - part1Thickness / 2
                                    holeEnd.x = holeEnd.x - part1Thickness / 2
                                    holeX = ca.connectionAreaPSX + holeBase.x
                                    holeY = ca.connectionAreaPSY + holeBase.y
                                    holeZ = ca.connectionAreaPSZ + holeBase.z
                                    holeEndX = ca.connectionAreaPSX + holeEnd.x
                                    holeEndY = ca.connectionAreaPSY + holeEnd.y
                                    holeEndZ = ca.connectionAreaPSZ + holeEnd.z
                                    ' The angle overwrite affects the colour of holeType 1 holes
                                    ' and every later hole and pattern of this call.
                                    ca.connectionAreaAngle = 90
                                End If
                            End If
                        ElseIf ca.connectionAreaOrientation = "YZ" And ca.connectionAreaPEY - ca.connectionAreaPSY < ca.connectionAreaPEX - ca.connectionAreaPSX And (ca.connectionAreaPEY - ca.connectionAreaPSY) <> 0 Then
                            If cabParameterList(cabParameterActive).cabAngleZprop <> 0 Then
                                If cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                    holeBase = cabMath.rotateVertexZ(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                                    holeEnd = cabMath.rotateVertexZ(holeEnd, 90, New vec3DTC(0, 0, 0, ""))
                                    '●Mögliches Problem bei Einzelquerschnittdominanz ?
                                    If ca.connectionAreaPSZ = cabParameterList(cabParameterActive).cabPartList(areaPartID1).posZprop Then
                                        holeBase = cabMath.rotateVertexX(holeBase, -90, New vec3DTC(0, 0, 0, ""))
                                        holeEnd = cabMath.rotateVertexX(holeEnd, -90, New vec3DTC(0, 0, 0, ""))
                                        holeBase.y = holeBase.y + part1Thickness / 2
                                        holeEnd.y = holeEnd.y + part1Thickness / 2
                                        ' X is mirrored inside the area span. With PSX 100, PEX
                                        ' 500 and local x 30, the result is 100 + (500 - 30) =
                                        ' 570.
                                        holeX = ca.connectionAreaPSX + (ca.connectionAreaPEX - holeBase.x)
                                        holeY = ca.connectionAreaPEY - holeBase.y
                                        holeZ = ca.connectionAreaPSZ + holeBase.z
                                        holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPEX - holeEnd.x)
                                        holeEndY = ca.connectionAreaPEY - holeEnd.y
                                        holeEndZ = ca.connectionAreaPSZ + holeEnd.z
                                    Else
                                        holeBase = cabMath.rotateVertexX(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                                        holeEnd = cabMath.rotateVertexX(holeEnd, 90, New vec3DTC(0, 0, 0, ""))
                                        holeBase.y = holeBase.y + part1Thickness / 2
                                        holeEnd.y = holeEnd.y + part1Thickness / 2
                                        holeX = ca.connectionAreaPSX + (ca.connectionAreaPEX - holeBase.x)
                                        holeY = ca.connectionAreaPSY + holeBase.y
                                        holeZ = ca.connectionAreaPSZ + holeBase.z
                                        holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPEX - holeEnd.x)
                                        holeEndY = ca.connectionAreaPSY + holeEnd.y
                                        holeEndZ = ca.connectionAreaPSZ + holeEnd.z
                                    End If
                                    ' Later holes and patterns in this call now see the area as a
                                    ' 90 degree connection.
                                    ca.connectionAreaAngle = 90
                                End If
                            End If
                        ElseIf ca.connectionAreaOrientation = "ZX" Then

                            ' ZX areas: both points are tipped 90 about X. The further adjustment
                            ' depends on cabAngleZprop: 0 adds half part1's thickness in Y, 270
                            ' turns 90 about Z and adds it in X, and other values get no offset.
                            holeBase = cabMath.rotateVertexX(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                            holeEnd = cabMath.rotateVertexX(holeEnd, 90, New vec3DTC(0, 0, 0, ""))

                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                holeBase.y = holeBase.y + part1Thickness / 2
                                holeEnd.y = holeEnd.y + part1Thickness / 2
                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                holeBase = cabMath.rotateVertexZ(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexZ(holeEnd, 90, New vec3DTC(0, 0, 0, ""))
                                holeBase.x = holeBase.x + part1Thickness / 2
                                holeEnd.x = holeEnd.x + part1Thickness / 2
                                ' The 270 case resets the area angle to 0 for the rest of this
                                ' call.
                                ca.connectionAreaAngle = 0
                            End If

                            ' Translates the points from pattern-local to cabinet coordinates
                            ' using the area start point.
                            holeX = ca.connectionAreaPSX + holeBase.x
                            holeY = ca.connectionAreaPSY + holeBase.y
                            holeZ = ca.connectionAreaPSZ + holeBase.z
                            holeEndX = ca.connectionAreaPSX + holeEnd.x
                            holeEndY = ca.connectionAreaPSY + holeEnd.y
                            holeEndZ = ca.connectionAreaPSZ + holeEnd.z

                            ' Mirrors Y inside the area span. With PSY 100, PEY 500 and y 130, the
                            ' result is 500 - (130 - 100) = 470.
                            holeY = ca.connectionAreaPEY - (holeY - ca.connectionAreaPSY)
                            holeEndY = ca.connectionAreaPEY - (holeEndY - ca.connectionAreaPSY)
                        ElseIf ca.connectionAreaOrientation = "ZX-" Then
                            holeBase = cabMath.rotateVertexX(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                            holeEnd = cabMath.rotateVertexX(holeEnd, 90, New vec3DTC(0, 0, 0, ""))
                            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                holeBase.y = holeBase.y + part1Thickness / 2
                                holeEnd.y = holeEnd.y + part1Thickness / 2
                            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                holeBase = cabMath.rotateVertexZ(holeBase, -90, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexZ(holeEnd, -90, New vec3DTC(0, 0, 0, ""))
                                holeBase.x = holeBase.x + part1Thickness / 2
                                holeEnd.x = holeEnd.x + part1Thickness / 2
                                ca.connectionAreaAngle = 0
                            End If
                            holeX = ca.connectionAreaPSX + holeBase.x
                            holeY = ca.connectionAreaPSY + holeBase.y
                            holeZ = ca.connectionAreaPSZ + holeBase.z
                            holeEndX = ca.connectionAreaPSX + holeEnd.x
                            holeEndY = ca.connectionAreaPSY + holeEnd.y
                            holeEndZ = ca.connectionAreaPSZ + holeEnd.z

                            ' The same reflection as for Y: with PSX 0, PEX 600 and x 40, the
                            ' result is 600 - 40 = 560.
                            holeX = ca.connectionAreaPEX - (holeX - ca.connectionAreaPSX)
                            holeEndX = ca.connectionAreaPEX - (holeEndX - ca.connectionAreaPSX)
                            holeY = ca.connectionAreaPEY - (holeY - ca.connectionAreaPSY)
                            holeEndY = ca.connectionAreaPEY - (holeEndY - ca.connectionAreaPSY)

                        ElseIf ca.connectionAreaOrientation = "YZ" And angleOrientate = True And ca.connectionAreaAngle <> 0 Then
                            'spezialbereich 
                            holeBase = cabMath.rotateVertexY(holeBase, 270, New vec3DTC(0, 0, 0, ""))
                            holeEnd = cabMath.rotateVertexY(holeEnd, 270, New vec3DTC(0, 0, 0, ""))

                            ' Reached only for YZ areas whose angle is a non-zero multiple of 180
                            ' and that were not caught by the wide-YZ branch. Both points were
                            ' first turned 270 about Y. Angles 540 and 360 then get their own
                            ' extra turns and a half-thickness shift in opposite Y directions.
                            ' Other multiples get neither.
                            If ca.connectionAreaAngle = 540 Then
                                holeBase = cabMath.rotateVertexX(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexX(holeEnd, 90, New vec3DTC(0, 0, 0, ""))
                                holeBase = cabMath.rotateVertexZ(holeBase, 270, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexZ(holeEnd, 270, New vec3DTC(0, 0, 0, ""))
                                holeBase.y = holeBase.y + part1Thickness / 2
                                holeEnd.y = holeEnd.y + part1Thickness / 2
                            ElseIf ca.connectionAreaAngle = 360 Then
                                holeBase = cabMath.rotateVertexY(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexY(holeEnd, 90, New vec3DTC(0, 0, 0, ""))
                                holeBase = cabMath.rotateVertexX(holeBase, 270, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexX(holeEnd, 270, New vec3DTC(0, 0, 0, ""))
                                holeBase.y = holeBase.y - part1Thickness / 2
                                holeEnd.y = holeEnd.y - part1Thickness / 2
                            End If

                            ' With a tilted area, holes drilled into part2 (holePartDrilled 1)
                            ' follow the tilt about Y. This applies when part2 itself is rotated
                            ' about Y, or when part1 is type 1 and part2 type 5 with top-left
                            ' detail 3.
                            If ca.connectionAreaTiltY <> 0 Then
                                If cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop <> 0 Or (partType2 = 5 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3) Then
                                    If lh.holePartDrilled = 1 Then 'bohrt Ansätze an
                                        holeBase = cabMath.rotateVertexY(holeBase, ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                        holeEnd = cabMath.rotateVertexY(holeEnd, ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                    End If
                                End If
                            End If

                            ' X sits at the middle of the area's X span. Z is lifted by half
                            ' part1's thickness times tan(-tilt): tilt 0 adds nothing, and tilt 45
                            ' with thickness 19 gives 19 × (-1) / 2 = -9.5.
                            holeX = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + holeBase.x
                            holeY = ca.connectionAreaPSY + holeBase.y
                            holeZ = ca.connectionAreaPSZ + part1Thickness * Math.Tan(calcDegToRad(-ca.connectionAreaTiltY)) / 2 + holeBase.z
                            holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + holeEnd.x
                            holeEndY = ca.connectionAreaPSY + holeEnd.y
                            holeEndZ = ca.connectionAreaPSZ + part1Thickness * Math.Tan(calcDegToRad(-ca.connectionAreaTiltY)) / 2 + holeEnd.z

                            ' For 360 the Z values are reflected about the area start Z.
                            If ca.connectionAreaAngle = 360 Then
                                holeZ = ca.connectionAreaPSZ - (holeZ - ca.connectionAreaPSZ)
                                holeEndZ = ca.connectionAreaPSZ - (holeEndZ - ca.connectionAreaPSZ)
                            End If

                        ElseIf ca.connectionAreaOrientation = "YZ" Then
                            ' General YZ areas, reached for every YZ area the two branches above
                            ' did not take. An angle of 90 is turned by -90; every other angle is
                            ' turned about Z by its own value. Both points are then turned 270
                            ' about Y around (0, pivot, 0).
                            If ca.connectionAreaAngle = 90 Then
                                holeBase = cabMath.rotateVertexZ(holeBase, -90, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexZ(holeEnd, -90, New vec3DTC(0, 0, 0, ""))
                            Else
                                holeBase = cabMath.rotateVertexZ(holeBase, ca.connectionAreaAngle, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexZ(holeEnd, ca.connectionAreaAngle, New vec3DTC(0, 0, 0, ""))
                            End If

                            holeBase = cabMath.rotateVertexY(holeBase, 270, New vec3DTC(0, pivot, 0, ""))
                            holeEnd = cabMath.rotateVertexY(holeEnd, 270, New vec3DTC(0, pivot, 0, ""))
                            holeX = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + holeBase.x
                            holeY = ca.connectionAreaPSY + holeBase.y
                            ' Z is subtracted from the start Z, so local Z runs opposite to the
                            ' cabinet Z axis in this orientation.
                            holeZ = ca.connectionAreaPSZ - holeBase.z
                            holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + holeEnd.x
                            holeEndY = ca.connectionAreaPSY + holeEnd.y
                            holeEndZ = ca.connectionAreaPSZ - holeEnd.z
                        ElseIf ca.connectionAreaOrientation = "XZ" Then
                            holeBase = cabMath.rotateVertexY(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                            holeEnd = cabMath.rotateVertexY(holeEnd, 90, New vec3DTC(0, 0, 0, ""))
                            holeBase = cabMath.rotateVertexZ(holeBase, 270, New vec3DTC(0, 0, 0, ""))
                            holeEnd = cabMath.rotateVertexZ(holeEnd, 270, New vec3DTC(0, 0, 0, ""))

                            holeX = ca.connectionAreaPSX + holeBase.x
                            holeY = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + holeBase.y
                            holeZ = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + holeBase.z
                            holeEndX = ca.connectionAreaPSX + holeEnd.x
                            holeEndY = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + holeEnd.y
                            holeEndZ = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + holeEnd.z
                            ' A 180 degree area reflects Z about the start Z.
                            If ca.connectionAreaAngle = 180 Then
                                holeZ = ca.connectionAreaPSZ - (holeZ - ca.connectionAreaPSZ)
                                holeEndZ = ca.connectionAreaPSZ - (holeEndZ - ca.connectionAreaPSZ)
                            End If
                        ElseIf ca.connectionAreaOrientation = "ZY" Then
                            If ca.connectionAreaAngle = 90 Then
                                holeBase = cabMath.rotateVertexZ(holeBase, -90, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexZ(holeEnd, -90, New vec3DTC(0, 0, 0, ""))
                            Else
                                holeBase = cabMath.rotateVertexZ(holeBase, ca.connectionAreaAngle, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexZ(holeEnd, ca.connectionAreaAngle, New vec3DTC(0, 0, 0, ""))
                            End If
                            holeBase = cabMath.rotateVertexY(holeBase, 270, New vec3DTC(0, pivot, 0, ""))
                            holeEnd = cabMath.rotateVertexY(holeEnd, 270, New vec3DTC(0, pivot, 0, ""))
                            holeX = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + holeBase.x
                            holeY = ca.connectionAreaPSY + holeBase.y
                            holeZ = ca.connectionAreaPSZ - holeBase.z
                            holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + holeEnd.x
                            holeEndY = ca.connectionAreaPSY + holeEnd.y
                            holeEndZ = ca.connectionAreaPSZ - holeEnd.z
                            If ca.connectionAreaAngle = 270 Then
                                holeY = ca.connectionAreaPSY - (holeY - ca.connectionAreaPSY)
                                holeEndY = ca.connectionAreaPSY - (holeEndY - ca.connectionAreaPSY)
                            End If
                        ElseIf angleOrientate = False Then
                            ' Because XZ, YZ, ZX, ZX- and ZY are all caught above, this fallback
                            ' handles the other orientations when the angle is not a multiple of
                            ' 180. It starts again from the mirrored copies, turned about Z by the
                            ' area angle around the origin.
                            holeBase = cabMath.rotateVertexZ(holeBaseRel, ca.connectionAreaAngle, New vec3DTC(0, 0, 0, ""))
                            holeEnd = cabMath.rotateVertexZ(holeEndRel, ca.connectionAreaAngle, New vec3DTC(0, 0, 0, ""))


                            ' X is provisionally offset by the full area length on top of the
                            ' start X. The angle and cabAngleZprop cases below then subtract or
                            ' reflect that length.
                            holeBase.x = ca.connectionAreaLength + (ca.connectionAreaPSX + holeBase.x)
                            holeBase.y = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + holeBase.y
                            holeBase.z = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + holeBase.z

                            holeEnd.x = ca.connectionAreaLength + (ca.connectionAreaPSX + holeEnd.x)
                            holeEnd.y = ca.connectionAreaPSY + (ca.connectionAreaPEY - ca.connectionAreaPSY) / 2 + holeEnd.y
                            holeEnd.z = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + holeEnd.z
                            ' Corrections for specific angle and cabAngleZprop pairs. For example,
                            ' 90 with 90 simply removes the added length (PSX 100, length 600, x
                            ' 730 → 130). 90 with 0 yields PEX + length - x, which equals PEX -
                            ' PSX - local x. Pairs not listed keep the length offset.
                            If ca.connectionAreaAngle = 450 And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                                holeBase.x = (ca.connectionAreaPEX) - (holeBase.x - ca.connectionAreaLength)
                                holeEnd.x = (ca.connectionAreaPEX) - (holeEnd.x - ca.connectionAreaLength)
                            ElseIf ca.connectionAreaAngle = 90 And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                holeBase.x = holeBase.x - ca.connectionAreaLength
                                holeEnd.x = holeEnd.x - ca.connectionAreaLength
                            ElseIf ca.connectionAreaAngle = 270 And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                holeBase.x = ca.connectionAreaPSX + (ca.connectionAreaPEX - holeBase.x)
                                holeEnd.x = ca.connectionAreaPSX + (ca.connectionAreaPEX - holeEnd.x)
                            ElseIf ca.connectionAreaAngle = 90 And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                holeBase.x = ca.connectionAreaPEX + (ca.connectionAreaLength - holeBase.x)
                                holeEnd.x = ca.connectionAreaPEX + (ca.connectionAreaLength - holeEnd.x)
                            ElseIf ca.connectionAreaAngle = 270 And cabParameterList(cabParameterActive).cabAngleZprop = 0 And ca.connectionAreaPSX > cabParameterList(cabParameterActive).cabAreaList(0).posXprop Then
                                holeBase.x = ca.connectionAreaPSX + (ca.connectionAreaPEX - holeBase.x)
                                holeEnd.x = ca.connectionAreaPSX + (ca.connectionAreaPEX - holeEnd.x)
                            End If

                            ' A part1 rotated about Y carries the holes with it. The points are
                            ' turned by the negative rotation around the area start, raised by
                            ' half the area width in Z.
                            If cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop <> 0 Then
                                holeBase = cabMath.rotateVertexY(holeBase, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(ca.connectionAreaPSX, ca.connectionAreaPSY, (ca.connectionAreaPSZ + (ca.connectionAreaWidth / 2)), ""))
                                holeEnd = cabMath.rotateVertexY(holeEnd, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(ca.connectionAreaPSX, ca.connectionAreaPSY, (ca.connectionAreaPSZ + (ca.connectionAreaWidth / 2)), ""))
                            End If

                            holeX = holeBase.x
                            holeY = holeBase.y
                            holeZ = holeBase.z
                            holeEndX = holeEnd.x
                            holeEndY = holeEnd.y
                            holeEndZ = holeEnd.z

                            ' For 90 or 270 areas without cabinet Z rotation, Y is reflected about
                            ' the area start Y.
                            If (ca.connectionAreaAngle = 270 Or ca.connectionAreaAngle = 90) And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                                holeY = ca.connectionAreaPSY - (holeY - ca.connectionAreaPSY)
                                holeEndY = ca.connectionAreaPSY - (holeEndY - ca.connectionAreaPSY)
                            End If
                        ElseIf ca.connectionAreaTiltY <> 0 And (cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop <> 0 Or (partType2 = 5 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3) Or (partType2 = 6 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3) Or (partType2 = 7 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3) Or (partType2 = 5 And partType1 = 2 And cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3) Or (partType2 = 6 And partType1 = 2 And cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3) Or (partType2 = 7 And partType1 = 2 And cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3)) And cabParameterList(cabParameterActive).cabAngleZprop() = 0 Then

                            ' This and the following branches are reached only when the angle is a
                            ' multiple of 180 and the orientation is none of the five named ones.
                            ' This one handles a tilted area where part2 is rotated about Y or one
                            ' of the six detail-3 pairings applies, with no cabinet Z rotation.
                            ' DoppelWinkelMinifix swaps the two target part IDs.
                            If connectionPatternName.ToLower = "doppelwinkelminifix" Then
                                areaPartID1 = ca.connectionAreaPartID2
                                areaPartID2 = ca.connectionAreaPartID1
                            End If

                            ' When part1 is also rotated, part1 holes are turned back by part1's
                            ' rotation. Part2 holes get a fixed ±90 turn depending on part2's
                            ' type.
                            If cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop <> 0 Then
                                If lh.holePartDrilled = 0 Then
                                    holeBase = cabMath.rotateVertexY(holeBase, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                    holeEnd = cabMath.rotateVertexY(holeEnd, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                End If
                                ' Sign of the half-thickness offsets below: -1 by default, 1 for
                                ' part2 of type 6 or subtype-1 type 7.
                                Dim multiplicator As Integer = -1

                                If lh.holePartDrilled = 1 And partType2 = 5 Then
                                    holeBase = cabMath.rotateVertexY(holeBase, -90, New vec3DTC(0, 0, 0, ""))
                                    holeEnd = cabMath.rotateVertexY(holeEnd, -90, New vec3DTC(0, 0, 0, ""))
                                ElseIf lh.holePartDrilled = 1 And (partType2 = 6 Or partType2 = 7 And cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID2).partSubType = 1) Then
                                    holeBase = cabMath.rotateVertexY(holeBase, 90, New vec3DTC(0, 0, 0, ""))
                                    holeEnd = cabMath.rotateVertexY(holeEnd, 90, New vec3DTC(0, 0, 0, ""))
                                    multiplicator = 1
                                ElseIf lh.holePartDrilled = 0 And (partType2 = 6 Or partType2 = 7 And cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID2).partSubType = 1) Then
                                    multiplicator = 1
                                End If

                                ' Offsets use half of part2's thickness. For Z the factor is
                                ' tan(-90 - tilt): tilt 45 gives tan(-135°) = 1, so thickness 19
                                ' with multiplicator -1 moves Z by -9.5.
                                holeX = ca.connectionAreaPSX + multiplicator * (ca.connectionAreaPartThickness2) / 2 + holeBase.x
                                holeY = ca.connectionAreaPSY + holeBase.y
                                holeZ = ca.connectionAreaPSZ + multiplicator * (ca.connectionAreaPartThickness2 * Math.Tan(calcDegToRad(-90 - ca.connectionAreaTiltY))) / 2 + holeBase.z
                                holeEndX = ca.connectionAreaPSX + multiplicator * (ca.connectionAreaPartThickness2) / 2 + holeEnd.x
                                holeEndY = ca.connectionAreaPSY + holeEnd.y
                                holeEndZ = ca.connectionAreaPSZ + multiplicator * (ca.connectionAreaPartThickness2 * Math.Tan(calcDegToRad(-90 - ca.connectionAreaTiltY))) / 2 + holeEnd.z
                            Else
                                ' With part1 unrotated, part2 holes are turned by twice the tilt.
                                ' X is shifted by half part2's thickness times tan(tilt) and Z by
                                ' half part2's thickness.
                                If lh.holePartDrilled = 1 Then
                                    holeBase = cabMath.rotateVertexY(holeBase, 2 * ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                    holeEnd = cabMath.rotateVertexY(holeEnd, 2 * ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                End If
                                holeX = ca.connectionAreaPSX + (ca.connectionAreaPartThickness2 * Math.Tan(calcDegToRad(ca.connectionAreaTiltY))) / 2 + holeBase.x
                                holeY = ca.connectionAreaPSY + holeBase.y
                                holeZ = ca.connectionAreaPSZ + (ca.connectionAreaPartThickness2) / 2 + holeBase.z
                                holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPartThickness2 * Math.Tan(calcDegToRad(ca.connectionAreaTiltY))) / 2 + holeEnd.x
                                holeEndY = ca.connectionAreaPSY + holeEnd.y
                                holeEndZ = ca.connectionAreaPSZ + (ca.connectionAreaPartThickness2) / 2 + holeEnd.z
                            End If
                        ElseIf cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop() = 0 Then
                            ' Part1 rotated about Y without cabinet Z rotation, when the tilt
                            ' branch above did not apply. DoppelWinkelMinifix again swaps the
                            ' target part IDs.
                            If connectionPatternName.ToLower = "doppelwinkelminifix" Then
                                areaPartID1 = ca.connectionAreaPartID2
                                areaPartID2 = ca.connectionAreaPartID1
                            End If
                            ' Undoing part1's rotation covers three cases: part2 holes of a
                            ' DoppelWinkelMinifix when the rotation is negative, part1 holes of
                            ' any other pattern when it is negative, and part1 holes when it is
                            ' positive. The first test compares case-insensitively, the second
                            ' compares the exact spelling.
                            If lh.holePartDrilled = 1 And cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop < 0 And connectionPatternName.ToLower = "doppelwinkelminifix" Then
                                holeBase = cabMath.rotateVertexY(holeBase, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexY(holeEnd, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(0, 0, 0, ""))

                            ElseIf lh.holePartDrilled = 0 And cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop < 0 And connectionPatternName <> "DoppelWinkelMinifix" Then
                                holeBase = cabMath.rotateVertexY(holeBase, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexY(holeEnd, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(0, 0, 0, ""))

                            ElseIf lh.holePartDrilled = 0 And cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop > 0 Then
                                holeBase = cabMath.rotateVertexY(holeBase, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexY(holeEnd, -cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID1).rotateYprop, New vec3DTC(0, 0, 0, ""))
                            End If
                            ' X is shifted by half part1's thickness times tan(tilt); zero tilt
                            ' leaves X at the start X plus the local X. Z sits at the middle of
                            ' the area's Z span.
                            holeX = ca.connectionAreaPSX + (ca.connectionAreaPartThickness1 * Math.Tan(calcDegToRad(ca.connectionAreaTiltY))) / 2 + holeBase.x
                            holeY = ca.connectionAreaPSY + holeBase.y
                            holeZ = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + holeBase.z
                            holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPartThickness1 * Math.Tan(calcDegToRad(ca.connectionAreaTiltY))) / 2 + holeEnd.x
                            holeEndY = ca.connectionAreaPSY + holeEnd.y
                            holeEndZ = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + holeEnd.z

                        ElseIf ca.connectionAreaTiltY <> 0 And cabParameterList(cabParameterActive).cabPartList(ca.connectionAreaPartID2).rotateYprop <> 0 And cabParameterList(cabParameterActive).cabAngleZprop() = 0 Then
                            If lh.holePartDrilled = 1 Then
                                holeBase = cabMath.rotateVertexY(holeBase, ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                                holeEnd = cabMath.rotateVertexY(holeEnd, ca.connectionAreaTiltY, New vec3DTC(0, 0, 0, ""))
                            End If
                            holeX = ca.connectionAreaPSX + (ca.connectionAreaPartThickness2 * Math.Tan(calcDegToRad(ca.connectionAreaTiltY))) / 2 + holeBase.x
                            holeY = ca.connectionAreaPSY + holeBase.y
                            holeZ = ca.connectionAreaPSZ + (ca.connectionAreaPartThickness2) / 2 + holeBase.z
                            holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPartThickness2 * Math.Tan(calcDegToRad(ca.connectionAreaTiltY))) / 2 + holeEnd.x
                            holeEndY = ca.connectionAreaPSY + holeEnd.y
                            holeEndZ = ca.connectionAreaPSZ + (ca.connectionAreaPartThickness2) / 2 + holeEnd.z
                        Else
                            ' Default placement: X and Z at the middle of the area spans, Y
                            ' measured from the area start Y.
                            holeX = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + holeBase.x
                            holeY = ca.connectionAreaPSY + holeBase.y
                            holeZ = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + holeBase.z
                            holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPEX - ca.connectionAreaPSX) / 2 + holeEnd.x
                            holeEndY = ca.connectionAreaPSY + holeEnd.y
                            holeEndZ = ca.connectionAreaPSZ + (ca.connectionAreaPEZ - ca.connectionAreaPSZ) / 2 + holeEnd.z
                            ' Two angle and cabAngleZprop pairings measure Y back from the area
                            ' end Y instead. Each applies only when the area start Y does not
                            ' exceed the given area-list bound; the first compares the start Y
                            ' rounded to one decimal.
                            If ca.connectionAreaAngle = 540 And cabParameterList(cabParameterActive).cabAngleZprop = 270 And Math.Round(ca.connectionAreaPSY, 1) <= cabParameterList(cabParameterActive).cabAreaList(0).posXprop - roomDepth1 Then
                                holeY = ca.connectionAreaPEY - holeBase.y
                                holeEndY = ca.connectionAreaPEY - holeEnd.y
                            ElseIf ca.connectionAreaAngle = 360 And cabParameterList(cabParameterActive).cabAngleZprop = 90 And ca.connectionAreaPSY <= cabParameterList(cabParameterActive).cabAreaList(cabParameterList(cabParameterActive).firstAreaIDRight).posYprop Then
                                holeY = ca.connectionAreaPEY - holeBase.y
                                holeEndY = ca.connectionAreaPEY - holeEnd.y
                            End If
                        End If
                        '●Sonderbearbeitung für DoppelwinkelminifiX ???


                        '●Deckenanschlüsse Ausnahme partID2 <> partID1
                        '●●●Spiegelbefehl fällt weg, da nicht verlässlich (z.B. Temp Bauteile mit Höhe 50 an Regalelement Oberkante 72 --> gespiegelt auf 722
                        '●●●Sonderfehler bei Rucksackregallösung ???? bei rucksackautomatik!!! (ggf. üblicher Fehler wo Bohrungen auf Verbindungs- statt Bauteilhöhe bzw. tiefe an Deckenkonsole bezogen sind)

                        If partType2 = 1 And partType1 = 9 Then                'Deckenkonsole
                            ' Part2 of type 1 on part1 of type 9 reflects X about the area start
                            ' X. With PSX 100 and x 130, the result is 100 + (100 - 130) = 70.
                            holeX = ca.connectionAreaPSX + (ca.connectionAreaPSX - holeX)
                            holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPSX - holeEndX)
                        End If

                        'Spiegeln an ZDP nur notwendig, wenn Bauteile mit Bohrungen unterschiedliche ZPOS haben
                        If partType2 = 3 And partType1 = 9 Then                'Z-Profil (h
                            ' Part2 of type 3 on part1 of type 9 reflects X the same way.
                            holeX = ca.connectionAreaPSX + (ca.connectionAreaPSX - holeX)
                            holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPSX - holeEndX)
                            ' Z is reflected about the start Z only when the target part's Z
                            ' position lies below the area end Z.
                            If cabParameterList(cabParameterActive).cabPartList(areaPartID2).posZprop < ca.connectionAreaPEZ Then
                                holeZ = ca.connectionAreaPSZ + (ca.connectionAreaPSZ - holeZ)
                                holeEndZ = ca.connectionAreaPSZ + (ca.connectionAreaPSZ - holeEndZ)
                            End If
                        End If

                        ' Part2 of type 2 on part1 of type 9 reflects both X and Z about the area
                        ' start point.
                        If partType2 = 2 And partType1 = 9 Then                'Wandprofil
                            holeX = ca.connectionAreaPSX + (ca.connectionAreaPSX - holeX)
                            holeEndX = ca.connectionAreaPSX + (ca.connectionAreaPSX - holeEndX)
                            holeZ = ca.connectionAreaPSZ + (ca.connectionAreaPSZ - holeZ)
                            holeEndZ = ca.connectionAreaPSZ + (ca.connectionAreaPSZ - holeEndZ)
                        End If


                        '●Durchgangsbohrungen haben schon genau richtige Höhe/Tiefe und benötigen daher keinen Winkel 

                        If lh.holeType = 1 Then
                            ' Holes of type 1 take the current area angle, rounded by CInt, as
                            ' their colour. This overrides the default and mirrored colours and
                            ' reflects any angle rewritten above.
                            cylindercolor = CInt(ca.connectionAreaAngle)
                        End If

                        '●Doombefehl muss auskommentiert werden der Schrank jetzt einen Neustart benötigt ?????

                        'Funktioniert so auch bei DMO und Einzelquerschnittlösung !!!!!

                        If connectionPatternName = "DoppelWinkelMinifix" And ((partType2 = 1 And partType1 = 1) Or (partType2 = 5 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopLeftprop = 3) Or (partType2 = 6 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3) Or (partType2 = 7 And partType1 = 1 And cabParameterList(cabParameterActive).cabDetailTopRightprop = 3) Or (partType2 = 5 And partType1 = 2 And cabParameterList(cabParameterActive).cabDetailBottomLeftprop = 3) Or (partType2 = 6 And partType1 = 2 And cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3) Or (partType2 = 7 And partType1 = 2 And cabParameterList(cabParameterActive).cabDetailBottomRightprop = 3)) Then
                            ' For DoppelWinkelMinifix (exact spelling) in one of the seven
                            ' pairings, the hole-to-part mapping is inverted. Where a tilt or
                            ' rotated-part branch already swapped the two IDs, the swap and the
                            ' inversion cancel, so part2 holes still land on part2.
                            If lh.holePartDrilled = 1 Then
                                cabParameterList(cabParameterActive).cabPartList(areaPartID1).partDrillings.Add(New cabParts.Drilling(holeX, holeY, holeZ, holeEndX, holeEndY, holeEndZ, lh.holeDiameter, lh.holeDepth, connectionPatternName & "_" & index2, cylindercolor))
                            ElseIf lh.holePartDrilled = 0 Then
                                cabParameterList(cabParameterActive).cabPartList(areaPartID2).partDrillings.Add(New cabParts.Drilling(holeX, holeY, holeZ, holeEndX, holeEndY, holeEndZ, lh.holeDiameter, lh.holeDepth, connectionPatternName & "_" & index2, cylindercolor))
                            End If
                        Else
                            ' Normal mapping: holePartDrilled 0 drills the first target part, 1
                            ' the second. Any other value records no Drilling, but the cylinder is
                            ' still drawn.
                            If lh.holePartDrilled = 0 Then
                                cabParameterList(cabParameterActive).cabPartList(areaPartID1).partDrillings.Add(New cabParts.Drilling(holeX, holeY, holeZ, holeEndX, holeEndY, holeEndZ, lh.holeDiameter, lh.holeDepth, connectionPatternName & "_" & index2, cylindercolor))
                            ElseIf lh.holePartDrilled = 1 Then
                                cabParameterList(cabParameterActive).cabPartList(areaPartID2).partDrillings.Add(New cabParts.Drilling(holeX, holeY, holeZ, holeEndX, holeEndY, holeEndZ, lh.holeDiameter, lh.holeDepth, connectionPatternName & "_" & index2, cylindercolor))
                            End If
                        End If
                        ' Advanced whether or not a Drilling was recorded, so drilling names stay
                        ' aligned with hole order within the pattern.
                        index2 += 1
                        ' Every hole is drawn as a cylinder from start to end, with a radius of
                        ' half the hole diameter.
                        TelteDex2017.drawCylinderTC(holeX, holeY, holeZ, holeEndX, holeEndY, holeEndZ, lh.holeDiameter / 2, "", False)
                    Next
                End If
                ' Advanced for every pattern, including ones skipped for an empty name, so
                ' connectionInsertPY stays aligned with the pattern positions.
                index += 1
            Next
        End If

    End Sub

End Module
