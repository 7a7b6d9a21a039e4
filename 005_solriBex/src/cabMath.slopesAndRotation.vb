' Geometry helpers for a room with an inclined ceiling on its left and right sides: the height
' limit under each slope at given x positions, the x position at which a slope reaches a height,
' rotations of points about an axis through a pivot, corner offset points and small angle and
' min/max helpers. The left slope is measured from x = 0 and the right slope from
' cabDimensions.roomWidth. Both start at slopeStartZ and are lowered by a gap distToRoof kept
' perpendicular to the slope, and each posXatHeight function inverts its maxHeightatX partner. The
' height functions also read the active entry of globalVars.cabParameterList and
' globalVars.activePartName, and use 10000 both as cap and as the no-limit value.
' calcBisectingAngleDiffXY depends on the radian convention of calcAngleOfLine.
Partial Module cabMath
    Dim angleArc As Double = 0
    ' Function maxHeightAtX
    ' determine highest point at X-Pos (for Left Roof)
    Function maxHeightatXLeft(posX1 As Double, posx2 As Double, minVal As Integer, distToRoof As Double, slopeStartZ As Double, slopeAngle As Double) As Double
        Dim slope As Double
        Dim x1 As Double
        Dim x2 As Double
        Dim distToSlopeStart As Double
        maxHeightatXLeft = 0

        Dim xFaktor As Integer
        Dim slopeStartZ_local As Double

        slopeAngle = Math.Round(slopeAngle, 3)
        ' distToRoof is a gap measured perpendicular to the slope; dividing by cos of the angle
        ' turns it into a vertical drop, e.g. 10 at 45° gives 14.1421.
        distToSlopeStart = (distToRoof) / Math.Cos((slopeAngle / 180) * Math.PI)
        ' Rise of the slope over the horizontal distance posX1 from the left wall, rounded to two
        ' decimals; at 45° and posX1 100 it is 100.
        x1 = Math.Round(posX1 * Math.Tan((slopeAngle / 180) * Math.PI), 2)
        ' Unless minVal is 2 or 3, x2 holds the same rise as x1, so both branches below give the
        ' same height.
        x2 = Math.Round(posX1 * Math.Tan((slopeAngle / 180) * Math.PI), 2)

        ' calc slope Start Point for 2 Points
        If minVal = 2 Or minVal = 3 Then
            x2 = posx2 * Math.Tan((slopeAngle / 180) * Math.PI)
            ' set minVal = 0 because the slope start point is calculated, not the slope start up
            If minVal = 2 Then
                minVal = 0
            Else
                minVal = 1
            End If
        End If

        slopeStartZ_local = slopeStartZ
        ' minVal 1 keeps the smaller of the two rises, any other value the larger. Worked case:
        ' slopeStartZ 2000, 45°, distToRoof 10, posX1 100 gives 2000 + 100 − 14.1421 = 2085.8579.
        If minVal = 1 Then
            If x1 < x2 Then
                slopeStartZ_local = slopeStartZ_local + x1 - distToSlopeStart
            Else
                slopeStartZ_local = slopeStartZ_local + x2 - distToSlopeStart
            End If
        Else
            If x1 < x2 Then
                slopeStartZ_local = slopeStartZ_local + x2 - distToSlopeStart
            Else
                slopeStartZ_local = slopeStartZ_local + x1 - distToSlopeStart
            End If
        End If

        ' 2 Punkte bei Giebelfeld
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall >= 2 And
                globalVars.activePartName <> cabConstants.nameWall And
                globalVars.activePartName <> cabConstants.nameCeiling Then
            slopeStartZ_local = 10000
        End If
        ' 10000 bounds every result, whether computed or set by the condition above.
        If slopeStartZ_local > 10000 Then
            slopeStartZ_local = 10000
        End If
        slopeStartZ_local = Math.Round(slopeStartZ_local, 4)
        maxHeightatXLeft = slopeStartZ_local
    End Function

    ' Function pos x of roof
    Function posXatHeightLeft(posZ1 As Double, distToRoof As Double, slopeStartZ As Double, slopeAngle As Double) As Double
        Dim posxHeight As Double
        Dim distToSlopeStart As Double
        slopeAngle = Math.Round(slopeAngle, 3)
        ' Angles up to 0.1° count as no slope and return the sentinel -99999, far to the left.
        If slopeAngle <= 0.1 Then
            posXatHeightLeft = -99999
        Else
            ' distToRoof / sin equals the vertical drop distToRoof / cos divided by tan, which
            ' makes this the inverse of maxHeightatXLeft up to its rounding.
            distToSlopeStart = (distToRoof) / Math.Sin((slopeAngle / 180) * Math.PI)
            ' Example: 45°, distToRoof 10, slopeStartZ 2000 and posZ1 2085.8579 give 85.8579 +
            ' 14.1421 = 100, the posX1 of the worked height case.
            posxHeight = (posZ1 - slopeStartZ) / Math.Tan((slopeAngle / 180) * Math.PI) + distToSlopeStart
            posXatHeightLeft = posxHeight
        End If

    End Function

    ' Function maxHeightAtX
    ' determine highest point at X-Pos (for Right Roof)
    Function maxHeightatXRight(posX1 As Double, posx2 As Double, minVal As Integer, distToRoof As Double, slopeStartZ As Double, slopeAngle As Double) As Double

        Dim posXmittelP As Double
        Dim posXrechts As Double
        Dim posXrechtsInvers As Double
        Dim posXmittelPInvers As Double
        Dim x1 As Double
        Dim x2 As Double
        Dim distToSlopeStart As Double


        Dim heightA_rechts As Double

        slopeAngle = Math.Round(slopeAngle, 3)
        posXmittelP = posX1
        posXrechts = cabDimensions.roomWidth
        ' The right slope is mirrored: both positions become distances from the right wall at
        ' roomWidth, so the height rises as x moves left from that wall.
        posXmittelPInvers = cabDimensions.roomWidth - posX1
        posXrechtsInvers = cabDimensions.roomWidth - posx2

        distToSlopeStart = (distToRoof) / Math.Cos((slopeAngle / 180) * Math.PI)
        x1 = posXmittelPInvers * Math.Tan((slopeAngle / 180) * Math.PI)
        ' Both positions always count here; there are no codes 2 or 3, and any minVal other than 1
        ' keeps the larger rise.
        x2 = posXrechtsInvers * Math.Tan((slopeAngle / 180) * Math.PI)

        heightA_rechts = slopeStartZ

        If minVal = 1 Then
            If x1 < x2 Then
                heightA_rechts = heightA_rechts + x1 - distToSlopeStart
            Else
                heightA_rechts = heightA_rechts + x2 - distToSlopeStart
            End If
        Else
            If x1 < x2 Then
                heightA_rechts = heightA_rechts + x2 - distToSlopeStart
            Else
                heightA_rechts = heightA_rechts + x1 - distToSlopeStart
            End If
        End If

        ' Here the cap applies when cabWall is exactly 1, whereas the left function tests cabWall
        ' >= 2; the wall and ceiling parts are again excluded.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 And
                globalVars.activePartName <> cabConstants.nameWall And
                globalVars.activePartName <> cabConstants.nameCeiling Then
            heightA_rechts = 10000
        End If


        If heightA_rechts > 10000 Then
            heightA_rechts = 10000
        End If

        ' A negative angle also yields 10000; this test comes after the clamp, so it overrides any
        ' computed height.
        If slopeAngle < 0 Then
            heightA_rechts = 10000
        End If
        heightA_rechts = Math.Round(heightA_rechts, 4)
        maxHeightatXRight = heightA_rechts

    End Function

    ' Function pos x of roof
    Function posXatHeightRight(posZ1 As Double, distToRoof As Double, slopeStartZ As Double, slopeAngle As Double) As Double
        Dim x1 As Double
        Dim posxHeight As Double
        Dim distToSlopeStart As Double
        slopeAngle = Math.Round(slopeAngle, 3)
        ' Angles up to 0.01° return the sentinel 99999, far to the right; the left function uses
        ' 0.1° as its threshold.
        If slopeAngle <= 0.01 Then
            posXatHeightRight = 99999
        Else
            distToSlopeStart = (distToRoof) / Math.Sin((slopeAngle / 180) * Math.PI)
            posxHeight = (posZ1 - slopeStartZ) / Math.Tan((slopeAngle / 180) * Math.PI)
            ' Offset and rise are distances from the right wall, so their sum is taken from
            ' roomWidth: roomWidth 4000, 45°, distToRoof 10 and a height 85.8579 above slopeStartZ
            ' give 4000 − 100 = 3900.
            posXatHeightRight = cabDimensions.roomWidth - (posxHeight + distToSlopeStart)
        End If
    End Function

    ' Funktion rotateVertexX
    ' rotates a point around x-Axis at rotateAxis
    Function rotateVertexX(rotateVertex As vec3DTC, rotateAngle As Double, rotateAxis As vec3DTC) As vec3DTC
        ' The point is moved so the pivot sits at the origin, rotated, moved back and rounded to
        ' four decimals; the returned vec3DTC gets only x, y and z from the input.
        Dim rotateVertexSystem As New vec3DTC(0.0, 0.0, 0.0)
        Dim rotateVertexBack As New vec3DTC(0.0, 0.0, 0.0)
        Dim rotateVertexReturn As New vec3DTC(0.0, 0.0, 0.0)

        ' translate with rotate Axis in 0-Point
        rotateVertexSystem.x = rotateVertex.x - rotateAxis.x
        rotateVertexSystem.y = rotateVertex.y - rotateAxis.y
        rotateVertexSystem.z = rotateVertex.z - rotateAxis.z

        ' rotate around 0/0/0 on x-Axis
        rotateVertexBack.x = rotateVertexSystem.x
        ' Right-handed turn about x: y' = y·cos − z·sin, z' = y·sin + z·cos; at 90° a point 1
        ' along +y from the pivot ends 1 along +z.
        rotateVertexBack.y = (rotateVertexSystem.z * -Math.Sin((rotateAngle / 180.0) * Math.PI)) + (rotateVertexSystem.y * Math.Cos((rotateAngle / 180.0) * Math.PI))
        rotateVertexBack.z = (rotateVertexSystem.z * Math.Cos((rotateAngle / 180.0) * Math.PI)) + (rotateVertexSystem.y * Math.Sin((rotateAngle / 180.0) * Math.PI))

        ' translate back to origin Point
        rotateVertexReturn.x = Math.Round(rotateVertexBack.x + rotateAxis.x, 4)
        rotateVertexReturn.y = Math.Round(rotateVertexBack.y + rotateAxis.y, 4)
        rotateVertexReturn.z = Math.Round(rotateVertexBack.z + rotateAxis.z, 4)

        rotateVertexX = rotateVertexReturn
    End Function

    ' Funktion rotateVertexY
    ' rotates a point around y-Axis at rotateAxis
    Function rotateVertexY(rotateVertex As vec3DTC, rotateAngle As Double, rotateAxis As vec3DTC) As vec3DTC
        Dim rotateVertexSystem As New vec3DTC(0.0, 0.0, 0.0)
        Dim rotateVertexBack As New vec3DTC(0.0, 0.0, 0.0)
        Dim rotateVertexReturn As New vec3DTC(0.0, 0.0, 0.0)

        ' Angles that round to 0.00 return the input vertex as given, without the four-decimal
        ' rounding of the other branch.
        If Math.Round(rotateAngle, 2) = 0 Then
            rotateVertexReturn = rotateVertex

        Else
            ' translate with rotate Axis in 0-Point
            rotateVertexSystem.x = rotateVertex.x - rotateAxis.x
            rotateVertexSystem.y = rotateVertex.y - rotateAxis.y
            rotateVertexSystem.z = rotateVertex.z - rotateAxis.z

            ' rotate around 0/0/0 on y-Axis
            rotateVertexBack.x = (rotateVertexSystem.x * Math.Cos((rotateAngle / 180.0) * Math.PI)) + (rotateVertexSystem.z * Math.Sin((rotateAngle / 180.0) * Math.PI))
            rotateVertexBack.y = rotateVertexSystem.y
            rotateVertexBack.z = (rotateVertexSystem.x * -Math.Sin((rotateAngle / 180.0) * Math.PI)) + (rotateVertexSystem.z * Math.Cos((rotateAngle / 180.0) * Math.PI))

            ' translate back to origin Point
            rotateVertexReturn.x = Math.Round(rotateVertexBack.x + rotateAxis.x, 4)
            rotateVertexReturn.y = Math.Round(rotateVertexBack.y + rotateAxis.y, 4)
            rotateVertexReturn.z = Math.Round(rotateVertexBack.z + rotateAxis.z, 4)
        End If
        rotateVertexY = rotateVertexReturn
    End Function

    ' Funktion rotateVertexZ
    ' rotates a point for rotateAngle around z-Axis at rotateAxis 
    Function rotateVertexZ(rotateVertex As vec3DTC, rotateAngle As Double, rotateAxis As vec3DTC) As vec3DTC
        Dim rotateVertexSystem As New vec3DTC(0.0, 0.0, 0.0)
        Dim rotateVertexBack As New vec3DTC(0.0, 0.0, 0.0)
        Dim rotateVertexReturn As New vec3DTC(0.0, 0.0, 0.0)

        ' There is no zero-angle shortcut here; the angle is only rounded to three decimals, so
        ' coordinates are always rounded and the extra fields always copied.
        rotateAngle = Math.Round(rotateAngle, 3)
        ' translate with rotate Axis in 0-Point
        rotateVertexSystem.x = rotateVertex.x - rotateAxis.x
        rotateVertexSystem.y = rotateVertex.y - rotateAxis.y
        rotateVertexSystem.z = rotateVertex.z - rotateAxis.z

        ' rotate around 0/0/0 on z-axis
        rotateVertexBack.x = (rotateVertexSystem.x * Math.Cos((rotateAngle / 180.0) * Math.PI)) + (rotateVertexSystem.y * Math.Sin((rotateAngle / 180.0) * Math.PI))
        rotateVertexBack.y = (rotateVertexSystem.x * -Math.Sin((rotateAngle / 180.0) * Math.PI)) + (rotateVertexSystem.y * Math.Cos((rotateAngle / 180.0) * Math.PI))
        rotateVertexBack.z = rotateVertexSystem.z

        ' translate back to origin Point
        rotateVertexReturn.x = Math.Round(rotateVertexBack.x + rotateAxis.x, 4)
        rotateVertexReturn.y = Math.Round(rotateVertexBack.y + rotateAxis.y, 4)
        rotateVertexReturn.z = Math.Round(rotateVertexBack.z + rotateAxis.z, 4)
        ' edgePosition, r and type are copied so the result keeps these fields of the input;
        ' rotateVertexX and rotateVertexY leave them at the constructor's values.
        rotateVertexReturn.edgePosition = rotateVertex.edgePosition
        rotateVertexReturn.r = rotateVertex.r
        rotateVertexReturn.type = rotateVertex.type

        rotateVertexZ = rotateVertexReturn
    End Function

    ' Funktion calcBisectingAngleDiffXY
    ' build a temp Point on the Bisecting Line at distAtV2 with the difference 
    ' of the X and Y Coordinates to derive the Bisectingangle 
    Function calcBisectingAngleDiffXY(v1 As vec3DTC, v2 As vec3DTC, v3 As vec3DTC, distAtV2 As Double) As vec3DTC
        Dim tempPoint As New vec3DTC(0, 0, 0)
        Dim lineAngle1 As Double
        Dim lineAngle2 As Double
        Dim bStar As Double
        Dim bStarX As Double
        Dim bStarY As Double
        Dim angleTempLine12 As Double = 0
        Dim angleTempLine23 As Double = 0
        Dim angleTempBisecting As Double = 0
        Dim angleBisecting As Double = 0
        ' Both edges are measured from the corner v2, so the two directions share one origin.
        lineAngle1 = calcAngleOfLine(v2, v1)
        angleTempLine12 = lineAngle1 / Math.PI
        lineAngle2 = calcAngleOfLine(v2, v3)
        angleTempLine23 = lineAngle2 / Math.PI

        ' Angle between two lines
        angleBisecting = lineAngle1 - lineAngle2
        angleTempBisecting = angleBisecting / Math.PI

        If angleBisecting = Math.PI / 2 Then
            bStar = distAtV2
        Else
            ' distAtV2 / tan(half angle) is the distance along the v3 edge to the foot of a point
            ' lying distAtV2 from both edges; at exactly 90°, tan(45°) is 1, so bStar is distAtV2
            ' directly.
            bStar = distAtV2 / Math.Tan(angleBisecting / 2.0)
        End If
        ' These equalities can match because calcAngleOfLine returns exactly 1.5π or π/2 for
        ' vertical edges. A v3 edge pointing straight down gives x offset 0; one pointing straight
        ' up gives x offset distAtV2. Both take distAtV2 / tan(half angle) as the y offset.
        If lineAngle2 = (Math.PI * 1.5) Then
            bStar = 0
            bStarY = (distAtV2 / Math.Tan(angleBisecting / 2.0))
        Else
            If lineAngle2 = Math.PI / 2 Then
                bStar = distAtV2
                bStarY = (distAtV2 / Math.Tan(angleBisecting / 2.0))
            Else
                ' General case: the y offset is distAtV2 minus the rise of the v3 edge over bStar.
                ' Example: v2 at the origin, v1 at (0,10), v3 at (10,0) and distAtV2 5 give angles
                ' π/2 and 0, bStar 5 and bStarY 5, the point (5,5) lying 5 from both edges.
                bStarY = (distAtV2 - (bStar * Math.Tan(lineAngle2)))
            End If
        End If
        ' The result holds x and y offsets from v2, not absolute coordinates; z is always 0.
        tempPoint.x = bStar
        tempPoint.y = bStarY
        tempPoint.z = 0
        ' tempPoint is the new point on the bisectingline
        calcBisectingAngleDiffXY = tempPoint
    End Function

    Function calcAngleOfLine(v1 As vec3DTC, v2 As vec3DTC) As Double
        ' Direction from v1 to v2 in radians; coincident points return the sentinel -9999.
        If v2.x - v1.x = 0 And v2.y - v1.y = 0 Then
            calcAngleOfLine = -9999
        ElseIf v2.x - v1.x = 0 And v2.y - v1.y < 0 Then
            calcAngleOfLine = 1.5 * Math.PI
        ElseIf v2.x - v1.x = 0 And v2.y - v1.y > 0 Then
            calcAngleOfLine = Math.PI / 2.0
        Else
            ' Atan gives −π/2 to π/2, so directions pointing left are moved into the second and
            ' third quadrants. Directions pointing right and down stay negative, so the range is
            ' (−π/2, 1.5π]. Example: toward (−1,−1) gives π + π/4, toward (1,−1) gives −π/4.
            calcAngleOfLine = Math.Atan((v2.y - v1.y) / (v2.x - v1.x))
            If v2.x < v1.x And v2.y < v1.y Then
                calcAngleOfLine = Math.PI + Math.Abs(calcAngleOfLine)
            Else
                If v2.x < v1.x Then
                    calcAngleOfLine = Math.PI - Math.Abs(calcAngleOfLine)
                End If
            End If
        End If
    End Function

    ' Function calcRadToDeg
    ' calculates the angle in Degree from a given rad-Value 
    Function calcRadToDeg(angleInRads As Double) As Double
        ' Example: π/2 gives 90.
        calcRadToDeg = angleInRads / Math.PI * 180.0
    End Function

    ' Function calcDegToRad
    ' calculates the angle in rad from a given Degree-Value 
    Function calcDegToRad(angleInDegs As Double) As Double
        calcDegToRad = (angleInDegs / 180.0) * Math.PI
    End Function

    Function maxWert(w1 As Double, w2 As Double) As Double

        ' On a tie, or when either value is NaN, w1 is returned.
        If w1 < w2 Then
            maxWert = w2
        Else
            maxWert = w1
        End If
    End Function

    Function minWert(w1 As Double, w2 As Double) As Double

        ' On a tie, or when either value is NaN, w2 is returned.
        If w1 < w2 Then
            minWert = w1
        Else
            minWert = w2
        End If
    End Function

End Module
