Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft.Json
Partial Module cabMath
    ''' <summary>
    ''' Maps one corner point of a cabinet part from its 3D place in the room to the flat frame used
    ''' for CNC output. placeVertexOnXY runs a fixed chain of rotations. First it undoes the part's
    ''' own Y turn and the cabinet's Z angle, with special paths for slanted doors, plinths, sides
    ''' and rails. Then it lays the part flat according to its orientation string, and finally
    ''' applies arc, hinge-side, front-flip, door-first and top-turn adjustments taken from CNC
    ''' settings and globals. Most turns pivot on the part position, so each acts on the result of
    ''' the previous one and reordering them changes the output.
    ''' </summary>
    ''' <summary>
    ''' Expects partOri.partCabinetActive to index globalVars.cabParameterList and partPolygonBottom
    ''' to hold at least two points, since both are read without checks on several paths; the
    ''' returned vertex carries the input's edge data.
    ''' </summary>
    Public Function placeVertexOnXY(ByVal partOri As cabParts, ByVal vertOri As vec3DTC) As vec3DTC
        Dim vertexBack As vec3DTC
        ' Set once before the rotations and read again later by the drawer-box and general XZ
        ' branches, so its value after the first stage still steers how the part is laid flat.
        Dim changeAngle As Boolean = False 'Drehen um den Anvle bei Türen, falls gedreht, also das die Tür nicht an der Wand steht

        ' This check and the later tests on idPartStr guard it against Nothing.
        If Not partOri.idPartStr Is Nothing Then
            ' A door counts as slanted when the absolute value of rotateZprop is not 0, 90 or 270;
            ' e.g. 45 or 180 sets the flag, while -90 gives Abs 90 and leaves it False. Any
            ' idPartStr containing "frontW" is flagged regardless of angle.
            If (partOri.partName.StartsWith(cabConstants.nameDoorRight) And Not Math.Abs(partOri.rotateZprop) = 90 And Not Math.Abs(partOri.rotateZprop) = 270 And Not Math.Abs(partOri.rotateZprop) = 0) Or
               (partOri.partName.StartsWith(cabConstants.nameDoorLeft) And Not Math.Abs(partOri.rotateZprop) = 0 And Not Math.Abs(partOri.rotateZprop) = 90 And Not Math.Abs(partOri.rotateZprop) = 270) Or
               partOri.idPartStr.Contains("frontW") Then
                changeAngle = True
            End If
        End If

        ' Vertices on edge "B" of a slanted part skip the slant correction and only get the part's
        ' Y turn and the inverse cabinet angle.
        If vertOri.edgePosition = "B" And changeAngle = True Then
            vertexBack = rotateVertexY(vertOri, partOri.rotateYprop, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
            vertexBack = rotateVertexZ(vertexBack, -globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            ' Clearing the flag here makes the general XZ branch below apply its -90 Z turn to
            ' these "B" vertices, unlike the other vertices of the same slanted part.
            changeAngle = False
        ElseIf partOri.partName.StartsWith("frontW") Or changeAngle = True Then  '15.04.2019
            ' Seeds vertexBack about the part position before the slant correction, which may
            ' leave it unchanged.
            vertexBack = rotateVertexY(vertOri, 0, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

            ' Runs only when the bottom edge is neither parallel to X nor to Y; this also keeps
            ' the division in Atan from having a zero denominator.
            If Not partOri.partPolygonBottom(1).x - partOri.partPolygonBottom(0).x = 0 And Not partOri.partPolygonBottom(1).y - partOri.partPolygonBottom(0).y = 0 Then
                Dim taX As Double
                taX = Math.Atan((partOri.partPolygonBottom(1).y - partOri.partPolygonBottom(0).y) / (partOri.partPolygonBottom(1).x - partOri.partPolygonBottom(0).x))

                ' Vertices with an edge position are turned by the part's Z angle about the pivot
                ' rotateXfixedDeltaZ/rotateYfixedDeltaZ; the sign depends on whether either
                ' cabinet end is a curve (value 6).
                If Not vertOri.edgePosition = "" Then
                    If globalVars.cabParameterList(partOri.partCabinetActive).cabEndLeftprop = 6 Then 'Curve
                        vertexBack = rotateVertexZ(vertexBack, partOri.rotateZprop, New vec3DTC(partOri.rotateXfixedDeltaZ, partOri.rotateYfixedDeltaZ, partOri.posZprop))
                    ElseIf globalVars.cabParameterList(partOri.partCabinetActive).cabEndRightprop = 6 Then 'Curve
                        vertexBack = rotateVertexZ(vertexBack, partOri.rotateZprop, New vec3DTC(partOri.rotateXfixedDeltaZ, partOri.rotateYfixedDeltaZ, partOri.posZprop))
                    Else
                        ' Without a curved end the turn is reversed, e.g. rotateZprop 30 becomes
                        ' -30 so the slanted front is swung back square.
                        vertexBack = rotateVertexZ(vertexBack, -partOri.rotateZprop, New vec3DTC(partOri.rotateXfixedDeltaZ, partOri.rotateYfixedDeltaZ, partOri.posZprop))
                    End If
                Else  ' 20.2.2020  15.04.2019
                    ' Vertices without an edge position are instead shifted by the part's X offset
                    ' from the cabinet, e.g. posX 1200 and cabPosX 1000 subtract 200 from x.
                    vertexBack.x = vertexBack.x - (partOri.posXprop - globalVars.cabParameterList(partOri.partCabinetActive).cabPosXprop)
                End If
            End If
            ' After the slant correction this path ends like the general one: part Y turn, then
            ' the cabinet's Z angle undone about the part position.
            vertexBack = rotateVertexY(vertexBack, partOri.rotateYprop, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
            vertexBack = rotateVertexZ(vertexBack, -globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))


        ElseIf partOri.partOrientation = "XYZ" And partOri.partName.StartsWith(cabConstants.nameSockel) And Not globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop = 0 And Math.Round(partOri.partPolygonBottom(0).x - partOri.partPolygonBottom(1).x, 2) = 0 Then '20220327
            vertexBack = rotateVertexY(vertOri, partOri.rotateYprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

        ElseIf partOri.partOrientation = "XZ" And partOri.partName = cabConstants.nameSeiteRechts And Not globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop = 0 And Math.Round(partOri.partPolygonBottom(0).x - partOri.partPolygonBottom(1).x, 2) = 0 Then '20240326
            vertexBack = rotateVertexY(vertOri, partOri.rotateYprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))


        ElseIf partOri.partOrientation = "XZ" And partOri.partName = cabConstants.nameSeiteLinks And Not globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop = 0 And Math.Round(partOri.partPolygonBottom(0).x - partOri.partPolygonBottom(1).x, 2) = 0 Then '20240401
            vertexBack = rotateVertexY(vertOri, partOri.rotateYprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))


        ElseIf partOri.partOrientation = "XY" And partOri.partName = cabConstants.nameRail And partOri.lengthYprop > partOri.lengthXprop Then
            vertexBack = rotateVertexY(vertOri, partOri.rotateYprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

        Else
            ' A lower blende whose X length equals its thickness within 0.1 is standing on edge
            ' and gets just its Y turn.
            If partOri.partOrientation = "XYZ" And partOri.partName = cabConstants.nameBlendeUnten And Math.Abs(partOri.lengthXprop - partOri.partThickness) < 0.1 Then '20220529
                vertexBack = rotateVertexY(vertOri, partOri.rotateYprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

            ElseIf partOri.idPartStr IsNot Nothing AndAlso partOri.idPartStr.Contains("COUNTER_") Then
                'blatt -> Konterlattung für Böden und Anschlüsse 20210203
                vertexBack = rotateVertexZ(vertOri, partOri.rotateZprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

            ElseIf partOri.partOrientation = "YZ" And Not partOri.rotateZprop = 0 And Not partOri.rotateZprop = globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop Then
                ' YZ parts turned by something other than 0 or the cabinet angle are rotated by
                ' their own angle less 90, e.g. rotateZprop 180 gives 90.
                vertexBack = rotateVertexZ(vertOri, partOri.rotateZprop - 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

            ElseIf Not partOri.partName = cabConstants.nameFrame Then

                ' Default path: the part's own Y turn; frames below use 0 instead.
                vertexBack = rotateVertexY(vertOri, partOri.rotateYprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            Else
                vertexBack = rotateVertexY(vertOri, 0, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            End If

            ' Every sub-branch of this default path, including COUNTER_ parts, ends by undoing the
            ' cabinet's Z angle about the part position.
            vertexBack = rotateVertexZ(vertexBack, -globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
        End If

        ' Second stage lays the part flat by orientation; top and bottom boards in an area whose
        ' idSubAreaprop is 1 get an extra 90 Z turn.
        If partOri.partOrientation = "XY" And ((partOri.partName = cabConstants.nameBodenUnten) Or (partOri.partName = cabConstants.nameBodenOben)) And globalVars.cabParameterList(partOri.partCabinetActive).cabAreaList(partOri.idParentAreaprop).idSubAreaprop = 1 Then
            vertexBack = rotateVertexZ(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

        ElseIf partOri.partOrientation = "XY" And partOri.partName = cabConstants.nameRail And partOri.lengthYprop > partOri.lengthXprop Then
            ' Counterpart of the Y-running rail case from the first stage.
            vertexBack = rotateVertexZ(vertexBack, -90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

            ' At a cabinet angle of 270 the extra 180 makes the net turn for this rail +90 instead
            ' of -90.
            If globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop = 270 Then
                vertexBack = rotateVertexZ(vertexBack, 180, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            End If

        ElseIf (partOri.partName = cabConstants.nameSeiteLinks Or partOri.partName = cabConstants.nameSeiteRechts Or partOri.partName = cabConstants.nameSeite Or
                partOri.partName = cabConstants.nameSideThick Or partOri.partName = cabConstants.nameMittelSeite Or
                partOri.partName = cabConstants.nameSeiteInnenLinks Or partOri.partName = cabConstants.nameSeiteInnenRechts Or
                partOri.partName = cabConstants.nameSichtseiteLinks Or partOri.partName = cabConstants.nameSichtseiteRechts) And partOri.partOrientation = "XZ" Then
            ' The -90 Z turn is added only when the cabinet is not angled; for angled cabinets the
            ' first stage already aligned the side.
            If globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop = 0 Then
                vertexBack = rotateVertexZ(vertexBack, -90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            End If
            vertexBack = rotateVertexY(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

        ElseIf (partOri.partName = cabConstants.nameSeiteLinks Or partOri.partName = cabConstants.nameSeiteRechts Or partOri.partName = cabConstants.nameSeite Or partOri.partName = cabConstants.nameSideThick Or partOri.partName = cabConstants.nameMittelSeite) And partOri.partOrientation = "XZ" Then
            vertexBack = rotateVertexZ(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            vertexBack = rotateVertexY(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

        ElseIf partOri.partOrientation = "XZ" And partOri.partName = cabConstants.nameRail And partOri.lengthZprop > partOri.partThickness Then
            ' XZ rails taller than their thickness are tipped flat about X.
            vertexBack = rotateVertexX(vertexBack, -90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

        ElseIf partOri.partOrientation = "YZ" Then

            ' All YZ parts are laid flat about Y; plinths and drawer-box sides additionally get 90
            ' about Z.
            vertexBack = rotateVertexY(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))


            If partOri.partName = cabConstants.nameSockel Then '20220802
                vertexBack = rotateVertexZ(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

            ElseIf partOri.partName = cabConstants.nameDrawerboxSideLeft Then '20240422
                vertexBack = rotateVertexZ(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))


            ElseIf partOri.partName = cabConstants.nameDrawerboxSideRight Then '20240422
                vertexBack = rotateVertexZ(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

            End If

        ElseIf partOri.partOrientation = "XZ" And (partOri.partName = cabConstants.nameDrawerboxBack Or partOri.partName = cabConstants.nameDrawerboxFront Or partOri.partName = cabConstants.nameSystemDrawerboxBack Or partOri.partName = cabConstants.nameSystemDrawerboxFront) Then
            ' Both values of changeAngle lead to the same X -90 then Z 180 sequence for drawer-box
            ' fronts and backs.
            If changeAngle = True Then '27.04.2024
                vertexBack = rotateVertexX(vertexBack, -90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
                vertexBack = rotateVertexZ(vertexBack, 180, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            Else '20220327
                vertexBack = rotateVertexX(vertexBack, -90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
                vertexBack = rotateVertexZ(vertexBack, 180, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            End If


        ElseIf partOri.partOrientation = "XZ" Then '20240326

            ' The -90 Z turn is skipped only for a still-flagged slanted part in an angled
            ' cabinet, whose slant was already handled in the first stage.
            If changeAngle = False Or globalVars.cabParameterList(partOri.partCabinetActive).cabAngleZprop = 0 Then '20230302
                ' 29.05.2024 erweitert für schräge Fronte
                vertexBack = rotateVertexZ(vertexBack, -90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            End If

            ' Remaining XZ parts are then laid flat about Y, with an extra 90 Z turn for plinths.
            vertexBack = rotateVertexY(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

            If partOri.partName = cabConstants.nameSockel Then '20220802
                vertexBack = rotateVertexZ(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

            End If

        ElseIf partOri.partOrientation = "XYZ" And partOri.partName = cabConstants.nameSockel Then '20220802
            ' An XYZ plinth running along X (equal y at both bottom points) is tipped about X; one
            ' running along Y is first turned 90 about Z so the same X tip applies. A diagonal one
            ' is left unchanged here.
            If partOri.partPolygonBottom(0).y = partOri.partPolygonBottom(1).y Then
                vertexBack = rotateVertexX(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))


            ElseIf Math.Round(partOri.partPolygonBottom(0).x - partOri.partPolygonBottom(1).x, 2) = 0 Then '20220805
                vertexBack = rotateVertexZ(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
                vertexBack = rotateVertexX(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            End If

        ElseIf partOri.partOrientation = "XY" And partOri.partName = cabConstants.nameSockel Then '20230303
            ' XY plinths follow the same split but tip by -90 along X, and diagonal ones are
            ' handled separately below.
            If partOri.partPolygonBottom(0).y = partOri.partPolygonBottom(1).y Then
                vertexBack = rotateVertexX(vertexBack, -90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))


            ElseIf Math.Round(partOri.partPolygonBottom(0).x - partOri.partPolygonBottom(1).x, 2) = 0 Then '20220805
                vertexBack = rotateVertexZ(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
                vertexBack = rotateVertexX(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))


            ElseIf partOri.partName.StartsWith(cabConstants.nameSockel) And Not partOri.partPolygonBottom(1).x - partOri.partPolygonBottom(0).x = 0 And Not partOri.partPolygonBottom(1).y - partOri.partPolygonBottom(0).y = 0 Then '15.04.2019
                ' For a diagonal plinth the bottom-edge angle is turned back from radians to
                ' degrees, e.g. from (0,0) to (100,100) Atan(1) = PI/4 gives 45, before the -90 X
                ' tip.
                Dim taX As Double = Math.Atan((partOri.partPolygonBottom(1).y - partOri.partPolygonBottom(0).y) / (partOri.partPolygonBottom(1).x - partOri.partPolygonBottom(0).x))
                vertexBack = rotateVertexZ(vertexBack, taX / Math.PI * 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
                vertexBack = rotateVertexX(vertexBack, -90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            End If

        End If

        ' A nonzero angleArc in radians is converted to degrees for the Z turn, e.g. 0.5236 gives
        ' about 30.
        If Not angleArc = 0 Then
            vertexBack = rotateVertexZ(vertexBack, angleArc / Math.PI * 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))

            If partOri.idPartStr IsNot Nothing AndAlso (partOri.idPartStr.Contains("front") Or partOri.idPartStr.Contains("blind")) Then '20231128 Drehpunkt stimmt, bei grober DXF aber default Attribute nicht, grober DXF dreht immer um den Z-Punkt auch wenn unerwünscht.
                ' Fronts and blinds on a positive arc get a further -90 Z turn; a negative arc
                ' leaves them as turned above.
                If angleArc > 0 Then
                    vertexBack = rotateVertexZ(vertexBack, -90, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
                End If
            End If
        End If

        If partOri.partOrientation = "XYZ" And partOri.partName = cabConstants.nameBlendeUnten Then
            vertexBack = rotateVertexX(vertexBack, 0, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

        End If

        ' Counter parts named Theke in XYZ orientation are tipped 90 about X.
        If partOri.partOrientation = "XYZ" And (partOri.partName = "Theke") Then '20230301 20240112
            vertexBack = rotateVertexX(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))

        End If

        ' The hinge setting flips only one door side: left doors when HingePosition is "2", right
        ' doors when it is "1".
        If partOri.partName.StartsWith(cabConstants.nameDoorLeft) And INI.Lesen("CNC", "HingePosition", globalVars.iniTelteDex) = "2" Then '20240412
            vertexBack = rotateVertexZ(vertexBack, 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))

        ElseIf partOri.partName.StartsWith(cabConstants.nameDoorRight) And INI.Lesen("CNC", "HingePosition", globalVars.iniTelteDex) = "1" Then '20240412
            vertexBack = rotateVertexZ(vertexBack, 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))

        ElseIf (";" & INI.Lesen("CNC", "partTurn180", globalVars.iniTelteDex) & ";").Contains(";" & partOri.partName & ";") Then '20240619
            vertexBack = rotateVertexZ(vertexBack, 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
        End If


        If Not partOri.idPartStr Is Nothing Then  '20240103
            If partOri.idPartStr.Contains("front") Or partOri.idPartStr.Contains("blind") Then
                ' The area list comes from the cabinet at cabParameterActive, not the part's
                ' partCabinetActive; the count check keeps idParentAreaprop inside that list.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > partOri.idParentAreaprop Then 'Sicherheitsbedingung eingebaut 20240330
                    ' Fronts and blinds in an area whose idSubAreaprop is 10 or more are flipped
                    ' face-down about X.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partOri.idParentAreaprop).idSubAreaprop >= 10 Then '20220328
                        vertexBack = rotateVertexX(vertexBack, 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
                    End If
                End If
            End If
        End If

        If Not partOri.idPartStr Is Nothing Then  '20240103
            If partOri.idPartStr.Contains("front") Or partOri.idPartStr.Contains("blind") Then
                ' RotateFrontOnCNC adds its own X flip; a front already flipped above is then
                ' turned 180 about X a second time about the same point.
                If INI.Lesen("CNC", "RotateFrontOnCNC", globalVars.iniTelteDex) = "1" Then '202412
                    vertexBack = rotateVertexX(vertexBack, 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
                End If
            End If
        End If

        ' FormatDoorFirst is compared in upper case, so "true" also matches; only exact door names
        ' qualify here, unlike the prefix tests used for hinges.
        If (partOri.partName = cabConstants.nameDoorLeft Or partOri.partName = cabConstants.nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", globalVars.iniTelteDex)) = "TRUE" Then '20240806 20240920 Zur Schicht
            If partOri.rotateOnCNC = 1 Then '20240806 Rücktür liegend
                ' A lying door is turned about fixed points near the origin rather than its own
                ' position, so its coordinates move with the turn.
                vertexBack = rotateVertexZ(vertexBack, -90, New vec3DTC(0, 0, 1))
                vertexBack = rotateVertexY(vertexBack, 180, New vec3DTC(0, 0, partOri.posZprop))


                ' After the turns the y value is moved back by twice posX, e.g. posX 350 lowers y
                ' by 700.
                vertexBack.y = vertexBack.y - partOri.posXprop - partOri.posXprop
            Else '20240806
                vertexBack = rotateVertexY(vertexBack, 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
            End If
        ElseIf checkVersionOK(202410) And checkPartIsFront(partOri) And UCase(INI.Lesen("CNC", "FormatDoorFirst", globalVars.iniTelteDex)) = "TRUE" Then '20240920


            If partOri.rotateOnCNC = 1 Then '20240806 Rücktür liegend
                vertexBack = rotateVertexZ(vertexBack, -90, New vec3DTC(0, 0, 1))
                vertexBack = rotateVertexY(vertexBack, 180, New vec3DTC(0, 0, partOri.posZprop))


                vertexBack.y = vertexBack.y - partOri.posXprop - partOri.posXprop
            Else '20240806
                vertexBack = rotateVertexY(vertexBack, 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
            End If
        Else '20240808
            ' Without door-first format a part marked rotateOnCNC = 1 only gets a 90 Z turn about
            ' a fixed point.
            If partOri.rotateOnCNC = 1 Then '20240806
                vertexBack = rotateVertexZ(vertexBack, 90, New vec3DTC(0, 0, 1))


            End If
        End If

        ' YZ- cover-up parts get three successive 90 turns about X, Y and Z about the part
        ' position.
        If partOri.idPartStr IsNot Nothing AndAlso (partOri.idPartStr.Contains(cabConstants.nameCoverUp) And partOri.partOrientation = "YZ-") Then '20240424
            vertexBack = rotateVertexX(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            vertexBack = rotateVertexY(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))
            vertexBack = rotateVertexZ(vertexBack, 90, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop)))


        End If

        ' These global turns apply to every part about a fixed point; with both enabled the result
        ' is 270 in total.
        If globalVars.INIRotate180 = "1" Then '20240504
            vertexBack = rotateVertexZ(vertexBack, 180, New vec3DTC(0, 0, 1))

        End If

        If globalVars.INIRotate90 = "1" Then '20241009
            vertexBack = rotateVertexZ(vertexBack, 90, New vec3DTC(0, 0, 1))

        End If

        ' RW parts are flipped about Y when rotateBack180 is "1".
        If INI.Lesen("CNC", "rotateBack180", globalVars.iniTelteDex) = "1" And partOri.partName = cabConstants.nameRW Then '20240628
            vertexBack = rotateVertexY(vertexBack, 180, New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))
        End If


        Dim rotateCond As Boolean = False
        ' Names are upper-cased and wrapped in semicolons so matching is case-insensitive and
        ' whole-name only.
        Dim rotateTop180Names As String = (";" & INI.Lesen("CNC", "rotateTop180Names", globalVars.iniTelteDex).ToUpper & ";")
        ' Length above 2 means the setting supplied something beyond the two added semicolons;
        ' otherwise top and intermediate boards are the default targets.
        If rotateTop180Names.Length > 2 Then
            If rotateTop180Names.Contains(";" & partOri.partName.ToUpper & ";") Then
                rotateCond = True
            End If
        ElseIf partOri.partName = cabConstants.nameBodenOben Or partOri.partName = cabConstants.nameZwischenBoden Then
            rotateCond = True
        End If
        If INI.Lesen("CNC", "rotateTop180", globalVars.iniTelteDex) = "1" And rotateCond = True Then '20241101
            ' The pivot is shifted in X by half of partListArray(2) parsed by valFromString, e.g.
            ' "600" moves it 300 past posX, so the board flips about its middle.
            vertexBack = rotateVertexY(vertexBack, 180, (New vec3DTC(partOri.posXprop + valFromString(partOri.partListArray(2)) / 2, partOri.posYprop, partOri.posZprop))) '20240816

        End If

        If INI.Lesen("CNC", "NexuInTop", globalVars.iniTelteDex) = "1" Then '20241029
            Dim rotToTop As Boolean = False
            ' Only drillings whose pattern name starts with "Nexu" count; the last one with face
            ' 1001 or 1000 decides, e.g. 1001 then 1000 leaves rotToTop False.
            For Each dr In partOri.partDrillings
                If dr.drillPatternName.StartsWith("Nexu") Then
                    If dr.drillFace = 1001 Then
                        rotToTop = True
                    ElseIf dr.drillFace = 1000 Then
                        rotToTop = False
                    End If
                End If
            Next
            If rotToTop Then '20241029
                vertexBack = rotateVertexY(vertexBack, 180, (New vec3DTC(partOri.posXprop, partOri.posYprop, partOri.posZprop))) '20240816
            End If
        End If


        ' The rotations only move coordinates, so type, edge data, radius and arc type are copied
        ' back from the input vertex.
        vertexBack.type = vertOri.type
        vertexBack.edgeName = vertOri.edgeName
        vertexBack.edgeThickness = vertOri.edgeThickness
        vertexBack.edgePosition = vertOri.edgePosition
        vertexBack.r = vertOri.r
        vertexBack.arctype = vertOri.arctype

        '20170617 : Aufgabe zur gewinkelten Kante und die Materialstärke der Kante
        placeVertexOnXY = vertexBack

    End Function

End Module
