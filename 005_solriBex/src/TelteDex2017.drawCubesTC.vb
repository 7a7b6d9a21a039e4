Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Places every handle marker for one cabinet box given its two opposite corners. These are
    ''' eight outer corners, extra corners where an end setting equals 5, eight edge-midpoint
    ''' markers via drawCubeTCmidways, and extra top corners wherever neighbouring top-level areas
    ''' step in height by more than 200. Only positions, rotations and names are worked out here;
    ''' drawCubeTCcorner builds the meshes and uses the name to pick the layer.
    ''' </summary>
    Sub drawCubesTC(ByVal xStart As Double, ByVal yStart As Double, ByVal zStart As Double, ByVal xEnde As Double, ByVal yEnde As Double, ByVal zEnde As Double)

        ' While exporting OBJ or when startBox is set nothing is built, so the id lists gain no
        ' entries.
        If exportOBJ = True Or startBox = True Then Exit Sub

        ' During mouse movement markers are only rebuilt if the cabinet is being moved in XY; any
        ' other drag leaves the scene as it is.
        If movingMouse = True And moveCabinetXY = False Then Exit Sub

        ' Base marker size; drawCubeTCcorner may double it during an XY move.
        Dim lBottom As Double = cubeTCSize
        Dim l As Double = xEnde - xStart
        Dim h As Double = zEnde - zStart

        ' aesthetic difference in height to scale TC elements
        Dim heightHelpStart As Double = 0
        Dim heightHelpEnd As Double = 0
        ' Top-level areas (idLevelprop 1, idCI 0) of the active cabinet supply height offsets. The
        ' first one raises the left (xStart) top corners and the last one the right (xEnde) ones.
        ' For example, first zDiffTop 100 and last 0 put OLH/OLV at zEnde + 100 and ORH/ORV at
        ' zEnde. With no such areas both offsets stay 0.
        Dim cabAreaListDiff As List(Of cabArea) = cabParameterList(cabParameterActive).cabAreaList.Where(Function(a) a.idLevelprop = 1 And a.idCI = 0).ToList
        If cabAreaListDiff.Count > 0 Then
            heightHelpStart = cabAreaListDiff.First.cabAreaParameters.zDiffTop
            heightHelpEnd = cabAreaListDiff.Last.cabAreaParameters.zDiffTop
        End If


        ' angleCubeZ turns the L-shaped marker so its arms point into the box. At (xEnde, yStart)
        ' a quarter turn maps the arm along +x onto +y and the one along +y onto -x. These four
        ' base names are matched exactly in drawCubeTCcorner's attachment checks.
        drawCubeTCcorner(xStart, yStart, zStart, lBottom, 0, 0, "cubeULV")
        drawCubeTCcorner(xEnde, yStart, zStart, lBottom, pi / 2, 0, "cubeURV")
        drawCubeTCcorner(xEnde, yEnde, zStart, lBottom, pi, 0, "cubeURH")
        drawCubeTCcorner(xStart, yEnde, zStart, lBottom, -pi / 2, 0, "cubeULH")

        ' When cabEndRightprop is 5, two more bottom corners are set back from yEnde by
        ' cabEndRightLengthprop + 2; for example, yEnde 600 and length 300 give y = 298. Their
        ' suffixed names never match the attachment checks, so they always stay on layer 10001.
        If cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
            drawCubeTCcorner(xEnde - cabParameterList(cabParameterActive).cabEndRightDepthprop - 2, yEnde - cabParameterList(cabParameterActive).cabEndRightLengthprop - 2, zStart, lBottom, 0, 0, "cubeURVCR")
            drawCubeTCcorner(xEnde, yEnde - cabParameterList(cabParameterActive).cabEndRightLengthprop - 2, zStart, lBottom, pi / 2, 0, "cubeURHCR")

        End If
        ' Left-end counterpart; here x moves inward by cabEndLeftDepthprop without the extra 2.
        If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
            drawCubeTCcorner(xStart + cabParameterList(cabParameterActive).cabEndLeftDepthprop, yEnde - cabParameterList(cabParameterActive).cabEndLeftLengthprop - 2, zStart, lBottom, pi / 2, 0, "cubeULVCL")
            drawCubeTCcorner(xStart, yEnde - cabParameterList(cabParameterActive).cabEndLeftLengthprop - 2, zStart, lBottom, 0, 0, "cubeULHCL")
        End If

        ' angleCubeX = pi negates y and z, so after the Z turn the arms point into the box and
        ' downward from the top edge. Left corners use heightHelpStart, right ones heightHelpEnd.
        drawCubeTCcorner(xStart, yEnde, zEnde + heightHelpStart, lBottom, 0, pi, "cubeOLH")
        drawCubeTCcorner(xEnde, yEnde, zEnde + heightHelpEnd, lBottom, pi / 2, pi, "cubeORH")
        drawCubeTCcorner(xEnde, yStart, zEnde + heightHelpEnd, lBottom, pi, pi, "cubeORV")
        drawCubeTCcorner(xStart, yStart, zEnde + heightHelpStart, lBottom, -pi / 2, pi, "cubeOLV")

        If cabParameterList(cabParameterActive).cabEndRightprop = 5 Then
            drawCubeTCcorner(xEnde - cabParameterList(cabParameterActive).cabEndRightDepthprop - 2, yEnde - cabParameterList(cabParameterActive).cabEndRightLengthprop - 2, zEnde + heightHelpEnd, lBottom, -pi / 2, pi, "cubeORVCR")
            drawCubeTCcorner(xEnde, yEnde - cabParameterList(cabParameterActive).cabEndRightLengthprop - 2, zEnde + heightHelpEnd, lBottom, pi, pi, "cubeORHCR")
        End If
        If cabParameterList(cabParameterActive).cabEndLeftprop = 5 Then
            drawCubeTCcorner(xStart + cabParameterList(cabParameterActive).cabEndLeftDepthprop, yEnde - cabParameterList(cabParameterActive).cabEndLeftLengthprop - 2, zEnde + heightHelpStart, lBottom, pi, pi, "cubeOLHCL")
            drawCubeTCcorner(xStart, yEnde - cabParameterList(cabParameterActive).cabEndLeftLengthprop - 2, zEnde + heightHelpStart, lBottom, -pi / 2, pi, "cubeOLVCL")

        End If
        ' Midpoints of the four x-edges at xStart + l/2; for example, xStart 0 and xEnde 600 give
        ' x = 300. The top ones sit at zEnde without the area height offsets.
        drawCubeTCmidways(xStart + l / 2, yStart, zStart, lBottom, 0, 0, 0, "cubeUMV")
        drawCubeTCmidways(xStart + l / 2, yEnde, zStart, lBottom, pi, 0, 0, "cubeUMH")
        drawCubeTCmidways(xStart + l / 2, yStart, zEnde, lBottom, 0, 0, pi, "cubeOMV")
        drawCubeTCmidways(xStart + l / 2, yEnde, zEnde, lBottom, pi, 0, pi, "cubeOMH")

        ' Midpoints of the four vertical edges at zStart + h/2, turned a quarter about their own
        ' axis so they face the edge.
        drawCubeTCmidways(xStart, yStart, zStart + h / 2, lBottom, 0, 0, pi / 2, "cubeMLV")
        drawCubeTCmidways(xStart, yEnde, zStart + h / 2, lBottom, pi, 0, pi / 2, "cubeMLH")
        drawCubeTCmidways(xEnde, yStart, zStart + h / 2, lBottom, 0, 0, -pi / 2, "cubeMRV")
        drawCubeTCmidways(xEnde, yEnde, zStart + h / 2, lBottom, pi, 0, -pi / 2, "cubeMRH")

        ' additional tc treatment if heights are different
        If cabAreaListDiff.Count > 0 Then
            ' Each step between neighbouring areas gets top corners at zStart + cabParaHeightprop
            ' + the higher area's zDiffTop + 1, named with that area's areaIDString. Example:
            ' zDiffTop 0 then 300 means that at i = 1, 300 > 0 + 200, so left-style corners go to
            ' the lower area's right edge (posX + width - 1). A step of 150 adds nothing.
            For i = 0 To cabAreaListDiff.Count - 1
                ' AndAlso keeps the i + 1 lookup from running on the last index, where it would be
                ' out of range. The marker sits 1 unit inside the lower right neighbour's start
                ' and 1 unit in front of the higher area's posY.
                If i <> (cabAreaListDiff.Count - 1) AndAlso cabAreaListDiff(i).cabAreaParameters.zDiffTop > cabAreaListDiff(i + 1).cabAreaParameters.zDiffTop + 200 Then
                    drawCubeTCcorner(cabAreaListDiff(i + 1).posXprop + 1, cabAreaListDiff(i).posYprop - 1, zStart + cabParameterList(cabParameterActive).cabParaHeightprop + cabAreaListDiff(i).cabAreaParameters.zDiffTop + 1, lBottom, pi, pi, "cubeORV" & cabAreaListDiff(i).cabAreaParameters.areaIDString)
                    drawCubeTCcorner(cabAreaListDiff(i + 1).posXprop + 1, yEnde, zStart + cabParameterList(cabParameterActive).cabParaHeightprop + cabAreaListDiff(i).cabAreaParameters.zDiffTop + 1, lBottom, pi / 2, pi, "cubeORH" & cabAreaListDiff(i).cabAreaParameters.areaIDString)
                End If
                ' Mirror case: i <> 0 guards the i - 1 access, and the corner sits 1 unit inside
                ' the lower left neighbour's right edge.
                If i <> 0 AndAlso cabAreaListDiff(i).cabAreaParameters.zDiffTop > cabAreaListDiff(i - 1).cabAreaParameters.zDiffTop + 200 Then
                    drawCubeTCcorner(cabAreaListDiff(i - 1).posXprop + cabAreaListDiff(i - 1).widthprop - 1, cabAreaListDiff(i).posYprop - 1, zStart + cabParameterList(cabParameterActive).cabParaHeightprop + cabAreaListDiff(i).cabAreaParameters.zDiffTop + 1, lBottom, -pi / 2, pi, "cubeOLV" & cabAreaListDiff(i).cabAreaParameters.areaIDString)
                    drawCubeTCcorner(cabAreaListDiff(i - 1).posXprop + cabAreaListDiff(i - 1).widthprop - 1, yEnde, zStart + cabParameterList(cabParameterActive).cabParaHeightprop + cabAreaListDiff(i).cabAreaParameters.zDiffTop + 1, lBottom, 0, pi, "cubeOLH" & cabAreaListDiff(i).cabAreaParameters.areaIDString)

                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Builds one corner marker from three L-shaped flat meshes at right angles, all carrying
    ''' cubeName, so picking any of them identifies the corner. Each mesh is turned about Z then X,
    ''' moved to (xStart1, yStart1, zStart1), passed through rotateMeshToWall, and its model index
    ''' recorded in cabIDsTCcube.
    ''' </summary>
    Sub drawCubeTCcorner(ByVal xStart1 As Double, ByVal yStart1 As Double, ByVal zStart1 As Double, ByVal cubeSize As Double, _
                         ByVal angleCubeZ As Double, ByVal angleCubeX As Double, ByVal cubeName As String)

        ' Own guard, so calls that bypass drawCubesTC also add nothing during OBJ export.
        If exportOBJ = True Then Exit Sub

        Dim composite1 As CompositeCurve
        Dim comp1 As New List(Of Line)
        Dim cm As Mesh
        Dim region1 As Region

        Dim xStart As Double = 0
        Dim yStart As Double = 0
        Dim zStart As Double = 0

        ' Default layer 10001; it becomes 10012 below when this corner touches a snap attachment.
        Dim helpLayer As Integer = 10001

        Dim helpNummer As Integer = cabActiveLast
        Dim nummer As Integer = cabParameterActive

        ' Left corners map to snap codes ULV 1, ULH 2, OLH 3, OLV 4. The layer changes if the
        ' active cabinet's cabIDAttachedToSnapLeft holds an id >= 0 in element 0 with that code in
        ' element 1. It also changes if a later cabinet's cabIDAttachedToSnapRight points back at
        ' the active index with the same code.
        If cubeName = "cubeOLV" Then
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 4 Then
                helpLayer = 10012
            End If
            ' Only cabinets after the active one, up to maxCab, are scanned; the guard skips the
            ' loop when the active cabinet is the last.
            If cabParameterActive < maxCab Then
                For iEk = cabParameterActive + 1 To maxCab
                    If cabParameterList(iEk).cabIDAttachedToSnapRight(0) = cabParameterActive And cabParameterList(iEk).cabIDAttachedToSnapRight(1) = 4 Then
                        helpLayer = 10012
                    End If
                Next
            End If
        ElseIf cubeName = "cubeOLH" Then
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 3 Then
                helpLayer = 10012
            End If
            If cabParameterActive < maxCab Then
                For iEk = cabParameterActive + 1 To maxCab
                    If cabParameterList(iEk).cabIDAttachedToSnapRight(0) = cabParameterActive And cabParameterList(iEk).cabIDAttachedToSnapRight(1) = 3 Then
                        helpLayer = 10012
                    End If
                Next
            End If
        ElseIf cubeName = "cubeULH" Then
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 2 Then
                helpLayer = 10012
            End If
            If cabParameterActive < maxCab Then
                For iEk = cabParameterActive + 1 To maxCab
                    If cabParameterList(iEk).cabIDAttachedToSnapRight(0) = cabParameterActive And cabParameterList(iEk).cabIDAttachedToSnapRight(1) = 2 Then
                        helpLayer = 10012
                    End If
                Next
            End If
        ElseIf cubeName = "cubeULV" Then
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 1 Then
                helpLayer = 10012
            End If
            If cabParameterActive < maxCab Then
                For iEk = cabParameterActive + 1 To maxCab
                    If cabParameterList(iEk).cabIDAttachedToSnapRight(0) = cabParameterActive And cabParameterList(iEk).cabIDAttachedToSnapRight(1) = 1 Then
                        helpLayer = 10012
                    End If
                Next
            End If
        ElseIf cubeName = "cubeORV" Then
            ' Right corners use the same codes with the sides swapped: the own SnapRight and other
            ' cabinets' SnapLeft.
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(1) = 4 Then
                helpLayer = 10012
            End If
            If cabParameterActive < maxCab Then
                For iEk = cabParameterActive + 1 To maxCab
                    If cabParameterList(iEk).cabIDAttachedToSnapLeft(0) = cabParameterActive And cabParameterList(iEk).cabIDAttachedToSnapLeft(1) = 4 Then
                        helpLayer = 10012
                    End If
                Next
            End If
        ElseIf cubeName = "cubeORH" Then
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(1) = 3 Then
                helpLayer = 10012
            End If
            If cabParameterActive < maxCab Then
                For iEk = cabParameterActive + 1 To maxCab
                    If cabParameterList(iEk).cabIDAttachedToSnapLeft(0) = cabParameterActive And cabParameterList(iEk).cabIDAttachedToSnapLeft(1) = 3 Then
                        helpLayer = 10012
                    End If
                Next
            End If
        ElseIf cubeName = "cubeURH" Then
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(1) = 2 Then
                helpLayer = 10012
            End If
            If cabParameterActive < maxCab Then
                For iEk = cabParameterActive + 1 To maxCab
                    If cabParameterList(iEk).cabIDAttachedToSnapLeft(0) = cabParameterActive And cabParameterList(iEk).cabIDAttachedToSnapLeft(1) = 2 Then
                        helpLayer = 10012
                    End If
                Next
            End If
        ElseIf cubeName = "cubeURV" Then
            If cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(0) >= 0 And cabParameterList(cabParameterActive).cabIDAttachedToSnapRight(1) = 1 Then
                helpLayer = 10012
            End If
            If cabParameterActive < maxCab Then
                For iEk = cabParameterActive + 1 To maxCab
                    If cabParameterList(iEk).cabIDAttachedToSnapLeft(0) = cabParameterActive And cabParameterList(iEk).cabIDAttachedToSnapLeft(1) = 1 Then
                        helpLayer = 10012
                    End If
                Next
            End If
        End If

        ' While the cabinet is moved in XY and moveCabinet is greater than the active index, the
        ' marker is drawn at double size, for example 40 becomes 80.
        If moveCabinetXY = True And moveCabinet > cabParameterActive Then cubeSize *= 2

        ' Local outline at the origin: (0,0), (s,0), (s,s/2), (s/2,s/2), (s/2,s), (0,s). This is
        ' an s-by-s square with the quarter opposite the origin cut away, so both arms are s/2
        ' wide and meet at the origin.
        comp1.Clear()
        comp1.Add(New Line(xStart, yStart, zStart, xStart + cubeSize, yStart, zStart))
        comp1.Add(New Line(xStart + cubeSize, yStart, zStart, xStart + cubeSize, yStart + cubeSize / 2, zStart))
        comp1.Add(New Line(xStart + cubeSize, yStart + cubeSize / 2, zStart, xStart + cubeSize / 2, yStart + cubeSize / 2, zStart))
        comp1.Add(New Line(xStart + cubeSize / 2, yStart + cubeSize / 2, zStart, xStart + cubeSize / 2, yStart + cubeSize, zStart))
        comp1.Add(New Line(xStart + cubeSize / 2, yStart + cubeSize, zStart, xStart, yStart + cubeSize, zStart))
        comp1.Add(New Line(xStart, yStart + cubeSize, zStart, xStart, yStart, zStart))
        ' Create composite curve.
        composite1 = New CompositeCurve(comp1)
        ' Create region.
        region1 = New Region(composite1)
        ' Convert region to mesh for display purposes.
        cm = region1.ConvertToMesh(0.25, Mesh.natureType.RoughShaded)
        addMeshToViewport(cm, helpLayer)
        ' Count - 1 is the new mesh's index as long as addMeshToViewport appends it last; the list
        ' is the only way back to these markers later.
        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        ' Hidden meshes are still added and recorded. They are hidden when visibleTCCube is off,
        ' or when drawRoom3D is 0 and this cabinet isn't drawCabParameterActive.
        If visibleTCCube = False Or (drawRoom3D = 0 And drawCabParameterActive <> cabParameterActive) Then cm.Visible = False
        ' The Z turn comes before the X flip, and both act about the origin before the
        ' translation, so the L's corner lands exactly on the target point.
        cm.Rotate(angleCubeZ, New vector3D(0, 0, 1))
        cm.Rotate(angleCubeX, New vector3D(1, 0, 0))
        cm.Translate(New vector3D(xStart1, yStart1, zStart1))
        If cabParameterList.Count > 0 Then rotateMeshToWall(cm)
        ' Stores cubeName, copy index 1 (2 and 3 for the later copies), area id -1 and the target
        ' point.
        cm.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 1, 0, 0, 0, -1, xStart1, yStart1, zStart1)
        ' Region rotations accumulate: this quarter turn about X stands the L up in the XZ plane.
        ' The later quarter turn about Z is applied on top of it, giving the third orientation.
        region1.Rotate(pi / 2, New vector3D(1, 0, 0))
        cm = region1.ConvertToMesh(0.25, Mesh.natureType.Shaded)
        addMeshToViewport(cm, helpLayer)
        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        If visibleTCCube = False Or (drawRoom3D = 0 And drawCabParameterActive <> cabParameterActive) Then cm.Visible = False
        cm.Rotate(angleCubeZ, New vector3D(0, 0, 1))
        cm.Rotate(angleCubeX, New vector3D(1, 0, 0))

        cm.Translate(New vector3D(xStart1, yStart1, zStart1))
        If cabParameterList.Count > 0 Then rotateMeshToWall(cm)

        cm.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 2, 0, 0, 0, -1, xStart1, yStart1, zStart1)
        region1.Rotate(pi / 2, New vector3D(0, 0, 1))
        cm = region1.ConvertToMesh(0.25, Mesh.natureType.Shaded)
        addMeshToViewport(cm, helpLayer)
        cabIDsTCcube.Add(Model1.Entities.Count - 1)
        If visibleTCCube = False Or (drawRoom3D = 0 And drawCabParameterActive <> cabParameterActive) Then cm.Visible = False
        cm.Rotate(angleCubeZ, New vector3D(0, 0, 1))
        cm.Rotate(angleCubeX, New vector3D(1, 0, 0))
        cm.Translate(New vector3D(xStart1, yStart1, zStart1))

        If cabParameterList.Count > 0 Then rotateMeshToWall(cm)
        cm.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 3, 0, 0, 0, -1, xStart1, yStart1, zStart1)
        If visibleTCCube = False Or (drawRoom3D = 0 And drawCabParameterActive <> cabParameterActive) Then cm.Visible = False
    End Sub

    ''' <summary>
    ''' draw a mesh of the given cross-section
    ''' </summary>
    ''' <param name="xStart1">x-position to draw the cross-section</param>
    ''' <param name="yStart1">y-position to draw the cross-section</param>
    ''' <param name="zStart1">z-position to draw the cross-section</param>
    ''' <param name="cubeSize">length of the bottom of the cross-section</param>
    ''' <param name="angleCubeZ">alpha rotation of the cross-section around the final position</param>
    ''' <param name="angleCubeX">beta rotation of the cross-section around the final position</param>
    ''' <param name="angleCubeY">gamma rotation of the cross-section around the final position</param>
    ''' <param name="cubeName">name of the type of cross-section</param>
    ''' <param name="cubeAreaID">area ID which the cross-section belongs to</param>
    ''' <param name="moveZ">movement of the final position in z-direction</param>
    ''' <param name="interiorArea">1 if it's a interior element of the cabinet</param>
    Sub drawCubeTCArea(ByVal xStart1 As Double, ByVal yStart1 As Double, ByVal zStart1 As Double, ByVal cubeSize As Double,
                       ByVal angleCubeZ As Double, ByVal angleCubeX As Double, ByVal angleCubeY As Double, ByVal cubeName As String, ByVal cubeAreaID As Integer, ByVal moveZ As Double,
                       Optional ByVal interiorArea As Integer = 0)

        ' Same export guard as the corner method.
        If exportOBJ = True Then Exit Sub

        Dim composite1 As CompositeCurve
        Dim comp1 As New List(Of Line)
        Dim cm As Mesh
        Dim region1 As Region

        Dim xStart As Double = 0
        Dim yStart As Double = 0
        Dim zStart As Double = 0

        ' Same L outline as the corner markers, but each call yields a single mesh.
        comp1.Clear()
        comp1.Add(New Line(xStart, yStart, zStart, xStart + cubeSize, yStart, zStart))
        comp1.Add(New Line(xStart + cubeSize, yStart, zStart, xStart + cubeSize, yStart + cubeSize / 2, zStart))
        comp1.Add(New Line(xStart + cubeSize, yStart + cubeSize / 2, zStart, xStart + cubeSize / 2, yStart + cubeSize / 2, zStart))
        comp1.Add(New Line(xStart + cubeSize / 2, yStart + cubeSize / 2, zStart, xStart + cubeSize / 2, yStart + cubeSize, zStart))
        comp1.Add(New Line(xStart + cubeSize / 2, yStart + cubeSize, zStart, xStart, yStart + cubeSize, zStart))
        comp1.Add(New Line(xStart, yStart + cubeSize, zStart, xStart, yStart, zStart))
        ' Create composite curve.
        composite1 = New CompositeCurve(comp1)
        ' Create region.
        region1 = New Region(composite1)
        ' Convert region to mesh for display purposes.
        cm = region1.ConvertToMesh(0.25, Mesh.natureType.RoughShaded)
        ' Interior-area markers go to layer 10009, all others to 10002.
        If interiorArea = 1 Then
            addMeshToViewport(cm, 10009)
        Else
            addMeshToViewport(cm, 10002)
        End If
        ' The result of checkVersionOK(202349) decides whether the index is tracked separately in
        ' cabIDsTCcubeArea or together with the corner markers in cabIDsTCcube.
        If checkVersionOK(202349) = True Then
            cabIDsTCcubeArea.Add(Model1.Entities.Count - 1)
        Else
            cabIDsTCcube.Add(Model1.Entities.Count - 1) 'alt!!!
        End If


        ' Unlike corner markers, area markers stay visible if either visibleTCCube or
        ' visibleTCCubeArea is set.
        If (visibleTCCube = False And visibleTCCubeArea = False) Or (drawRoom3D = 0 And drawCabParameterActive <> cabParameterActive) Then cm.Visible = False

        ' The caller's angles run X, Z, then Y, followed by a fixed half turn about Y that negates
        ' x and z.
        cm.Rotate(angleCubeX, New vector3D(1, 0, 0))
        cm.Rotate(angleCubeZ, New vector3D(0, 0, 1))
        cm.Rotate(angleCubeY, New vector3D(0, 1, 0))

        cm.Rotate(pi, New vector3D(0, 1, 0))
        ' cubeAreaID indexes cabAreaList directly and is read outside the Try, so it must be a
        ' valid index. Sub-area 1 gets an extra quarter turn about Z and is shifted 10 along x and
        ' one marker size along y.
        If cabParameterList(cabParameterActive).cabAreaList(cubeAreaID).idSubAreaprop = 1 Then
            cm.Rotate(pi / 2, New vector3D(0, 0, 1))
            cm.Translate(New vector3D(xStart1 + 10, yStart1 + cubeSize, zStart1 - cubeSize - moveZ))
        ElseIf cabParameterList(cabParameterActive).cabAreaList(cubeAreaID).idSubAreaprop = 2 Then
            ' Sub-area 2 gets the quarter turn and then sits width + 10 back along x and depth -
            ' cubeSize along y. For example, width 400, depth 500 and size 40 give x - 410 and y +
            ' 460.
            cm.Rotate(pi / 2, New vector3D(0, 0, 1))
            cm.Translate(New vector3D(xStart1 - cabParameterList(cabParameterActive).cabAreaList(cubeAreaID).widthprop - 10, yStart1 - cubeSize + cabParameterList(cabParameterActive).cabAreaList(cubeAreaID).depthprop, zStart1 - cubeSize - moveZ))
        ElseIf cabParameterList(cabParameterActive).cabAreaList(cubeAreaID).idSubAreaprop >= 10 Then
            ' Sub-areas 10 and above get the same shift as the default branch. Every branch lowers
            ' z by cubeSize + moveZ.
            cm.Translate(New vector3D(xStart1 + cubeSize, yStart1, zStart1 - cubeSize - moveZ))
        Else
            cm.Translate(New vector3D(xStart1 + cubeSize, yStart1, zStart1 - cubeSize - moveZ))
        End If

        If cabParameterList.Count > 0 Then rotateMeshToWall(cm)

        ' The stored reference point comes from the final bounding box, by default max X, min Y,
        ' min Z.
        Dim c1 As Double = cm.BoxMax.X, c2 As Double = cm.BoxMin.Y, c3 As Double = cm.BoxMin.Z

        ' With both X and Y angles nonzero, the top (max Z) is used. Otherwise, with X and Z
        ' nonzero, min X is used, plus max Z when angleCubeX is positive. When all three are
        ' nonzero, the first branch wins.
        If angleCubeX <> 0 And angleCubeY <> 0 Then
            c3 = cm.BoxMax.Z
        ElseIf angleCubeX <> 0 And angleCubeZ <> 0 Then
            c1 = cm.BoxMin.X
            If angleCubeX > 0 And angleCubeZ <> 0 Then
                c3 = cm.BoxMax.Z
            End If
        End If

        ' Copy index 0 and the real cubeAreaID set these apart from corner markers. A failure here
        ' is caught and ignored, and the mesh stays in the model and in the id list.
        Try
            cm.EntityData = New partDetails(0, 0, cubeName, 0, 0, 0, 0, 0, 0, 0, cubeAreaID, c1, c2, c3)
        Catch ex As Exception
        End Try

    End Sub

End Class
