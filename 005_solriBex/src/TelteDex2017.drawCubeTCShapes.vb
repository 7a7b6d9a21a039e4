Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

#Region "draw TC cube"


    ''' <summary>
    ''' Draws an L-shaped front marker of side cubeSize; rotateZLeftRight = 1 adds a quarter turn
    ''' about Z after the other rotations.
    ''' </summary>
    Sub drawCubeTCFront(ByVal xStart1 As Double, ByVal yStart1 As Double, ByVal zStart1 As Double,
                           ByVal cubeSize As Double,
                           ByVal angleCubeZ As Double, ByVal angleCubeX As Double, ByVal angleCubeY As Double, ByVal cubeName As String,
                           ByVal cubeAreaID As Integer, ByVal moveZ As Double, Optional rotateZLeftRight As Integer = 0
                     )
        If exportOBJ = True Then Exit Sub


        Dim curvaCubeXX As Entities.CompositeCurve
        Dim meshCubeXX As Entities.Mesh
        Dim lineCubeXX As New List(Of Line)
        Dim x0 As Double = 0
        Dim y0 As Double = 0
        Dim z0 As Double = 0

        lineCubeXX.Clear()
        ' The outline is traced at y = 0: a strip cubeSize wide and cubeSize/2 high, topped on the
        ' left by a cubeSize/2 square; with cubeSize 20 the corners run (0,0), (20,0), (20,10),
        ' (10,10), (10,20), (0,20).
        lineCubeXX.Add(New Line(x0, y0, z0, x0 + cubeSize, y0, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize, y0, z0, x0 + cubeSize, y0, z0 + cubeSize / 2))
        lineCubeXX.Add(New Line(x0 + cubeSize, y0, z0 + cubeSize / 2, x0 + cubeSize / 2, y0, z0 + cubeSize / 2))
        lineCubeXX.Add(New Line(x0 + cubeSize / 2, y0, z0 + cubeSize / 2, x0 + cubeSize / 2, y0, z0 + cubeSize))
        lineCubeXX.Add(New Line(x0 + cubeSize / 2, y0, z0 + cubeSize, x0, y0, z0 + cubeSize))
        lineCubeXX.Add(New Line(x0, y0, z0 + cubeSize, x0, y0, z0))

        curvaCubeXX = New Entities.CompositeCurve(lineCubeXX)
        ' The region is meshed with tolerance 0.25; the second argument is a fixed mesh nature
        ' cast from an integer.
        meshCubeXX = New Region(CType(curvaCubeXX, Entities.ICurve)).ConvertToMesh(0.25, CType(8, Mesh.natureType))

        ' Names containing "i_i" or "IDrawer" go to the viewport with code 10009; all others use
        ' 10003.
        If cubeName.Contains("i_i") Then
            addMeshToViewport(meshCubeXX, 10009)
        Else
            If cubeName.Contains("IDrawer") Then
                addMeshToViewport(meshCubeXX, 10009)
            Else
                addMeshToViewport(meshCubeXX, 10003)
            End If
        End If

        ' The stored index is that of the last entity in Model1, so nothing may be added to Model1
        ' between addMeshToViewport and this line.
        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        ' VB evaluates both operands of Or and And. The mesh is hidden when visibleTCCube is 0, or
        ' when drawRoom3D is 0 and this is not the cabinet recorded in drawCabParameterActive.
        If visibleTCCube = 0 Or (drawRoom3D = 0 And Not (drawCabParameterActive = cabParameterActive)) Then
            meshCubeXX.Visible = False
        End If
        ' The rotations run while the shape still sits at the local origin, in the order X, Z, Y;
        ' changing that order changes the result whenever more than one angle is set.
        meshCubeXX.Rotate(angleCubeX, New Vector3D(1, 0, 0))
        meshCubeXX.Rotate(angleCubeZ, New Vector3D(0, 0, 1))
        meshCubeXX.Rotate(angleCubeY, New Vector3D(0, 1, 0))
        ' The half turn about Y maps x to -x and z to -z, so with zero angles the shape spans x
        ' -cubeSize..0 and z -cubeSize..0. The +cubeSize in the translation then returns it to
        ' xStart1..xStart1+cubeSize, hanging below zStart1 - moveZ.
        meshCubeXX.Rotate(Math.PI, New Vector3D(0, 1, 0))
        If rotateZLeftRight = 1 Then
            meshCubeXX.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
        End If
        meshCubeXX.Translate(New Geometry.Vector3D(xStart1 + cubeSize, yStart1, zStart1 - 0 - moveZ))
        If cabParameterList.Count > 0 Then
            rotateMeshToWall(meshCubeXX)
        End If

        ' The tagged point is the centre of the mesh bounding box, read after translation and wall
        ' alignment, so it is in model coordinates.
        meshCubeXX.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 0, 0, 0, 0, cubeAreaID, meshCubeXX.BoxMin.X + meshCubeXX.BoxSize.X / 2, meshCubeXX.BoxMin.Y + meshCubeXX.BoxSize.Y / 2, meshCubeXX.BoxMin.Z + meshCubeXX.BoxSize.Z / 2)

    End Sub

    ''' <summary>
    ''' Draws a rectangular edge marker cubeSize wide and cubeSize1 high in the XZ plane. It uses
    ''' the same rotations and offsets as drawCubeTCFront but always the viewport code 10003.
    ''' </summary>
    Sub drawCubeTCFrontEdge(ByVal xStart1 As Double, ByVal yStart1 As Double, ByVal zStart1 As Double,
                           ByVal cubeSize As Double, ByVal cubeSize1 As Double,
                           ByVal angleCubeZ As Double, ByVal angleCubeX As Double, ByVal angleCubeY As Double, ByVal cubeName As String,
                           ByVal cubeAreaID As Integer, ByVal moveZ As Double, ByVal partTypeIN As Integer, ByVal idPartStr As String,
                            Optional rotateZLeftRight As Integer = 0
                     )
        If exportOBJ = True Then Exit Sub

        Dim curvaCubeXX As Entities.CompositeCurve
        Dim meshCubeXX As Entities.Mesh
        Dim lineCubeXX As New List(Of Line)
        Dim x0 As Double = 0
        Dim y0 As Double = 0
        Dim z0 As Double = 0
        ' A zero height would give a zero-area outline, so it becomes 1; cubeSize 600 with
        ' cubeSize1 0 gives a 600 by 1 strip.
        If cubeSize1 = 0 Then cubeSize1 = 1

        lineCubeXX.Clear()
        lineCubeXX.Add(New Line(x0, y0, z0, x0 + cubeSize, y0, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize, y0, z0, x0 + cubeSize, y0, z0 + cubeSize1))
        lineCubeXX.Add(New Line(x0 + cubeSize, y0, z0 + cubeSize1, x0, y0, z0 + cubeSize1))
        lineCubeXX.Add(New Line(x0, y0, z0 + cubeSize1, x0, y0, z0))

        curvaCubeXX = New Entities.CompositeCurve(lineCubeXX)
        meshCubeXX = New Region(CType(curvaCubeXX, Entities.ICurve)).ConvertToMesh(0.25, CType(8, Mesh.natureType))

        addMeshToViewport(meshCubeXX, 10003)


        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        If visibleTCCube = 0 Or (drawRoom3D = 0 And Not (drawCabParameterActive = cabParameterActive)) Then
            meshCubeXX.Visible = False
        End If
        meshCubeXX.Rotate(angleCubeX, New Vector3D(1, 0, 0))
        meshCubeXX.Rotate(angleCubeZ, New Vector3D(0, 0, 1))
        meshCubeXX.Rotate(angleCubeY, New Vector3D(0, 1, 0))
        meshCubeXX.Rotate(Math.PI, New Vector3D(0, 1, 0))
        If rotateZLeftRight = 1 Then
            meshCubeXX.Rotate(Math.PI / 2, New Vector3D(0, 0, 1))
        End If
        meshCubeXX.Translate(New Geometry.Vector3D(xStart1 + cubeSize, yStart1, zStart1 - 0 - moveZ))
        If cabParameterList.Count > 0 Then rotateMeshToWall(meshCubeXX)

        ' Unlike drawCubeTCFront, this tag carries partTypeIN and idPartStr in place of a centre
        ' point.
        meshCubeXX.EntityData = New partDetails(partTypeIN, 0, cubeName, 0, 0, 0, 0, 0, 0, 0, cubeAreaID, idPartStr)

    End Sub

    ''' <summary>
    ''' Draws a thin rectangle covering the gap between the points (xStart1,yStart1,zStart1) and
    ''' (xStart2,yStart2,zStart2), padded by leng on each side. Which plane it lies in depends on
    ''' which coordinate delta is zero.
    ''' </summary>
    Sub drawTCConnectionArea(ByVal xStart1 As Double, ByVal yStart1 As Double, ByVal zStart1 As Double, ByVal xStart2 As Double, ByVal yStart2 As Double, ByVal zStart2 As Double,
                           ByVal angleCubeZ As Double, ByVal angleCubeX As Double, ByVal angleCubeY As Double, ByVal cubeName As String,
                           ByVal cubeAreaID As Integer, ByVal moveZ As Double, ByVal widthConnArea As Double, ByVal lengthConnArea As Double, ByVal rotateY As Double
                           )
        ' creaza ariile de conectare intre dulapuri.
        If exportOBJ = True Or connAreaVisible = 0 Then Exit Sub
        If lengthConnArea < 0 Then Exit Sub

        Dim curvaCubeXX As Entities.CompositeCurve
        Dim meshCubeXX As Entities.Mesh
        Dim lineCubeXX As New List(Of Line)
        Dim x0 As Double = 0
        Dim y0 As Double = 0
        Dim z0 As Double = 0

        ' The deltas are rounded to two decimals, so tiny floating differences count as zero when
        ' the plane is chosen below.
        Dim lengthConnAreaX As Double = Math.Round(xStart2 - xStart1, 2)
        Dim lengthConnAreaY As Double = Math.Round(yStart2 - yStart1, 2)
        Dim lengthConnAreaZ As Double = Math.Round(zStart2 - zStart1, 2)
        ' This margin is added beyond each end of the area.
        Dim leng As Integer = 10
        Dim wallEdgePosition As Integer = 0

        ' A missing wall origin counts as edge position 0; otherwise the edgePosition text is read
        ' with Val, so non-numeric text also gives 0.
        If cabParameterList(cabParameterActive).cabWallOrigin Is Nothing Then
            wallEdgePosition = 0
        Else
            wallEdgePosition = CInt(Val(cabParameterList(cabParameterActive).cabWallOrigin.edgePosition))
        End If

        lineCubeXX.Clear()
        ' Horizontal XY case. Math.Abs(v)/v is the sign of v, so the origin moves 10 back against
        ' each direction and each length grows by 20 in its own direction.
        If lengthConnAreaZ = 0 And lengthConnAreaX <> 0 And lengthConnAreaY <> 0 Then
            x0 = x0 - Math.Abs(lengthConnAreaX) / lengthConnAreaX * leng
            y0 = y0 - Math.Abs(lengthConnAreaY) / lengthConnAreaY * leng

            ' The signed smaller delta is replaced by widthConnArea. Example: dx 600, dy 18 and
            ' width 18 take the Else branch, giving X 620, Y 38 and origin (-10,-10), so the
            ' rectangle runs from (-10,-10) to (610,28).
            If lengthConnAreaX < lengthConnAreaY Then
                lengthConnAreaX = lengthConnAreaX + (Math.Abs(lengthConnAreaX) / lengthConnAreaX * leng * 2)
                lengthConnAreaX = widthConnArea + (Math.Abs(lengthConnAreaX) / lengthConnAreaX * leng * 2)
                lengthConnAreaY = lengthConnAreaY + (Math.Abs(lengthConnAreaY) / lengthConnAreaY * leng * 2)
            Else
                lengthConnAreaX = lengthConnAreaX + (Math.Abs(lengthConnAreaX) / lengthConnAreaX * leng * 2)
                lengthConnAreaY = widthConnArea + (Math.Abs(lengthConnAreaY) / lengthConnAreaY * leng * 2)
            End If

            lineCubeXX.Add(New Line(x0, y0, z0, x0 + lengthConnAreaX, y0, z0))
            lineCubeXX.Add(New Line(x0 + lengthConnAreaX, y0, z0, x0 + lengthConnAreaX, y0 + lengthConnAreaY, z0))
            lineCubeXX.Add(New Line(x0 + lengthConnAreaX, y0 + lengthConnAreaY, z0, x0, y0 + lengthConnAreaY, z0))
            lineCubeXX.Add(New Line(x0, y0 + lengthConnAreaY, z0, x0, y0, z0))

        Else
            ' Vertical XZ case. The margin is a fixed -10 offset and +20 length whatever the
            ' direction, and widthConnArea is not used; dx 600 and dz 18 give a 620 by 38
            ' rectangle starting at (-10,0,-10).
            If lengthConnAreaY = 0 And lengthConnAreaZ <> 0 And lengthConnAreaX <> 0 Then
                ' jos panou lung pe X

                x0 = x0 - leng
                z0 = z0 - leng
                lengthConnAreaX = lengthConnAreaX + (leng * 2)
                lengthConnAreaZ = lengthConnAreaZ + (leng * 2)
                lineCubeXX.Add(New Line(x0, y0, z0, x0 + lengthConnAreaX, y0, z0))
                lineCubeXX.Add(New Line(x0 + lengthConnAreaX, y0, z0, x0 + lengthConnAreaX, y0, z0 + lengthConnAreaZ))
                lineCubeXX.Add(New Line(x0 + lengthConnAreaX, y0, z0 + lengthConnAreaZ, x0, y0, z0 + lengthConnAreaZ))
                lineCubeXX.Add(New Line(x0, y0, z0 + lengthConnAreaZ, x0, y0, z0))

            Else
                ' YZ case. When widthConnArea equals dy, both sides just grow by the margin;
                ' otherwise Z becomes widthConnArea plus the margin in the sign of dz.
                If lengthConnAreaX = 0 And lengthConnAreaY <> 0 And lengthConnAreaZ <> 0 Then
                    'panou pe Y
                    z0 = z0 - Math.Abs(lengthConnAreaZ) / lengthConnAreaZ * leng
                    y0 = y0 - Math.Abs(lengthConnAreaY) / lengthConnAreaY * leng

                    If widthConnArea = lengthConnAreaY Then ' General
                        lengthConnAreaZ = lengthConnAreaZ + (Math.Abs(lengthConnAreaZ) / lengthConnAreaZ * leng * 2)
                        lengthConnAreaY = widthConnArea + (Math.Abs(lengthConnAreaY) / lengthConnAreaY * leng * 2)

                    Else
                        lengthConnAreaZ = lengthConnAreaZ + (Math.Abs(lengthConnAreaZ) / lengthConnAreaZ * leng * 2)
                        lengthConnAreaZ = widthConnArea + (Math.Abs(lengthConnAreaZ) / lengthConnAreaZ * leng * 2)
                        lengthConnAreaY = lengthConnAreaY + (Math.Abs(lengthConnAreaY) / lengthConnAreaY * leng * 2)
                    End If

                    lineCubeXX.Add(New Line(x0, y0, z0, x0, y0 + lengthConnAreaY, z0))
                    lineCubeXX.Add(New Line(x0, y0 + lengthConnAreaY, z0, x0, y0 + lengthConnAreaY, z0 + lengthConnAreaZ))
                    lineCubeXX.Add(New Line(x0, y0 + lengthConnAreaY, z0 + lengthConnAreaZ, x0, y0, z0 + lengthConnAreaZ))
                    lineCubeXX.Add(New Line(x0, y0, z0 + lengthConnAreaZ, x0, y0, z0))
                Else
                    ' Any other combination of deltas draws nothing: two or three zero deltas, or
                    ' all three nonzero.
                    Exit Sub
                End If
            End If
        End If
        ' If building the region or the mesh fails, the call ends before anything reaches the
        ' viewport or cabIDsTCcube.
        Try
            curvaCubeXX = New Entities.CompositeCurve(lineCubeXX)
            meshCubeXX = New Region(CType(curvaCubeXX, Entities.ICurve)).ConvertToMesh(0.25, CType(8, Mesh.natureType))
        Catch ex As Exception

            Exit Sub
        End Try

        addMeshToViewport(meshCubeXX, 10004)


        cabIDsTCcube.Add(Model1.Entities.Count - 1)

        meshCubeXX.Rotate(angleCubeX, New Vector3D(1, 0, 0))
        meshCubeXX.Rotate(angleCubeZ, New Vector3D(0, 0, 1))

        ' rotateY takes priority: angleCubeY is applied only when rotateY is exactly 0.
        If rotateY > 0 Then
            ' A positive tilt turns about a Y-parallel axis through local x = xStart2 - xStart1,
            ' the far end of the area, rather than through the origin.
            meshCubeXX.Rotate(rotateY, New Point3D(xStart2 - xStart1, 0, 0), New Point3D(xStart2 - xStart1, 1, 0))
            ' For a flat area, the height change of the far end is compensated through moveZ. With
            ' rotateY 0.1 and a run of 600, sin is about 0.0998, so moveZ drops by about 59.9 and
            ' the translated z rises by the same amount.
            If lengthConnAreaZ = 0 Then
                moveZ = moveZ - Math.Sin(rotateY) * (xStart2 - xStart1)
            Else
                ' This removes the two margins added earlier, then lowers zStart1 by the extra
                ' length a tilted side of that height spans; a height of 18 with rotateY 0.1 gives
                ' about 0.09.
                lengthConnAreaZ = lengthConnAreaZ - leng - leng
                zStart1 = zStart1 - ((lengthConnAreaZ / Math.Cos(rotateY)) - lengthConnAreaZ)
            End If

        Else
            If rotateY < 0 Then
                ' A negative tilt turns about the Y axis through the local origin, the near end of
                ' the area.
                meshCubeXX.Rotate(rotateY, New Vector3D(0, 1, 0))
                If lengthConnAreaZ = 0 Then
                    moveZ = moveZ - Math.Sin(rotateY) * (xStart2 - xStart1)
                Else
                    lengthConnAreaZ = lengthConnAreaZ - leng - leng
                    zStart1 = zStart1 - ((lengthConnAreaZ / Math.Cos(rotateY)) - lengthConnAreaZ)
                End If
            Else
                If angleCubeY > 0 Then
                    meshCubeXX.Rotate(angleCubeY, New Vector3D(0, 1, 0))
                Else
                    If angleCubeY < 0 Then
                        meshCubeXX.Rotate(angleCubeY, New Vector3D(0, 1, 0))
                    End If
                End If
            End If
        End If

        ' zStart1 may have been lowered by the tilt correction above, and the tag below stores
        ' that adjusted value.
        meshCubeXX.Translate(New Geometry.Vector3D(xStart1, yStart1, zStart1 - moveZ))
        ' Edge positions of 100 and above always go through rotateObjectInModel1. Below 100, wall
        ' alignment happens only when the cabinet has a nonzero position angle; otherwise the mesh
        ' stays where it was translated.
        If cabParameterList(cabParameterActive).cabPosAngle <> 0 And wallEdgePosition < 100 Then
            rotateMeshToWall(meshCubeXX)
        ElseIf wallEdgePosition >= 100 Then
            rotateObjectInModel1(1, meshCubeXX)
        End If

        ' Here the hide test runs after all the transforms; the mesh is in the viewport either
        ' way.
        If visibleTCCube = 0 Or (drawRoom3D = 0 And Not (drawCabParameterActive = cabParameterActive)) Then
            meshCubeXX.Visible = False
        End If

        meshCubeXX.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 0, 0, 0, 0, cubeAreaID, xStart1, yStart1, zStart1)

    End Sub

    ''' <summary>
    ''' Draws a plus-shaped marker in the XY plane for the active cabinet, shifted for its end
    ''' panels.
    ''' </summary>
    Sub drawCubeTCCabinet(ByVal xStart1 As Double, ByVal yStart1 As Double, ByVal zStart1 As Double,
                         ByVal cubeSize As Double,
                         ByVal angleCubeZ As Double, ByVal angleCubeX As Double, ByVal angleCubeY As Double, ByVal cubeName As String,
                         ByVal moveZ As Double)
        If exportOBJ = True Then Exit Sub

        Dim curvaCubeXX As Entities.CompositeCurve
        Dim meshCubeXX As Entities.Mesh
        Dim lineCubeXX As New List(Of Line)
        Dim x0 As Double = 0
        Dim y0 As Double = 0
        Dim z0 As Double = 0

        lineCubeXX.Clear()
        ' The outline is five cubeSize/2 squares arranged as a plus. The centre square spans
        ' 0..cubeSize/2 in x and y, and the arms reach x = -cubeSize/2 and cubeSize and y =
        ' -cubeSize/2 and cubeSize.
        lineCubeXX.Add(New Line(x0 + cubeSize, y0, z0, x0 + cubeSize, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize, y0 + cubeSize / 2, z0, x0 + cubeSize / 2, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize / 2, y0 + cubeSize / 2, z0, x0 + cubeSize / 2, y0 + cubeSize, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize / 2, y0 + cubeSize, z0, x0, y0 + cubeSize, z0))
        lineCubeXX.Add(New Line(x0, y0 + cubeSize, z0, x0, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0, y0 + cubeSize / 2, z0, x0 - cubeSize / 2, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 - cubeSize / 2, y0 + cubeSize / 2, z0, x0 - cubeSize / 2, y0, z0))
        lineCubeXX.Add(New Line(x0 - cubeSize / 2, y0, z0, x0, y0, z0))
        lineCubeXX.Add(New Line(x0, y0, z0, x0, y0 - cubeSize / 2, z0)) 'sus
        lineCubeXX.Add(New Line(x0, y0 - cubeSize / 2, z0, x0 + cubeSize / 2, y0 - cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize / 2, y0 - cubeSize / 2, z0, x0 + cubeSize / 2, y0, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize / 2, y0, z0, x0 + cubeSize, y0, z0)) 'jos

        curvaCubeXX = New Entities.CompositeCurve(lineCubeXX)
        meshCubeXX = New Region(CType(curvaCubeXX, Entities.ICurve)).ConvertToMesh(0.25, CType(8, Mesh.natureType))

        addMeshToViewport(meshCubeXX, 10005)

        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        If visibleTCCube = 0 Or (drawRoom3D = 0 And Not (drawCabParameterActive = cabParameterActive)) Then
            meshCubeXX.Visible = False
        End If
        ' End-panel codes of the active cabinet are compared as stored; when both the left and
        ' right tests match, both shifts are added to yStart1.
        If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
            xStart1 = xStart1 + cabParameterList(cabParameterActive).cabEndLeftDepthprop
        End If
        If cabParameterList(cabParameterActive).cabEndLeftprop = 6 Then
            ' Example: cabEndLeftLengthprop 700 with cabDepth 600 moves yStart1 by -100.
            yStart1 = yStart1 - cabParameterList(cabParameterActive).cabEndLeftLengthprop + cabDepth
            ' With a zero length, this adds a further -cabWidth + cabDepth on top of the shift
            ' above, so the total shift is 2*cabDepth - cabWidth.
            If cabParameterList(cabParameterActive).cabEndLeftLengthprop = 0 Then
                yStart1 = yStart1 - cabWidth + cabDepth
            End If
        End If
        If cabParameterList(cabParameterActive).cabEndRightprop = 6 Then
            yStart1 = yStart1 - cabParameterList(cabParameterActive).cabEndRightLengthprop + cabDepth
            If cabParameterList(cabParameterActive).cabEndRightLengthprop = 0 Then
                yStart1 = yStart1 - cabWidth + cabDepth
            End If
        End If
        ' The marker is offset by +cubeSize in x and -cubeSize in y from the adjusted start point.
        meshCubeXX.Translate(New Geometry.Vector3D(xStart1 + cubeSize, yStart1 - cubeSize, zStart1 - moveZ))
        If cabParameterList.Count > 0 Then rotateMeshToWall(meshCubeXX)
        ' The area ID is -1, and the tag stores the start point after the end-panel shifts but
        ' before the cubeSize offsets.
        meshCubeXX.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 0, 0, 0, 0, -1, xStart1, yStart1, zStart1)

    End Sub

    ''' <summary>
    ''' Draws a flat and an upright copy of one rectangle at a middle point; both share the same
    ''' placement and tag.
    ''' </summary>
    Sub drawCubeTCmidways(ByVal xStart1 As Double, ByVal yStart1 As Double, ByVal zStart1 As Double,
                         ByVal cubeSize As Double,
                         ByVal angleCubeZ As Double, ByVal angleCubeX As Double, ByVal angleCubeY As Double, ByVal cubeName As String)
        If exportOBJ = True Then Exit Sub

        Dim curvaCubeXX As Entities.CompositeCurve
        Dim meshCubeXX As Entities.Mesh
        Dim lineCubeXX As New List(Of Line)
        Dim x0 As Double = 0
        Dim y0 As Double = 0
        Dim z0 As Double = 0

        lineCubeXX.Clear()
        ' The rectangle is 2*cubeSize wide and cubeSize/2 deep, centred on local x = 0 and lying
        ' on y >= 0.
        lineCubeXX.Add(New Line(x0 - cubeSize, y0, z0, x0 + cubeSize, y0, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize, y0, z0, x0 + cubeSize, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize, y0 + cubeSize / 2, z0, x0 - cubeSize, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 - cubeSize, y0 + cubeSize / 2, z0, x0 - cubeSize, y0, z0))
        curvaCubeXX = New Entities.CompositeCurve(lineCubeXX)

        ' The region is kept in a variable so it can be rotated to build the second copy.
        Dim curveCubeRegion As New Region(CType(curvaCubeXX, Entities.ICurve))
        meshCubeXX = curveCubeRegion.ConvertToMesh(0.25, CType(5, Mesh.natureType))

        addMeshToViewport(meshCubeXX, 10006)
        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        If visibleTCCube = 0 Or (drawRoom3D = 0 And Not (drawCabParameterActive = cabParameterActive)) Then
            meshCubeXX.Visible = False
        End If
        ' The order here is Z, X, Y, unlike the front markers, and no moveZ is applied.
        meshCubeXX.Rotate(angleCubeZ, New Vector3D(0, 0, 1))
        meshCubeXX.Rotate(angleCubeX, New Vector3D(1, 0, 0))
        meshCubeXX.Rotate(angleCubeY, New Vector3D(0, 1, 0))
        meshCubeXX.Translate(New Geometry.Vector3D(xStart1, yStart1, zStart1))
        If cabParameterList.Count > 0 Then rotateMeshToWall(meshCubeXX)

        meshCubeXX.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 0, 0, 0, 0, -1, xStart1, yStart1, zStart1)


        ' A quarter turn of the region itself about X lifts the outline into the XZ plane, turning
        ' y 0..cubeSize/2 into z 0..cubeSize/2. The second mesh therefore stands upright on the
        ' same bottom edge as the first.
        curveCubeRegion.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        meshCubeXX = curveCubeRegion.ConvertToMesh(0.25, CType(5, Mesh.natureType))
        addMeshToViewport(meshCubeXX, 10006)
        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        If visibleTCCube = 0 Or (drawRoom3D = 0 And Not (drawCabParameterActive = cabParameterActive)) Then
            meshCubeXX.Visible = False
        End If
        meshCubeXX.Rotate(angleCubeZ, New Vector3D(0, 0, 1))
        meshCubeXX.Rotate(angleCubeX, New Vector3D(1, 0, 0))
        meshCubeXX.Rotate(angleCubeY, New Vector3D(0, 1, 0))
        meshCubeXX.Translate(New Geometry.Vector3D(xStart1, yStart1, zStart1))
        If cabParameterList.Count > 0 Then rotateMeshToWall(meshCubeXX)

        meshCubeXX.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 0, 0, 0, 0, -1, xStart1, yStart1, zStart1)


    End Sub
    ''' <summary>
    ''' Draws two copies of a seven-segment outline 2*cubeSize wide and up to cubeSize deep, one
    ''' flat and one upright, placed and tagged like the drawCubeTCmidways markers.
    ''' </summary>
    Sub drawCubeTCMiddleSides(ByVal xStart1 As Double, ByVal yStart1 As Double, ByVal zStart1 As Double,
                         ByVal cubeSize As Double,
                         ByVal angleCubeZ As Double, ByVal angleCubeX As Double, ByVal angleCubeY As Double, ByVal cubeName As String)
        If exportOBJ = True Then Exit Sub

        Dim curvaCubeXX As Entities.CompositeCurve
        Dim meshCubeXX As Entities.Mesh
        Dim lineCubeXX As New List(Of Line)
        Dim x0 As Double = 0
        Dim y0 As Double = 0
        Dim z0 As Double = 0

        lineCubeXX.Clear()
        lineCubeXX.Add(New Line(x0 - cubeSize, y0, z0, x0 + cubeSize, y0, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize, y0, z0, x0 + cubeSize, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize, y0 + cubeSize / 2, z0, x0 + cubeSize / 2, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 + cubeSize / 2, y0 + cubeSize / 2, z0, x0 - cubeSize / 2, y0 + cubeSize, z0))
        lineCubeXX.Add(New Line(x0 - cubeSize / 2, y0 + cubeSize, z0, x0 - cubeSize / 2, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 - cubeSize / 2, y0 + cubeSize / 2, z0, x0 - cubeSize, y0 + cubeSize / 2, z0))
        lineCubeXX.Add(New Line(x0 - cubeSize, y0 + cubeSize / 2, z0, x0 - cubeSize, y0, z0))

        curvaCubeXX = New Entities.CompositeCurve(lineCubeXX)

        Dim curveCubeRegion As New Region(CType(curvaCubeXX, Entities.ICurve))
        meshCubeXX = curveCubeRegion.ConvertToMesh(0.25, CType(5, Mesh.natureType))
        addMeshToViewport(meshCubeXX, 10007)
        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        If visibleTCCube = 0 Or (drawRoom3D = 0 And Not (drawCabParameterActive = cabParameterActive)) Then
            meshCubeXX.Visible = False
        End If
        meshCubeXX.Rotate(angleCubeZ, New Vector3D(0, 0, 1))
        meshCubeXX.Rotate(angleCubeX, New Vector3D(1, 0, 0))
        meshCubeXX.Rotate(angleCubeY, New Vector3D(0, 1, 0))
        meshCubeXX.Translate(New Geometry.Vector3D(xStart1, yStart1, zStart1))
        If cabParameterList.Count > 0 Then rotateMeshToWall(meshCubeXX)
        meshCubeXX.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 0, 0, 0, 0, -1, xStart1, yStart1, zStart1)

        ' The same quarter turn of the region about X as in drawCubeTCmidways gives the upright
        ' copy.
        curveCubeRegion.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
        meshCubeXX = curveCubeRegion.ConvertToMesh(0.25, CType(5, Mesh.natureType))
        addMeshToViewport(meshCubeXX, 10007)
        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        If visibleTCCube = 0 Or (drawRoom3D = 0 And Not (drawCabParameterActive = cabParameterActive)) Then
            meshCubeXX.Visible = False
        End If
        meshCubeXX.Rotate(angleCubeZ, New Vector3D(0, 0, 1))
        meshCubeXX.Rotate(angleCubeX, New Vector3D(1, 0, 0))
        meshCubeXX.Rotate(angleCubeY, New Vector3D(0, 1, 0))
        meshCubeXX.Translate(New Geometry.Vector3D(xStart1, yStart1, zStart1))
        If cabParameterList.Count > 0 Then rotateMeshToWall(meshCubeXX)
        meshCubeXX.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 0, 0, 0, 0, -1, xStart1, yStart1, zStart1)

    End Sub


#End Region


End Class
