' Moves cabinet part coordinates and connection areas between the wall-aligned frame and a frame
' turned by the active cabinet's Z angle. Only the angles 90 and 270 change coordinates.
' rotatePartBackToWallMiddle shifts a part's start and end points by the room size, turns them
' about the Z axis through rotateVertexZ, and adds the cabinet angle to a connector angle.
' rotateConnectionAreaToWall runs the steps in the opposite order on a stored connection area,
' then swaps its width and length direction letters and corrects its angle. Both read shared
' module state: cabParameterList, cabParameterActive, roomWidth and roomDepth1.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Module cabDrawing
    ''' <summary>
    ''' All seven arguments are ByRef and are overwritten in place: the part's start (S) and end (E)
    ''' coordinates, and the connector angle that receives the cabinet's Z angle.
    ''' </summary>
    Sub rotatePartBackToWallMiddle(ByRef part1XS As Double, ByRef part1YS As Double, ByRef part1ZS As Double, ByRef part1XE As Double, ByRef part1YE As Double, ByRef part1ZE As Double, ByRef caAngleConnector As Double)

        ' At angle 0 no turn is needed, so the coordinates and the connector angle come back
        ' untouched.
        If cabParameterList(cabParameterActive).cabAngleZprop = 0.0 Then
            Exit Sub
        End If

        ' Only the exact Double values 270 and 90 are handled. Any other value, such as 180, falls
        ' through both branches with no change.
        If cabParameterList(cabParameterActive).cabAngleZprop = 270.0 Then

            caAngleConnector = caAngleConnector + 270.0

            ' The point is shifted before it is turned. For example, part1YS = -500 with
            ' roomDepth1 = 2000 gives Y 1500, which rotateVertexZ then turns by 90 degrees about
            ' the axis (0,0,1).
            Dim _pntS As New vec3DTC(part1XS, part1YS + roomDepth1, part1ZS, "")
            Dim _pntE As New vec3DTC(part1XE, part1YE + roomDepth1, part1ZE, "")
            Dim _pnt1 As vec3DTC = rotateVertexZ(_pntS, 90.0, New vec3DTC(0.0, 0.0, 1.0, ""))
            Dim _pnt2 As vec3DTC = rotateVertexZ(_pntE, 90.0, New vec3DTC(0.0, 0.0, 1.0, ""))

            ' The Y values are written crosswise: start Y comes from the end point and end Y from
            ' the start point. X and Z stay with their own point.
            part1XS = _pnt1.x
            part1YS = _pnt2.y
            part1ZS = _pnt1.z
            part1XE = _pnt2.x
            part1YE = _pnt1.y
            part1ZE = _pnt2.z
        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90.0 Then

            caAngleConnector = caAngleConnector + 90.0

            ' This branch shifts X by roomWidth instead. For example, part1XS = 3200 with
            ' roomWidth = 3000 gives 200 before the 270 degree turn.
            Dim _pntS As New vec3DTC(part1XS - roomWidth, part1YS, part1ZS, "")
            Dim _pntE As New vec3DTC(part1XE - roomWidth, part1YE, part1ZE, "")
            Dim _pnt1 As vec3DTC = rotateVertexZ(_pntS, 270.0, New vec3DTC(0.0, 0.0, 1.0, ""))
            Dim _pnt2 As vec3DTC = rotateVertexZ(_pntE, 270.0, New vec3DTC(0.0, 0.0, 1.0, ""))

            ' Here the X values are written crosswise (end X comes from the start point), while Y
            ' and Z keep their own point.
            part1XE = _pnt1.x
            part1YS = _pnt1.y
            part1ZS = _pnt1.z
            part1XS = _pnt2.x
            part1YE = _pnt2.y
            part1ZE = _pnt2.z
        End If

    End Sub
    ''' <summary>
    ''' Changes connection area caID of the active cabinet in place. It returns nothing and is
    ''' guarded by connectionPatternIsRotatedToWall so that it runs once.
    ''' </summary>
    Sub rotateConnectionAreaToWall(caID As Integer)

        ' Valid indexes run from 0 to Count - 1. Any other index returns before any flag is
        ' touched.
        If caID < 0 Or caID >= cabParameterList(cabParameterActive).cabConnectionAreas.Count Then
            Exit Sub
        End If

        ' The once-only guard reads and sets the flag on the last entry of the list, whatever caID
        ' is. After one call, every later call returns here.
        If cabParameterList(cabParameterActive).cabConnectionAreas.Last().connectionPatternIsRotatedToWall = True Then
            Exit Sub
        End If

        ' The flag is set before the angle test, so at Z angle 0 the area is marked as rotated
        ' even though no coordinate changes.
        cabParameterList(cabParameterActive).cabConnectionAreas.Last().connectionPatternIsRotatedToWall = True

        If cabParameterList(cabParameterActive).cabAngleZprop = 0.0 Then
            Exit Sub
        End If

        If cabParameterList(cabParameterActive).cabAngleZprop = 270.0 Then

            ' The stored start and end corners go to rotateVertexZ with 270 degrees, the opposite
            ' of the 90 degrees used for parts at this cabinet angle.
            Dim _pntS As New vec3DTC(cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSX, cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSY, cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSZ)
            Dim _pntE As New vec3DTC(cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEX, cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEY, cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEZ)
            Dim _pnt1 As vec3DTC = rotateVertexZ(_pntS, 270.0, New vec3DTC(0.0, 0.0, 1.0))
            Dim _pnt2 As vec3DTC = rotateVertexZ(_pntE, 270.0, New vec3DTC(0.0, 0.0, 1.0))

            ' The order is the reverse of rotatePartBackToWallMiddle: turn first, then subtract
            ' roomDepth1 from Y. X is written crosswise between start and end; Y and Z are not.
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEX = _pnt1.x
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSY = _pnt1.y - roomDepth1
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSZ = _pnt1.z
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSX = _pnt2.x
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEY = _pnt2.y - roomDepth1
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEZ = _pnt2.z

            ' A quarter turn trades X and Y for the width and length letters. ElseIf stops a
            ' swapped value from being swapped back, and Z or any other letter passes through
            ' unchanged.
            If cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "X" Then
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "Y"
            ElseIf cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "Y" Then
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "X"
            End If
            If cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaLengthDirection = "X" Then
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaLengthDirection = "Y"
            ElseIf cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaLengthDirection = "Y" Then
                ' In this branch a Y length becomes X- with a sign, while the 90 branch writes a
                ' plain X.
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaLengthDirection = "X-"
            End If

            ' This test sees the already swapped width, so only a Z width takes this path; for
            ' example, an angle of 270 becomes 90. Otherwise only an angle of exactly 450 changes,
            ' to 180.
            If cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "Z" Then
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaAngle = cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaAngle - 180.0
            Else
                If cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaAngle = 450.0 Then
                    cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaAngle = 180.0
                End If
            End If

        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90.0 Then

            Dim _pntS As New vec3DTC(cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSX, cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSY, cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSZ)
            Dim _pntE As New vec3DTC(cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEX, cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEY, cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEZ)
            ' The area is turned by 90 degrees, then roomWidth is added back on X, the reverse of
            ' the part steps at this angle. Here Y is the value written crosswise between start
            ' and end.
            Dim _pnt1 As vec3DTC = rotateVertexZ(_pntS, 90.0, New vec3DTC(0.0, 0.0, 1.0))
            Dim _pnt2 As vec3DTC = rotateVertexZ(_pntE, 90.0, New vec3DTC(0.0, 0.0, 1.0))

            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSX = _pnt1.x + roomWidth
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEY = _pnt1.y
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSZ = _pnt1.z
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEX = _pnt2.x + roomWidth
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSY = _pnt2.y
            cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEZ = _pnt2.z

            If cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "X" Then
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "Y"
            ElseIf cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "Y" Then
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "X"
            End If
            If cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaLengthDirection = "X" Then
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaLengthDirection = "Y"
            ElseIf cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaLengthDirection = "Y" Then
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaLengthDirection = "X"
            End If

            If cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "Z" Then
                If cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSX < roomWidth - cabParameterList(cabParameterActive).cabParaDepthprop Then

                    Dim _diffX As Double = cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSX - (roomWidth - cabParameterList(cabParameterActive).cabParaDepthprop) - cabParameterList(cabParameterActive).cabPosYprop

                    _diffX = 0.0

                    cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSX = cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPSX - _diffX
                    cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEX = cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaPEX - _diffX
                End If

                ' A Z width adds 180 here, where the 270 branch subtracts 180; for example, 90
                ' becomes 270.
                cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaAngle = cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaAngle + 180.0

            Else
                ' The test uses the directions after the swap, so it matches an area whose length
                ' was Y and width was X before this call, and changes its angle from 270 to 180.
                If cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaAngle = 270.0 And cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaLengthDirection = "X" And cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaWidthDirection = "Y" Then
                    cabParameterList(cabParameterActive).cabConnectionAreas(caID).connectionAreaAngle = 180.0
                End If
            End If

        End If

    End Sub


End Module
