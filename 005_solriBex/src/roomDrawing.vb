' Builds the room around the cabinet scene in TelteDex2017.Model1 from cabDimensions, globalVars
' and form controls. It draws the walls, an optional floor strip, the floor slab, the ceiling, and
' chimneys, windows, posters and doors. drawRoom picks its mode from globalVars.drawRoom3D: value
' 1 draws walls only 1 unit tall with thin panels, while any other value that is not skipped draws
' full-height walls and framed windows. Walls come from drawPartsOnLine, which is given a
' cross-section profile and a floor-plan path; the path is either the default three-wall U or
' globalVars.cabWallPolygon. An item on a polygon wall is drawn at the origin, then shifted,
' rotated about Z by the segment angle and moved to the segment's start vertex. That step relies
' on each drawPanelRegion call appending its panel at the end of Model1.Entities.
Imports devDept

''' <summary>
''' Draws the room geometry into TelteDex2017.Model1 from cabDimensions and globalVars.
''' </summary>
Module roomDrawing

    ''' <summary>
    ''' Changes shared data as it draws: it may create globalVars.cabWallPolygon, pads
    ''' cabDimensions.posterTexture, removes doors with negative wall IDs, and overwrites the X
    ''' position of some windows and doors.
    ''' </summary>
    Sub drawRoom()
        ' Width of the rectangular wall cross-section: the profile runs from x 0 to 100 and from z
        ' 0 to the wall height chosen by the mode.
        Dim roomLength As Integer = 100
        ' Cross-section profile in the XZ plane, handed to drawPartsOnLine together with the path.
        Dim roomPoint As New List(Of vec3DTC)
        ' Floor-plan path handed to drawPartsOnLine; it starts as three walls and may be replaced
        ' by cabWallPolygon.
        Dim roomPointB As New List(Of vec3DTC)
        ' Entity count recorded just before a polygon window is drawn, so that every panel added
        ' for that window can be transformed as a group.
        Dim objectNr As Integer
        ' Angle derived from the first path segment; it is only passed on when the polygon path is
        ' active, otherwise Math.PI is used.
        Dim alpha As Double
        ' Set to 100 when cabWallPolygon replaces the default path; it is passed to
        ' drawPartsOnLine for the walls and is tested later to suppress the door floor strips.
        Dim isPolygon As Integer = 0

        ' drawRoom3D values 0 and 33, or a set startBox flag, mean that no room is drawn at all.
        If globalVars.drawRoom3D = 0 Or globalVars.drawRoom3D = 33 Or globalVars.startBox Then
            Exit Sub
        ElseIf globalVars.drawRoom3D = 1 Then
            'Boden
            roomPoint.Add(New vec3DTC(0.0, 0.0, 0.0)) : roomPoint.Add(New vec3DTC(roomLength, 0.0, 0.0))
            ' In this mode the profile is only 1 unit high, so walls come out 1 unit tall instead
            ' of roomHeight.
            roomPoint.Add(New vec3DTC(roomLength, 0.0, 1.0)) : roomPoint.Add(New vec3DTC(0.0, 0.0, 1.0))
            ' Default path: from (0,-roomDepth1) up to the origin, along the back wall to
            ' (roomWidth,0), then down to (roomWidth,-roomDepth2); the two side depths may differ.
            roomPointB.Add(New vec3DTC(0.0, (-cabDimensions.roomDepth1), 0.0)) : roomPointB.Add(New vec3DTC(0.0, 0.0, 0.0))
            roomPointB.Add(New vec3DTC(cabDimensions.roomWidth, 0.0, 0.0))
            roomPointB.Add(New vec3DTC(cabDimensions.roomWidth, (-cabDimensions.roomDepth2), 0.0))
            ' Creating the polygon with a single origin point keeps the later Count checks from
            ' hitting Nothing. One point is below the two needed to replace the path, so the
            ' default walls are still used.
            If globalVars.cabWallPolygon Is Nothing Then
                globalVars.cabWallPolygon = New List(Of vec3DTC)
                globalVars.cabWallPolygon.Add(New vec3DTC(0.0, 0.0, 0.0, ""))
            End If
            If Not (globalVars.cabWallPolygon Is Nothing) Then
                ' The polygon replaces the path only when it has at least two points, isProVersion
                ' is set and cabMath.checkVersionOK(202234) is true. VB And evaluates every
                ' operand, so checkVersionOK runs even when the earlier tests fail.
                If globalVars.cabWallPolygon.Count >= 2 And globalVars.isProVersion And cabMath.checkVersionOK(202234) Then
                    'Wand übernehmen:
                    roomPointB.Clear()
                    ' roomPointB is a separate list, so the Clear calls on it later in this method
                    ' do not empty cabWallPolygon.
                    For Each point As vec3DTC In globalVars.cabWallPolygon
                        roomPointB.Add(point)
                    Next
                    isPolygon = 100
                End If
            End If
            ' The angle is the first segment's Atan(dy/dx) plus PI/2. When dx = 0 the quotient is
            ' infinite and Atan gives PI/2, so (0,0)->(0,200) yields PI; a segment (0,0)->(100,0)
            ' yields PI/2.
            alpha = (Math.Atan((roomPointB.Item(1).y - roomPointB.Item(0).y) / (roomPointB.Item(1).x - roomPointB.Item(0).x))) + Math.PI / 2.0
            ' Any first segment that heads toward -x, for example (0,0)->(-100,50), is set to
            ' 3PI/2 whatever its dy.
            If roomPointB.Item(1).x - roomPointB.Item(0).x < 0 Then
                alpha = 3.0 * Math.PI / 2.0
            End If
            ' With the polygon, the derived alpha and flag 100 go to drawPartsOnLine; the default
            ' path always gets PI and flag 0.
            If isPolygon = 100 Then
                Call drawPartsOnLine(roomPoint, roomPointB, False, cabConstants.nameWall, 0, 0, alpha, 0.0, 0.0, isPolygon)
            Else
                Call drawPartsOnLine(roomPoint, roomPointB, False, cabConstants.nameWall, 0, 0, Math.PI, 0.0, 0.0, isPolygon)
            End If

            ' CheckBoxItem44 adds a floor strip: a profile from x -20 to 0 and 1 high, drawn as
            ' nameFloor along the same path as the walls.
            If TelteDex2017.CheckBoxItem44.Checked Then
                '---Boden:
                roomPoint.Clear()
                roomPoint.Add(New vec3DTC(-20.0, 0.0, 0.0)) : roomPoint.Add(New vec3DTC(0.0, 0.0, 0.0))
                roomPoint.Add(New vec3DTC(0.0, 0.0, 1.0)) : roomPoint.Add(New vec3DTC(-20.0, 0.0, 1.0))
                If isPolygon = 100 Then
                    ' The floor strip always passes flag 0, even on a polygon path, while still
                    ' using the polygon alpha.
                    Call drawPartsOnLine(roomPoint, roomPointB, False, cabConstants.nameFloor, 0, 0, alpha, 0.0, 0.0, 0)
                Else
                    Call drawPartsOnLine(roomPoint, roomPointB, False, cabConstants.nameFloor, 0, 0, Math.PI, 0.0, 0.0, 0)
                End If
            End If

            '----Chimneys:
            Dim i As Integer = 0
            ' Chimneys get entity IDs 1000 + i. i counts only the chimneys that reach the
            ' increment, because the skip jumps past it.
            For Each Chimney In cabDimensions.chimneys
                ' A zero in any of the three sizes skips the chimney entirely.
                If Chimney.chimneyLX = 0.0 Or Chimney.chimneyLY = 0.0 Or Chimney.chimneyLZ = 0.0 Then
                    GoTo nextChimney
                End If

                ' On wall 3 the panel is shifted down by its own LY, so chimneyPosY marks its
                ' upper y edge; in this mode the sixth size argument is 1.0 instead of chimneyLZ.
                If Chimney.chimneyWallID = 3 Then
                    Call drawPanelRegion(Chimney.chimneyPosX, (Chimney.chimneyPosY - Chimney.chimneyLY), Chimney.chimneyPosZ, Chimney.chimneyLX, Chimney.chimneyLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                ElseIf Chimney.chimneyWallID >= 100 And globalVars.cabWallPolygon.Count > 2 Then
                    ' Wall IDs of 100 and up address polygon segments. ID 101 gives eckPunktNR 0,
                    ' the segment from vertex 0 to vertex 1; ID 100 gives -1, which the next test
                    ' rejects.
                    Dim eckPunktNR As Integer = Val(Chimney.chimneyWallID) - 100 - 1
                    ' A chimney on an out-of-range segment is not drawn and does not fall back to
                    ' segment 0, unlike windows, posters and doors here; i still advances.
                    If eckPunktNR >= 0 And globalVars.cabWallPolygon.Count > eckPunktNR + 1 Then
                        ' The panel is drawn at the origin so the transforms below can place it on
                        ' the segment.
                        Call drawPanelRegion(0.0, 0.0, Chimney.chimneyPosZ, Chimney.chimneyLX, Chimney.chimneyLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                        ' Segment direction angle; dx = 0 with dy > 0 gives an infinite quotient
                        ' and PI/2.
                        Dim alpha2 As Double = Math.Atan((globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y) / (globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x))
                        ' When dx is negative, PI is added to reach the second or third
                        ' quadrant. For a segment from (0,0) to (-100,-100), Atan(1) = PI/4
                        ' becomes 5PI/4.
                        If globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 Then
                            alpha2 = Math.PI + alpha2
                        End If
                        ' Order matters: the offset (posX, posY) is applied in wall-local
                        ' coordinates, then rotated with the wall, then moved to the segment
                        ' start. For example, segment (0,0)->(0,200) gives alpha2 = PI/2, and a
                        ' local offset (50,0) becomes (0,50), 50 units along the wall.
                        TelteDex2017.Model1.Entities.Last.Translate(Chimney.chimneyPosX, Chimney.chimneyPosY, 0.0)
                        TelteDex2017.Model1.Entities.Last.Rotate(alpha2, New Geometry.Point3D(0.0, 0.0, 0.0), New Geometry.Point3D(0.0, 0.0, 1.0))
                        TelteDex2017.Model1.Entities.Last.Translate(globalVars.cabWallPolygon(eckPunktNR).x, globalVars.cabWallPolygon(eckPunktNR).y, 0.0)
                    End If
                Else
                    ' Wall IDs other than 3 that are not handled as polygon segments use posX and
                    ' posY as given. This includes IDs of 100 and up when the polygon has 2 or
                    ' fewer points.
                    Call drawPanelRegion(Chimney.chimneyPosX, Chimney.chimneyPosY, Chimney.chimneyPosZ, Chimney.chimneyLX, Chimney.chimneyLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                End If
                i += 1
nextChimney:
            Next

            '----Fenster:
            i = 0
            ' Windows use IDs 2000 + i, counted the same way as chimneys.
            For Each Window In cabDimensions.wallWindows
                If Window.windowLX = 0.0 Or Window.windowLY = 0.0 Or Window.windowLZ = 0.0 Then
                    GoTo nextWindow
                End If

                If Window.windowWallID = 3 Then
                    Call drawPanelRegion(Window.windowPosX, (Window.windowPosY - Window.windowLY), Window.windowPosZ, Window.windowLX, Window.windowLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                ElseIf Window.windowWallID >= 100 And globalVars.cabWallPolygon.Count > 2 Then
                    ' Here the panel is drawn before the segment index is checked, and an invalid
                    ' index falls back to segment 0 instead of skipping the window.
                    Call drawPanelRegion(0.0, 0.0, Window.windowPosZ, Window.windowLX, Window.windowLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Dim eckPunktNR As Integer = Val(Window.windowWallID) - 100 - 1
                    If eckPunktNR < 0 Or globalVars.cabWallPolygon.Count <= eckPunktNR + 1 Then
                        eckPunktNR = 0
                    End If
                    Dim alpha2 As Double = Math.Atan((globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y) / (globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x))
                    If globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 Then
                        alpha2 = Math.PI + alpha2
                    End If

                    ' Same transform order as for chimneys: local offset, rotation about the Z
                    ' axis through the origin, then move to the segment's first vertex.
                    TelteDex2017.Model1.Entities.Last.Translate(Window.windowPosX, Window.windowPosY, 0.0)
                    TelteDex2017.Model1.Entities.Last.Rotate(alpha2, New Geometry.Point3D(0.0, 0.0, 0.0), New Geometry.Point3D(0.0, 0.0, 1.0))
                    TelteDex2017.Model1.Entities.Last.Translate(globalVars.cabWallPolygon(eckPunktNR).x, globalVars.cabWallPolygon(eckPunktNR).y, 0.0)
                ElseIf Window.windowWallID < 100 Then
                    ' Wall IDs below 100 other than 3 are drawn in place. An ID of 100 or more
                    ' with a polygon of 2 or fewer points draws nothing, yet i still advances.
                    Call drawPanelRegion(Window.windowPosX, Window.windowPosY, Window.windowPosZ, Window.windowLX, Window.windowLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                End If
                i += 1
nextWindow:
            Next

            '---Bilder Poster:
            i = 0
            ' Posters use IDs 4000 + i; Continue For skips the increment, so i counts only the
            ' posters that are drawn.
            For Each Poster In cabDimensions.posters
                If Poster.posterLX = 0.0 Or Poster.posterLY = 0.0 Or Poster.posterLZ = 0.0 Then
                    Continue For
                End If
                ' Pads posterTexture with empty entries until its last index equals i, so a
                ' texture slot exists for every drawn poster index. For example, with 1 entry and
                ' i = 3, three empty strings are added, giving 4 entries.
                If cabDimensions.posterTexture.Count - 1 < i Then
                    Do Until cabDimensions.posterTexture.Count - 1 = i
                        cabDimensions.posterTexture.Add("")
                    Loop
                End If
                If Poster.posterWallID = 3 Then
                    Call drawPanelRegion(Poster.posterPosX, (Poster.posterPosY - Poster.posterLY), Poster.posterPosZ, Poster.posterLX, Poster.posterLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 4000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                ElseIf Poster.posterWallID >= 100 And globalVars.cabWallPolygon.Count > 2 Then
                    Call drawPanelRegion(0.0, 0.0, Poster.posterPosZ, Poster.posterLX, Poster.posterLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 4000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Dim eckPunktNR As Integer = Val(Poster.posterWallID) - 100 - 1
                    If eckPunktNR < 0 Or globalVars.cabWallPolygon.Count <= eckPunktNR + 1 Then
                        eckPunktNR = 0
                    End If
                    Dim alpha2 As Double = Math.Atan((globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y) / (globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x))
                    If globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 Then
                        alpha2 = Math.PI + alpha2
                    End If
                    ' Polygon posters are shifted -20 in local y instead of by posterPosY, which
                    ' puts them 20 units off the segment line once rotated.
                    TelteDex2017.Model1.Entities.Last.Translate(Poster.posterPosX, -20.0, 0.0)
                    TelteDex2017.Model1.Entities.Last.Rotate(alpha2, New Geometry.Point3D(0.0, 0.0, 0.0), New Geometry.Point3D(0.0, 0.0, 1.0))
                    TelteDex2017.Model1.Entities.Last.Translate(globalVars.cabWallPolygon(eckPunktNR).x, globalVars.cabWallPolygon(eckPunktNR).y, 0.0)
                Else
                    Call drawPanelRegion(Poster.posterPosX, Poster.posterPosY, Poster.posterPosZ, Poster.posterLX, Poster.posterLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 4000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                End If
                i += 1
            Next

            ' Doors use IDs 3000 + i and skip zero-size entries without advancing i.
            i = 0
            For Each Door In cabDimensions.doors
                If Door.doorLX = 0.0 Or Door.doorLY = 0.0 Or Door.doorLZ = 0.0 Then
                    Continue For
                End If
                If Door.doorWallID = 3 Then
                    Call drawPanelRegion(Door.doorPosX, (Door.doorPosY - Door.doorLY), Door.doorPosZ, Door.doorLX, Door.doorLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 3000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                ElseIf Door.doorWallID >= 100 And globalVars.cabWallPolygon.Count > 2 Then
                    Call drawPanelRegion(0.0, 0.0, Door.doorPosZ, Door.doorLX, Door.doorLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 3000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Dim eckPunktNR As Integer = Val(Door.doorWallID) - 100 - 1
                    Dim alpha2 As Double = 0.0
                    ' For doors the local offset is applied before the angle is computed; the
                    ' Translate, Rotate, Translate order on the entity is the same as for the
                    ' other items.
                    TelteDex2017.Model1.Entities.Last.Translate(Door.doorPosX, Door.doorPosY, 0.0)
                    ' An invalid segment index falls back to segment 0, as for windows and
                    ' posters.
                    If eckPunktNR < 0 Or globalVars.cabWallPolygon.Count <= eckPunktNR + 1 Then
                        eckPunktNR = 0
                    End If
                    alpha2 = Math.Atan((globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y) / (globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x))

                    ' Doors also get a half turn when the segment runs toward -x with dy of 0 or more.
                    ' For dy = 0 Atan gives 0 and alpha2 becomes PI.
                    If globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y < 0 And globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 Then
                        alpha2 = Math.PI + alpha2
                    ElseIf globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 And globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y >= 0.0 Then
                        alpha2 = Math.PI + alpha2
                    End If
                    TelteDex2017.Model1.Entities.Last.Rotate(alpha2, New Geometry.Point3D(0.0, 0.0, 0.0), New Geometry.Point3D(0.0, 0.0, 1.0))
                    TelteDex2017.Model1.Entities.Last.Translate(globalVars.cabWallPolygon(eckPunktNR).x, globalVars.cabWallPolygon(eckPunktNR).y, 0.0)
                Else
                    Call drawPanelRegion(Door.doorPosX, Door.doorPosY, Door.doorPosZ, Door.doorLX, Door.doorLY, 1.0, 0, cabConstants.nameWall, "XY", -1, 3000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                End If
                i += 1
            Next
        Else  'für frei Räume:

            'Boden:           
            roomPoint.Add(New vec3DTC(0.0, 0.0, 0.0)) : roomPoint.Add(New vec3DTC(roomLength, 0.0, 0.0))
            ' In this mode the profile is roomHeight tall, so the walls rise to the ceiling
            ' height.
            roomPoint.Add(New vec3DTC(roomLength, 0.0, cabDimensions.roomHeight)) : roomPoint.Add(New vec3DTC(0.0, 0.0, cabDimensions.roomHeight))

            roomPointB.Add(New vec3DTC(0.0, (-cabDimensions.roomDepth1), 0.0)) : roomPointB.Add(New vec3DTC(0.0, 0.0, 0.0))
            roomPointB.Add(New vec3DTC(cabDimensions.roomWidth, 0.0, 0.0))
            roomPointB.Add(New vec3DTC(cabDimensions.roomWidth, (-cabDimensions.roomDepth2), 0.0))

            ' Same lazy creation as in the other mode; with a single point the default path is
            ' kept.
            If globalVars.cabWallPolygon Is Nothing Then
                globalVars.cabWallPolygon = New List(Of vec3DTC)
                globalVars.cabWallPolygon.Add(New vec3DTC(0.0, 0.0, 0.0, ""))
            End If
            If Not (globalVars.cabWallPolygon Is Nothing) Then
                ' The same three conditions as in the other mode decide whether the polygon
                ' replaces the default path.
                If globalVars.cabWallPolygon.Count >= 2 And globalVars.isProVersion And cabMath.checkVersionOK(202234) Then
                    'Wand übernehmen:
                    roomPointB.Clear()
                    For Each point As vec3DTC In globalVars.cabWallPolygon
                        roomPointB.Add(point)
                    Next
                    isPolygon = 100
                End If
            End If

            ' Start from the first segment's angle plus PI/2; the tests below correct it.
            alpha = (Math.Atan((roomPointB.Item(1).y - roomPointB.Item(0).y) / (roomPointB.Item(1).x - roomPointB.Item(0).x))) + Math.PI / 2.0
            ' Mostly horizontal segments heading toward -x get 3PI/2. For example,
            ' (0,0)->(-100,30) gives 3PI/2, while the steep (0,0)->(-30,100) keeps the Atan-based
            ' value unless the next test applies.
            If roomPointB.Item(1).x - roomPointB.Item(0).x < 0 And Math.Abs(roomPointB.Item(1).y - roomPointB.Item(0).y) < Math.Abs(roomPointB.Item(1).x - roomPointB.Item(0).x) Then
                alpha = 3.0 * Math.PI / 2.0
            ElseIf roomPointB.Item(0).y = -cabDimensions.roomDepth1 Then
                ' Reached when the path starts at y = -roomDepth1, as the default path does. A
                ' vertical rise from there gives PI; for example, (0,-300)->(0,0) with roomDepth1
                ' = 300 gives PI.
                If roomPointB.Item(1).y - roomPointB.Item(0).y > 0 And roomPointB.Item(1).x - roomPointB.Item(0).x = 0.0 Then
                    alpha = Math.PI
                Else
                    ' Any other direction from that start point gives Atan - PI/2; for example,
                    ' (0,-300)->(100,-200) gives PI/4 - PI/2 = -PI/4.
                    alpha = (Math.Atan((roomPointB.Item(1).y - roomPointB.Item(0).y) / (roomPointB.Item(1).x - roomPointB.Item(0).x))) - Math.PI / 2.0
                End If
            End If
            'Falls ein bestehendes Polygon vorhanden ist:

            If isPolygon = 100 Then
                ' As in the other mode, the polygon gets alpha and flag 100, the default path gets
                ' PI.
                Call drawPartsOnLine(roomPoint, roomPointB, False, cabConstants.nameWall, 0, 0, alpha, 0.0, 0.0, isPolygon)
            Else
                Call drawPartsOnLine(roomPoint, roomPointB, False, cabConstants.nameWall, 0, 0, Math.PI, 0.0, 0.0, isPolygon)
            End If

            '---Löschen der Türen welche bei einer anderen Height != 0 gezeichnet wurden:
            cabDimensions.doors.RemoveAll(Function(a) a.doorWallID < 0)
            ' Doors with negative wall IDs have just been removed from the shared list, so they
            ' neither count here nor get drawn below. This strip is drawn only when there are no
            ' doors or the polygon is used; with doors on the default path the strips are pieced
            ' together after the door loop instead.
            If (cabDimensions.doors.Count = 0 Or isPolygon = 100) AndAlso TelteDex2017.CheckBoxItem44.Checked Then
                '---Boden:
                roomPoint.Clear()
                ' Strip profile: width from TextBoxItem91 toward -x, height from TextBoxItem90.
                ' Val yields 0 for text that does not start with a number, which gives a flat
                ' profile.
                roomPoint.Add(New vec3DTC((-Val(TelteDex2017.TextBoxItem91.Text)), 0.0, 0.0)) : roomPoint.Add(New vec3DTC(0.0, 0.0, 0.0))
                roomPoint.Add(New vec3DTC(0.0, 0.0, Val(TelteDex2017.TextBoxItem90.Text))) : roomPoint.Add(New vec3DTC((-Val(TelteDex2017.TextBoxItem91.Text)), 0.0, Val(TelteDex2017.TextBoxItem90.Text)))

                roomPointB.Clear()
                ' CheckBoxItem12 and CheckBoxItem14 drop the left and right legs of the path, so
                ' no strip runs along those walls.
                If TelteDex2017.CheckBoxItem12.Checked = False Then
                    roomPointB.Add(New vec3DTC(0.0, (-cabDimensions.roomDepth1), 0.0))
                End If
                roomPointB.Add(New vec3DTC(0.0, 0.0, 0.0))
                roomPointB.Add(New vec3DTC(cabDimensions.roomWidth, 0.0, 0.0))
                If TelteDex2017.CheckBoxItem14.Checked = False Then
                    roomPointB.Add(New vec3DTC(cabDimensions.roomWidth, (-cabDimensions.roomDepth2), 0.0))
                End If

                ' The polygon overrides the path again. alpha is the value computed earlier from
                ' the wall path and is not recalculated.
                If Not (globalVars.cabWallPolygon Is Nothing) Then
                    If globalVars.cabWallPolygon.Count >= 2 And globalVars.isProVersion And cabMath.checkVersionOK(202234) Then
                        'Wand übernehmen:
                        roomPointB.Clear()
                        For Each point As vec3DTC In globalVars.cabWallPolygon
                            roomPointB.Add(point)
                        Next
                        isPolygon = 100
                    End If
                End If
                If isPolygon = 100 Then
                    Call drawPartsOnLine(roomPoint, roomPointB, False, cabConstants.nameFloor, 0, 0, alpha, 0.0, 0.0, 0)
                Else
                    Call drawPartsOnLine(roomPoint, roomPointB, False, cabConstants.nameFloor, 0, 0, Math.PI, 0.0, 0.0, 0)
                End If
            End If

            ' Floor slab drawn when CheckBoxItem11 is unchecked: x from 0 to roomWidth, y from
            ' -maxWert(roomDepth1, roomDepth2) to 0, at z -1 with size 1.0, ID 9000.
            If TelteDex2017.CheckBoxItem11.Checked = False Then
                Call drawPanelRegion(0.0, (-maxWert(cabDimensions.roomDepth1, cabDimensions.roomDepth2)), (-1.0), cabDimensions.roomWidth, maxWert(cabDimensions.roomDepth1, cabDimensions.roomDepth2), 1.0, 0, cabConstants.nameFloor, "XY", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
            End If

            '----- pralle Decke wegen Cabinets vor Fenstern:
            Dim slSX As Double = cabDimensions.roomWidth - (cabDimensions.slSX + cabDimensions.srSX)
            ' Both branches draw the same ceiling panel at roomHeight with ID 9001, so the result
            ' depends only on CheckBoxItem10 being unchecked. slSX is the width left after
            ' subtracting cabDimensions.slSX and srSX from roomWidth.
            If TelteDex2017.CheckBoxItem10.Checked = False And cabDimensions.slA > 1.0 And cabDimensions.srA > 1.0 And slSX > 0.0 Then
                '---Decke:
                Call drawPanelRegion(0.0, (-maxWert(cabDimensions.roomDepth1, cabDimensions.roomDepth2)), cabDimensions.roomHeight, cabDimensions.roomWidth, maxWert(cabDimensions.roomDepth1, cabDimensions.roomDepth2), 1.0, 1, cabConstants.nameCeiling, "XY", -1, 9001, 0, 0.0, 0.0, 0.0, 0.0)
            ElseIf TelteDex2017.CheckBoxItem10.Checked = False Then
                Call drawPanelRegion(0.0, (-maxWert(cabDimensions.roomDepth1, cabDimensions.roomDepth2)), cabDimensions.roomHeight, cabDimensions.roomWidth, maxWert(cabDimensions.roomDepth1, cabDimensions.roomDepth2), 1.0, 1, cabConstants.nameCeiling, "XY", -1, 9001, 0, 0.0, 0.0, 0.0, 0.0)
            End If

            '---Chimneys-braucht bei Raum mit Polygon auch nur x und y rechnung bei posZ habe ich die hohe schon: erledigt 
            Dim i As Integer = 0
            ' Full-mode chimneys use ID 1000 + i; zero-size ones are skipped without advancing i.
            For Each Chimney In cabDimensions.chimneys
                If Chimney.chimneyLX = 0.0 Or Chimney.chimneyLY = 0.0 Or Chimney.chimneyLZ = 0.0 Then
                    Continue For
                End If
                ' chimneyID 2 draws only a slab chimneyDrawingDepth thick instead of the full
                ' block. It is placed at posX + LX - depth on wall 3, at posX on wall 1, and at
                ' posY + LY - depth otherwise; polygon walls still get the full block.
                If Chimney.chimneyID = 2 Then
                    If Chimney.chimneyWallID = 3 Then
                        Call drawPanelRegion((Chimney.chimneyPosX + Chimney.chimneyLX - Chimney.chimneyDrawingDepth), (Chimney.chimneyPosY - Chimney.chimneyLY), Chimney.chimneyPosZ, Chimney.chimneyDrawingDepth, Chimney.chimneyLY, Chimney.chimneyLZ, 0, cabConstants.nameWall, "XY", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ElseIf Chimney.chimneyWallID = 1 Then
                        Call drawPanelRegion(Chimney.chimneyPosX, Chimney.chimneyPosY, Chimney.chimneyPosZ, Chimney.chimneyDrawingDepth, Chimney.chimneyLY, Chimney.chimneyLZ, 0, cabConstants.nameWall, "XY", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ElseIf Chimney.chimneyWallID > 100 And globalVars.cabWallPolygon.Count > 2 Then
                        ' Polygon IDs must exceed 100 here, and 100 itself falls to the else
                        ' branch, so eckPunktNR is never negative; an index past the last segment
                        ' falls back to 0.
                        Dim eckPunktNR As Integer = Val(Chimney.chimneyWallID) - 100 - 1
                        If globalVars.cabWallPolygon.Count <= eckPunktNR + 1 Then
                            eckPunktNR = 0
                        End If
                        Call drawPanelRegion(0.0, 0.0, Chimney.chimneyPosZ, Chimney.chimneyLX, Chimney.chimneyLY, Chimney.chimneyLZ, 0, cabConstants.nameWall, "XZ", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                        Dim alpha2 As Double = Math.Atan((globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y) / (globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x))
                        If globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 Then
                            alpha2 = Math.PI + alpha2
                        End If
                        ' Local offset first, then rotation with the segment, then the move to its
                        ' start vertex.
                        TelteDex2017.Model1.Entities.Last.Translate(Chimney.chimneyPosX, Chimney.chimneyPosY, 0.0)

                        TelteDex2017.Model1.Entities.Last.Rotate(alpha2, New Geometry.Point3D(0.0, 0.0, 0.0), New Geometry.Point3D(0.0, 0.0, 1.0))
                        TelteDex2017.Model1.Entities.Last.Translate(globalVars.cabWallPolygon(eckPunktNR).x, globalVars.cabWallPolygon(eckPunktNR).y, 0.0)
                    Else
                        Call drawPanelRegion(Chimney.chimneyPosX, (Chimney.chimneyPosY + Chimney.chimneyLY - Chimney.chimneyDrawingDepth), Chimney.chimneyPosZ, Chimney.chimneyLX, Chimney.chimneyDrawingDepth, Chimney.chimneyLZ, 0, cabConstants.nameWall, "XY", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    End If
                    i += 1
                Else
                    ' Other chimneys are full LX by LY by LZ blocks with orientation XZ.
                    If Chimney.chimneyWallID = 3 Then
                        Call drawPanelRegion(Chimney.chimneyPosX, (Chimney.chimneyPosY - Chimney.chimneyLY), Chimney.chimneyPosZ, Chimney.chimneyLX, Chimney.chimneyLY, Chimney.chimneyLZ, 0, cabConstants.nameWall, "XZ", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ElseIf Chimney.chimneyWallID = 1 Then
                        Call drawPanelRegion(Chimney.chimneyPosX, Chimney.chimneyPosY, Chimney.chimneyPosZ, Chimney.chimneyLX, Chimney.chimneyLY, Chimney.chimneyLZ, 0, cabConstants.nameWall, "XZ", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ElseIf Chimney.chimneyWallID > 100 And globalVars.cabWallPolygon.Count > 2 Then
                        ' Same index rule as the branch above: IDs above 100 only, with a fallback
                        ' to segment 0.
                        Dim eckPunktNR As Integer = Val(Chimney.chimneyWallID) - 100 - 1
                        If globalVars.cabWallPolygon.Count <= eckPunktNR + 1 Then
                            eckPunktNR = 0
                        End If
                        Call drawPanelRegion(0.0, 0.0, Chimney.chimneyPosZ, Chimney.chimneyLX, Chimney.chimneyLY, Chimney.chimneyLZ, 0, cabConstants.nameWall, "XZ", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                        Dim alpha2 As Double = Math.Atan((globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y) / (globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x))
                        If globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 Then
                            alpha2 = Math.PI + alpha2
                        End If
                        TelteDex2017.Model1.Entities.Last.Translate(Chimney.chimneyPosX, Chimney.chimneyPosY, 0.0)
                        TelteDex2017.Model1.Entities.Last.Rotate(alpha2, New Geometry.Point3D(0.0, 0.0, 0.0), New Geometry.Point3D(0.0, 0.0, 1.0))
                        TelteDex2017.Model1.Entities.Last.Translate(globalVars.cabWallPolygon(eckPunktNR).x, globalVars.cabWallPolygon(eckPunktNR).y, 0.0)
                    Else
                        Call drawPanelRegion(Chimney.chimneyPosX, Chimney.chimneyPosY, Chimney.chimneyPosZ, Chimney.chimneyLX, Chimney.chimneyLY, Chimney.chimneyLZ, 0, cabConstants.nameWall, "XZ", -1, 1000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    End If
                    i += 1
                End If
            Next

            '-----Windows:
            i = 0
            ' offsetZ is the 80-unit frame bar size and roomDepth the 30-unit sixth size of each
            ' window's centre panel. Both are local values, unrelated to cabDimensions.
            Dim offsetZ As Integer = 80
            Dim roomDepth As Integer = 30
            For Each Window In cabDimensions.wallWindows
                If Window.windowLX = 0.0 Or Window.windowLY = 0.0 Or Window.windowLZ = 0.0 Then
                    Continue For
                End If
                ' Wall 3 windows are built from panels: two 80-wide jambs at the y ends, bottom
                ' and top bars 80 high, a centre panel half as wide in x, and an extra middle bar
                ' when LY exceeds 600.
                If Window.windowWallID = 3 Then
                    ' windowPosX is overwritten on the shared window object, placing it 10 units
                    ' beyond roomWidth.
                    Window.windowPosX = cabDimensions.roomWidth + 10
                    Call drawPanelRegion(Window.windowPosX, (Window.windowPosY - offsetZ), Window.windowPosZ, Window.windowLX, offsetZ, Window.windowLZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion(Window.windowPosX, (Window.windowPosY - Window.windowLY), Window.windowPosZ, Window.windowLX, offsetZ, Window.windowLZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ' The bottom bar starts 80 above the lower y edge and runs LY - 80, ending at
                    ' windowPosY.
                    Call drawPanelRegion(Window.windowPosX, (Window.windowPosY - Window.windowLY) + offsetZ, Window.windowPosZ, Window.windowLX, (Window.windowLY - offsetZ), offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion(Window.windowPosX, ((Window.windowPosY - Window.windowLY) + offsetZ), (Window.windowPosZ + Window.windowLZ - offsetZ), Window.windowLX, (Window.windowLY - offsetZ), offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ' Centre panel: x from posX + LX/4 for LX/2, y spanning LY - 160 between the
                    ' jambs, and z at posZ + ((LZ - 80) - 30)/2. For example, LZ = 200 and posZ =
                    ' 0 put it at z 45.
                    Call drawPanelRegion((Window.windowPosX + (Window.windowLX / 4)), ((Window.windowPosY - Window.windowLY) + offsetZ), (Window.windowPosZ + (((Window.windowLZ - offsetZ) - roomDepth) / 2)), (Window.windowLX / 2), ((Window.windowLY - offsetZ) - offsetZ), roomDepth, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    'Zentrierung
                    If Window.windowLY > 600 Then
                        ' Middle bar at y = posY - (LY - 240)/2. For example, posY = 0 and LY =
                        ' 1000 start it at y -380, 80 wide.
                        Call drawPanelRegion(Window.windowPosX, (Window.windowPosY - (Window.windowLY - (3 * offsetZ)) / 2), Window.windowPosZ + offsetZ, Window.windowLX, offsetZ, Window.windowLZ - offsetZ - offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    End If
                ElseIf Window.windowWallID = 2 Then
                    ' Wall 2 windows run along x: jambs at posX and posX + LX - 80, bars starting
                    ' at posX + 80, and a centre panel LX - 160 long and LY/2 deep from posY -
                    ' LY/4.
                    Call drawPanelRegion(Window.windowPosX, (Window.windowPosY), Window.windowPosZ, offsetZ, Window.windowLY, Window.windowLZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((Window.windowPosX + Window.windowLX - offsetZ), (Window.windowPosY), Window.windowPosZ, offsetZ, Window.windowLY, Window.windowLZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((Window.windowPosX + offsetZ), (Window.windowPosY), Window.windowPosZ, Window.windowLX - offsetZ, Window.windowLY, offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((Window.windowPosX + offsetZ), (Window.windowPosY), (Window.windowPosZ + Window.windowLZ - offsetZ), Window.windowLX - offsetZ, Window.windowLY, offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((Window.windowPosX + offsetZ), (Window.windowPosY - (Window.windowLY / 4)), (Window.windowPosZ + (((Window.windowLZ - offsetZ) - roomDepth) / 2)), (Window.windowLX - offsetZ - offsetZ), (Window.windowLY / 2), roomDepth, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    'Zentrierung
                    If Window.windowLX > 600 Then
                        ' Middle bar at x = posX + (LX - 240)/2 when LX exceeds 600.
                        Call drawPanelRegion((Window.windowPosX + ((Window.windowLX - (3 * offsetZ)) / 2)), (Window.windowPosY), Window.windowPosZ + offsetZ, offsetZ, Window.windowLY, Window.windowLZ - offsetZ - offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    End If
                ElseIf Window.windowWallID = 1 Then
                    ' On wall 1, windowPosX is forced negative and stored back, and each panel is
                    ' drawn from posX - LX toward posX.
                    Window.windowPosX = (-1 * Math.Abs(Window.windowPosX))
                    Call drawPanelRegion((Window.windowPosX - Window.windowLX), (Window.windowPosY), Window.windowPosZ, Window.windowLX, offsetZ, Window.windowLZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((Window.windowPosX - Window.windowLX), ((Window.windowPosY + Window.windowLY) - offsetZ), Window.windowPosZ, Window.windowLX, offsetZ, Window.windowLZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((Window.windowPosX - Window.windowLX), (Window.windowPosY + offsetZ), Window.windowPosZ, Window.windowLX, (Window.windowLY - offsetZ), offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((Window.windowPosX - Window.windowLX), (Window.windowPosY + offsetZ), (Window.windowPosZ + Window.windowLZ - offsetZ), Window.windowLX, (Window.windowLY - offsetZ), offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ' The centre panel runs from posX - 3LX/4 to posX - LX/4, which centres it in
                    ' the window's x range.
                    Call drawPanelRegion((Window.windowPosX - ((Window.windowLX / 4) * 3)), (Window.windowPosY + offsetZ), (Window.windowPosZ + (((Window.windowLZ - offsetZ) - roomDepth) / 2)), (Window.windowLX / 2), ((Window.windowLY - offsetZ) - offsetZ), roomDepth, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    If Window.windowLY > 600 Then
                        Call drawPanelRegion((Window.windowPosX - Window.windowLX), (Window.windowPosY + (Window.windowLY - (3 * offsetZ)) / 2), Window.windowPosZ + offsetZ, Window.windowLX, offsetZ, Window.windowLZ - offsetZ - offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    End If
                ElseIf Window.windowWallID > 100 And globalVars.cabWallPolygon.Count > 2 Then
                    ' IDs above 100 only; a segment index past the end falls back to 0.
                    Dim eckPunktNR As Integer = Val(Window.windowWallID) - 100 - 1
                    If globalVars.cabWallPolygon.Count <= eckPunktNR + 1 Then
                        eckPunktNR = 0
                    End If
                    Dim alpha2 As Double = Math.Atan((globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y) / (globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x))
                    If globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 Then
                        alpha2 = Math.PI + alpha2
                    End If
                    ' posX is made non-negative and stored back; it becomes the offset along the
                    ' segment.
                    Window.windowPosX = Math.Abs(Window.windowPosX)
                    ' The count before drawing marks where this window's panels start, so the loop
                    ' below moves only the panels added after this point.
                    objectNr = TelteDex2017.Model1.Entities.Count
                    ' The panels use the wall 2 layout at local x 0 so they can be moved as a
                    ' group.
                    Call drawPanelRegion(0.0, (Window.windowPosY), Window.windowPosZ, offsetZ, Window.windowLY, Window.windowLZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((0.0 + Window.windowLX - offsetZ), (Window.windowPosY), Window.windowPosZ, offsetZ, Window.windowLY, Window.windowLZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((0 + offsetZ), (Window.windowPosY), Window.windowPosZ, Window.windowLX - offsetZ, Window.windowLY, offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((0 + offsetZ), (Window.windowPosY), (Window.windowPosZ + Window.windowLZ - offsetZ), Window.windowLX - offsetZ, Window.windowLY, offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Call drawPanelRegion((0 + offsetZ), (Window.windowPosY - (Window.windowLY / 4)), (Window.windowPosZ + (((Window.windowLZ - offsetZ) - roomDepth) / 2)), (Window.windowLX - offsetZ - offsetZ), (Window.windowLY / 2), roomDepth, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    'Zentrierung
                    If Window.windowLX > 600 Then
                        Call drawPanelRegion((0.0 + ((Window.windowLX - (3 * offsetZ)) / 2)), (Window.windowPosY), Window.windowPosZ + offsetZ, offsetZ, Window.windowLY, Window.windowLZ - offsetZ - offsetZ, 0, cabConstants.nameWall, "XY", -1, 2000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    End If
                    ' Each new panel gets the same transforms: shift by posX along the wall and
                    ' -20 across it, rotate by alpha2 about Z, then move to the segment start.
                    For j As Integer = objectNr To (TelteDex2017.Model1.Entities.Count - 1)
                        TelteDex2017.Model1.Entities.Item(j).Translate(Window.windowPosX, -20.0, 0.0)
                        TelteDex2017.Model1.Entities.Item(j).Rotate(alpha2, New Geometry.Point3D(0.0, 0.0, 0.0), New Geometry.Point3D(0.0, 0.0, 1.0))
                        TelteDex2017.Model1.Entities.Item(j).Translate(globalVars.cabWallPolygon(eckPunktNR).x, globalVars.cabWallPolygon(eckPunktNR).y, 0.0)
                    Next
                End If
                ' Windows whose wall ID matches no branch still advance i.
                i += 1
            Next
            '---Bilder Poster:
            i = 0
            ' Full-mode posters use IDs 4000 + i; the skip jumps past the increment.
            For Each Poster In cabDimensions.posters
                If Poster.posterLX = 0.0 Or Poster.posterLY = 0.0 Or Poster.posterLZ = 0.0 Then
                    GoTo nextPoster
                End If
                ' Same padding as in the other mode: posterTexture gets empty entries up to index
                ' i.
                If cabDimensions.posterTexture.Count - 1 < i Then
                    Do Until cabDimensions.posterTexture.Count - 1 = i
                        cabDimensions.posterTexture.Add("")
                    Loop
                End If
                ' Walls 3 and 1 use orientation YZ; polygon and other walls use XZ, and the other
                ' walls are shifted 20 units toward -y.
                If Poster.posterWallID = 3 Then
                    Call drawPanelRegion(Poster.posterPosX, (Poster.posterPosY - Poster.posterLY), Poster.posterPosZ, Poster.posterLX, Poster.posterLY, Poster.posterLZ, 0, cabConstants.nameWall, "YZ", -1, 4000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                ElseIf Poster.posterWallID = 1 Then
                    Call drawPanelRegion(Poster.posterPosX, Poster.posterPosY, Poster.posterPosZ, Poster.posterLX, Poster.posterLY, Poster.posterLZ, 0, cabConstants.nameWall, "YZ", -1, 4000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                ElseIf Poster.posterWallID >= 100 And globalVars.cabWallPolygon.Count > 2 Then
                    Call drawPanelRegion(0.0, 0.0, Poster.posterPosZ, Poster.posterLX, Poster.posterLY, Poster.posterLZ, 0, cabConstants.nameWall, "XZ", -1, 4000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    Dim eckPunktNR As Integer = Val(Poster.posterWallID) - 100 - 1
                    If eckPunktNR < 0 Or globalVars.cabWallPolygon.Count <= eckPunktNR + 1 Then
                        eckPunktNR = 0
                    End If
                    Dim alpha2 As Double = Math.Atan((globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y) / (globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x))
                    If globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 Then
                        alpha2 = Math.PI + alpha2
                    End If
                    ' Polygon posters sit 20 units off the segment line, as in the other mode.
                    TelteDex2017.Model1.Entities.Last.Translate(Poster.posterPosX, -20.0, 0.0)
                    TelteDex2017.Model1.Entities.Last.Rotate(alpha2, New Geometry.Point3D(0.0, 0.0, 0.0), New Geometry.Point3D(0.0, 0.0, 1.0))
                    TelteDex2017.Model1.Entities.Last.Translate(globalVars.cabWallPolygon(eckPunktNR).x, globalVars.cabWallPolygon(eckPunktNR).y, 0.0)
                Else
                    Call drawPanelRegion(Poster.posterPosX, Poster.posterPosY - 20, Poster.posterPosZ, Poster.posterLX, Poster.posterLY, Poster.posterLZ, 0, cabConstants.nameWall, "XZ", -1, 4000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                End If
                i += 1
nextPoster:
            Next
            '--Doors:
            Dim kor As Integer = 0
            ' One flag per wall (3, 2, 1). Each wall's floor strips beside a door are drawn only
            ' for its first door, and the strips after the loop only for walls without a door.
            Dim zaehlerL1, zaehlerL2, zaehlerRB1 As Integer

            ' kor stays 0, so the kor terms below change no size or position.
            zaehlerL1 = 0 : zaehlerL2 = 0 : zaehlerRB1 = 0
            i = 0
            For Each Door In cabDimensions.doors
                If Door.doorLX = 0.0 Or Door.doorLY = 0.0 Or Door.doorLZ = 0.0 Then
                    GoTo nextDoor
                End If
                If Door.doorWallID = 3 Then
                    ' doorPosX is overwritten on the shared door, placing it 30 units inside
                    ' roomWidth; the panel sits at z 0 rather than at doorPosZ.
                    Door.doorPosX = (cabDimensions.roomWidth - 30.0)
                    Call drawPanelRegion(Door.doorPosX, (Door.doorPosY - Door.doorLY) + kor, 0.0, Door.doorLX, Door.doorLY - kor, Door.doorLZ, 0, cabConstants.nameWall, "YZ", -1, 3000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ' Floor strips beside the first wall 3 door leave a gap for it. For example,
                    ' roomDepth2 = 400, doorPosY = -100 and LY = 90 give strips from y -100 to 0
                    ' and from -400 to -190, and the door spans -190 to -100.
                    If zaehlerL1 = 0 And TelteDex2017.CheckBoxItem44.Checked And isPolygon <> 100 Then
                        Call drawPanelRegion(cabDimensions.roomWidth - Val(TelteDex2017.TextBoxItem91.Text), (Door.doorPosY), 0.0, Val(TelteDex2017.TextBoxItem91.Text), Math.Abs(Door.doorPosY), Val(TelteDex2017.TextBoxItem90.Text), 0, cabConstants.nameFloor, "YZ", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
                        Call drawPanelRegion(cabDimensions.roomWidth - Val(TelteDex2017.TextBoxItem91.Text), (-cabDimensions.roomDepth2), 0.0, Val(TelteDex2017.TextBoxItem91.Text), cabDimensions.roomDepth2 - (Math.Abs(Door.doorPosY) + Door.doorLY), Val(TelteDex2017.TextBoxItem90.Text), 0, cabConstants.nameFloor, "YZ", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
                    End If
                    zaehlerL1 = 1
                ElseIf Door.doorWallID = 2 Then
                    ' The back-wall door is placed 30 units toward -y from doorPosY.
                    Call drawPanelRegion(Door.doorPosX + kor, Door.doorPosY - 30.0, Door.doorPosZ, Door.doorLX, Door.doorLY, Door.doorLZ, 0, cabConstants.nameWall, "XZ", -1, 3000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ' Strips along the back wall on either side of the door: x from 0 to doorPosX
                    ' and from doorPosX + LX to roomWidth, each TextBoxItem91 deep and ending at
                    ' doorPosY.
                    If zaehlerL2 = 0 And TelteDex2017.CheckBoxItem44.Checked And isPolygon <> 100 Then
                        Call drawPanelRegion(0.0, Door.doorPosY - Val(TelteDex2017.TextBoxItem91.Text), 0.0, Door.doorPosX, Val(TelteDex2017.TextBoxItem91.Text), Val(TelteDex2017.TextBoxItem90.Text), 0, cabConstants.nameFloor, "XZ", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
                        Call drawPanelRegion((Door.doorPosX + Door.doorLX), Door.doorPosY - Val(TelteDex2017.TextBoxItem91.Text), 0.0, cabDimensions.roomWidth - (Door.doorPosX + Door.doorLX), Val(TelteDex2017.TextBoxItem91.Text), Val(TelteDex2017.TextBoxItem90.Text), 0, cabConstants.nameFloor, "XZ", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
                    End If
                    zaehlerL2 = 1
                ElseIf Door.doorWallID = 1 Then
                    ' doorPosX is forced negative and stored back on the shared door.
                    Door.doorPosX = (-1 * Math.Abs(Door.doorPosX))
                    Call drawPanelRegion(Door.doorPosX, Door.doorPosY, Door.doorPosZ, Door.doorLX, Door.doorLY - kor, Door.doorLZ, 0, cabConstants.nameWall, "YZ", -1, 3000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ' Left-wall strips leave a gap from doorPosY to doorPosY + LY. For example,
                    ' roomDepth1 = 300, doorPosY = -200 and LY = 90 give strips from y -300 to
                    ' -200 and from -110 to 0.
                    If zaehlerRB1 = 0 And TelteDex2017.CheckBoxItem44.Checked And isPolygon <> 100 Then
                        Call drawPanelRegion(0.0, (-cabDimensions.roomDepth1), 0.0, Val(TelteDex2017.TextBoxItem91.Text), cabDimensions.roomDepth1 + Door.doorPosY, Val(TelteDex2017.TextBoxItem90.Text), 0, cabConstants.nameFloor, "YZ", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
                        Call drawPanelRegion(0.0, Door.doorPosY + Door.doorLY, 0.0, Val(TelteDex2017.TextBoxItem91.Text), -(Door.doorPosY + Door.doorLY), Val(TelteDex2017.TextBoxItem90.Text), 0, cabConstants.nameFloor, "YZ", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
                    End If
                    zaehlerRB1 = 1
                ElseIf Door.doorWallID >= 100 And globalVars.cabWallPolygon.Count > 2 Then
                    ' The panel is drawn at the origin, then placed on the segment by the
                    ' transforms below.
                    Call drawPanelRegion(0.0, 0.0, Door.doorPosZ, Door.doorLX, Door.doorLY, Door.doorLZ, 0, cabConstants.nameWall, "XZ", -1, 3000 + i, 0, 0.0, 0.0, 0.0, 0.0)
                    ' Same index rule as in the other mode: an invalid segment index falls back to
                    ' 0.
                    Dim eckPunktNR As Integer = Val(Door.doorWallID) - 100 - 1
                    Dim alpha2 As Double = 0.0
                    If eckPunktNR < 0 Or globalVars.cabWallPolygon.Count <= eckPunktNR + 1 Then
                        eckPunktNR = 0
                    End If
                    alpha2 = Math.Atan((globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y) / (globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x))
                    If globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y < 0 And globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 Then
                        alpha2 = Math.PI + alpha2
                    ElseIf globalVars.cabWallPolygon(eckPunktNR + 1).x - globalVars.cabWallPolygon(eckPunktNR).x < 0 And globalVars.cabWallPolygon(eckPunktNR + 1).y - globalVars.cabWallPolygon(eckPunktNR).y >= 0.0 Then
                        alpha2 = Math.PI + alpha2
                    End If
                    ' The local shift uses -doorLY across the wall instead of doorPosY.
                    TelteDex2017.Model1.Entities.Last.Translate((Door.doorPosX), (-Door.doorLY), 0.0)
                    TelteDex2017.Model1.Entities.Last.Rotate(alpha2, New Geometry.Point3D(0.0, 0.0, 0.0), New Geometry.Point3D(0.0, 0.0, 1.0))
                    TelteDex2017.Model1.Entities.Last.Translate(globalVars.cabWallPolygon(eckPunktNR).x, globalVars.cabWallPolygon(eckPunktNR).y, 0.0)
                End If
                i += 1
nextDoor:
            Next

            '--- Boden Muster für die offenen Doors:

            If cabDimensions.doors.Count > 0 And isPolygon <> 100 Then
                ' Runs after the loop, so the flags are final. Each wall with no door and not
                ' hidden by its checkbox (13 back, 12 left, 14 right) gets one full-length strip;
                ' rooms without doors already got their strip before the ceiling.
                If zaehlerL2 = 0 And TelteDex2017.CheckBoxItem13.Checked = False And TelteDex2017.CheckBoxItem44.Checked Then
                    ' Back strip: x from 0 to roomWidth, y from -TextBoxItem91 to 0.
                    Call drawPanelRegion(0.0, -Val(TelteDex2017.TextBoxItem91.Text), 0.0, cabDimensions.roomWidth, Val(TelteDex2017.TextBoxItem91.Text), Val(TelteDex2017.TextBoxItem90.Text), 0, cabConstants.nameFloor, "XZ", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
                End If
                If zaehlerRB1 = 0 And TelteDex2017.CheckBoxItem12.Checked = False And TelteDex2017.CheckBoxItem44.Checked Then
                    ' Left strip: TextBoxItem91 wide from x 0, covering the whole depth from
                    ' -roomDepth1 to 0.
                    Call drawPanelRegion(0.0, (-cabDimensions.roomDepth1), 0.0, Val(TelteDex2017.TextBoxItem91.Text), cabDimensions.roomDepth1, Val(TelteDex2017.TextBoxItem90.Text), 0, cabConstants.nameFloor, "YZ", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
                End If
                If zaehlerL1 = 0 And TelteDex2017.CheckBoxItem14.Checked = False And TelteDex2017.CheckBoxItem44.Checked Then
                    ' Right strip: TextBoxItem91 wide ending at roomWidth, covering the depth from
                    ' -roomDepth2 to 0.
                    Call drawPanelRegion((cabDimensions.roomWidth - Val(TelteDex2017.TextBoxItem91.Text)), (-cabDimensions.roomDepth2), 0.0, Val(TelteDex2017.TextBoxItem91.Text), cabDimensions.roomDepth2, Val(TelteDex2017.TextBoxItem90.Text), 0, cabConstants.nameFloor, "YZ", -1, 9000, 0, 0.0, 0.0, 0.0, 0.0)
                End If
            End If
        End If

    End Sub

End Module
