' Flattens one cabinet part into CNC coordinates. placePartOnXY maps the part's bottom and top
' outlines, drillings, grooves and cutouts from cabinet space onto a part lying in XY, with the
' lower-left corner of its bounding box at the origin, and returns them in a new cabParts. The
' steps run in a fixed order: place the outline and build its box, optionally round front corners,
' widen the box for premilling, decide on a quarter turn, shift to the origin, then process
' drillings, grooves and cutouts. The turn decision is written to partOri.rotateOnCNC before the
' machining loops, which read it, and is reset to 0 once the result is built. Settings come from
' INI.Lesen on the "CNC" section and from shared state such as INIRotate180, INIRotate90,
' startPelraTo, openFront, visibleFront, cabParameterList and the module-level angleArc; the input
' part is also written to (partHasArc, rotateOnCNC, rounded side angles and, for nameSockel,
' partListArray(3)).
Option Explicit On
Imports System.Math
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports System.Runtime.InteropServices
Imports devDept.Graphics

Partial Module cabMath


    ''' <summary>
    ''' Preconditions that follow from the indexing. partPolygonBottom needs at least two vertices.
    ''' For side panels with a custom cabinet polygon, both outlines need four. The premill and
    ''' handle steps read partListArray entries up to index 16, so the array needs 17 entries. The
    ''' cutout string rewrites need at least four "/"-separated fields after the label, and the
    ''' rectangle rebuilds need four cutout vertices. On a nameSockel part, a non-numeric
    ''' partListArray(3) makes CDbl raise an error.
    ''' </summary>
    Public Function placePartOnXY(partOri As cabParts) As cabParts
        ' Decimal places for every shift-and-round step. It is 3 for the outline and the
        ' drillings. The grooves loop sets it to 2 on its first groove and never sets it back, so
        ' the vertex-based cutouts after that loop round to 2 places, or to 3 only when the part
        ' has no grooves.
        Dim CornerDigits As Integer = 3 'digitst wurden von 5 auf 3 reduziert.
        ' The box starts at 99999 and -99999 so that the first vertex compared replaces each
        ' bound. If every coordinate on an axis lay beyond these magnitudes, that bound would stay
        ' at its start value.
        Dim cornerXMin As Double = 99999
        Dim cornerYMin As Double = 99999
        Dim cornerZMin As Double = 99999
        Dim cornerXMax As Double = -99999
        Dim cornerYMax As Double = -99999
        Dim cornerZMax As Double = -99999
        ' The drilling and groove lists come in start/end pairs that grow together, one entry each
        ' per item, so entry n of each pair belongs to the same drilling or groove and .Last of
        ' both lists is the current one.
        Dim placedVerticesBottom As New List(Of vec3DTC)
        Dim placedVerticesTop As New List(Of vec3DTC)
        Dim placedVerticesDrillings As New List(Of vec3DTC)
        Dim placedVerticesDrillingsPos1 As New List(Of vec3DTC)
        Dim newDrillings As New List(Of cabParts.Drilling)
        Dim placedVerticesGroovesPos0 As New List(Of vec3DTC)
        Dim placedVerticesGroovesPos1 As New List(Of vec3DTC)
        Dim placedRecessPos As New List(Of vec3DTC)
        Dim recessAngle As Double = 0.0
        Dim newGrooves As New List(Of cabParts.Groove)
        Dim newCutouts As New List(Of cabParts.Cutout)
        Dim placedVerticesCutouts As New List(Of vec3DTC)
        Dim placedVerticesCutoutsPos1 As New List(Of vec3DTC)
        Dim maxCoordXpart As Double = -9999
        Dim maxCoordYpart As Double = -9999
        Dim hasArc As Boolean = False
        Dim IND1 As Integer
        Dim IND2 As Integer = 0
        Dim formatNCEdges As Boolean
        Dim cutLength As Double
        Dim isRotateToX As Boolean
        Dim minCoordXpart As Double
        Dim minCoordYpart As Double
        Dim minCoordZpart As Double
        Dim maxCoordXplaced As Double
        Dim maxCoordYplaced As Double
        Dim maxCoordZpart As Double

        ' When the second bottom vertex has arctype 1 and the part does not lie in XY, angleArc
        ' (module state, not a local) gets the slope of the first bottom edge as -Atan(dX/dZ) in
        ' radians. Example: dX 100 and dZ 100 give -0.785. A dZ of 0 makes the quotient infinite
        ' rather than raising an error, so the result is ±π/2; dX and dZ both 0 give NaN.
        If partOri.partPolygonBottom(1).arctype = 1 And Not partOri.partOrientation = "XY" Then
            Dim distX As Double = partOri.partPolygonBottom(1).X - partOri.partPolygonBottom(0).X
            Dim distZ As Double = partOri.partPolygonBottom(1).z - partOri.partPolygonBottom(0).z
            angleArc = -Math.Atan(distX / distZ)
            calcRadToDeg(angleArc)
        Else
            angleArc = 0
        End If
        ' These are new lists holding the source vertices, so the side-panel case below can clear
        ' and refill them without emptying the part's own polygon lists.
        Dim polygonBottom As New List(Of vec3DTC)
        Dim polygonTop As New List(Of vec3DTC)


        For Each vertBottom As vec3DTC In partOri.partPolygonBottom
            polygonBottom.Add(vertBottom)
        Next
        For Each vertTop As vec3DTC In partOri.partPolygonTop
            polygonTop.Add(vertTop)
        Next
        ' Left and right side panels whose cabinet has a custom side polygon get two new closed
        ' rings built across the thickness. The first ring joins bottom and top vertices 0 and 1,
        ' the second joins vertices 3 and 2, and each ends on its own start vertex. And binds
        ' tighter than Or, so the test reads (left list filled and part is nameSeiteLinks) or
        ' (right list filled and part is nameSeiteRechts). The cabinet index used here is
        ' cabParameterActive, not the part's partCabinetActive.
        If cabParameterList.Item(cabParameterActive).cabSideLeftPolygon.Count > 0 _
            And partOri.partName = nameSeiteLinks Or _
            cabParameterList.Item(cabParameterActive).cabSideRightPolygon.Count > 0 _
            And partOri.partName = nameSeiteRechts Then
            polygonBottom.Clear()
            polygonTop.Clear()
            polygonBottom.Add(partOri.partPolygonBottom(0))
            polygonBottom.Add(partOri.partPolygonTop(0))
            polygonBottom.Add(partOri.partPolygonTop(1))
            polygonBottom.Add(partOri.partPolygonBottom(1))
            polygonBottom.Add(partOri.partPolygonBottom(0))
            polygonTop.Add(partOri.partPolygonBottom(3))
            polygonTop.Add(partOri.partPolygonTop(3))
            polygonTop.Add(partOri.partPolygonTop(2))
            polygonTop.Add(partOri.partPolygonBottom(2))
            polygonTop.Add(partOri.partPolygonBottom(3))
        End If

        ' Each vertex is mapped by placeVertexOnXY. Arc type, radius, type and the edge name,
        ' position and thickness are then copied from the source vertex onto the placed one, and
        ' the running box is widened. Only bottom vertices are checked for type 1: one such vertex
        ' sets both the local hasArc and partOri.partHasArc.
        For Each vertBottom As vec3DTC In polygonBottom 'partOri.partPolygonBottom
            placedVerticesBottom.Add(placeVertexOnXY(partOri, vertBottom))
            placedVerticesBottom.Last.arctype = vertBottom.arctype
            placedVerticesBottom.Last.r = vertBottom.r
            placedVerticesBottom.Last.type = vertBottom.type
            placedVerticesBottom.Last.edgeName = vertBottom.edgeName
            placedVerticesBottom.Last.edgePosition = vertBottom.edgePosition
            placedVerticesBottom.Last.edgeThickness = vertBottom.edgeThickness
            ' With INIRotate180 set to "1", bottom edge labels change: "Long" becomes "r", "r"
            ' becomes "l", and "h" and "v" swap. Any other label, such as "l", is kept. Each
            ' vertex passes through the ElseIf chain once, so a label that has just become "r" is
            ' not turned into "l". Top vertices keep their labels.
            If INIRotate180 = "1" Then
                If placedVerticesBottom.Last.edgePosition = "Long" Then
                    placedVerticesBottom.Last.edgePosition = "r"
                ElseIf placedVerticesBottom.Last.edgePosition = "h" Then
                    placedVerticesBottom.Last.edgePosition = "v"
                ElseIf placedVerticesBottom.Last.edgePosition = "r" Then
                    placedVerticesBottom.Last.edgePosition = "l"
                ElseIf placedVerticesBottom.Last.edgePosition = "v" Then
                    placedVerticesBottom.Last.edgePosition = "h"
                End If
            End If

            If placedVerticesBottom.Last.X < cornerXMin Then
                cornerXMin = placedVerticesBottom.Last.X
            End If
            If placedVerticesBottom.Last.Y < cornerYMin Then
                cornerYMin = placedVerticesBottom.Last.Y
            End If
            If placedVerticesBottom.Last.Z < cornerZMin Then
                cornerZMin = placedVerticesBottom.Last.Z
            End If
            If placedVerticesBottom.Last.X > cornerXMax Then
                cornerXMax = placedVerticesBottom.Last.X
            End If
            If placedVerticesBottom.Last.Y > cornerYMax Then
                cornerYMax = placedVerticesBottom.Last.Y
            End If
            If placedVerticesBottom.Last.Z > cornerZMax Then
                cornerZMax = placedVerticesBottom.Last.Z
            End If
            If placedVerticesBottom.Last.type = 1 Then
                hasArc = True
                partOri.partHasArc = True
            End If

        Next
        ' Top vertices are placed and copied the same way and widen the same box. As a result the
        ' box's Z range spans both faces, and later gives the top Z and the thickness check.
        For Each vertTop As vec3DTC In polygonTop 'partOri.partPolygonTop
            placedVerticesTop.Add(placeVertexOnXY(partOri, vertTop))
            placedVerticesTop.Last.arctype = vertTop.arctype
            placedVerticesTop.Last.r = vertTop.r
            placedVerticesTop.Last.type = vertTop.type
            placedVerticesTop.Last.edgeName = vertTop.edgeName
            placedVerticesTop.Last.edgePosition = vertTop.edgePosition
            placedVerticesTop.Last.edgeThickness = vertTop.edgeThickness
            If placedVerticesTop.Last.X < cornerXMin Then
                cornerXMin = placedVerticesTop.Last.X
            End If
            If placedVerticesTop.Last.Y < cornerYMin Then
                cornerYMin = placedVerticesTop.Last.Y
            End If
            If placedVerticesTop.Last.Z < cornerZMin Then
                cornerZMin = placedVerticesTop.Last.Z
            End If
            If placedVerticesTop.Last.X > cornerXMax Then
                cornerXMax = placedVerticesTop.Last.X
            End If
            If placedVerticesTop.Last.Y > cornerYMax Then
                cornerYMax = placedVerticesTop.Last.Y
            End If
            If placedVerticesTop.Last.Z > cornerZMax Then
                cornerZMax = placedVerticesTop.Last.Z
            End If
        Next

        ' IND1 is the last edge index for the corner-rounding loop. A closed outline of n vertices
        ' repeats its first vertex at the end, so it has n-1 edges numbered 0 to n-2; a rectangle
        ' stored as 5 vertices gives IND1 = 3. A type-1 bottom vertex sets IND1 to -1, so the loop
        ' body does not run. IND2 counts the vertices inserted so far.
        IND1 = placedVerticesBottom.Count - 2
        IND2 = 0
        If hasArc Then
            IND1 = -1
        End If

        ' For nameDoorLeft or nameDoorRight parts, or when checkVersionOK(202410) holds for a part
        ' accepted by checkPartIsFront, a FormatDoorFirst of "TRUE" in any letter case reverses
        ' both outlines before corner rounding. The rounding loop then walks the edges in the
        ' opposite order, and edge 0 starts at what was the last vertex.
        If (partOri.partName = cabConstants.nameDoorLeft Or partOri.partName = cabConstants.nameDoorRight) _
            And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
            placedVerticesBottom.Reverse()
            placedVerticesTop.Reverse()
        ElseIf checkVersionOK(202410) And checkPartIsFront(partOri) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
            placedVerticesBottom.Reverse()
            placedVerticesTop.Reverse()
        End If

        ' Front corner rounding. For each edge from vertex i+IND2 to i+IND2+1, when the end vertex
        ' has type 0 and the part qualifies, the start vertex is pulled back along the edge by the
        ' radius and two vertices are inserted in front of it. A part qualifies when its cabinet
        ' has cabFrontCornerRadius above 0, idPartStr contains "front" or "blind", and the parent
        ' area has fronts. Bottom and top are edited at the same indices, so both lists must have
        ' the same length and order.
        For i As Integer = 0 To IND1
            Dim vertPrevious As New vec3DTC
            ' And and AndAlso share one precedence level and are evaluated left to right. The type
            ' test, checkVersionOK(202330) and the area-count test are all evaluated. AndAlso then
            ' stops before Contains when idPartStr is Nothing, and before
            ' cabAreaList(idParentAreaprop) is indexed when the count test failed.
            If placedVerticesBottom(i + IND2 + 1).type = 0 And checkVersionOK(202330) _
                And cabParameterList.Item(partOri.partCabinetActive).cabAreaList.Count > partOri.idParentAreaprop _
                AndAlso partOri.idPartStr IsNot Nothing _
                AndAlso (cabParameterList.Item(partOri.partCabinetActive).cabFrontCornerRadius > 0 _
                And (partOri.idPartStr.Contains("front") Or partOri.idPartStr.Contains("blind")) _
                And cabParameterList.Item(partOri.partCabinetActive).cabAreaList(partOri.idParentAreaprop).cabAreaParameters.fronts.Count > 0) Then
                Dim vertStart As New vec3DTC
                vertStart.X = placedVerticesBottom(i + IND2).X
                vertStart.Y = placedVerticesBottom(i + IND2).Y
                vertStart.Z = placedVerticesBottom(i + IND2).Z
                Dim vertEnd As New vec3DTC
                vertEnd.X = placedVerticesBottom(i + IND2 + 1).X
                vertEnd.Y = placedVerticesBottom(i + IND2 + 1).Y
                vertEnd.Z = placedVerticesBottom(i + IND2 + 1).Z
                ' cornerOffset is the radius times cos 45°, the distance along each axis from a
                ' circle's centre to its 45° point. Example: a radius of 10 gives 7.071.
                Dim cornerRadius As Double = cabParameterList.Item(partOri.partCabinetActive).cabFrontCornerRadius
                Dim cornerOffset As Double = cornerRadius * Math.Cos(Math.PI / 4)
                Dim vertCorner As New vec3DTC
                vertCorner.Y = vertStart.Y
                ' Worked case for an edge running down in Y, from (0, 500) to (0, 0), with radius
                ' 10 and box X 0..600. vertCorner becomes (-10, 500), the start moves to (0, 490)
                ' and vertEnd to (-2.929, 497.071). Corner and end are mirrored to the +X side, as
                ' (10, 500) and (2.929, 497.071), only when the start X lies strictly inside the
                ' box's X range.
                If vertStart.X = vertEnd.X And vertStart.Y > vertEnd.Y Then
                    vertCorner.X = vertStart.X - cornerRadius
                    vertCorner.Y = vertStart.Y
                    vertStart.Y = vertStart.Y - cornerRadius
                    vertEnd.X = vertStart.X - cornerRadius + cornerOffset
                    vertEnd.Y = vertStart.Y + cornerOffset
                    If vertStart.X > cornerXMin And vertStart.X < cornerXMax Then
                        vertCorner.X = vertStart.X + cornerRadius
                        vertEnd.X = vertStart.X + cornerRadius - cornerOffset
                    End If
                ElseIf vertStart.X = vertEnd.X Then
                    vertCorner.X = vertStart.X + cornerRadius
                    vertCorner.Y = vertStart.Y
                    vertStart.Y = vertStart.Y + cornerRadius
                    vertEnd.X = vertStart.X + cornerRadius - cornerOffset
                    vertEnd.Y = vertStart.Y - cornerOffset
                ElseIf vertStart.Y = vertEnd.Y And vertStart.X > vertEnd.X Then
                    vertCorner.X = vertStart.X
                    vertCorner.Y = vertStart.Y + cornerRadius
                    vertStart.X = vertStart.X - cornerRadius
                    vertEnd.X = vertStart.X + cornerOffset
                    vertEnd.Y = vertStart.Y + cornerRadius - cornerOffset
                ElseIf vertStart.Y = vertEnd.Y Then
                    vertCorner.X = vertStart.X
                    vertCorner.Y = vertStart.Y - cornerRadius
                    vertStart.X = vertStart.X + cornerRadius
                    vertEnd.X = vertStart.X - cornerOffset
                    vertEnd.Y = vertStart.Y - cornerRadius + cornerOffset
                    If vertStart.X - cornerRadius > cornerXMin And vertStart.X - cornerRadius < cornerXMax Then
                        vertCorner.Y = vertStart.Y + cornerRadius
                        vertEnd.Y = vertStart.Y + cornerRadius - cornerOffset
                    End If
                End If
                ' On the first edge, the closing vertex at the end of each list is moved onto the
                ' corner point, so the ring still ends where it now begins. vertEnd and then
                ' vertCorner are inserted at index 0; the later Insert goes in front, so the
                ' corner comes first. Both take Z from element 0. vertCorner's type, r, arctype
                ' and edgePosition are those of a fresh vec3DTC, and vertEnd is built with 1 and
                ' the radius as its fourth and fifth constructor arguments.
                If i = 0 Then
                    vertPrevious.X = placedVerticesBottom(i).X
                    vertPrevious.Y = placedVerticesBottom(i).Y + cornerRadius
                    vertPrevious.Z = placedVerticesBottom(i).Z
                    placedVerticesBottom(i).X = vertStart.X
                    placedVerticesBottom(i).Y = vertStart.Y
                    placedVerticesBottom.Last.X = vertCorner.X
                    placedVerticesBottom.Last.Y = vertCorner.Y
                    placedVerticesBottom.Insert(i, New vec3DTC(vertEnd.X, vertEnd.Y, placedVerticesBottom(0).Z, 1, cornerRadius, 0, vertCorner.edgePosition))
                    placedVerticesBottom.Insert(i, New vec3DTC(vertCorner.X, vertCorner.Y, placedVerticesBottom(0).Z, vertCorner.type, vertCorner.r, CInt(vertCorner.arctype), vertCorner.edgePosition))
                    placedVerticesTop(i).X = vertStart.X
                    placedVerticesTop(i).Y = vertStart.Y
                    placedVerticesTop.Last.X = vertCorner.X
                    placedVerticesTop.Last.Y = vertCorner.Y
                    placedVerticesTop.Insert(i, New vec3DTC(vertEnd.X, vertEnd.Y, placedVerticesTop(0).Z, 1, cornerRadius, 0, vertCorner.edgePosition))
                    placedVerticesTop.Insert(i, New vec3DTC(vertCorner.X, vertCorner.Y, placedVerticesTop(0).Z, vertCorner.type, vertCorner.r, CInt(vertCorner.arctype), vertCorner.edgePosition))
                    ' IND2 grows by 2 for each rounded corner, so that on the next pass i+IND2
                    ' again points at the original vertex that followed. Example: after edge 0 is
                    ' rounded, original vertex 1 sits at index 3, which is 1 + 2.
                    IND2 = IND2 + 2
                Else
                    ' Later edges insert at the start vertex's own index, so the corner and the
                    ' arc point come before the moved start. The closing vertex is not touched
                    ' here.
                    placedVerticesBottom(i + IND2).X = vertStart.X
                    placedVerticesBottom(i + IND2).Y = vertStart.Y
                    placedVerticesBottom.Insert(i + IND2, New vec3DTC(vertEnd.X, vertEnd.Y, placedVerticesBottom(0).Z, 1, cornerRadius, 0, vertCorner.edgePosition))
                    placedVerticesBottom.Insert(i + IND2, New vec3DTC(vertCorner.X, vertCorner.Y, placedVerticesBottom(0).Z, vertCorner.type, vertCorner.r, CInt(vertCorner.arctype), vertCorner.edgePosition))
                    placedVerticesTop(i + IND2).X = vertStart.X
                    placedVerticesTop(i + IND2).Y = vertStart.Y
                    placedVerticesTop.Insert(i + IND2, New vec3DTC(vertEnd.X, vertEnd.Y, placedVerticesTop(0).Z, 1, cornerRadius, 0, vertCorner.edgePosition))
                    placedVerticesTop.Insert(i + IND2, New vec3DTC(vertCorner.X, vertCorner.Y, placedVerticesTop(0).Z, vertCorner.type, vertCorner.r, CInt(vertCorner.arctype), vertCorner.edgePosition))
                    IND2 = IND2 + 2
                End If
                vertPrevious.X = vertStart.X
                vertPrevious.Y = vertStart.Y
                vertPrevious.Z = vertStart.Z
            End If
        Next

        ' formatNCEdges follows partFormatOnCNCCNC. Without it, cutLength is forced to 0, which
        ' turns off both premill widening blocks and the premill offset for cutouts further down.
        formatNCEdges = False
        If partOri.partFormatOnCNCCNC Then formatNCEdges = True

        cutLength = Val(INI.Lesen("CNC", "KAMPremillMM", iniTelteDex))
        If formatNCEdges = False Then cutLength = 0

        ' Premill widening. Each box side grows by cutLength minus its partListArray value, read
        ' with Val, when that value is above 0: index 16 for XMin, 7 for YMin, 10 for XMax and 13
        ' for YMax. Example: cutLength 2 and a value of 0.5 widen that side by 1.5; a value above
        ' cutLength shrinks the side instead. The outline vertices are not moved, so the later
        ' shift leaves this margin between the box edge and the outline.
        If UCase(INI.Lesen("CNC", "PremillEdge", iniTelteDex)) = "TRUE" And cutLength > 0 And formatNCEdges Then
            If Val(partOri.partListArray(16)) > 0 Then
                cornerXMin = cornerXMin - (cutLength - Val(partOri.partListArray(16)))
            End If
            If Val(partOri.partListArray(7)) > 0 Then
                cornerYMin = cornerYMin - (cutLength - Val(partOri.partListArray(7)))
            End If
            If Val(partOri.partListArray(10)) > 0 Then
                cornerXMax = cornerXMax + (cutLength - Val(partOri.partListArray(10)))
            End If
            If Val(partOri.partListArray(13)) > 0 Then
                cornerYMax = cornerYMax + (cutLength - Val(partOri.partListArray(13)))
            End If
        End If

        ' The first matching branch decides the quarter turn. The rules are, in order: X narrower
        ' than Y with RotateToX "TRUE"; nameDrawerFront or front parts with RotateFront "1",
        ' either within the RotateToXUpToMM limit or when narrower in X than Y; GrainNesting "1"
        ' for grain-rotated parts and "2" for the others; and top or bottom Blende parts narrower
        ' in X when RotateToX is not "1". A RotateToXUpToMM of 0 means no limit. Example: under
        ' the first rule a 400 x 800 part turns with a limit of 600, but not with 300.
        isRotateToX = False
        If cornerXMax - cornerXMin < _
                cornerYMax - cornerYMin And UCase(INI.Lesen("CNC", "RotateToX", iniTelteDex)) = "TRUE" And _
                (Val(INI.Lesen("CNC", "RotateToXUpToMM", iniTelteDex)) = 0 _
                    Or cornerXMax - cornerXMin < Val(INI.Lesen("CNC", "RotateToXUpToMM", iniTelteDex))) Then
            isRotateToX = True
        ElseIf (partOri.partName = nameDrawerFront Or checkPartIsFront(partOri) And Not partOri.partOrientation = "XY") _
            And INI.Lesen("CNC", "RotateFront", iniTelteDex) = "1" And _
        (Val(INI.Lesen("CNC", "RotateToXUpToMM", iniTelteDex)) = 0 _
        Or cornerXMax - cornerXMin < Val(INI.Lesen("CNC", "RotateToXUpToMM", iniTelteDex))) Then
            ' The ElseIf above groups as: nameDrawerFront, or (checkPartIsFront and not lying in
            ' XY), because And binds tighter than Or. The next ElseIf uses the same grouping.
            isRotateToX = True
        ElseIf (partOri.partName = nameDrawerFront Or checkPartIsFront(partOri) And Not partOri.partOrientation = "XY") _
            And INI.Lesen("CNC", "RotateFront", iniTelteDex) = "1" And _
        cornerXMax - cornerXMin < cornerYMax - cornerYMin Then
            isRotateToX = True
        ElseIf partOri.partGrainRotated And INI.Lesen("CNC", "GrainNesting", iniTelteDex) = "1" Then
            isRotateToX = True
        ElseIf partOri.partGrainRotated = False And INI.Lesen("CNC", "GrainNesting", iniTelteDex) = "2" Then
            isRotateToX = True
        ElseIf (partOri.partName = nameBlendeOben Or partOri.partName = nameBlendeUnten) And _
         INI.Lesen("CNC", "RotateToX", iniTelteDex) <> "1" And _
         cornerXMax - cornerXMin < cornerYMax - cornerYMin Then
            isRotateToX = True
        End If
        ' The partDisplay form's useRotateToX switch can veto every rule above, and the
        ' ExcludePartTurn list can veto after it. That list is wrapped in semicolons so that only
        ' a whole entry matches: in ";A;Side;" the name "Side" matches but "Sid" does not. The
        ' match is case-sensitive.
        If Not My.Forms.partDisplay.useRotateToX Then
            isRotateToX = False
        End If
        'pruefung, ob das Bauteil ein im ini definiertes Attribut hat
        If isRotateToX AndAlso (";" & INI.Lesen("CNC", "ExcludePartTurn", iniTelteDex) & ";").Contains(";" & partOri.partName & ";") Then isRotateToX = False

        ' rotateOnCNC is set on partOri now because the drilling, groove and cutout code below
        ' reads it. The box is reset and rebuilt from the vertices turned by rotateVertexZ by 90
        ' about +Z. Bottom coordinates are rounded to 2 places before turning; top coordinates are
        ' not.
        If isRotateToX Then
            partOri.rotateOnCNC = 1
            maxCoordXpart = -9999
            maxCoordYpart = -9999
            cornerXMin = 99999
            cornerYMin = 99999
            cornerZMin = 99999
            cornerXMax = -99999
            cornerYMax = -99999
            cornerZMax = -99999
            For i As Integer = 0 To placedVerticesBottom.Count - 1
                placedVerticesBottom(i).X = Math.Round(placedVerticesBottom(i).X, 2)
                placedVerticesBottom(i).Y = Math.Round(placedVerticesBottom(i).Y, 2)
                placedVerticesBottom(i).Z = Math.Round(placedVerticesBottom(i).Z, 2)
                placedVerticesBottom(i) = rotateVertexZ(placedVerticesBottom(i), 90, New vec3DTC(0, 0, 1))

                If placedVerticesBottom.Item(i).X < cornerXMin Then
                    cornerXMin = placedVerticesBottom.Item(i).X
                End If
                If placedVerticesBottom.Item(i).Y < cornerYMin Then
                    cornerYMin = placedVerticesBottom.Item(i).Y
                End If
                If placedVerticesBottom.Item(i).Z < cornerZMin Then
                    cornerZMin = placedVerticesBottom.Item(i).Z
                End If
                If placedVerticesBottom.Item(i).X > cornerXMax Then
                    cornerXMax = placedVerticesBottom.Item(i).X
                End If
                If placedVerticesBottom.Item(i).Y > cornerYMax Then
                    cornerYMax = placedVerticesBottom(i).Y
                End If
                If placedVerticesBottom(i).Z > cornerZMax Then
                    cornerZMax = placedVerticesBottom(i).Z
                End If 'kein Exit For einbauen, da hier der Bogen erzeugt wird
            Next
            'ist identisch mit obrem Code, nur die oberen punkte musst teilweise rotiert werden, der Bogen erstreckt sich nur nach unten...
            For i2 As Integer = 0 To placedVerticesTop.Count - 1
                placedVerticesTop(i2) = rotateVertexZ(placedVerticesTop(i2), 90, New vec3DTC(0, 0, 1))
                If placedVerticesTop.Item(i2).X < cornerXMin Then
                    cornerXMin = placedVerticesTop.Item(i2).X
                End If
                If placedVerticesTop.Item(i2).Y < cornerYMin Then
                    cornerYMin = placedVerticesTop.Item(i2).Y
                End If
                If placedVerticesTop.Item(i2).Z < cornerZMin Then
                    cornerZMin = placedVerticesTop.Item(i2).Z
                End If
                If placedVerticesTop.Item(i2).X > cornerXMax Then
                    cornerXMax = placedVerticesTop.Item(i2).X
                End If
                If placedVerticesTop.Item(i2).Y > cornerYMax Then
                    cornerYMax = placedVerticesTop(i2).Y
                End If
                If placedVerticesTop(i2).Z > cornerZMax Then
                    cornerZMax = placedVerticesTop(i2).Z
                End If 'kein Exit For einbauen, da hier der Bogen ende oben kopiert wird
            Next

            ' Premill widening for the turned box. The widening done before the turn was lost when
            ' the box was reset. The partListArray values now map to different sides, following
            ' the quarter turn: 16 widens YMin, 13 XMin, 7 XMax and 10 YMax. formatNCEdges is not
            ' tested here, but cutLength is already 0 when formatting is off.
            If UCase(INI.Lesen("CNC", "PremillEdge", iniTelteDex)) = "TRUE" And cutLength > 0 Then
                If Val(partOri.partListArray(16)) > 0 Then
                    cornerYMin = cornerYMin - (cutLength - Val(partOri.partListArray(16)))
                End If
                If Val(partOri.partListArray(13)) > 0 Then
                    cornerXMin = cornerXMin - (cutLength - Val(partOri.partListArray(13)))
                End If
                If Val(partOri.partListArray(7)) > 0 Then
                    cornerXMax = cornerXMax + (cutLength - Val(partOri.partListArray(7)))
                End If
                If Val(partOri.partListArray(10)) > 0 Then
                    cornerYMax = cornerYMax + (cutLength - Val(partOri.partListArray(10)))
                End If
            End If
        End If

        ' Shift to the origin. Every outline vertex has the box minima subtracted and is rounded
        ' to CornerDigits, which puts the lower-left box corner at (0, 0). Bottom vertices get Z 0
        ' and top vertices Z = |ZMax - ZMin|; a box Z range of 100 to 119 puts the top at 19.
        ' vec3DTC is a class, so the For Each loops change the list entries themselves.
        minCoordXpart = 99999
        minCoordYpart = 99999
        minCoordZpart = 99999
        maxCoordXplaced = -99999
        maxCoordYplaced = -99999
        maxCoordZpart = -99999
        For Each vert As vec3DTC In placedVerticesBottom
            vert.X = Math.Round(vert.X - cornerXMin, CornerDigits)
            vert.Y = Math.Round(vert.Y - cornerYMin, CornerDigits)
            vert.Z = 0
            If vert.X > maxCoordXpart Then
                maxCoordXpart = vert.X
            End If
            If vert.Y > maxCoordYpart Then
                maxCoordYpart = vert.Y
            End If
            If vert.X < minCoordXpart Then
                minCoordXpart = vert.X
            End If
            If vert.Y < minCoordYpart Then
                minCoordYpart = vert.Y
            End If
            If vert.Z < minCoordZpart Then
                minCoordZpart = vert.Z
            End If
            If vert.X > maxCoordXplaced Then
                maxCoordXplaced = vert.X
            End If
            If vert.Y > maxCoordYplaced Then
                maxCoordYplaced = vert.Y
            End If
            If vert.Z > maxCoordZpart Then
                maxCoordZpart = vert.Z
            End If
        Next
        'es folgen die verschiedenen Bauteile, die anders ausgerichtet werden müssen
        For Each vert As vec3DTC In placedVerticesTop
            vert.X = Math.Round(vert.X - cornerXMin, CornerDigits)
            vert.Y = Math.Round(vert.Y - cornerYMin, CornerDigits)
            vert.Z = Math.Abs(cornerZMax - cornerZMin)
            If vert.X > maxCoordXpart Then
                maxCoordXpart = vert.X
            End If
            If vert.Y > maxCoordYpart Then
                maxCoordYpart = vert.Y
            End If
            If vert.X < minCoordXpart Then
                minCoordXpart = vert.X
            End If
            If vert.Y < minCoordYpart Then
                minCoordYpart = vert.Y
            End If
            If vert.Z < minCoordZpart Then
                minCoordZpart = vert.Z
            End If
            If vert.X > maxCoordXplaced Then
                maxCoordXplaced = vert.X
            End If
            If vert.Y > maxCoordYplaced Then
                maxCoordYplaced = vert.Y
            End If
            If vert.Z > maxCoordZpart Then
                maxCoordZpart = vert.Z
            End If
        Next
        ' For these named parts with a five-vertex outline, the shifted outline is replaced by a
        ' closed rectangle built from the part list: X extent from partListArray(2), Y extent from
        ' (3) and the top Z from (4). The corner box is not recomputed, so the size passed to the
        ' new part still comes from the placed geometry.
        If partOri.partName = nameBlendeUnten And (partOri.angleFrontprop <> 0 Or partOri.angleBackprop <> 0) And partOri.partOrientation = "XYZ" And placedVerticesBottom.Count = 5 Then
            placedVerticesBottom(0) = New vec3DTC(0, 0, 0)
            placedVerticesTop(0) = New vec3DTC(0, 0, valFromString(partOri.partListArray(4)))
            placedVerticesBottom(1) = New vec3DTC(valFromString(partOri.partListArray(2)), 0, 0)
            placedVerticesTop(1) = New vec3DTC(valFromString(partOri.partListArray(2)), 0, valFromString(partOri.partListArray(4)))
            placedVerticesBottom(2) = New vec3DTC(valFromString(partOri.partListArray(2)), valFromString(partOri.partListArray(3)), 0)
            placedVerticesTop(2) = New vec3DTC(valFromString(partOri.partListArray(2)), valFromString(partOri.partListArray(3)), valFromString(partOri.partListArray(4)))
            placedVerticesBottom(3) = New vec3DTC(0, valFromString(partOri.partListArray(3)), 0)
            placedVerticesTop(3) = New vec3DTC(0, valFromString(partOri.partListArray(3)), valFromString(partOri.partListArray(4)))
            placedVerticesBottom(4) = New vec3DTC(0, 0, 0)
            placedVerticesTop(4) = New vec3DTC(0, 0, valFromString(partOri.partListArray(4)))
        ElseIf partOri.partName = nameBlendeOben And partOri.partOrientation = "XYZ" And placedVerticesBottom.Count = 5 Then
            placedVerticesBottom(0) = New vec3DTC(0, 0, 0)
            placedVerticesTop(0) = New vec3DTC(0, 0, valFromString(partOri.partListArray(4)))
            placedVerticesBottom(1) = New vec3DTC(valFromString(partOri.partListArray(2)), 0, 0)
            placedVerticesTop(1) = New vec3DTC(valFromString(partOri.partListArray(2)), 0, valFromString(partOri.partListArray(4)))
            placedVerticesBottom(2) = New vec3DTC(valFromString(partOri.partListArray(2)), valFromString(partOri.partListArray(3)), 0)
            placedVerticesTop(2) = New vec3DTC(valFromString(partOri.partListArray(2)), valFromString(partOri.partListArray(3)), valFromString(partOri.partListArray(4)))
            placedVerticesBottom(3) = New vec3DTC(0, valFromString(partOri.partListArray(3)), 0)
            placedVerticesTop(3) = New vec3DTC(0, valFromString(partOri.partListArray(3)), valFromString(partOri.partListArray(4)))
            placedVerticesBottom(4) = New vec3DTC(0, 0, 0)
            placedVerticesTop(4) = New vec3DTC(0, 0, valFromString(partOri.partListArray(4)))
        ElseIf partOri.partName = cabConstants.nameCoverUp And partOri.partOrientation = "YZ-" And placedVerticesBottom.Count = 5 Then
            'bei aktueller Matrix 18.02.2020
            placedVerticesBottom(0) = New vec3DTC(0, 0, 0)
            placedVerticesTop(0) = New vec3DTC(0, 0, valFromString(partOri.partListArray(4)))
            placedVerticesBottom(1) = New vec3DTC(valFromString(partOri.partListArray(2)), 0, 0)
            placedVerticesTop(1) = New vec3DTC(valFromString(partOri.partListArray(2)), 0, valFromString(partOri.partListArray(4)))
            placedVerticesBottom(2) = New vec3DTC(valFromString(partOri.partListArray(2)), valFromString(partOri.partListArray(3)), 0)
            placedVerticesTop(2) = New vec3DTC(valFromString(partOri.partListArray(2)), valFromString(partOri.partListArray(3)), valFromString(partOri.partListArray(4)))
            placedVerticesBottom(3) = New vec3DTC(0, valFromString(partOri.partListArray(3)), 0)
            placedVerticesTop(3) = New vec3DTC(0, valFromString(partOri.partListArray(3)), valFromString(partOri.partListArray(4)))
            placedVerticesBottom(4) = New vec3DTC(0, 0, 0)
            placedVerticesTop(4) = New vec3DTC(0, 0, valFromString(partOri.partListArray(4)))
        ElseIf partOri.partName = nameSockel And partOri.partOrientation = "XYZ" And placedVerticesBottom.Count = 5 Then
            'bei aktueller Matrix 18.02.2020
            If CDbl(partOri.partListArray(3)) <> partOri.lengthZprop Then
                partOri.partListArray(3) = partOri.lengthZprop
            End If
            placedVerticesBottom(0) = New vec3DTC(0, 0, 0)
            placedVerticesTop(0) = New vec3DTC(0, 0, valFromString(partOri.partListArray(4)))
            placedVerticesBottom(1) = New vec3DTC(valFromString(partOri.partListArray(2)), 0, 0)
            placedVerticesTop(1) = New vec3DTC(valFromString(partOri.partListArray(2)), 0, valFromString(partOri.partListArray(4)))
            placedVerticesBottom(2) = New vec3DTC(valFromString(partOri.partListArray(2)), valFromString(partOri.partListArray(3)), 0)
            placedVerticesTop(2) = New vec3DTC(valFromString(partOri.partListArray(2)), valFromString(partOri.partListArray(3)), valFromString(partOri.partListArray(4)))
            placedVerticesBottom(3) = New vec3DTC(0, valFromString(partOri.partListArray(3)), 0)
            placedVerticesTop(3) = New vec3DTC(0, valFromString(partOri.partListArray(3)), valFromString(partOri.partListArray(4)))
            placedVerticesBottom(4) = New vec3DTC(0, 0, 0)
            placedVerticesTop(4) = New vec3DTC(0, 0, valFromString(partOri.partListArray(4)))
            placedVerticesTop(4) = New vec3DTC(0, 0, valFromString(partOri.partListArray(4)))
        End If

        ' Both ends of each drilling are placed with placeVertexOnXY and appended to the two
        ' parallel lists. Apart from the edge snap below, they are moved only by placeVertexOnXY
        ' and by the shift by the box minima; rotateVertexZ is not applied to drillings here.
        For Each Vert As cabParts.Drilling In partOri.partDrillings
            Dim placedVert As vec3DTC
            placedVert = placeVertexOnXY(partOri, New vec3DTC(Vert.drillPosX, Vert.drillPosY, Vert.drillPosZ, "B"))
            placedVerticesDrillings.Add(placedVert)
            placedVerticesDrillingsPos1.Add(placeVertexOnXY(partOri, New vec3DTC(Vert.drillPosX1, Vert.drillPosY1, Vert.drillPosZ1, "B")))
            ' For drill types other than 1 and 2, on partType 1 parts with a non-zero left or
            ' right angle, a face drilling that starts within one part thickness of the box's X
            ' edge and keeps one Y at both ends is moved onto that edge. After the shift it then
            ' sits at X 0 or at the full width. Example: thickness 19, cornerXMin 100 and start X
            ' 110 give X 100, which becomes 0.
            If Not Vert.drillType = 1 And Not Vert.drillType = 2 Then
                If Vert.drillFace < 1000 And Not partOri.angleLeftprop = 0 And partOri.partType = 1 _
                        And Abs(placedVerticesDrillings.Last.X - cornerXMin) < partOri.partThickness _
                        And placedVerticesDrillings.Last.Y = placedVerticesDrillingsPos1.Last.Y Then
                    placedVerticesDrillings.Last.X = cornerXMin
                ElseIf Vert.drillFace < 1000 And Not partOri.angleRightprop = 0 And partOri.partType = 1 _
                        And Abs(placedVerticesDrillings.Last.X - cornerXMax) < partOri.partThickness _
                        And placedVerticesDrillings.Last.Y = placedVerticesDrillingsPos1.Last.Y Then
                    placedVerticesDrillings.Last.X = cornerXMax
                End If
            End If
            ' Both ends are shifted by the box minima and rounded to CornerDigits, which is still
            ' 3 here. Premill widening lowered the minima, so drillings carry the same margin as
            ' the outline.
            placedVerticesDrillings.Last.X = Math.Round(placedVerticesDrillings.Last.X - cornerXMin, CornerDigits)
            placedVerticesDrillings.Last.Y = Math.Round(placedVerticesDrillings.Last.Y - cornerYMin, CornerDigits)
            placedVerticesDrillings.Last.Z = Math.Round(placedVerticesDrillings.Last.Z - cornerZMin, CornerDigits)
            placedVerticesDrillingsPos1.Last.X = Math.Round(placedVerticesDrillingsPos1.Last.X - cornerXMin, CornerDigits)
            placedVerticesDrillingsPos1.Last.Y = Math.Round(placedVerticesDrillingsPos1.Last.Y - cornerYMin, CornerDigits)
            placedVerticesDrillingsPos1.Last.Z = Math.Round(placedVerticesDrillingsPos1.Last.Z - cornerZMin, CornerDigits)
            Dim drillFace As Integer
            drillFace = Vert.drillFace
            ' Face codes of 1000 and above are set from Z. With equal X and Y at both ends, a
            ' start below the end gives 1001 and a start above gives 1000; these two rules apply
            ' only when the source face is below 1000. Otherwise a start Z at or below 0 gives
            ' 1001, and one at or above the thickness rounded to 3 places gives 1000.
            If placedVerticesDrillings.Last.X = placedVerticesDrillingsPos1.Last.X And placedVerticesDrillings.Last.Y = placedVerticesDrillingsPos1.Last.Y _
                And placedVerticesDrillings.Last.Z < placedVerticesDrillingsPos1.Last.Z And Not Vert.drillFace >= 1000 Then
                drillFace = 1001
            ElseIf placedVerticesDrillings.Last.X = placedVerticesDrillingsPos1.Last.X And placedVerticesDrillings.Last.Y = placedVerticesDrillingsPos1.Last.Y _
                    And placedVerticesDrillings.Last.Z > placedVerticesDrillingsPos1.Last.Z And Not Vert.drillFace >= 1000 Then 'begradigung
                drillFace = 1000
            ElseIf placedVerticesDrillings.Last.Z <= 0 Then 'begradigung
                drillFace = 1001
            ElseIf placedVerticesDrillings.Last.Z >= Math.Round(cornerZMax - cornerZMin, 3) Then 'begradigung
                drillFace = 1000
            ElseIf Abs(placedVerticesDrillings.Last.Z - Math.Round((cornerZMax - cornerZMin), 3)) < 0.01 Then 'begradigung
                drillFace = 1000
                placedVerticesDrillings.Last.Z = Math.Round(placedVerticesDrillings.Last.Z, 1)
                placedVerticesDrillingsPos1.Last.Z = Math.Round(placedVerticesDrillingsPos1.Last.Z, 1)
            ElseIf Vert.drillFace < 1000 Then
                If Abs(placedVerticesDrillings.Last.X) < 0.01 And Not cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 0 Then
                    drillFace = 0
                ElseIf Abs(placedVerticesDrillings.Last.X - (cornerXMax - cornerXMin)) < 0.01 And Not cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 0 Then
                    drillFace = 180
                ElseIf Abs(placedVerticesDrillings.Last.X - (0 - (cabDimensions.roomWidth - (cabParameterList.Item(partOri.partCabinetActive).cabParaDepthprop - cabParameterList.Item(partOri.partCabinetActive).cabPosYprop)))) < 0.01 And cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 90 Then
                    drillFace = 0
                ElseIf Abs(placedVerticesDrillings.Last.X - (cornerXMax - cornerXMin - (cabDimensions.roomWidth - (cabParameterList.Item(partOri.partCabinetActive).cabParaDepthprop - cabParameterList.Item(partOri.partCabinetActive).cabPosYprop)))) < 0.01 And cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 90 Then
                    drillFace = 180
                ElseIf Abs(placedVerticesDrillings.Last.Y) < 0.01 And Not cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 0 Then
                    drillFace = 90
                ElseIf Abs(placedVerticesDrillings.Last.Y - (cornerYMax - cornerYMin)) < 0.01 And Not cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 0 Then
                    drillFace = 270
                ElseIf partOri.partName = nameRail And partOri.partOrientation = "XY" And partOri.lengthYprop > partOri.lengthXprop Then
                    drillFace = Vert.drillFace - cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop - 90
                    If Vert.drillFace = 270 And cabParameterList(partOri.partCabinetActive).cabAngleZprop = 270 Then
                        drillFace = Vert.drillFace
                    End If
                ElseIf (partOri.partName = nameSockel Or partOri.partName = nameRail) And partOri.partOrientation = "XZ" Then
                    drillFace = Vert.drillFace - cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop - 90
                    If Vert.drillPosY = partOri.partPolygonBottom(0).Y Then
                        drillFace = 0
                    ElseIf Vert.drillPosY = partOri.partPolygonBottom(1).Y Then
                        drillFace = 180
                    ElseIf Vert.drillPosX = partOri.partPolygonBottom(0).X Then
                        drillFace = 90
                    ElseIf Vert.drillPosX = partOri.partPolygonBottom(1).X Then
                        drillFace = 270
                    End If
                ElseIf partOri.partName = cabConstants.nameRW And partOri.partOrientation = "XZ" And _
                    Not cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 0 Then
                    drillFace = Vert.drillFace - cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop - 90
                    If Vert.drillPosY = partOri.partPolygonBottom(0).Y Then
                        drillFace = 90
                    ElseIf Vert.drillPosY = partOri.partPolygonBottom(1).Y Then
                        drillFace = 270
                    End If
                ElseIf placedVerticesDrillings.Last.X = 0 And Not cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 0 _
                    And (partOri.partName = nameDrawerboxBack Or partOri.partName = nameDrawerboxFront) Then
                    'behandlung von Zusatzbohrungen einer Schublade
                    drillFace = 0
                ElseIf placedVerticesDrillingsPos1.Last.X = cornerXMax - cornerXMin And Not cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 0 _
                    And (partOri.partName = nameDrawerboxBack Or partOri.partName = nameDrawerboxFront) Then
                    'behandlung von Zusatzbohrungen einer Schublade
                    drillFace = 180
                ElseIf placedVerticesDrillingsPos1.Last.Y > placedVerticesDrillings.Last.Y _
                    And (UCase(Vert.drillPatternName).Contains("CLAMEX") _
                    Or UCase(Vert.drillPatternName).Contains("TENSO") _
                    Or UCase(Vert.drillPatternName).Contains("BISCO")) Then
                    'Leimdübel sollten immer zur Kante zeigen, ausser beim Sockel vorne - 30-03-2020
                    drillFace = 0
                    ' UCase makes the pattern-name test case-insensitive, and Contains matches the
                    ' text anywhere in the name. A nameSeiteLinks part in YZ that is longer in Y
                    ' than in X keeps face 90 when that was its source face.
                    If partOri.partName = nameSeiteLinks And partOri.partOrientation = "YZ" And partOri.lengthYprop > partOri.lengthXprop And Vert.drillFace = 90 Then
                        drillFace = 90
                    End If
                ElseIf placedVerticesDrillings.Last.X = 0 _
                    And (partOri.partName = nameDrawerboxSideLeft Or partOri.partName = nameDrawerboxSideRight) Then
                    'behandlung von Zusatzbohrungen einer Schublade
                    drillFace = 0
                Else
                    ' The default subtracts the cabinet's Z angle from the source face. Example:
                    ' face 270 at angle 90 gives 180, and face 90 at angle 270 gives -180, which
                    ' the clean-up step below turns into 180. Negative results are wrapped into
                    ' 0..359 only in the turned-part block.
                    drillFace = Vert.drillFace - cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop
                End If
                ' On turned parts, CLAMEX, TENSO or BISCO patterns with source face 0 or 180 take
                ' 270 or 90. Every other drilling has 90 subtracted, with 360 added once if the
                ' result is negative. Examples: 90 becomes 0, 180 becomes 90 and 0 becomes 270.
                If partOri.rotateOnCNC = 1 Then
                    If Vert.drillFace = 0 And (UCase(Vert.drillPatternName).Contains("CLAMEX") _
                        Or UCase(Vert.drillPatternName).Contains("TENSO") _
                        Or UCase(Vert.drillPatternName).Contains("BISCO")) Then
                        drillFace = 270 'Leimdübel sollten immer zur Kante zeigen - 30-03-2020
                    ElseIf Vert.drillFace = 180 And (UCase(Vert.drillPatternName).Contains("CLAMEX") _
                        Or UCase(Vert.drillPatternName).Contains("TENSO") _
                        Or UCase(Vert.drillPatternName).Contains("BISCO")) Then
                        drillFace = 90 'Leimdübel sollten immer zur Kante zeigen - 30-03-2020
                    Else
                        drillFace = drillFace - 90
                    End If
                    If drillFace < 0 Then
                        drillFace = 360 + drillFace
                    End If
                    ' Afterwards, face 270 on an XY part in a cabinet at 270 becomes 90, except
                    ' for nameRail parts.
                    If Vert.drillFace = 270 And partOri.partOrientation = "XY" And cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 270 _
                        And Not partOri.partName = nameRail Then
                        drillFace = 90
                    End If
                End If
                ' Direction override. When start and end differ only along X, with Y and Z within
                ' 0.01, the face follows the direction: 0 toward +X and 180 toward -X. Runs along
                ' Y give 90 toward +Y and 270 toward -Y. The inequality guard skips a branch whose
                ' result already equals the face, and because the tests chain with ElseIf, such a
                ' drilling keeps its face.
                If drillFace <> 0 And placedVerticesDrillings.Last.X < placedVerticesDrillingsPos1.Last.X _
                    And Abs(placedVerticesDrillings.Last.Y - placedVerticesDrillingsPos1.Last.Y) < 0.01 _
                    And Abs(placedVerticesDrillings.Last.Z - placedVerticesDrillingsPos1.Last.Z) < 0.01 Then
                    'abfrage, ob es eine lineare Nut ist Fräsung - X-Richtung
                    'Muss zum Teil im nachhinein korrigiert werden, da die Bohr-/Fräsrichtung durch eine bestimmte 
                    'Kombination zweier Fräsungen ggf. auch entgegengesetzt erkannt werden kann
                    drillFace = 0
                ElseIf drillFace <> 180 And placedVerticesDrillings.Last.X > placedVerticesDrillingsPos1.Last.X _
                    And Abs(placedVerticesDrillings.Last.Y - placedVerticesDrillingsPos1.Last.Y) < 0.01 _
                    And Abs(placedVerticesDrillings.Last.Z - placedVerticesDrillingsPos1.Last.Z) < 0.01 Then
                    'abfrage, ob es eine lineare Nut ist Fräsung - negative X-Richtung
                    'Muss zum Teil im nachhinein korrigiert werden, da die Bohr-/Fräsrichtung durch eine bestimmte 
                    'Kombination zweier Fräsungen ggf. auch entgegengesetzt erkannt werden kann
                    drillFace = 180
                    ' A run toward -X that starts at X 0 gets face 0, and its end is mirrored to
                    ' positive X. Example: start 0 and end -32 give end 32.
                    If placedVerticesDrillings.Last.X = 0 Then
                        'Hintergrund im nachhinein nicht mehr nachvollziehbar 17.02.2020
                        drillFace = 0
                        placedVerticesDrillingsPos1.Last.X = -1 * placedVerticesDrillingsPos1.Last.X
                    End If
                ElseIf drillFace <> 90 And placedVerticesDrillings.Last.Y < placedVerticesDrillingsPos1.Last.Y _
                    And Abs(placedVerticesDrillings.Last.X - placedVerticesDrillingsPos1.Last.X) < 0.01 _
                    And Abs(placedVerticesDrillings.Last.Z - placedVerticesDrillingsPos1.Last.Z) < 0.01 Then
                    'abfrage ob es eine Nut aus Fräsungen ist ohne Kreis
                    'Muss zum Teil im nachhinein korrigiert werden, da die Bohr-/Fräsrichtung durch eine bestimmte 
                    'Kombination zweier Fräsungen ggf. auch entgegengesetzt erkannt werden kann
                    drillFace = 90
                ElseIf drillFace <> 270 And placedVerticesDrillings.Last.Y > placedVerticesDrillingsPos1.Last.Y _
                    And Abs(placedVerticesDrillings.Last.X - placedVerticesDrillingsPos1.Last.X) < 0.01 _
                    And Abs(placedVerticesDrillings.Last.Z - placedVerticesDrillingsPos1.Last.Z) < 0.01 Then
                    'abfrage ob es eine Nut aus Fräsungen ist ohne Kreis
                    'Muss zum Teil im nachhinein korrigiert werden, da die Bohr-/Fräsrichtung durch eine bestimmte 
                    'Kombination zweier Fräsungen ggf. auch entgegengesetzt erkannt werden kann
                    drillFace = 270
                End If
                ' Faces left at -180 become 180, as do 360 in a cabinet at 90 and -90 in a cabinet
                ' at 270.
                If drillFace = -180 Then
                    'dient der rundung nicht exact definierter Flächen
                    drillFace = 180
                ElseIf drillFace = 360 And cabParameterList(partOri.partCabinetActive).cabAngleZprop = 90 Then
                    drillFace = 180
                ElseIf drillFace = -90 And cabParameterList(partOri.partCabinetActive).cabAngleZprop = 270 Then
                    'dient der rundung nicht exact definierter Flächen
                    drillFace = 180
                End If
            ElseIf drillFace >= 1000 Then
                'dient der Begradigung der Bohrungen - 04-12-2020
                If drillFace <> 0 And placedVerticesDrillings.Last.X < placedVerticesDrillingsPos1.Last.X _
                    And Abs(placedVerticesDrillings.Last.Y - placedVerticesDrillingsPos1.Last.Y) < 0.01 _
                    And Abs(placedVerticesDrillings.Last.Z - placedVerticesDrillingsPos1.Last.Z) < 0.01 Then
                    'abfrage, ob es eine lineare Nut ist Fräsung - X-Richtung
                    'Muss zum Teil im nachhinein korrigiert werden, da die Bohr-/Fräsrichtung durch eine bestimmte 
                    'Kombination zweier Fräsungen ggf. auch entgegengesetzt erkannt werden kann
                    drillFace = 0
                ElseIf drillFace <> 180 And placedVerticesDrillings.Last.X > placedVerticesDrillingsPos1.Last.X _
                    And Abs(placedVerticesDrillings.Last.Y - placedVerticesDrillingsPos1.Last.Y) < 0.01 _
                    And Abs(placedVerticesDrillings.Last.Z - placedVerticesDrillingsPos1.Last.Z) < 0.01 Then
                    'abfrage, ob es eine lineare Nut ist Fräsung - negative X-Richtung
                    'Muss zum Teil im nachhinein korrigiert werden, da die Bohr-/Fräsrichtung durch eine bestimmte 
                    'Kombination zweier Fräsungen ggf. auch entgegengesetzt erkannt werden kann
                    drillFace = 180
                ElseIf drillFace <> 90 And placedVerticesDrillings.Last.Y < placedVerticesDrillingsPos1.Last.Y _
                    And Abs(placedVerticesDrillings.Last.X - placedVerticesDrillingsPos1.Last.X) < 0.01 _
                    And Abs(placedVerticesDrillings.Last.Z - placedVerticesDrillingsPos1.Last.Z) < 0.01 Then
                    'abfrage ob es eine Nut aus Fräsungen ist ohne Kreis
                    'Muss zum Teil im nachhinein korrigiert werden, da die Bohr-/Fräsrichtung durch eine bestimmte 
                    'Kombination zweier Fräsungen ggf. auch entgegengesetzt erkannt werden kann
                    drillFace = 90
                ElseIf drillFace <> 270 And placedVerticesDrillings.Last.Y > placedVerticesDrillingsPos1.Last.Y _
                    And Abs(placedVerticesDrillings.Last.X - placedVerticesDrillingsPos1.Last.X) < 0.01 _
                    And Abs(placedVerticesDrillings.Last.Z - placedVerticesDrillingsPos1.Last.Z) < 0.01 Then
                    'abfrage ob es eine Nut aus Fräsungen ist ohne Kreis
                    'Muss zum Teil im nachhinein korrigiert werden, da die Bohr-/Fräsrichtung durch eine bestimmte 
                    'Kombination zweier Fräsungen ggf. auch entgegengesetzt erkannt werden kann
                    drillFace = 270
                End If
            End If
            ' As the last step of face selection, INIRotate180 swaps faces 90 and 270. Faces 0 and
            ' 180 and codes of 1000 and above are kept.
            If INIRotate180 = "1" Then
                If drillFace = 90 Then
                    drillFace = 270
                ElseIf drillFace = 270 Then
                    drillFace = 90
                End If
            End If

            ' Repeated drillings (drillRepeatZ above 1) use the long constructor. The turned form
            ' passes the repeat count one argument later and negates the repeat distance. The
            ' INIRotate180 form negates the distance, and the plain form keeps it.
            If Vert.drillRepeatZ > 1 Then
                If partOri.rotateOnCNC = 1 Then
                    newDrillings.Add(New cabParts.Drilling(placedVerticesDrillings.Last.X, placedVerticesDrillings.Last.Y, placedVerticesDrillings.Last.Z, placedVerticesDrillingsPos1.Last.X, placedVerticesDrillingsPos1.Last.Y, placedVerticesDrillingsPos1.Last.Z, Vert.drillDiameter, Vert.drilldepth, Vert.drillPatternName, 0, Vert.drillRepeatZ, 0, 0, -Vert.drillRepeatDistZ, 0, drillFace))
                ElseIf INIRotate180 = "1" Then
                    newDrillings.Add(New cabParts.Drilling(placedVerticesDrillings.Last.X, placedVerticesDrillings.Last.Y, placedVerticesDrillings.Last.Z, placedVerticesDrillingsPos1.Last.X, placedVerticesDrillingsPos1.Last.Y, placedVerticesDrillingsPos1.Last.Z, Vert.drillDiameter, Vert.drilldepth, Vert.drillPatternName, Vert.drillRepeatZ, 0, 0, -Vert.drillRepeatDistZ, 0, 0, drillFace))
                Else
                    newDrillings.Add(New cabParts.Drilling(placedVerticesDrillings.Last.X, placedVerticesDrillings.Last.Y, placedVerticesDrillings.Last.Z, placedVerticesDrillingsPos1.Last.X, placedVerticesDrillingsPos1.Last.Y, placedVerticesDrillingsPos1.Last.Z, Vert.drillDiameter, Vert.drilldepth, Vert.drillPatternName, Vert.drillRepeatZ, 0, 0, Vert.drillRepeatDistZ, 0, 0, drillFace))
                End If
            Else
                ' For single drillings, face 1000 with a start below 0.01 becomes 1001 with Z 0.
                ' Parts whose idPartStr contains "front" or "blind" are forced to 1001 when
                ' RotateFrontOnCNC is "1", whatever was computed above; AndAlso keeps Contains
                ' from running on a Nothing id.
                If placedVerticesDrillings.Last.Z < 0.01 And drillFace = 1000 Then 'begradigung
                    drillFace = 1001
                    placedVerticesDrillings.Last.Z = 0
                End If
                If partOri.idPartStr IsNot Nothing AndAlso (partOri.idPartStr.Contains("front") Or partOri.idPartStr.Contains("blind")) _
                    AndAlso INI.Lesen("CNC", "RotateFrontOnCNC", iniTelteDex) = "1" Then
                    drillFace = 1001
                End If
                newDrillings.Add(New cabParts.Drilling(placedVerticesDrillings.Last.X, placedVerticesDrillings.Last.Y, placedVerticesDrillings.Last.Z, placedVerticesDrillingsPos1.Last.X, placedVerticesDrillingsPos1.Last.Y, placedVerticesDrillingsPos1.Last.Z, Vert.drillDiameter, Vert.drilldepth, Vert.drillPatternName, drillFace))
            End If
            ' The connector and face angles come from the source drilling. nameDrawerboxSideLeft,
            ' nameDrawerboxSideRight and nameDrawerboxFront parts subtract 90 from both.
            newDrillings.Last.drillClamexAngle = Vert.drillClamexAngle
            newDrillings.Last.drillFaceAngle = Vert.drillFaceAngle
            If partOri.partName = cabConstants.nameDrawerboxSideLeft _
                Or partOri.partName = cabConstants.nameDrawerboxSideRight _
                Or partOri.partName = cabConstants.nameDrawerboxFront Then
                newDrillings.Last.drillClamexAngle = Vert.drillClamexAngle - 90
                newDrillings.Last.drillFaceAngle = Vert.drillFaceAngle - 90
            End If
            ' In a cabinet at 270, CLAMEX, TENSO or BISCO patterns on a 1000+ face keep the source
            ' angle on XY parts and have a non-zero angle negated otherwise. On a side face, a YZ
            ' part's angle of 90 becomes 0. nameSockel drillings on 1000+ faces change 90 to 0.
            If cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 270 _
                And drillFace >= 1000 _
                And (UCase(Vert.drillPatternName).Contains("CLAMEX") _
                Or UCase(Vert.drillPatternName).Contains("TENSO") _
                Or UCase(Vert.drillPatternName).Contains("BISCO")) Then
                'wird benötigt bei baseside für Höhe 2079 und 2500 nach Drehung
                If partOri.partOrientation = "XY" Then
                    newDrillings.Last.drillClamexAngle = Vert.drillClamexAngle
                Else
                    If Not Vert.drillClamexAngle = 0 Then
                        newDrillings.Last.drillClamexAngle = (-1 * Vert.drillClamexAngle)
                    End If
                End If
            ElseIf cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 270 _
                And drillFace < 1000 _
                And (UCase(Vert.drillPatternName).Contains("CLAMEX") _
                Or UCase(Vert.drillPatternName).Contains("TENSO") _
                Or UCase(Vert.drillPatternName).Contains("BISCO")) Then
                If partOri.partOrientation = "YZ" And newDrillings.Last.drillClamexAngle = 90 Then
                    newDrillings.Last.drillClamexAngle = 0 'justieren 21-07-2022
                End If
            ElseIf partOri.partName = cabConstants.nameSockel And drillFace >= 1000 Then
                If newDrillings.Last.drillClamexAngle = 90 Then
                    newDrillings.Last.drillClamexAngle = 0
                End If
            End If

            ' Turned parts whose second source bottom vertex is not type 1 take the source angles
            ' plus 90. This reads Vert, not the adjusted drilling, so it replaces the adjustments
            ' made just above. Example: a drawerbox side with source angle 0 first gets -90 and
            ' then 90.
            If partOri.rotateOnCNC = 1 And partOri.partPolygonBottom(1).type <> 1 Then
                newDrillings.Last.drillClamexAngle = Vert.drillClamexAngle + 90
                newDrillings.Last.drillFaceAngle = Vert.drillFaceAngle + 90
            End If
            newDrillings.Last.drillConnectionArea = Vert.drillConnectionArea
            'rotation der Serienparameter/Reihenbohrung - 17.02.2020
            newDrillings.Last.drillRepeatDistX = Vert.drillRepeatDistZ
            newDrillings.Last.drillRepeatDistZ = Vert.drillRepeatDistX
            'rotation der Serienparameter/Reihenbohrung - 17.02.2020
            If Vert.drillRepeatZ > 1 Then
                ' For true repeats, INIRotate180 negates the X distance. INIRotate90 moves the
                ' repeat onto Y with the distance negated and clears the X repeat and distance.
                ' Example: 5 holes 32 apart in Z become drillRepeatY 5 with drillRepeatDistY -32.
                If INIRotate180 = "1" Then
                    newDrillings.Last.drillRepeatDistX = -Vert.drillRepeatDistZ
                End If
                If INIRotate90 = "1" Then
                    newDrillings.Last.drillRepeatDistX = 0
                    newDrillings.Last.drillRepeatDistY = -Vert.drillRepeatDistZ
                    newDrillings.Last.drillRepeatX = 0
                    newDrillings.Last.drillRepeatY = Vert.drillRepeatZ
                End If
            End If

            ' For open, visible fronts, the drilling is moved by the part's partFrontOpenAxis. The
            ' active cabinet's angle picks the component: Y at 0, X at 90 and 270, with every sign
            ' reversed at 270. YZ parts move in X and XZ parts in Z; nameDrawerFront in XZ moves
            ' only when the drilling Z is below 0, with the opposite sign. Other angles leave the
            ' drilling unchanged, and the index used is cabParameterActive.
            If cabParameterList.Item(cabParameterActive).cabAngleZprop = 0 Then
                If openFront And visibleFront And Not partOri.partFrontOpenAxis.Y = 0 And partOri.partOrientation = "YZ" Then
                    newDrillings.Last.drillPosX = newDrillings.Last.drillPosX - partOri.partFrontOpenAxis.Y
                    newDrillings.Last.drillPosX1 = newDrillings.Last.drillPosX1 - partOri.partFrontOpenAxis.Y
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.Y = 0 And partOri.partOrientation = "XZ" _
                    And Not partOri.partName = nameDrawerFront Then
                    newDrillings.Last.drillPosZ = newDrillings.Last.drillPosZ + partOri.partFrontOpenAxis.Y
                    newDrillings.Last.drillPosZ1 = newDrillings.Last.drillPosZ1 + partOri.partFrontOpenAxis.Y
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.Y = 0 And partOri.partOrientation = "XZ" _
                    And partOri.partName = nameDrawerFront And newDrillings.Last.drillPosZ < 0 Then
                    newDrillings.Last.drillPosZ = newDrillings.Last.drillPosZ - partOri.partFrontOpenAxis.Y
                    newDrillings.Last.drillPosZ1 = newDrillings.Last.drillPosZ1 - partOri.partFrontOpenAxis.Y
                End If
            ElseIf cabParameterList.Item(cabParameterActive).cabAngleZprop = 90 Then
                If openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "YZ" Then
                    newDrillings.Last.drillPosX = newDrillings.Last.drillPosX - partOri.partFrontOpenAxis.X
                    newDrillings.Last.drillPosX1 = newDrillings.Last.drillPosX1 - partOri.partFrontOpenAxis.X
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "XZ" _
                    And Not partOri.partName = nameDrawerFront Then
                    newDrillings.Last.drillPosZ = newDrillings.Last.drillPosZ + partOri.partFrontOpenAxis.X
                    newDrillings.Last.drillPosZ1 = newDrillings.Last.drillPosZ1 + partOri.partFrontOpenAxis.X
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "XZ" _
                    And partOri.partName = nameDrawerFront And newDrillings.Last.drillPosZ < 0 Then
                    newDrillings.Last.drillPosZ = newDrillings.Last.drillPosZ - partOri.partFrontOpenAxis.X
                    newDrillings.Last.drillPosZ1 = newDrillings.Last.drillPosZ1 - partOri.partFrontOpenAxis.X
                End If
            ElseIf cabParameterList.Item(cabParameterActive).cabAngleZprop = 270 Then
                If openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "YZ" Then
                    newDrillings.Last.drillPosX = newDrillings.Last.drillPosX + partOri.partFrontOpenAxis.X
                    newDrillings.Last.drillPosX1 = newDrillings.Last.drillPosX1 + partOri.partFrontOpenAxis.X
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "XZ" _
                    And Not partOri.partName = nameDrawerFront Then
                    newDrillings.Last.drillPosZ = newDrillings.Last.drillPosZ - partOri.partFrontOpenAxis.X
                    newDrillings.Last.drillPosZ1 = newDrillings.Last.drillPosZ1 - partOri.partFrontOpenAxis.X
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "XZ" _
                    And partOri.partName = nameDrawerFront And newDrillings.Last.drillPosZ < 0 Then
                    newDrillings.Last.drillPosZ = newDrillings.Last.drillPosZ + partOri.partFrontOpenAxis.X
                    newDrillings.Last.drillPosZ1 = newDrillings.Last.drillPosZ1 + partOri.partFrontOpenAxis.X
                End If
            End If

            ' A drilling whose source start and end share one Z below the part's posZprop is
            ' removed after all the work above. The test uses the unplaced source coordinates.
            If Vert.drillPosZ < partOri.posZprop And Vert.drillPosZ1 < partOri.posZprop And Vert.drillPosZ = Vert.drillPosZ1 Then
                newDrillings.RemoveAt(newDrillings.Count - 1)
            End If
        Next
        ' Groove ends are placed, shifted and rounded like drillings, but to 2 places. Pos1 is
        ' indexed with Pos0.Count - 1, which is its last entry because both lists grow by one per
        ' groove.
        For Each Vert As cabParts.Groove In partOri.partGrooves
            CornerDigits = 2
            Dim addGroove As Boolean = True
            placedVerticesGroovesPos0.Add(placeVertexOnXY(partOri, New vec3DTC(Vert.groovePosX, Vert.groovePosY, Vert.groovePosZ)))
            placedVerticesGroovesPos1.Add(placeVertexOnXY(partOri, New vec3DTC(Vert.groovePosX1, Vert.groovePosY1, Vert.groovePosZ1)))
            placedVerticesGroovesPos0.Last.X = Math.Round(placedVerticesGroovesPos0.Last.X - cornerXMin, CornerDigits)
            placedVerticesGroovesPos0.Last.Y = Math.Round(placedVerticesGroovesPos0.Last.Y - cornerYMin, CornerDigits)
            placedVerticesGroovesPos0.Last.Z = Math.Round(placedVerticesGroovesPos0.Last.Z - cornerZMin, CornerDigits)
            placedVerticesGroovesPos1.Last.X = Math.Round(placedVerticesGroovesPos1.Last.X - cornerXMin, CornerDigits)
            placedVerticesGroovesPos1.Last.Y = Math.Round(placedVerticesGroovesPos1.Last.Y - cornerYMin, CornerDigits)
            placedVerticesGroovesPos1.Last.Z = Math.Round(placedVerticesGroovesPos1.Last.Z - cornerZMin, CornerDigits)
            ' In a cabinet at 90, the X ends are put in order and an end Y beyond the box height
            ' is clamped to that height.
            If placedVerticesGroovesPos0.Last.X > placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X And cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 90 Then 'begradigung
                Dim dummy As Double = placedVerticesGroovesPos0(placedVerticesGroovesPos0.Count - 1).X
                placedVerticesGroovesPos0.Last.X = placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X
                placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X = dummy
            End If
            If placedVerticesGroovesPos1.Last.Y > cornerYMax - cornerYMin And cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 90 Then
                placedVerticesGroovesPos1.Last.Y = cornerYMax - cornerYMin
            End If
            ' Each axis is then ordered on its own so that start ≤ end. Example: (300, 50) to
            ' (100, 20) becomes (100, 20) to (300, 50), and (300, 20) to (100, 50) also becomes
            ' (100, 20) to (300, 50).
            If placedVerticesGroovesPos0.Last.X > placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X Then 'begradigung
                Dim dummy As Double = placedVerticesGroovesPos0(placedVerticesGroovesPos0.Count - 1).X
                placedVerticesGroovesPos0.Last.X = placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X
                placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X = dummy
            End If
            If placedVerticesGroovesPos0.Last.Y > placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).Y Then 'begradigung
                Dim dummy As Double = placedVerticesGroovesPos0(placedVerticesGroovesPos0.Count - 1).Y
                placedVerticesGroovesPos0.Last.Y = placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).Y
                placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).Y = dummy
            End If
            ' On a tilted part (rotateYprop not 0, partType 1) the groove is replaced by one
            ' running the full board width, or the full height when rotated. Except with
            ' startPelraTo, the loop then exits, so only the first groove of such a part is written.
            If Not partOri.rotateYprop = 0 And partOri.partType = 1 Then
                ' addGroove is cleared so the general add further down is skipped; each branch
                ' adds its own groove with Z 0 at both ends. On turned parts, the length argument
                ' is the box height.
                Dim test1 As Boolean = True
                addGroove = False
                If partOri.rotateOnCNC = 1 Then
                    placedVerticesGroovesPos0.Last.Y = 0
                    placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).Y = cornerYMax - cornerYMin
                    newGrooves.Add(New cabParts.Groove(placedVerticesGroovesPos0.Last.X, placedVerticesGroovesPos0.Last.Y, 0, placedVerticesGroovesPos1.Last.X, placedVerticesGroovesPos1.Last.Y, 0, Vert.grooveDepth, Vert.grooveWidth, cornerYMax - cornerYMin, Vert.groovePatternName, Vert.grooveDirection))
                ElseIf startPelraTo Then
                    placedVerticesGroovesPos0.Last.X = Vert.groovePosX - partOri.posXprop
                    If placedVerticesGroovesPos0.Last.X < 100 Then
                        placedVerticesGroovesPos0.Last.X = 0
                    Else
                        placedVerticesGroovesPos0.Last.X = Vert.groovePosX - partOri.posXprop - 20
                    End If
                    placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X = placedVerticesGroovesPos0(placedVerticesGroovesPos0.Count - 1).X + Vert.groovePosX1 - Vert.groovePosX
                    placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X = Vert.groovePosX - partOri.posXprop + Vert.grooveLength
                    If Abs(partOri.partLength - placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X) < 100 Or partOri.partLength < placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X Then
                        placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X = partOri.partLength
                    Else
                        placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X = placedVerticesGroovesPos0(placedVerticesGroovesPos0.Count - 1).X + Vert.groovePosX1 - Vert.groovePosX + 20
                    End If
                    placedVerticesGroovesPos0.Last.Z = 0
                    placedVerticesGroovesPos1.Last.Z = 0
                    Dim grooveCutLength As Double = placedVerticesGroovesPos1.Last.X - placedVerticesGroovesPos0.Last.X
                    ' The Groove takes plain numbers, so the open-front and Z adjustments made
                    ' later in this iteration reach only the placed vertex lists, not this groove.
                    newGrooves.Add(New cabParts.Groove(placedVerticesGroovesPos0.Last.X, placedVerticesGroovesPos0.Last.Y, 0, placedVerticesGroovesPos1.Last.X, placedVerticesGroovesPos1.Last.Y, 0, Vert.grooveDepth, Vert.grooveWidth, grooveCutLength, Vert.groovePatternName, Vert.grooveDirection))
                    test1 = False
                Else
                    placedVerticesGroovesPos0.Last.X = 0
                    placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X = cornerXMax - cornerXMin
                    Dim grooveCutLength As Double = cornerXMax - cornerXMin
                    newGrooves.Add(New cabParts.Groove(placedVerticesGroovesPos0.Last.X, placedVerticesGroovesPos0.Last.Y, 0, placedVerticesGroovesPos1.Last.X, placedVerticesGroovesPos1.Last.Y, 0, Vert.grooveDepth, Vert.grooveWidth, grooveCutLength, Vert.groovePatternName, Vert.grooveDirection))
                End If
                If test1 Then
                    Exit For
                End If
            End If
            ' With startPelraTo, a YZ part with a non-zero right angle in a cabinet at 0 also
            ' moves the groove end to partLength when it is within 100 of it or beyond it.
            If startPelraTo And Not partOri.angleRightprop = 0 And partOri.partOrientation = "YZ" And cabParameterList.Item(partOri.partCabinetActive).cabAngleZprop = 0 Then
                If Abs(partOri.partLength - placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X) < 100 Or partOri.partLength < placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X Then
                    placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X = partOri.partLength
                End If
            End If
            'begradingung der Fräsungen bei Schubladen, die um 90 Grad gedreht werden
            If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                ' This is the same open-front move as for drillings, applied to the placed groove
                ' ends. The nameDrawerFront case tests only the start Z.
                If openFront And visibleFront And Not partOri.partFrontOpenAxis.Y = 0 And partOri.partOrientation = "YZ" Then
                    placedVerticesGroovesPos0.Last.X = placedVerticesGroovesPos0.Last.X - partOri.partFrontOpenAxis.Y
                    placedVerticesGroovesPos1.Last.X = placedVerticesGroovesPos1.Last.X - partOri.partFrontOpenAxis.Y
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.Y = 0 And partOri.partOrientation = "XZ" _
                    And Not partOri.partName = nameDrawerFront Then
                    placedVerticesGroovesPos0.Last.Z = placedVerticesGroovesPos0.Last.Z + partOri.partFrontOpenAxis.Y
                    placedVerticesGroovesPos1.Last.Z = placedVerticesGroovesPos1.Last.Z + partOri.partFrontOpenAxis.Y
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.Y = 0 And partOri.partOrientation = "XZ" _
                    And partOri.partName = nameDrawerFront And placedVerticesGroovesPos0.Last.Z < 0 Then
                    placedVerticesGroovesPos0.Last.Z = placedVerticesGroovesPos0.Last.Z - partOri.partFrontOpenAxis.Y
                    placedVerticesGroovesPos1.Last.Z = placedVerticesGroovesPos1.Last.Z - partOri.partFrontOpenAxis.Y
                End If
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                If openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "YZ" Then
                    placedVerticesGroovesPos0.Last.X = placedVerticesGroovesPos0.Last.X - partOri.partFrontOpenAxis.X
                    placedVerticesGroovesPos1.Last.X = placedVerticesGroovesPos1.Last.X - partOri.partFrontOpenAxis.X
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "XZ" _
                    And Not partOri.partName = nameDrawerFront Then
                    placedVerticesGroovesPos0.Last.Z = placedVerticesGroovesPos0.Last.Z + partOri.partFrontOpenAxis.X
                    placedVerticesGroovesPos1.Last.Z = placedVerticesGroovesPos1.Last.Z + partOri.partFrontOpenAxis.X
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "XZ" _
                    And partOri.partName = nameDrawerFront And placedVerticesGroovesPos0.Last.Z < 0 Then
                    placedVerticesGroovesPos0.Last.Z = placedVerticesGroovesPos0.Last.Z - partOri.partFrontOpenAxis.X
                    placedVerticesGroovesPos1.Last.Z = placedVerticesGroovesPos1.Last.Z - partOri.partFrontOpenAxis.X
                End If
            ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                If openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "YZ" Then
                    placedVerticesGroovesPos0.Last.X = placedVerticesGroovesPos0.Last.X + partOri.partFrontOpenAxis.X
                    placedVerticesGroovesPos1.Last.X = placedVerticesGroovesPos1.Last.X + partOri.partFrontOpenAxis.X
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "XZ" _
                    And Not partOri.partName = nameDrawerFront Then
                    placedVerticesGroovesPos0.Last.Z = placedVerticesGroovesPos0.Last.Z - partOri.partFrontOpenAxis.X
                    placedVerticesGroovesPos1.Last.Z = placedVerticesGroovesPos1.Last.Z - partOri.partFrontOpenAxis.X
                ElseIf openFront And visibleFront And Not partOri.partFrontOpenAxis.X = 0 And partOri.partOrientation = "XZ" _
                    And partOri.partName = nameDrawerFront And placedVerticesGroovesPos0.Last.Z < 0 Then
                    placedVerticesGroovesPos0.Last.Z = placedVerticesGroovesPos0.Last.Z + partOri.partFrontOpenAxis.X
                    placedVerticesGroovesPos1.Last.Z = placedVerticesGroovesPos1.Last.Z + partOri.partFrontOpenAxis.X
                End If
            End If
            ' A groove that starts below 0, ends at 0 and has direction Z +1 is raised by its
            ' depth. Example: Z -8 to 0 with depth 8 becomes 0 to 8.
            If placedVerticesGroovesPos0.Last.Z < 0 And placedVerticesGroovesPos1.Last.Z = 0 And Vert.grooveDirection.Z = 1 Then
                placedVerticesGroovesPos0.Last.Z = placedVerticesGroovesPos0.Last.Z + Vert.grooveDepth
                placedVerticesGroovesPos1.Last.Z = placedVerticesGroovesPos1.Last.Z + Vert.grooveDepth
            End If
            ' addGroove is False only after the tilted-part branch, which has already added its
            ' own groove.
            If addGroove Then
                newGrooves.Add(New cabParts.Groove(placedVerticesGroovesPos0.Last.X, placedVerticesGroovesPos0.Last.Y, placedVerticesGroovesPos0.Last.Z, placedVerticesGroovesPos1.Last.X, placedVerticesGroovesPos1.Last.Y, placedVerticesGroovesPos1.Last.Z, Vert.grooveDepth, Vert.grooveWidth, Vert.grooveLength, Vert.groovePatternName, Vert.grooveDirection))
            End If
            ' For tilted parts in a cabinet at 0 with startPelraTo, ends within 19 of 0 or of
            ' partLength are moved onto them. This runs after the groove was added, so only the
            ' placed vertex lists change.
            If cabParameterList.Item(cabParameterActive).cabAngleZprop = 0 And Not partOri.rotateYprop = 0 And startPelraTo Then
                If Abs(placedVerticesGroovesPos0.Last.X) < 19 Then
                    placedVerticesGroovesPos0.Last.X = 0
                End If
                If Abs(partOri.partLength - placedVerticesGroovesPos1.Last.X) < 19 Then
                    placedVerticesGroovesPos1(placedVerticesGroovesPos0.Count - 1).X = partOri.partLength
                End If
            End If
        Next

        ' Cutouts of types 1, 2, 101 and 102 are rebuilt from their cutoutString and source
        ' vertices. Every other type is placed vertex by vertex in the Else branch.
        For Each Vert As cabParts.Cutout In partOri.partCutouts
            If Vert.cutoutType = 1 Or Vert.cutoutType = 2 Or Vert.cutoutType = 101 Or Vert.cutoutType = 102 Then 'allow different cutouts
                newCutouts.Add(New cabParts.Cutout)
                newCutouts.Last.cutoutString = Vert.cutoutString
                newCutouts.Last.cutoutCornerRadius = Vert.cutoutCornerRadius
                newCutouts.Last.cutoutDepth = Vert.cutoutDepth
                newCutouts.Last.cutoutType = Vert.cutoutType

                ' The position is the text after " - ", split on "/". Its first two fields are
                ' expressions resolved through replaceVarInString and solveEquation. Example:
                ' "Label - 100/50/200/80" gives a start of 100, 50.
                Dim strCutDef() As String = Split(Vert.cutoutString, " - ")
                Dim strCutPosition As String = ""
                If strCutDef.Length > 1 Then
                    strCutPosition = strCutDef(1)
                End If
                Dim strCutDimXY() As String = Split(strCutPosition, "/")

                Dim cutoutStartPosX As Double = 0
                Dim cutoutStartPosY As Double = 0
                If strCutDimXY.Length > 0 Then
                    cutoutStartPosX = solveEquation(replaceVarInString(strCutDimXY(0), partOri.idParentAreaprop, cabParameterActive, partOri.idPartprop))
                End If
                If strCutDimXY.Length > 1 Then
                    cutoutStartPosY = solveEquation(replaceVarInString(strCutDimXY(1), partOri.idParentAreaprop, cabParameterActive, partOri.idPartprop))
                End If
                Dim dX_cutout As Double = 0
                Dim dY_cutout As Double = 0

                ' With premill active, the cutout is moved by the same margins that widened XMin
                ' and YMin. A non-zero evaluated start then replaces that offset with the start
                ' minus the first source vertex. Example: start X 100 and first vertex X 80 move
                ' every vertex 20 in X. A start of 0 keeps the premill offset.
                If UCase(INI.Lesen("CNC", "PremillEdge", iniTelteDex)) = "TRUE" And cutLength > 0 And formatNCEdges Then
                    If Val(partOri.partListArray(16)) > 0 Then
                        dX_cutout = cutLength - Val(partOri.partListArray(16))  'links
                    End If
                    If Val(partOri.partListArray(7)) > 0 Then
                        dY_cutout = cutLength - Val(partOri.partListArray(7))
                    End If
                End If

                If Not cutoutStartPosX = 0 Then
                    dX_cutout = cutoutStartPosX - Vert.cutoutVertices(0).X
                End If

                If Not cutoutStartPosY = 0 Then
                    dY_cutout = cutoutStartPosY - Vert.cutoutVertices(0).Y
                End If

                ' Types 1 and 101 on turned parts have X and Y exchanged, with Y measured down
                ' from the turned box height: (x, y) becomes (y + dX, height - x + dY). Example:
                ' height 600 and vertex (100, 50) give (50, 500) when there are no offsets. Other
                ' cases copy the vertex plus the offsets. Of the vertex fields, only r is carried
                ' over.
                For i As Integer = 0 To Vert.cutoutVertices.Count - 1
                    If (Vert.cutoutType = 1 Or Vert.cutoutType = 101) _
                        And partOri.rotateOnCNC = 1 Then
                        newCutouts.Last.cutoutVertices.Add(New vec3DTC(Vert.cutoutVertices(i).Y + dX_cutout, (cornerYMax - cornerYMin) - Vert.cutoutVertices(i).X + dY_cutout, Vert.cutoutVertices(i).Z))
                        newCutouts.Last.cutoutVertices.Last.r = Vert.cutoutVertices(i).r
                    Else
                        newCutouts.Last.cutoutVertices.Add(New vec3DTC(Vert.cutoutVertices(i).X + dX_cutout, Vert.cutoutVertices(i).Y + dY_cutout, Vert.cutoutVertices(i).Z))
                        newCutouts.Last.cutoutVertices.Last.r = Vert.cutoutVertices(i).r
                    End If
                Next
                ' dor_drehung is set for nameDoorLeft-prefixed parts with HingePosition "2",
                ' nameDoorRight-prefixed parts with "2" when turned, and nameDoorRight-prefixed
                ' parts with "1". doorBeginning is set for door parts, or front parts when
                ' checkVersionOK(202410) holds, when FormatDoorFirst is "TRUE". Because the tests
                ' chain with ElseIf, doorBeginning is set only when no dor_drehung case applied.
                Dim dor_drehung As Boolean = False
                Dim doorBeginning As Boolean = False

                If partOri.partName.StartsWith(nameDoorLeft) And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "2" Then
                    dor_drehung = True
                ElseIf partOri.partName.StartsWith(nameDoorRight) And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "2" And partOri.rotateOnCNC = 1 Then
                    dor_drehung = True
                ElseIf partOri.partName.StartsWith(nameDoorRight) And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "1" Then
                    dor_drehung = True
                ElseIf (partOri.partName = cabConstants.nameDoorLeft Or partOri.partName = cabConstants.nameDoorRight) _
                    And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                    doorBeginning = True
                ElseIf checkVersionOK(202410) And checkPartIsFront(partOri) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                    doorBeginning = True
                End If

                ' The mirror branch is taken when exactly one of INIRotate180 and dor_drehung
                ' holds. Splitting on "- " and taking the last piece gives fields 0 to 3: x, y,
                ' the X size and the Y size; fewer than four fields raise an index error. The
                ' mirrored start is the box extent minus the position minus the size, so width
                ' 500, x 100 and size 50 give 350. Types 1 and 101 subtract only the position.
                If (INIRotate180 = "1" And Not dor_drehung) Or (Not INIRotate180 = "1" And dor_drehung) Then
                    Dim strCutOriginal() As String = Split(Vert.cutoutString, "- ") 'neu Nut 1 *
                    Dim strCutDimension() As String = Split(strCutOriginal.Last, "/") 'neu Nut 1 *
                    Dim dblCutOutX As Double = (cornerXMax - cornerXMin) - valFromString(strCutDimension(0).Trim) - valFromString(strCutDimension(2).Trim)
                    Dim dblCutOutY As Double = (cornerYMax - cornerYMin) - valFromString(strCutDimension(1).Trim) - valFromString(strCutDimension(3).Trim)

                    If Vert.cutoutType = 1 Or Vert.cutoutType = 101 Then
                        dblCutOutX = (cornerXMax - cornerXMin) - valFromString(strCutDimension(0).Trim)
                        dblCutOutY = (cornerYMax - cornerYMin) - valFromString(strCutDimension(1).Trim)
                    End If

                    ' And binds tighter than Or here: nameDoorLeft not on HingePosition "2", or
                    ' any nameDoorRight. With FormatDoorFirst, the Y-size field and any depth
                    ' other than -1 are negated, and X becomes the width minus the mirrored value,
                    ' turning 350 back into 150, which is x plus size. Vertex 0 X is mirrored from
                    ' the source and vertex 0 Z is set to 1.
                    If (partOri.partName = cabConstants.nameDoorLeft And INI.Lesen("CNC", "HingePosition", iniTelteDex) <> "2" Or partOri.partName = cabConstants.nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                        strCutDimension(3) = -1 * valFromString(strCutDimension(3))
                        If Not Vert.cutoutDepth = -1 Then
                            newCutouts.Last.cutoutDepth = -1 * Vert.cutoutDepth
                        End If
                        dblCutOutX = (cornerXMax - cornerXMin) - dblCutOutX
                        newCutouts.Last.cutoutVertices(0).X = (cornerXMax - cornerXMin) - Vert.cutoutVertices(0).X

                        newCutouts.Last.cutoutVertices(0).Z = 1
                    ElseIf checkVersionOK(202410) And checkPartIsFront(partOri) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                        strCutDimension(3) = -1 * valFromString(strCutDimension(3))
                        If Not Vert.cutoutDepth = -1 Then
                            newCutouts.Last.cutoutDepth = -1 * Vert.cutoutDepth
                        End If
                        dblCutOutX = (cornerXMax - cornerXMin) - dblCutOutX
                        newCutouts.Last.cutoutVertices(0).X = (cornerXMax - cornerXMin) - Vert.cutoutVertices(0).X

                        newCutouts.Last.cutoutVertices(0).Z = 1
                    ElseIf partOri.partName.StartsWith(nameDoorRight) And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "1" Then
                        If dblCutOutX < 0 Then
                            strCutDimension(2) = valFromString(strCutDimension(2).Trim) + dblCutOutX
                            dblCutOutX = 0
                        End If
                    ElseIf INIRotate180 = "1" And partOri.rotateOnCNC = 1 Then
                        dblCutOutX = (cornerXMax - cornerXMin) - valFromString(strCutDimension(1).Trim) - valFromString(strCutDimension(3).Trim)
                        dblCutOutY = (cornerYMax - cornerYMin) - valFromString(strCutDimension(0).Trim) - valFromString(strCutDimension(2).Trim)
                        If Vert.cutoutType = 1 Or Vert.cutoutType = 101 Then
                            dblCutOutX = (cornerXMax - cornerXMin) - valFromString(strCutDimension(1).Trim)
                            dblCutOutY = valFromString(strCutDimension(0).Trim)
                        End If
                    ElseIf dor_drehung And (partOri.partName.StartsWith(nameDoorRight) Or partOri.partName.StartsWith(nameDoorLeft)) And partOri.rotateOnCNC = 1 Then
                        dblCutOutX = (cornerXMax - cornerXMin) - valFromString(strCutDimension(1).Trim) - valFromString(strCutDimension(3).Trim)
                        dblCutOutY = (cornerYMax - cornerYMin) - valFromString(strCutDimension(0).Trim) - valFromString(strCutDimension(2).Trim)
                        If Vert.cutoutType = 1 Or Vert.cutoutType = 101 Then
                            dblCutOutX = (cornerXMax - cornerXMin) - valFromString(strCutDimension(1).Trim)
                            dblCutOutY = valFromString(strCutDimension(0).Trim)
                        End If
                    End If
                    ' A y field above 0 and at most 1 is used as given instead of the mirrored
                    ' value.
                    If valFromString(strCutDimension(1).Trim) > 0 And valFromString(strCutDimension(1).Trim) <= 1 Then
                        dblCutOutY = valFromString(strCutDimension(1).Trim)
                    End If

                    ' The new string keeps the text before "- " and writes the new position and
                    ' the two sizes. The sizes are swapped for turned parts and for HingePosition
                    ' "1" right doors. A fifth field is appended if present; any later fields are
                    ' dropped.
                    Dim newCutoutString As String = strCutOriginal(0) + "- " & dblCutOutX & " / " & dblCutOutY & " / " & strCutDimension(2) & " / " & strCutDimension(3)
                    If INIRotate180 = "1" And partOri.rotateOnCNC = 1 Then
                        newCutoutString = strCutOriginal(0) + "- " & dblCutOutX & " / " & dblCutOutY & " / " & strCutDimension(3) & " / " & strCutDimension(2)
                    ElseIf dor_drehung And (partOri.partName.StartsWith(nameDoorRight) Or partOri.partName.StartsWith(nameDoorLeft)) And partOri.rotateOnCNC = 1 Then
                        newCutoutString = strCutOriginal(0) + "- " & dblCutOutX & " / " & dblCutOutY & " / " & strCutDimension(3) & " / " & strCutDimension(2)
                    ElseIf partOri.partName.StartsWith(nameDoorRight) And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "1" Then
                        newCutoutString = strCutOriginal(0) + "- " & dblCutOutX & " / " & dblCutOutY & " / " & strCutDimension(3) & " / " & strCutDimension(2)
                    End If

                    If strCutDimension.Length > 4 Then
                        newCutoutString = newCutoutString + " / " + strCutDimension(4)
                    End If
                    ' Turned nameDoorRight parts on HingePosition "2" skip this rewrite. Otherwise
                    ' types 1 and 101 mirror vertex 0 (in X only when turned) and take the new
                    ' string. Other types rebuild a rectangle from the mirrored start but keep the
                    ' source cutoutString. The FormatDoorFirst cases step by minus both sizes,
                    ' where the Y size was negated above. Vertex 3 is written only when there are
                    ' more than three vertices.
                    If Not (partOri.partName.StartsWith(nameDoorRight) And INI.Lesen("CNC", "HingePosition", iniTelteDex) = "2" And partOri.rotateOnCNC = 1) Then
                        If Vert.cutoutType = 1 Or Vert.cutoutType = 101 Then
                            If INIRotate180 = "1" And partOri.rotateOnCNC = 1 Then
                                newCutouts.Last.cutoutVertices(0).X = (cornerXMax - cornerXMin) - newCutouts.Last.cutoutVertices(0).X
                                newCutouts.Last.cutoutVertices(0).Y = newCutouts.Last.cutoutVertices(0).Y
                                newCutouts.Last.cutoutString = newCutoutString
                            ElseIf dor_drehung And (partOri.partName.StartsWith(nameDoorRight) Or partOri.partName.StartsWith(nameDoorLeft)) And partOri.rotateOnCNC = 1 Then
                                newCutouts.Last.cutoutVertices(0).X = (cornerXMax - cornerXMin) - newCutouts.Last.cutoutVertices(0).X
                                newCutouts.Last.cutoutVertices(0).Y = newCutouts.Last.cutoutVertices(0).Y
                                newCutouts.Last.cutoutString = newCutoutString
                            Else
                                newCutouts.Last.cutoutVertices(0).X = (cornerXMax - cornerXMin) - newCutouts.Last.cutoutVertices(0).X
                                newCutouts.Last.cutoutVertices(0).Y = (cornerYMax - cornerYMin) - newCutouts.Last.cutoutVertices(0).Y
                                newCutouts.Last.cutoutString = newCutoutString
                            End If
                        ElseIf (partOri.partName = cabConstants.nameDoorLeft And INI.Lesen("CNC", "HingePosition", iniTelteDex) <> "2" Or partOri.partName = cabConstants.nameDoorRight) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                            newCutouts.Last.cutoutVertices(0).X = dblCutOutX
                            newCutouts.Last.cutoutVertices(0).Y = dblCutOutY
                            newCutouts.Last.cutoutVertices(1).X = dblCutOutX - valFromString(strCutDimension(2).Trim)
                            newCutouts.Last.cutoutVertices(1).Y = dblCutOutY
                            newCutouts.Last.cutoutVertices(2).X = dblCutOutX - valFromString(strCutDimension(2).Trim)
                            newCutouts.Last.cutoutVertices(2).Y = dblCutOutY - valFromString(strCutDimension(3).Trim)
                            If newCutouts.Last.cutoutVertices.Count > 3 Then
                                newCutouts.Last.cutoutVertices(3).X = dblCutOutX
                                newCutouts.Last.cutoutVertices(3).Y = dblCutOutY - valFromString(strCutDimension(3).Trim)
                            End If
                        ElseIf checkVersionOK(202410) And checkPartIsFront(partOri) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                            newCutouts.Last.cutoutVertices(0).X = dblCutOutX
                            newCutouts.Last.cutoutVertices(0).Y = dblCutOutY
                            newCutouts.Last.cutoutVertices(1).X = dblCutOutX - valFromString(strCutDimension(2).Trim)
                            newCutouts.Last.cutoutVertices(1).Y = dblCutOutY
                            newCutouts.Last.cutoutVertices(2).X = dblCutOutX - valFromString(strCutDimension(2).Trim)
                            newCutouts.Last.cutoutVertices(2).Y = dblCutOutY - valFromString(strCutDimension(3).Trim)
                            If newCutouts.Last.cutoutVertices.Count > 3 Then
                                newCutouts.Last.cutoutVertices(3).X = dblCutOutX
                                newCutouts.Last.cutoutVertices(3).Y = dblCutOutY - valFromString(strCutDimension(3).Trim)
                            End If
                        ElseIf INIRotate180 = "1" And partOri.rotateOnCNC = 1 Then
                            newCutouts.Last.cutoutVertices(0).X = dblCutOutX
                            newCutouts.Last.cutoutVertices(0).Y = dblCutOutY
                            newCutouts.Last.cutoutVertices(1).X = dblCutOutX + valFromString(strCutDimension(3).Trim)
                            newCutouts.Last.cutoutVertices(1).Y = dblCutOutY
                            newCutouts.Last.cutoutVertices(2).X = dblCutOutX + valFromString(strCutDimension(3).Trim)
                            newCutouts.Last.cutoutVertices(2).Y = dblCutOutY + valFromString(strCutDimension(2).Trim)
                            If newCutouts.Last.cutoutVertices.Count > 3 Then
                                newCutouts.Last.cutoutVertices(3).X = dblCutOutX
                                newCutouts.Last.cutoutVertices(3).Y = dblCutOutY + valFromString(strCutDimension(2).Trim)
                            End If
                        Else
                            newCutouts.Last.cutoutVertices(0).X = dblCutOutX
                            newCutouts.Last.cutoutVertices(0).Y = dblCutOutY
                            newCutouts.Last.cutoutVertices(1).X = dblCutOutX + valFromString(strCutDimension(2).Trim)
                            newCutouts.Last.cutoutVertices(1).Y = dblCutOutY
                            newCutouts.Last.cutoutVertices(2).X = dblCutOutX + valFromString(strCutDimension(2).Trim)
                            newCutouts.Last.cutoutVertices(2).Y = dblCutOutY + valFromString(strCutDimension(3).Trim)
                            If newCutouts.Last.cutoutVertices.Count > 3 Then
                                newCutouts.Last.cutoutVertices(3).X = dblCutOutX
                                newCutouts.Last.cutoutVertices(3).Y = dblCutOutY + valFromString(strCutDimension(3).Trim)
                            End If
                        End If
                    End If
                ElseIf doorBeginning Then
                    ' doorBeginning mirrors only X and keeps Y. This branch reads vertex 3
                    ' unconditionally, so it needs four vertices; a fifth string field is kept.
                    Dim strCutOriginal() As String = Split(Vert.cutoutString, "- ")

                    ' The mirrored start X is the box width minus the x field; Y keeps the y
                    ' field. Val reads the leading number of each field with a period as decimal
                    ' separator. nameDoorRight parts and, under checkVersionOK(202410), front
                    ' parts negate the Y-size field and the depth, without the -1 exception of the
                    ' mirror branch, and set vertex 0 Z to 1.
                    Dim strCutDimension() As String = Split(strCutOriginal.Last, "/")
                    Dim dblCutOutX As Double = (cornerXMax - cornerXMin) - Val(strCutDimension(0).Trim)
                    Dim dblCutOutY As Double = Val(strCutDimension(1).Trim)

                    If partOri.partName = cabConstants.nameDoorRight And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                        strCutDimension(3) = -1 * valFromString(strCutDimension(3))
                        newCutouts.Last.cutoutDepth = -1 * Vert.cutoutDepth
                        newCutouts.Last.cutoutVertices(0).Z = 1
                    ElseIf checkVersionOK(202410) And checkPartIsFront(partOri) And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                        strCutDimension(3) = -1 * valFromString(strCutDimension(3))
                        newCutouts.Last.cutoutDepth = -1 * Vert.cutoutDepth
                        newCutouts.Last.cutoutVertices(0).Z = 1
                    End If
                    Dim newCutoutString As String = strCutOriginal(0) + "- " & dblCutOutX & " / " & dblCutOutY & " / " & strCutDimension(2) & " / " & strCutDimension(3)
                    If strCutDimension.Length > 4 Then
                        newCutoutString = newCutoutString + " / " + strCutDimension(4)
                    End If

                    ' Other types build the rectangle leftward from the mirrored X for
                    ' nameDoorLeft and rightward otherwise. Both grow in Y by the Y-size field,
                    ' which is negative for the parts negated above.
                    If Vert.cutoutType = 1 Or Vert.cutoutType = 101 Then 'neu: Fehlerbehebung bei NUT-Kanvasbild in der Vorschau
                        newCutouts.Last.cutoutVertices(0).X = (cornerXMax - cornerXMin) - newCutouts.Last.cutoutVertices(0).X
                        newCutouts.Last.cutoutString = newCutoutString 'neu: Fehlerbehebung bei NUT-Kanvasbild in der Vorschau
                    ElseIf partOri.partName = cabConstants.nameDoorLeft And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                        newCutouts.Last.cutoutVertices(0).X = dblCutOutX
                        newCutouts.Last.cutoutVertices(0).Y = dblCutOutY
                        newCutouts.Last.cutoutVertices(1).X = dblCutOutX - Val(strCutDimension(2).Trim)
                        newCutouts.Last.cutoutVertices(1).Y = dblCutOutY
                        newCutouts.Last.cutoutVertices(2).X = dblCutOutX - Val(strCutDimension(2).Trim)
                        newCutouts.Last.cutoutVertices(2).Y = dblCutOutY + Val(strCutDimension(3).Trim)
                        newCutouts.Last.cutoutVertices(3).X = dblCutOutX
                        newCutouts.Last.cutoutVertices(3).Y = dblCutOutY + Val(strCutDimension(3).Trim)

                    Else
                        newCutouts.Last.cutoutVertices(0).X = dblCutOutX
                        newCutouts.Last.cutoutVertices(0).Y = dblCutOutY
                        newCutouts.Last.cutoutVertices(1).X = dblCutOutX + Val(strCutDimension(2).Trim)
                        newCutouts.Last.cutoutVertices(1).Y = dblCutOutY
                        newCutouts.Last.cutoutVertices(2).X = dblCutOutX + Val(strCutDimension(2).Trim)
                        newCutouts.Last.cutoutVertices(2).Y = dblCutOutY + Val(strCutDimension(3).Trim)
                        newCutouts.Last.cutoutVertices(3).X = dblCutOutX
                        newCutouts.Last.cutoutVertices(3).Y = dblCutOutY + Val(strCutDimension(3).Trim)

                    End If
                ElseIf (partOri.partName = nameRail And partOri.partOrientation = "XZ") = False And (partOri.partName = nameDoorRight) _
                    And (INIRotate180 = "1" And dor_drehung) Then
                    Dim strCutOriginal() As String = Split(Vert.cutoutString, "- ") 'neu Nut 1 *
                    Dim strCutDimension() As String = Split(strCutOriginal.Last, "/") 'neu Nut 1 *
                    Dim newX As Double = valFromString(strCutDimension(0))
                    Dim newY As Double = valFromString(strCutDimension(1))
                    If newX > 0 And newX <= 1 Then
                        newX = (cornerXMax - cornerXMin) * newX + valFromString(strCutDimension(3)) * newX
                    End If
                    If newY > 0 And newY <= 1 Then
                        newY = (cornerYMax - cornerYMin) * newY - valFromString(strCutDimension(2)) * newY
                    End If
                    Dim newCutoutString As String = strCutOriginal(0) + "- " & newX & " / " & newY & " / " & strCutDimension(2) & " / " & strCutDimension(3)
                    If strCutDimension.Length > 4 Then
                        newCutoutString = newCutoutString + " / " + strCutDimension(4)
                    End If

                    If Vert.cutoutType = 1 Or Vert.cutoutType = 101 Then
                        newCutouts.Last.cutoutVertices(0).X = newX
                        newCutouts.Last.cutoutString = newCutoutString
                    ElseIf partOri.partName = nameDoorLeft And UCase(INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)) = "TRUE" Then
                        newCutouts.Last.cutoutVertices(0).X = newX
                        newCutouts.Last.cutoutVertices(0).Y = newY
                        newCutouts.Last.cutoutVertices(1).X = newX - Val(strCutDimension(2).Trim)
                        newCutouts.Last.cutoutVertices(1).Y = newY
                        newCutouts.Last.cutoutVertices(2).X = newX - Val(strCutDimension(2).Trim)
                        newCutouts.Last.cutoutVertices(2).Y = newY + Val(strCutDimension(3).Trim)
                        newCutouts.Last.cutoutVertices(3).X = newX
                        newCutouts.Last.cutoutVertices(3).Y = newY + Val(strCutDimension(3).Trim)

                    Else
                        newCutouts.Last.cutoutVertices(0).X = newX
                        newCutouts.Last.cutoutVertices(0).Y = newY
                        newCutouts.Last.cutoutVertices(1).X = newX + Val(strCutDimension(2).Trim)
                        newCutouts.Last.cutoutVertices(1).Y = newY
                        newCutouts.Last.cutoutVertices(2).X = newX + Val(strCutDimension(2).Trim)
                        newCutouts.Last.cutoutVertices(2).Y = newY + Val(strCutDimension(3).Trim)
                        newCutouts.Last.cutoutVertices(3).X = newX
                        newCutouts.Last.cutoutVertices(3).Y = newY + Val(strCutDimension(3).Trim)

                    End If
                End If
            Else
                ' For other cutout types, each vertex is placed, shifted by the box minima and
                ' rounded to CornerDigits like the outline. With INIRotate180 it is mirrored in
                ' both axes inside the box, so a 500 x 300 box turns (100, 40) into (400, 260).
                ' The placed vertex object is the same one stored in the cutout.
                newCutouts.Add(New cabParts.Cutout)
                For Each VertCut As vec3DTC In Vert.cutoutVertices
                    placedVerticesCutouts.Add(placeVertexOnXY(partOri, New vec3DTC(VertCut.X, VertCut.Y, VertCut.Z)))
                    placedVerticesCutouts.Last.X = Math.Round(placedVerticesCutouts.Last.X - cornerXMin, CornerDigits)
                    placedVerticesCutouts.Last.Y = Math.Round(placedVerticesCutouts.Last.Y - cornerYMin, CornerDigits)
                    placedVerticesCutouts.Last.Z = Math.Round(placedVerticesCutouts.Last.Z - cornerZMin, CornerDigits)
                    newCutouts.Last.cutoutVertices.Add(placedVerticesCutouts.Last)
                    If INIRotate180 = "1" Then
                        newCutouts.Last.cutoutVertices.Last.X = (cornerXMax - cornerXMin) - newCutouts.Last.cutoutVertices.Last.X
                        newCutouts.Last.cutoutVertices.Last.Y = (cornerYMax - cornerYMin) - newCutouts.Last.cutoutVertices.Last.Y

                    End If
                Next
                newCutouts.Last.cutoutType = Vert.cutoutType
                newCutouts.Last.cutoutString = Vert.cutoutString
                newCutouts.Last.cutoutDepth = Vert.cutoutDepth
                newCutouts.Last.cutoutCornerRadius = Vert.cutoutCornerRadius
            End If
            ' doorOutside marks part ids containing "frontDR\". Together with INIRotate90, it
            ' triggers the exchange of the position fields and the size fields in the last
            ' cutout's string.
            Dim doorOutside As Boolean = False
            If partOri.idPartStr IsNot Nothing AndAlso partOri.idPartStr.Contains("frontDR\") Then doorOutside = True

            'Tuershenkel unten - eventuell um '85' machmal um '85' und machmal um -5-9- erweitern
            If INIRotate90 = "1" Or doorOutside Then
                Dim strCutOriginal() As String = Split(newCutouts.Last.cutoutString, "- ") 'neu Nut 1 *
                Dim strCutDimension() As String = Split(strCutOriginal.Last, "/") 'neu Nut 1 *
                Dim newX As Double = valFromString(strCutDimension(1).Trim)
                Dim newY As Double = valFromString(strCutDimension(0).Trim)
                ' Types 1 and 101 get only the exchanged string; vertex 0 keeps its coordinates.
                If Vert.cutoutType = 1 Or Vert.cutoutType = 101 Then
                    newX = valFromString(strCutDimension(1).Trim)
                    newY = valFromString(strCutDimension(0).Trim)
                    Dim newCutoutString As String = strCutOriginal(0) + "- " & newX & " / " & newY & " / " & strCutDimension(3) & " / " & strCutDimension(2)
                    newCutouts.Last.cutoutVertices(0).X = newCutouts.Last.cutoutVertices(0).X
                    newCutouts.Last.cutoutVertices(0).Y = newCutouts.Last.cutoutVertices(0).Y
                    newCutouts.Last.cutoutString = newCutoutString
                Else
                    ' Other types rebuild the rectangle at (y field, x field) with the sizes
                    ' crossed; CDbl needs numeric text in the size fields. For doorOutside parts
                    ' it is rebuilt once more with position, sizes and string back in source
                    ' order. Example: "- 100/50/200/80" gives corner (50, 100) with size 80 x 200
                    ' under INIRotate90 alone, and stays at (100, 50) with size 200 x 80 for
                    ' doorOutside.
                    newX = newX  ' -5? für die Bemassung
                    Dim newCutoutString As String = strCutOriginal(0) + "- " & newX & " / " & newY & " / " & strCutDimension(3) & " / " & strCutDimension(2)
                    newCutouts.Last.cutoutVertices(0).X = newX
                    newCutouts.Last.cutoutVertices(0).Y = newY
                    newCutouts.Last.cutoutVertices(1).X = newX + CDbl(strCutDimension(3))
                    newCutouts.Last.cutoutVertices(1).Y = newY
                    newCutouts.Last.cutoutVertices(2).X = newX + CDbl(strCutDimension(3))
                    newCutouts.Last.cutoutVertices(2).Y = newY + CDbl(strCutDimension(2))
                    newCutouts.Last.cutoutVertices(3).X = newX
                    newCutouts.Last.cutoutVertices(3).Y = newY + CDbl(strCutDimension(2))
                    newCutouts.Last.cutoutString = newCutoutString
                    If doorOutside AndAlso partOri.idPartStr.Contains("frontDR\") Then
                        newCutoutString = strCutOriginal(0) + "- " & newY & " / " & newX & " / " & strCutDimension(2) & " / " & strCutDimension(3)
                        newCutouts.Last.cutoutVertices(0).X = newY
                        newCutouts.Last.cutoutVertices(0).Y = newX
                        newCutouts.Last.cutoutVertices(1).X = newY + CDbl(strCutDimension(2))
                        newCutouts.Last.cutoutVertices(1).Y = newX
                        newCutouts.Last.cutoutVertices(2).X = newY + CDbl(strCutDimension(2))
                        newCutouts.Last.cutoutVertices(2).Y = newX + CDbl(strCutDimension(3))
                        newCutouts.Last.cutoutVertices(3).X = newY
                        newCutouts.Last.cutoutVertices(3).Y = newX + CDbl(strCutDimension(3))
                        newCutouts.Last.cutoutString = newCutoutString
                    End If
                End If
            End If


            ' Every cutout string leaves the loop non-Nothing, which the "DELETE" filter after the
            ' loop relies on. With startPelraTo, "NUT" cutouts are not turned into grooves.
            If newCutouts.Last.cutoutString Is Nothing Or startPelraTo Then
                If newCutouts.Last.cutoutString Is Nothing Then
                    newCutouts.Last.cutoutString = ""
                End If
            ElseIf newCutouts.Last.cutoutString.ToUpper.Contains("NUT") Then
                ' A "NUT" cutout (any letter case) is converted to a groove from vertex 0, ending
                ' at vertex 1's X and vertex 2's Y. Its width is |v2.Y - v1.Y| and its length is
                ' v1.X - v0.X. A positive depth adds the thickness to Z with direction Z -1;
                ' otherwise Z stays and the direction is +1. Example: (100, 50), (400, 50), (400,
                ' 58) give length 300 and width 8. At least three vertices are needed.
                If newCutouts(newCutouts.Count - 1).cutoutDepth > 0 Then
                    newGrooves.Add(New cabParts.Groove(newCutouts(newCutouts.Count - 1).cutoutVertices(0).X, newCutouts(newCutouts.Count - 1).cutoutVertices(0).Y, newCutouts(newCutouts.Count - 1).cutoutVertices(0).Z + partOri.partThickness, _
                        newCutouts(newCutouts.Count - 1).cutoutVertices(1).X, newCutouts(newCutouts.Count - 1).cutoutVertices(2).Y, newCutouts(newCutouts.Count - 1).cutoutVertices(0).Z + partOri.partThickness, _
                        newCutouts(newCutouts.Count - 1).cutoutDepth, Math.Abs(newCutouts(newCutouts.Count - 1).cutoutVertices(2).Y - newCutouts(newCutouts.Count - 1).cutoutVertices(1).Y), newCutouts(newCutouts.Count - 1).cutoutVertices(1).X - newCutouts(newCutouts.Count - 1).cutoutVertices(0).X, "Groove", New vec3DTC(0, 0, -1)))
                Else
                    newGrooves.Add(New cabParts.Groove(newCutouts(newCutouts.Count - 1).cutoutVertices(0).X, newCutouts(newCutouts.Count - 1).cutoutVertices(0).Y, newCutouts(newCutouts.Count - 1).cutoutVertices(0).Z, _
                        newCutouts(newCutouts.Count - 1).cutoutVertices(1).X, newCutouts(newCutouts.Count - 1).cutoutVertices(2).Y, newCutouts(newCutouts.Count - 1).cutoutVertices(0).Z, _
                        newCutouts(newCutouts.Count - 1).cutoutDepth, Math.Abs(newCutouts(newCutouts.Count - 1).cutoutVertices(2).Y - newCutouts(newCutouts.Count - 1).cutoutVertices(1).Y), newCutouts(newCutouts.Count - 1).cutoutVertices(1).X - newCutouts(newCutouts.Count - 1).cutoutVertices(0).X, "Groove", New vec3DTC(0, 0, 1)))
                End If
            End If
        Next
        ' A cutout whose string contains "DELETE" anywhere, case-sensitively, is removed from the
        ' result.
        If newCutouts.Count > 0 Then
            newCutouts.RemoveAll(Function(a) a.cutoutString.Contains("DELETE"))
        End If

        Dim namesRotateTop180 As String = ";" & INI.Lesen("CNC", "rotateTop180Names", iniTelteDex).ToUpper() & ";"
        If namesRotateTop180.Length > 2 Then

            If namesRotateTop180.Contains(";" & partOri.partName.ToUpper() & ";") Then
            End If
        ElseIf partOri.partName = nameBodenOben Or partOri.partName = nameZwischenBoden Then
        End If
        ' The side angles are rounded to 2 places on partOri itself, before they are passed to the
        ' new part.
        partOri.angleLeftprop = Math.Round(partOri.angleLeftprop, 2)
        partOri.angleRightprop = Math.Round(partOri.angleRightprop, 2)
        ' A five-vertex nameFrontBlende whose first vertex sits at X 0 with label "l" has its edge
        ' labels rewritten in order as v, l, h, r, v.
        If placedVerticesBottom.Count = 5 Then
            If partOri.partName = nameFrontBlende Then
                If placedVerticesBottom.Item(0).X = 0 And placedVerticesBottom.Item(0).edgePosition = "l" Then
                    placedVerticesBottom.Item(0).edgePosition = "v"
                    placedVerticesBottom.Item(1).edgePosition = "l"
                    placedVerticesBottom.Item(2).edgePosition = "h"
                    placedVerticesBottom.Item(3).edgePosition = "r"
                    placedVerticesBottom.Item(4).edgePosition = "v"
                End If
            End If
        End If

        ' The size comes from the corner box, premill margins included, and the box minima are
        ' passed as the position. The properties copied below are set on the new part after
        ' construction.
        Dim placedPart As New cabParts(placedVerticesBottom, placedVerticesTop, partOri.idPartprop, partOri.idParentAreaprop, cornerXMax - cornerXMin, cornerYMax - cornerYMin, cornerZMax - cornerZMin, cornerXMin, cornerYMin, cornerZMin, 0, 0, 0, "Material", TelteDex2017.defaultMat, "edgeFront", "edgeBack", "edgeLeft", "edgeRight", "edgeInfoFront", "edgeInfoBack", "edgeInfoLeft", "edgeInfoRight", "surfaceInside", "surfaceOutside", "veneerInside", "veneerOutside", partOri.angleLeftprop, partOri.angleRightprop, partOri.angleFrontprop, partOri.angleBackprop, partOri.partOrientation, partOri.partName, partOri.partType, partOri.partSubType, partOri.idPartCAD, partOri.partThickness, partOri.partLength, partOri.partWidth)
        placedPart.partDrillings = newDrillings
        placedPart.partGrooves = newGrooves
        placedPart.partCutouts = newCutouts
        placedPart.partCabinetActive = partOri.partCabinetActive
        placedPart.idPartStr = partOri.idPartStr
        placedPart.Materialprop = partOri.Materialprop
        placedPart.surfaceOutsideprop = partOri.surfaceOutsideprop
        placedPart.surfaceInsideprop = partOri.surfaceInsideprop
        placedPart.veneerOutsideprop = partOri.veneerOutsideprop
        placedPart.veneerInsideprop = partOri.veneerInsideprop
        placedPart.edgeFrontprop = partOri.edgeFrontprop
        placedPart.edgeBackprop = partOri.edgeBackprop
        placedPart.edgeLeftprop = partOri.edgeLeftprop
        placedPart.edgeRightprop = partOri.edgeRightprop
        placedPart.edgeInfoFrontprop = partOri.edgeInfoFrontprop
        placedPart.edgeInfoBackprop = partOri.edgeInfoBackprop
        placedPart.edgeInfoLeftprop = partOri.edgeInfoLeftprop
        placedPart.edgeInfoRightprop = partOri.edgeInfoRightprop
        placedPart.edgeThicknessFront = partOri.edgeThicknessFront
        placedPart.edgeThicknessBack = partOri.edgeThicknessBack
        placedPart.edgeThicknessLeft = partOri.edgeThicknessLeft
        placedPart.edgeThicknessRight = partOri.edgeThicknessRight
        placedPart.partGrainRotated = partOri.partGrainRotated
        placedPart.Texture = partOri.Texture
        placedPart.matPartCAD = partOri.matPartCAD
        placedPart.partNonRectangular = partOri.partNonRectangular
        placedPart.partFormatOnCNCCNC = partOri.partFormatOnCNCCNC
        placedPart.partListArray = partOri.partListArray
        placedPart.rotateOnCNC = partOri.rotateOnCNC
        'begradigung der old placed Parts
        placedPart.lengthXprop = maxCoordXplaced - minCoordXpart
        ' Like lengthXprop above, these take the outline's own extent, so premill margins are left
        ' out. Example: an outline 500 wide with 1.5 added on each side gives a box of 503,
        ' vertices from 1.5 to 501.5, and lengthXprop 500.
        placedPart.lengthYprop = maxCoordYplaced - minCoordYpart
        placedPart.lengthZprop = maxCoordZpart - minCoordZpart
        ' When the Z extent differs from partThickness, the thickness is taken from
        ' partListArray(4).
        If Not placedPart.partThickness = maxCoordZpart - minCoordZpart Then
            placedPart.partThickness = valFromString(placedPart.partListArray(4))
        End If
        ' Turned parts, and nameBlendeUnten parts with a front angle of 45 (And binds tighter than
        ' Or), have their four edge angles moved one place: left takes front, front takes right,
        ' right takes back and back takes left. Example: 10, 20, 30, 40 for left, front, right and
        ' back become 20, 30, 40, 10.
        If placedPart.rotateOnCNC = 1 Or placedPart.partName = cabConstants.nameBlendeUnten And _
                        placedPart.angleFrontprop = 45 Then
            Dim newNameAngles As Double = placedPart.angleLeftprop
            placedPart.angleLeftprop = placedPart.angleFrontprop
            placedPart.angleFrontprop = placedPart.angleRightprop
            placedPart.angleRightprop = placedPart.angleBackprop
            placedPart.angleBackprop = newNameAngles
        End If
        ' The first of entries 12, 6, 15 and 9 that contains nameHandle sets the entry after it
        ' (13, 7, 16 or 10) to "0"; at most one is changed per part. These are the entries the
        ' premill steps read, so the change comes after the box was sized.
        If placedPart.partListArray(12).Contains(cabConstants.nameHandle) Then
            placedPart.partListArray(13) = "0"
        ElseIf placedPart.partListArray(6).Contains(cabConstants.nameHandle) Then
            placedPart.partListArray(7) = "0"
        ElseIf placedPart.partListArray(15).Contains(cabConstants.nameHandle) Then
            placedPart.partListArray(16) = "0"
        ElseIf placedPart.partListArray(9).Contains(cabConstants.nameHandle) Then
            placedPart.partListArray(10) = "0"
        End If
        ' calcPolygonNoEdges runs on the finished part, after the outline, machining lists and
        ' partListArray changes are in place.
        calcPolygonNoEdges(placedPart)

        ' The result is assigned before partOri.rotateOnCNC goes back to 0. The returned part has
        ' already copied the value, so it keeps 1 when turned.
        placePartOnXY = placedPart
        partOri.rotateOnCNC = 0
    End Function

End Module
