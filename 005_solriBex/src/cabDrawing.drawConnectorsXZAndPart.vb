' Creates the connector drill holes and the front, trim and plinth panels for the active cabinet
' parameter set in globalVars. drawConnectorsXZ finds a named CNC connection and its hole
' patterns, turns each hole into start and end points in cabinet space, stores it as a drilling on
' one of the two joined parts and draws it as a cylinder. drawMirror insets a thin panel on a door
' front and passes it to drawPart. drawPart widens or raises trim and plinth panels by the
' configured overlaps, has drawPanel create the part, then names it. All three read or change
' globalVars.cabParameterList(cabParameterActive), so that index must be valid before any call.
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

'*******************************************
'* routines for CAB design and calculation *
'* program code for drawing model          *
'*******************************************

Partial Module cabDrawing


    ''' <summary>
    ''' Builds the holes of one connector joining part partIDPart1 and part partIDPart2 along the
    ''' run from the start point (posXS, posYS, posZS) to the end point (posXE, posYE, posZE). Each
    ''' hole comes from a CNC pattern in local connector coordinates. It is mirrored if asked,
    ''' rotated by connectorRotateX, moved to the start point plus the insert distance, stored as a
    ''' drilling and drawn. Both part IDs must be valid indexes into cabPartList.
    ''' </summary>
    Public Sub drawConnectorsXZ(ByVal posXS As Double, ByVal posYS As Double, ByVal posZS As Double, ByVal posXE As Double, ByVal posYE As Double, ByVal posZE As Double, ByVal connectorRotateX As Double, ByVal connectorMirrored As Boolean, ByVal connectorName As String, ByVal partIDPart1 As Integer, ByVal partIDPart2 As Integer, ByVal connectionAreaLength As Double, ByVal connnectionAreaIN As connectionAreas)
        Dim resX, resY, resZ, pDX, pDY, pDZ, offsetX, stepCount, drawMirror, offsetXPart As Integer
        Dim connectorInsertZ, connectorDrillZ, connectorDrillD As Double
        Dim posX1, posY1, posZ1 As Double
        Dim posX2, posY2, posZ2 As Double
        Dim drillDiameter As Integer = 5
        Dim MeshXRESULT1 As Mesh
        Dim MeshXRESULTList As New List(Of Mesh)
        Dim colorIN As System.Drawing.Color
        Dim cabCNCConnectionListTemp As New List(Of cncConnections)
        Dim cnCPatternListTemp As List(Of cncPatterns)

        Dim vec, vec2 As vec3DTC
        Dim vec3DTC1, vec3DTC2 As vec3DTC
        Dim drawCylinder As Boolean
        ' Part 1's thickness scales fractional hole positions and part 2's thickness scales
        ' fractional hole depths, so both are read once before the loops.
        Dim partTypePartIDPart1 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart1).partType
        Dim partTypePartIDPart2 = globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart2).partType
        Dim thicknessPartIDPart1 = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypePartIDPart1).partTypeThickness
        Dim thicknessPartIDPart2 = globalVars.cabParameterList(globalVars.cabParameterActive).partType(partTypePartIDPart2).partTypeThickness
        stepCount = 0
        drawCylinder = False

        ' If no connection has this name the list is empty and the method draws and records
        ' nothing.
        cabCNCConnectionListTemp = globalVars.cabCNCConnectionList.Where(Function(a) a.connectionName = connectorName).ToList

        If cabCNCConnectionListTemp.Count > 0 Then

            ' When several connections share the name, only the last one found is used.
            Dim jindex = cabCNCConnectionListTemp.Count - 1
            For Each connectionPPatterns As cncPatterns In cabCNCConnectionListTemp(jindex).connectionPatterns
                Dim holeIndex = 0
                ' The pattern name must match at least one entry in cabCNCPatternList, because
                ' index 0 of the filtered list is read without a check; only the first match is
                ' used.
                cnCPatternListTemp = globalVars.cabCNCPatternList.Where(Function(a) a.patternName = connectionPPatterns.patternName).ToList
                ' holeIndex restarts at 0 for each pattern, so drilling names are unique only
                ' within a pattern.
                For Each hole As cncHoles In cnCPatternListTemp(0).patternHoles
                    'calculate distance of insert along rail
                    If cabCNCConnectionListTemp(jindex).connectionInsertPY(stepCount) >= 1 Then
                        ' connectionInsertPY holds one value per pattern, indexed by stepCount. A
                        ' value of 1 or more is a distance from the start, a value of -1 or less
                        ' counts back from the end, and a value in between is a fraction of the
                        ' length. With posZS 0 and posZE 700: 100 gives 100, -100 gives 600 and
                        ' 0.5 gives 350.
                        connectorInsertZ = cabCNCConnectionListTemp(jindex).connectionInsertPY(stepCount)
                    ElseIf cabCNCConnectionListTemp(jindex).connectionInsertPY(stepCount) <= -1 Then
                        connectorInsertZ = posZE - posZS + cabCNCConnectionListTemp(jindex).connectionInsertPY(stepCount)
                    ElseIf cabCNCConnectionListTemp(jindex).connectionInsertPY(stepCount) < 1 Then
                        connectorInsertZ = (posZE - posZS) * cabCNCConnectionListTemp(jindex).connectionInsertPY(stepCount)
                    End If
                    'set default for connector and holes
                    If hole.holePosZ > 1 Or hole.holePosZ < 0 Then
                        connectorDrillZ = hole.holePosZ 'take absolut value
                    Else
                        ' A holePosZ from 0 to 1 inclusive scales part 1's thickness, so 0.5 on a
                        ' 19 thick part gives 9.5 and exactly 1 gives the full 19.
                        connectorDrillZ = thicknessPartIDPart1 * hole.holePosZ 'take percentage value
                    End If
                    If hole.holeDepth > 1 Or hole.holeDepth < 0 Then
                        connectorDrillD = hole.holeDepth   'take absolut value
                    Else
                        ' Depth uses the same rule but scales part 2's thickness, since the hole
                        ' reaches into the second part.
                        connectorDrillD = thicknessPartIDPart2 * hole.holeDepth   'take percentage value
                    End If
                    posX1 = hole.holePosX
                    posY1 = hole.holePosY
                    ' Z is measured back from the far face of part 1: a drill Z of 4 on a 19 thick
                    ' part puts the hole start at 15.
                    posZ1 = -connectorDrillZ + thicknessPartIDPart1
                    posX2 = posX1 + hole.holeDirection.x * connectorDrillD
                    posY2 = posY1 + hole.holeDirection.y * connectorDrillD
                    ' Z moves against the direction vector, unlike X and Y, to match the flipped Z
                    ' of the start point.
                    posZ2 = posZ1 - hole.holeDirection.z * connectorDrillD
                    ' The vectors are built in (x, z, y) order, so the local hole height becomes
                    ' the second component before rotation.
                    vec = New vec3DTC(posX1, posZ1, posY1)
                    vec2 = New vec3DTC(posX2, posZ2, posY2)
                    ' These copies are rotated when the connector is not mirrored, so both
                    ' branches give the following rotation the same inputs.
                    vec3DTC1 = New vec3DTC(posX1, posZ1, posY1)
                    vec3DTC2 = New vec3DTC(posX2, posZ2, posY2)

                    If connectorMirrored = True Then
                        ' Mirroring turns both points 180 degrees about the X axis and then shifts
                        ' them by the run's Y extent (posYE - posYS), putting the mirrored holes
                        ' on the opposite side.
                        vec3DTC1 = cabMath.rotateVertexZ(vec, 180, New vec3DTC(1, 0, 0))
                        vec3DTC2 = cabMath.rotateVertexZ(vec2, 180, New vec3DTC(1, 0, 0))
                        vec3DTC1.x = vec3DTC1.x + (posYE - posYS)
                        vec3DTC2.x = vec3DTC2.x + (posYE - posYS)
                        ' For mirroring, offsetXPart is forced to zero or below, so subtracting it
                        ' further down can only move points toward +Y.
                        offsetXPart = -Math.Abs(offsetXPart)
                    End If
                    ' Every hole, mirrored or not, is then turned about the Y axis by
                    ' connectorRotateX degrees.
                    vec = cabMath.rotateVertexY(vec3DTC1, connectorRotateX, New vec3DTC(0, 1, 0))
                    vec2 = cabMath.rotateVertexY(vec3DTC2, connectorRotateX, New vec3DTC(0, 1, 0))

                    ' Cabinet coordinates are the start point plus the rotated offset. The insert
                    ' distance is added only to Z, so holes slide along the run in Z.
                    posX1 = posXS + vec.x
                    posY1 = posYS + vec.y - offsetXPart
                    posZ1 = posZS + vec.z + connectorInsertZ
                    posX2 = posXS + vec2.x
                    posY2 = posYS + vec2.y - offsetXPart
                    posZ2 = posZS + vec2.z + connectorInsertZ

                    ' holePartDrilled picks which part the drilling belongs to: 0 means part 1 and
                    ' 1 means part 2. Any other value skips the drilling record, but the hole is
                    ' still drawn.
                    If hole.holePartDrilled = 0 Then
                        ' Drilling coordinates are stored relative to the part's own position
                        ' (posXprop, posYprop, posZprop), not in cabinet space. The name is
                        ' patternName plus "_" plus the hole's index in the pattern.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart1).partDrillings.Add(New cabParts.Drilling(posX1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart1).posXprop,
                                                                                                                                                   posY1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart1).posYprop,
                                                                                                                                                   posZ1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart1).posZprop,
                                                                                                                                                   posX2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart1).posXprop,
                                                                                                                                                   posY2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart1).posYprop,
                                                                                                                                                   posZ2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart1).posZprop,
                                                                                                                                                   hole.holeDiameter, connectorDrillD,
                                                                                                                                                   connectionPPatterns.patternName & "_" & holeIndex,
                                                                                                                                                   drillDiameter))
                    ElseIf hole.holePartDrilled = 1 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart2).partDrillings.Add(New cabParts.Drilling(posX1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart2).posXprop,
                                                                                                                                                   posY1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart2).posYprop,
                                                                                                                                                   posZ1 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart2).posZprop,
                                                                                                                                                   posX2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart2).posXprop,
                                                                                                                                                   posY2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart2).posYprop,
                                                                                                                                                   posZ2 - globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(partIDPart2).posZprop,
                                                                                                                                                   hole.holeDiameter, connectorDrillD,
                                                                                                                                                   connectionPPatterns.patternName & "_" & holeIndex,
                                                                                                                                                   drillDiameter))
                    End If
                    holeIndex += 1
                    ' drawCylinder is set to False at the top and never changed, so holes go
                    ' through drawCylinderTC one by one. The Eyeshot mesh path batches cylinders
                    ' with 8 slices and adds them to the model in one call after the loops.
                    If drawCylinder Then
                        MeshXRESULT1 = Mesh.CreateCylinder(hole.holeDiameter / 2, New Point3D(posX1, posY1, posZ1), New Point3D(posX2, posY2, posZ2), 8)
                        MeshXRESULTList.Add(MeshXRESULT1)
                    Else
                        TelteDex2017.drawCylinderTC(posX1, posY1, posZ1, posX2, posY2, posZ2, hole.holeDiameter / 2, "", False)
                    End If

                Next
                ' One insert value is used per pattern, so connectionInsertPY needs at least as
                ' many entries as the connection has patterns.
                stepCount += 1
            Next
            If drawCylinder Then
                TelteDex2017.Model1.Entities.AddRange(MeshXRESULTList)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Draws a door mirror as a thin panel set into front frontC of cabareaIn. The checkVersionOK
    ''' check must pass and doorMirror must be set. The four doorMirror insets shrink the panel from
    ''' the left, right, bottom and top edges.
    ''' </summary>
    Public Sub drawMirror(ByVal posX As Double, ByVal posY As Double, ByVal posZ As Double, _
                               ByVal panelLX As Double, ByVal panelLY As Double, ByVal panelLZ As Double,
                               ByVal panelID As Integer, ByVal panelName As String, ByVal partOrientation As String, ByVal panelAreaID As Integer, ByVal frontPartID As String, ByVal posFrontX As Double, ByVal areaIDStr As String,
                                ByVal cabareaIn As cabArea, ByVal frontC As Integer)

        If checkVersionOK(202234) And cabareaIn.cabAreaParameters.fronts(frontC).doorMirror = True Then
            Dim mirrorDL As Double = cabareaIn.cabAreaParameters.fronts(frontC).doorMirrorDL
            Dim mirrorDR As Double = cabareaIn.cabAreaParameters.fronts(frontC).doorMirrorDR
            Dim mirrorDU As Double = cabareaIn.cabAreaParameters.fronts(frontC).doorMirrorDU
            Dim mirrorDO As Double = cabareaIn.cabAreaParameters.fronts(frontC).doorMirrorDO
            ' Mirror thickness comes from entry 64 of the active partType table, not from the
            ' front's own parameters.
            Dim panelGOBoxMirrorThickness = globalVars.cabParameterList(globalVars.cabParameterActive).partType(64).partTypeThickness

            ' For front type 3 drawn with orientation "XZR", the left and right insets swap so
            ' each stays on the same visual side.
            If cabareaIn.cabAreaParameters.fronts(frontC).typeID = 3 And partOrientation = "XZR" Then
                mirrorDR = cabareaIn.cabAreaParameters.fronts(frontC).doorMirrorDL
                mirrorDL = cabareaIn.cabAreaParameters.fronts(frontC).doorMirrorDR
            End If

            If partOrientation = "XZR" Then
                partOrientation = "XZ"
            End If

            ' The mirror sits on the -Y side of the front, one mirror thickness out. A 600 wide
            ' front with insets of 50 on each side gives a 500 wide mirror starting 50 in. It is
            ' always drawn with orientation "XZ" and partTyp 0, and frontC's text becomes its
            ' frontPartID.
            drawPart(posX + mirrorDL, posY - panelGOBoxMirrorThickness, posZ + mirrorDU, panelLX - mirrorDL - mirrorDR, panelGOBoxMirrorThickness, panelLZ - mirrorDU - mirrorDO,
                    cabareaIn.idCAprop, "frontMIRROR\" & areaIDStr, "XZ", cabareaIn.idCAprop, frontC.ToString, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Adjusts position and size for trim and plinth panels, then creates the part through
    ''' drawPanel and gives the newest part its idPartStr. Overlap values from the active parameter
    ''' set extend a panel. A left overlap moves posX down and adds to panelLX, and a bottom overlap
    ''' moves posZ down and adds to panelLZ, so the opposite edge stays in place.
    ''' </summary>
    Public Sub drawPart(ByVal posX As Double, ByVal posY As Double, ByVal posZ As Double, _
                               ByVal panelLX As Double, ByVal panelLY As Double, ByVal panelLZ As Double,
                               ByVal panelID As Integer, ByVal panelName As String, ByVal partOrientation As String, ByVal panelAreaID As Integer, Optional ByVal frontPartID As String = "", Optional ByVal partTyp As Integer = 0, Optional ByVal partSubType As Integer = 0, Optional ByVal rotAngle As Double = 0, Optional ByVal rotAxisX As Double = 0, Optional ByVal rotAxisY As Double = 0, Optional ByVal rotAxisZ As Double = 0)

        ' Overlap handling is skipped when cabAngleZprop is negative or the name starts with
        ' strEinzelteilMarker; such panels are drawn exactly as passed.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop >= 0 And panelName.StartsWith(globalVars.strEinzelteilMarker) = False Then
            'special positions on sides
            If panelName = cabConstants.nameBlendeLinks And partOrientation <> "YZ" Then
                ' Front part "f0" is drawn without overlaps. For left trim with other IDs, a left
                ' overlap of 10 and a right overlap of 5 move posX by -10 and widen the panel by
                ' 15.
                If frontPartID <> "f0" Then
                    posX -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapLeft
                    panelLX = panelLX + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapRight
                    posZ -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapBottom
                    panelLZ = panelLZ + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapTop
                    If frontPartID = "f00" Then
                        frontPartID = "f0"
                    End If
                End If
            ElseIf panelName = cabConstants.nameBlendeRechts And partOrientation <> "YZ" Then
                ' Right trim uses the cabTrimRight overlaps in the same way as left trim.
                If frontPartID <> "f0" Then
                    posX -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapLeft
                    If partOrientation <> "YZ" Then
                        panelLX = panelLX + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapRight
                    End If
                    posZ -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapBottom
                    panelLZ = panelLZ + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapTop
                    If frontPartID = "f00" Then
                        frontPartID = "f0"
                    End If
                End If
            ElseIf panelName = cabConstants.nameBlendeOben And partOrientation = "YZ" Then
                ' With cabTrimTopToCeiling set, the YZ top trim grows until its top edge (posZ +
                ' panelLZ) meets the ceiling before the normal overlaps are added.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopToCeiling = True Then
                    If posX < cabDimensions.slSX And cabDimensions.slA > 1 Then
                        ' Left of slSX, when slA is above 1, the target height is maxHeightatXLeft
                        ' at posX, less 0.1.
                        panelLZ = panelLZ + (cabMath.maxHeightatXLeft(posX, posX, 1, 0, cabDimensions.slSZ, cabDimensions.slA) - (posZ + panelLZ)) - 0.1
                    ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop > 0 Then
                        ' Otherwise the target is roomHeight, and only when cabAngleZprop is above
                        ' 0. With posZ 2000, panelLZ 100 and roomHeight 2500, panelLZ becomes 500.
                        panelLZ += cabDimensions.roomHeight - (posZ + panelLZ)
                    End If
                End If
                ' These bottom and top overlaps apply to the YZ top trim whether or not it was
                ' stretched to the ceiling.
                posZ -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom
                panelLZ = panelLZ + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapTop
            ElseIf panelName = cabConstants.nameBlendeOben And partOrientation = "XZ" And frontPartID <> "f99" Then
                ' XZ top trim gets all four overlaps unless its front ID is "f99".
                posX -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapLeft
                panelLX = panelLX + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapRight
                posZ -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom
                panelLZ = panelLZ + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapTop
            ElseIf panelName = cabConstants.nameBlendeOben And partOrientation = "XY" And frontPartID = "f0" Then
                ' XY top trim with front ID "f0" is widened only; its height is left as passed.
                posX -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapLeft
                panelLX = panelLX + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapRight
            ElseIf panelName = cabConstants.nameBlendeOben And partOrientation = "XZ" And frontPartID = "f99" Then
                ' XZ top trim with "f99" keeps its size; only the local front ID changes.
                frontPartID = "f0"
            ElseIf panelName = cabConstants.nameBlendeUnten And partOrientation = "XZ" Then
                ' For plinth type 2 the bottom trim only gets the plinth top and bottom overlaps,
                ' and only when checkVersionOK accepts the given value.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 2 Then
                    If checkVersionOK(202619) Then
                        ' A plinth overlap of -1 means "not set" and leaves that edge unchanged.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapTop <> -1 Then
                            panelLZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapTop
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapBottom <> -1 Then
                            posZ -= globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapBottom
                            panelLZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapBottom
                        End If
                    End If
                Else
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType <> 5 Then
                        If frontPartID <> "f99" Then
                            ' For other plinth types except 5, and front IDs other than "f99", the
                            ' bottom trim is adjusted only when the top trim's bottom overlap
                            ' equals both the right trim's left overlap and the left trim's right
                            ' overlap.
                            If (globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimRightOverlapLeft _
                                And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom = globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimLeftOverlapRight) Then
                                ' The side extension uses the plinth left and right overlaps when
                                ' this version check passes, and the top trim's left and right
                                ' overlaps otherwise.
                                If checkVersionOK(202511) Then
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft <> -1 Then
                                        posX -= globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft
                                        panelLX += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft
                                    End If
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapRight <> -1 Then
                                        panelLX += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapRight
                                    End If

                                    ' Height grows by the top trim's bottom overlap without moving
                                    ' posZ, so the bottom trim extends upward only.
                                    panelLZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom
                                Else
                                    posX -= globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapLeft
                                    panelLX = panelLX + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapLeft + globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapRight
                                    panelLZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOverlapBottom
                                End If

                                ' The plinth top and bottom overlaps are added on top of the side
                                ' extension, with -1 again meaning "not set".
                                If checkVersionOK(202619) Then
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapTop <> -1 Then
                                        panelLZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapTop
                                    End If
                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapBottom <> -1 Then
                                        posZ -= globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapBottom
                                        panelLZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapBottom
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            ElseIf (panelName = cabConstants.nameSockel & "v" Or (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 1 And panelName = cabConstants.nameSockel)) And partOrientation = "XZ" Then
                ' This branch covers the nameSockel panel with "v" appended, and plain nameSockel
                ' when plinth type is 1. Because plain nameSockel only enters with type 1, the
                ' type 2 side overlaps here can reach only the "v" panel.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType = 2 And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimBottomType = 0 Then
                    If checkVersionOK(202511) Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft <> -1 Then
                            posX -= globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft
                            panelLX += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapLeft
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapRight <> -1 Then
                            panelLX += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapRight
                        End If
                    End If
                End If
                ' Top and bottom plinth overlaps apply here whenever the version check passes and
                ' cabTrimBottomType is 0, whatever the plinth type.
                If checkVersionOK(202619) And globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimBottomType = 0 Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapTop <> -1 Then
                        panelLZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapTop
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapBottom <> -1 Then
                        posZ -= globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapBottom
                        panelLZ += globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthTrimBottomOverlapBottom
                    End If
                End If

            End If
        End If

        ' The new part is created with ID lastDrawnPartID + 1 and the adjusted position and size.
        drawPanel(posX, posY, posZ, panelLX, panelLY, panelLZ, globalVars.lastDrawnPartID + 1, panelName, partOrientation, partTyp, partSubType, panelAreaID, rotAngle, rotAxisX, rotAxisY, rotAxisZ)
        ' The code names whichever part is last in cabPartList, so it relies on drawPanel having
        ' just appended the new part there.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count > 0 Then
            If checkVersionOK(202316) Then
                ' The ID string joins the area's areaIDString, "_part", partDividedStr, "_" and
                ' the panel name; when the version check fails, the older form uses "_part_"
                ' without partDividedStr.
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).idPartStr = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.areaIDString & "_part" & globalVars.partDividedStr & "_" & panelName
            Else
                globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList(globalVars.cabParameterList(globalVars.cabParameterActive).cabPartList.Count - 1).idPartStr = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(panelAreaID).cabAreaParameters.areaIDString & "_part_" & panelName
            End If
        End If

        If globalVars.lastDrawnPartID = 2181 Then
            globalVars.lastDrawnPartID = globalVars.lastDrawnPartID
        End If
        If panelName = cabConstants.nameCoverUp Then
            panelName = panelName
        End If
    End Sub


End Module
