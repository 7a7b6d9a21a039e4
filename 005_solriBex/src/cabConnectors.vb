Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

''' <summary>
''' Holds the diameter, depth and offset of each drill hole of one connector, and adds red Eyeshot
''' meshes for those holes to the shared model TelteDex2017.Model1. The constructor fills the public
''' fields; after that, drawConnectorCylinder or drawConnectorCube is called once per connector with
''' the connector's point and two string codes. The direction code picks the axis and sign along
''' which the holes run, and the orientation code picks whether the part-2 vertical hole runs up or
''' down along Z. A hole is drawn only when its diameter is above zero. drawConnectorCylinder also
''' turns each mesh to the active cabinet's cabAngleZprop and shifts it by cabDimensions room sizes,
''' while drawConnectorCube places its boxes at the given coordinates without that step; both only
''' add entities and never remove any.
''' </summary>
Public Class cabConnectors
    ''' <summary>
    ''' Part-1 values. The diameter also acts as an on/off switch, since 0 or less draws nothing.
    ''' The depth is the hole length along the direction axis, and ZPos offsets the hole's axis from
    ''' posZ.
    ''' </summary>
    Public verticalHole1Part1Diameter As Double
    Public verticalHole2Part1Diameter As Double
    Public verticalHole1Part1Depth As Double
    Public verticalHole2Part1Depth As Double
    Public verticalHole1Part1ZPos As Double
    Public verticalHole2Part1ZPos As Double
    ''' <summary>
    ''' Part-2 horizontal hole: drilled from the connector point in the opposite sign to the part-1
    ''' hole, at posZ plus horizontalHolePart2ZPos.
    ''' </summary>
    Public horizontalHolePart2Diameter As Double
    Public horizontalHolePart2Depth As Double
    Public horizontalHolePart2ZPos As Double
    ''' <summary>
    ''' Part-2 vertical holes: XPos is the distance from the connector point along the direction
    ''' axis, toward the side of the part-2 horizontal hole, and the depth runs along Z.
    ''' </summary>
    Public verticalHole1Part2Diameter As Double
    Public verticalHole1Part2Depth As Double
    Public verticalHole1Part2XPos As Double
    Public verticalHole2Part2Diameter As Double
    Public verticalHole2Part2Depth As Double
    Public verticalHole2Part2XPos As Double
    Public verticalHole3Part2Diameter As Double
    Public verticalHole3Part2Depth As Double
    Public verticalHole3Part2XPos As Double

    ''' <summary>
    ''' Arguments come in diameter, depth, position triplets per hole, which is not the field
    ''' declaration order, so callers must follow this signature rather than the field list. Values
    ''' are stored as given, with no checks.
    ''' </summary>
    Public Sub New(verticalHole1Part1Diameter As Double, verticalHole1Part1Depth As Double, verticalHole1Part1ZPos As Double, verticalHole2Part1Diameter As Double, verticalHole2Part1Depth As Double, verticalHole2Part1ZPos As Double, horizontalHolePart2Diameter As Double, horizontalHolePart2Depth As Double, horizontalHolePart2ZPos As Double, verticalHole1Part2Diameter As Double, verticalHole1Part2Depth As Double, verticalHole1Part2XPos As Double, verticalHole2Part2Diameter As Double, verticalHole2Part2Depth As Double, verticalHole2Part2XPos As Double, verticalHole3Part2Diameter As Double, verticalHole3Part2Depth As Double, verticalHole3Part2XPos As Double)
        Me.verticalHole1Part1Diameter = verticalHole1Part1Diameter
        Me.verticalHole2Part1Diameter = verticalHole2Part1Diameter
        Me.verticalHole1Part1Depth = verticalHole1Part1Depth
        Me.verticalHole2Part1Depth = verticalHole2Part1Depth
        Me.verticalHole1Part1ZPos = verticalHole1Part1ZPos
        Me.verticalHole2Part1ZPos = verticalHole2Part1ZPos
        Me.horizontalHolePart2Diameter = horizontalHolePart2Diameter
        Me.horizontalHolePart2Depth = horizontalHolePart2Depth
        Me.horizontalHolePart2ZPos = horizontalHolePart2ZPos
        Me.verticalHole1Part2Diameter = verticalHole1Part2Diameter
        Me.verticalHole1Part2Depth = verticalHole1Part2Depth
        Me.verticalHole1Part2XPos = verticalHole1Part2XPos
        Me.verticalHole2Part2Diameter = verticalHole2Part2Diameter
        Me.verticalHole2Part2Depth = verticalHole2Part2Depth
        Me.verticalHole2Part2XPos = verticalHole2Part2XPos
        Me.verticalHole3Part2Diameter = verticalHole3Part2Diameter
        Me.verticalHole3Part2Depth = verticalHole3Part2Depth
        Me.verticalHole3Part2XPos = verticalHole3Part2XPos
    End Sub
    ''' <summary>
    ''' Builds up to three cylinders for one connector at (posX, posY, posZ). direction must be
    ''' exactly "X-", "X+", "Y-" or "Y+"; any other string draws nothing. Each cylinder is a
    ''' 16-sided mesh whose radius is half the stored diameter; it then gets the room-rotation step
    ''' and is added to layer 0 in red. Within a branch, the part-1 hole runs toward the sign of
    ''' direction and the part-2 holes toward the opposite sign.
    ''' </summary>
    Public Sub drawConnectorCylinder(posX As Double, posY As Double, posZ As Double, direction As String, orientation As String)

        ' Reused for every hole; each Add below takes the current mesh, so the variable is
        ' reassigned before the next hole is built.
        Dim myCylinder As Mesh

        ' X- example: with posX = 500 and a part-1 depth of 12, the part-1 axis runs from x 500 to
        ' 488, while a part-2 horizontal hole of depth 30 runs from 500 to 530.
        If direction = "X-" Then
            If verticalHole1Part1Diameter > 0 Then
                ' The axis is horizontal: both end points share posY and the raised Z, and only X
                ' differs, by the depth.
                myCylinder = Mesh.CreateCylinder(verticalHole1Part1Diameter / 2, New Point3D(posX, posY, posZ + verticalHole1Part1ZPos), New Point3D(posX - verticalHole1Part1Depth, posY, posZ + verticalHole1Part1ZPos), 16)

                ' The active cabinet's angle is looked up again for every hole. Only 270 and 90
                ' change the mesh; 0, 180 or any other value leave it in cabinet coordinates.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    ' Rotate turns the mesh about the Z axis through the world origin, so the
                    ' shift after it is what brings the mesh back into the room. Example for 270:
                    ' a point (100, 20) becomes (-20, 100), then with roomDepth1 = 3000 it ends at
                    ' (-20, -2900).
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    ' For 90 the turn is three quarters: (100, 20) becomes (20, -100), and with
                    ' roomWidth = 4000 the shift gives (4020, -100). Rotating before translating
                    ' matters, because swapping the two would also turn the room offset.
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If

                ' Layer index 0, colour pure red; the entity stays in the model until other code
                ' removes it.
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            ' Part-2 horizontal hole, drilled from the same point but toward +X here, away from
            ' the part-1 hole.
            If horizontalHolePart2Diameter > 0 Then
                myCylinder = Mesh.CreateCylinder(horizontalHolePart2Diameter / 2, New Point3D(posX, posY, posZ + horizontalHolePart2ZPos), New Point3D(posX + horizontalHolePart2Depth, posY, posZ + horizontalHolePart2ZPos), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            ' Z+ runs the vertical hole from posZ down to posZ minus depth, and the Z- block below
            ' runs it upward. Any orientation other than these two skips the vertical hole, while
            ' the part-1 and horizontal holes are still drawn.
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z+") Then
                ' The hole sits verticalHole1Part2XPos along +X from the connector point, on the
                ' same side as the horizontal part-2 hole; posZ itself is used with no ZPos
                ' offset.
                myCylinder = Mesh.CreateCylinder(verticalHole1Part2Diameter / 2, New Point3D(posX + verticalHole1Part2XPos, posY, posZ), New Point3D(posX + verticalHole1Part2XPos, posY, posZ - verticalHole1Part2Depth), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            ' Same hole as the Z+ case, mirrored about posZ. With a positive diameter, exactly one
            ' of these two blocks runs when orientation is Z+ or Z-.
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z-") Then
                myCylinder = Mesh.CreateCylinder(verticalHole1Part2Diameter / 2, New Point3D(posX + verticalHole1Part2XPos, posY, posZ), New Point3D(posX + verticalHole1Part2XPos, posY, posZ + verticalHole1Part2Depth), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
        ElseIf direction = "X+" Then
            ' X+ mirrors the X- branch: every X offset and depth sign flips, and Y and Z stay the
            ' same.
            If verticalHole1Part1Diameter > 0 Then
                myCylinder = Mesh.CreateCylinder(verticalHole1Part1Diameter / 2, New Point3D(posX, posY, posZ + verticalHole1Part1ZPos), New Point3D(posX + verticalHole1Part1Depth, posY, posZ + verticalHole1Part1ZPos), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            If horizontalHolePart2Diameter > 0 Then
                ' Runs toward -X, opposite to the part-1 hole just built.
                myCylinder = Mesh.CreateCylinder(horizontalHolePart2Diameter / 2, New Point3D(posX, posY, posZ + horizontalHolePart2ZPos), New Point3D(posX - horizontalHolePart2Depth, posY, posZ + horizontalHolePart2ZPos), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z+") Then
                ' XPos is subtracted here, which keeps the vertical hole on the -X side with the
                ' horizontal part-2 hole. Example: posX = 500 and XPos = 32 put its axis at x 468.
                myCylinder = Mesh.CreateCylinder(verticalHole1Part2Diameter / 2, New Point3D(posX - verticalHole1Part2XPos, posY, posZ), New Point3D(posX - verticalHole1Part2XPos, posY, posZ - verticalHole1Part2Depth), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z-") Then
                myCylinder = Mesh.CreateCylinder(verticalHole1Part2Diameter / 2, New Point3D(posX - verticalHole1Part2XPos, posY, posZ), New Point3D(posX - verticalHole1Part2XPos, posY, posZ + verticalHole1Part2Depth), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
        ElseIf direction = "Y-" Then
            ' Y- branch: the same layout turned onto the Y axis, so the part-1 hole runs toward -Y
            ' and the part-2 holes toward +Y; X stays at posX throughout.
            If verticalHole1Part1Diameter > 0 Then
                myCylinder = Mesh.CreateCylinder(verticalHole1Part1Diameter / 2, New Point3D(posX, posY, posZ + verticalHole1Part1ZPos), New Point3D(posX, posY - verticalHole1Part1Depth, posZ + verticalHole1Part1ZPos), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            If horizontalHolePart2Diameter > 0 Then
                myCylinder = Mesh.CreateCylinder(horizontalHolePart2Diameter / 2, New Point3D(posX, posY, posZ + horizontalHolePart2ZPos), New Point3D(posX, posY + horizontalHolePart2Depth, posZ + horizontalHolePart2ZPos), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z+") Then
                ' verticalHole1Part2XPos is applied along Y in this branch, giving an axis at posY
                ' plus that value.
                myCylinder = Mesh.CreateCylinder(verticalHole1Part2Diameter / 2, New Point3D(posX, posY + verticalHole1Part2XPos, posZ), New Point3D(posX, posY + verticalHole1Part2XPos, posZ - verticalHole1Part2Depth), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z-") Then
                myCylinder = Mesh.CreateCylinder(verticalHole1Part2Diameter / 2, New Point3D(posX, posY + verticalHole1Part2XPos, posZ), New Point3D(posX, posY + verticalHole1Part2XPos, posZ + verticalHole1Part2Depth), 16)
                ' The rotation after the build is the same as in the X branches, so direction is
                ' read in cabinet coordinates and the room angle is added afterward.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
        ElseIf direction = "Y+" Then
            ' Y+ mirrors Y-: the part-1 hole runs toward +Y and the part-2 holes toward -Y.
            If verticalHole1Part1Diameter > 0 Then
                myCylinder = Mesh.CreateCylinder(verticalHole1Part1Diameter / 2, New Point3D(posX, posY, posZ + verticalHole1Part1ZPos), New Point3D(posX, posY + verticalHole1Part1Depth, posZ + verticalHole1Part1ZPos), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            If horizontalHolePart2Diameter > 0 Then
                myCylinder = Mesh.CreateCylinder(horizontalHolePart2Diameter / 2, New Point3D(posX, posY, posZ + horizontalHolePart2ZPos), New Point3D(posX, posY - horizontalHolePart2Depth, posZ + horizontalHolePart2ZPos), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z+") Then
                ' Offset toward -Y. For example, posY = 0 and XPos = 32 give an axis at y -32,
                ' drilled down to posZ minus the depth.
                myCylinder = Mesh.CreateCylinder(verticalHole1Part2Diameter / 2, New Point3D(posX, posY - verticalHole1Part2XPos, posZ), New Point3D(posX, posY - verticalHole1Part2XPos, posZ - verticalHole1Part2Depth), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z-") Then
                myCylinder = Mesh.CreateCylinder(verticalHole1Part2Diameter / 2, New Point3D(posX, posY - verticalHole1Part2XPos, posZ), New Point3D(posX, posY - verticalHole1Part2XPos, posZ + verticalHole1Part2Depth), 16)
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
                    myCylinder.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(0, -cabDimensions.roomDepth1, 0))
                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
                    myCylinder.Rotate(3 * Math.PI / 2, New Vector3D(0, 0, 1))
                    myCylinder.Translate(New Vector3D(cabDimensions.roomWidth, 0, 0))
                End If
                ' Last add of the Y+ branch. One call yields at most three cylinders, and fewer
                ' when a diameter is zero or orientation matches neither Z code.
                TelteDex2017.Model1.Entities.Add(myCylinder, 0, Color.FromArgb(255, 0, 0))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Box version of the same holes: each hole becomes an axis-aligned box whose square
    ''' cross-section has a side equal to the diameter and whose length is the depth. Only "X-" and
    ''' "X+" are handled, so Y directions draw nothing. Boxes are centred on posY and posZ without
    ''' the ZPos offsets, and no cabAngleZprop turn or room shift is applied, so the boxes land
    ''' exactly at the given coordinates.
    ''' </summary>
    Public Sub drawConnectorCube(posX As Double, posY As Double, posZ As Double, direction As String, orientation As String)

        Dim myCube As Mesh


        If direction = "X-" Then
            If verticalHole1Part1Diameter > 0 Then
                ' CreateBox builds from the origin into +X, +Y and +Z, so the Translate below sets
                ' the box's minimum corner. Example: posX = 500, depth 12 and diameter 8 give x
                ' 488 to 500 and y posY-4 to posY+4.
                myCube = Mesh.CreateBox(verticalHole1Part1Depth, verticalHole1Part1Diameter, verticalHole1Part1Diameter)
                myCube.Translate(posX - verticalHole1Part1Depth, posY - verticalHole1Part1Diameter / 2, posZ - verticalHole1Part1Diameter / 2)
                TelteDex2017.Model1.Entities.Add(myCube, 0, Color.FromArgb(255, 0, 0))
            End If
            If horizontalHolePart2Diameter > 0 Then
                myCube = Mesh.CreateBox(horizontalHolePart2Depth, horizontalHolePart2Diameter, horizontalHolePart2Diameter)
                ' Starting at posX puts the horizontal part-2 box on the +X side, opposite the
                ' part-1 box, as in the cylinder method.
                myCube.Translate(posX, posY - horizontalHolePart2Diameter / 2, posZ - horizontalHolePart2Diameter / 2)
                TelteDex2017.Model1.Entities.Add(myCube, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z-") Then
                ' The length along Z is the depth, and the box is centred in X at posX plus XPos.
                myCube = Mesh.CreateBox(verticalHole1Part2Diameter, verticalHole1Part2Diameter, verticalHole1Part2Depth)
                ' Z- places the box from posZ minus depth up to posZ.
                myCube.Translate(posX + verticalHole1Part2XPos - verticalHole1Part2Diameter / 2, posY - verticalHole1Part2Diameter / 2, posZ - verticalHole1Part2Depth)
                TelteDex2017.Model1.Entities.Add(myCube, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z+") Then
                myCube = Mesh.CreateBox(verticalHole1Part2Diameter, verticalHole1Part2Diameter, verticalHole1Part2Depth)
                ' For Z+ the minimum corner is posZ, so the box spans posZ to posZ+depth; for
                ' example, depth 10 at posZ 0 covers z 0 to 10.
                myCube.Translate(posX + verticalHole1Part2XPos - verticalHole1Part2Diameter / 2, posY - verticalHole1Part2Diameter / 2, posZ)
                TelteDex2017.Model1.Entities.Add(myCube, 0, Color.FromArgb(255, 0, 0))
            End If
        ElseIf direction = "X+" Then
            ' X+ mirrors X-: the part-1 box starts at posX and extends toward +X.
            If verticalHole1Part1Diameter > 0 Then
                myCube = Mesh.CreateBox(verticalHole1Part1Depth, verticalHole1Part1Diameter, verticalHole1Part1Diameter)
                myCube.Translate(posX, posY - verticalHole1Part1Diameter / 2, posZ - verticalHole1Part1Diameter / 2)
                TelteDex2017.Model1.Entities.Add(myCube, 0, Color.FromArgb(255, 0, 0))
            End If
            If horizontalHolePart2Diameter > 0 Then
                myCube = Mesh.CreateBox(horizontalHolePart2Depth, horizontalHolePart2Diameter, horizontalHolePart2Diameter)
                ' The horizontal part-2 box ends at posX, covering posX minus depth up to posX.
                myCube.Translate(posX - horizontalHolePart2Depth, posY - horizontalHolePart2Diameter / 2, posZ - horizontalHolePart2Diameter / 2)
                TelteDex2017.Model1.Entities.Add(myCube, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z-") Then
                myCube = Mesh.CreateBox(verticalHole1Part2Diameter, verticalHole1Part2Diameter, verticalHole1Part2Depth)
                ' XPos is subtracted here, which keeps the vertical box on the -X side like the
                ' horizontal part-2 box.
                myCube.Translate(posX - verticalHole1Part2XPos - verticalHole1Part2Diameter / 2, posY - verticalHole1Part2Diameter / 2, posZ - verticalHole1Part2Depth)
                TelteDex2017.Model1.Entities.Add(myCube, 0, Color.FromArgb(255, 0, 0))
            End If
            If (verticalHole1Part2Diameter > 0) And (orientation = "Z+") Then
                myCube = Mesh.CreateBox(verticalHole1Part2Diameter, verticalHole1Part2Diameter, verticalHole1Part2Depth)
                ' Same Z placement rule as the X- Z+ case, with the X centre at posX minus XPos.
                myCube.Translate(posX - verticalHole1Part2XPos - verticalHole1Part2Diameter / 2, posY - verticalHole1Part2Diameter / 2, posZ)
                TelteDex2017.Model1.Entities.Add(myCube, 0, Color.FromArgb(255, 0, 0))
            End If
        End If
    End Sub
End Class
