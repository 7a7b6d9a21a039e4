' Exports the current room and its cabinets as an XML scene file in the PelvaTor folder under the
' application's startup path, then starts PelvaTor.exe on that file. renderScene opens the
' module-level writer, writes the camera and five lights, and then, for each cabinet from 0 to
' maxCab, writes one Element per part whose polygons pass its checks. It hands each such part to
' drawTRShape, which writes that element's content. drawTRShape places the part's points in scene
' coordinates according to the cabinet's angle, wall attachment and whether the part belongs to
' the room, cuts window openings into wall outlines, and replaces rounded corners with arc points.
' It then writes both polygons followed by texture and material settings. Both methods use the
' same writer and read the global cabinet and room lists, so drawTRShape only works between the
' file being opened and closed in renderScene.
Imports System
Module exportPelvaTor
    ''' <summary>
    ''' This writer is shared by renderScene and drawTRShape. drawTRShape may only run while
    ''' renderScene has the file open.
    ''' </summary>
    Private fso As System.IO.FileStream
    ''' <summary>
    ''' Wraps fso and buffers text, so the file on disk holds the complete scene only after
    ''' renderScene closes the writer at its end.
    ''' </summary>
    Private wo As System.IO.StreamWriter

    ''' <summary>
    ''' Both paths are rebuilt from Application.StartupPath on every call to renderScene, so the
    ''' scene file is always written into the same folder as the renderer that is started on it.
    ''' </summary>
    Private RAYPfad As String
    Private XMLPfad As String

    ''' <summary>
    ''' Writes the whole scene (camera, five lights, then every cabinet's parts) to OGL.xml and
    ''' starts PelvaTor.exe on it.
    ''' </summary>
    Public Sub renderScene()


        ' Starts at 1 and is raised before each further light is written, so the five lights get
        ' IDs 1 to 5 in the order they appear in the file.
        Dim LightID As Integer = 1
        Dim Count As String = CStr(Int(Date.Now.Millisecond))
        RAYPfad = Application.StartupPath & "\PelvaTor\PelvaTor.exe"
        XMLPfad = Application.StartupPath & "\PelvaTor\OGL.xml"
        ' A scene left over from an earlier render is removed before the new file is created in
        ' its place.
        If System.IO.File.Exists(XMLPfad) Then
            Kill(XMLPfad)
        End If
        fso = New System.IO.FileStream(XMLPfad, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        ' Text is encoded with the platform's Encoding.Default, and no XML declaration is written,
        ' so the file itself carries no hint of which encoding was used.
        wo = New System.IO.StreamWriter(fso, System.Text.Encoding.Default)


        wo.WriteLine("<Session>")
        ' The camera sits 2000 units in front at Y -2000 and 1250 high, centred on the room width,
        ' and looks straight along +Y to Y 2000 at the same height; with roomWidth 4000 both X
        ' values are 2000.
        wo.WriteLine("<Kamera X=""" & roomWidth / 2 & """ Y=""-2000"" Z=""1250"" TargetX=""" & roomWidth / 2 & """ TargetY=""2000"" TargetZ=""1250""/>")

        'High Light Source
        Dim light1PosX As Double = Val(INI.Lesen("Lights", "Light0PosX", iniTelteDex))
        ' Each light value is read as text from the Lights section through INI.Lesen and converted
        ' with Val, which gives 0 for empty or non-numeric text. Zero is then taken as unset and
        ' replaced with a default, so a configured position, intensity or shadow value of exactly
        ' 0 is never kept.
        Dim light1PosY As Double = Val(INI.Lesen("Lights", "Light0PosY", iniTelteDex))
        Dim light1PosZ As Double = Val(INI.Lesen("Lights", "Light0PosZ", iniTelteDex))
        Dim light1Intensity As Double = Val(INI.Lesen("Lights", "Light0Intensity", iniTelteDex))
        Dim light1Shadow As Double = Val(INI.Lesen("Lights", "Light0Shadow", iniTelteDex))
        ' Defaults for the first light: X 1000, Y 3000, and Z 1000 above the room height
        ' (roomHeight 2500 gives Z 3500), intensity 2500 and shadow value 1.
        If light1PosX = 0 Then light1PosX = 1000
        If light1PosY = 0 Then light1PosY = 3000
        If light1PosZ = 0 Then light1PosZ = roomHeight + 1000
        If light1Intensity = 0 Then light1Intensity = 2500
        If light1Shadow = 0 Then light1Shadow = 1
        ' Every light is written with CabinetID 0; values are turned to text with ToString, so
        ' their decimal separator follows the current culture.
        wo.WriteLine("<Light X=""" & light1PosX.ToString & """ Y=""" & light1PosY.ToString & """ Z=""" & light1PosZ.ToString & """ ID=""" & LightID & """ Intensity=""" & light1Intensity.ToString & """ CabinetID=""0"" ResultsShadow=""" & light1Shadow.ToString & """/>")

        'top LightSource
        Dim light2PosX As Double = Val(INI.Lesen("Lights", "Light1PosX", iniTelteDex))
        Dim light2PosY As Double = Val(INI.Lesen("Lights", "Light1PosY", iniTelteDex))
        Dim light2PosZ As Double = Val(INI.Lesen("Lights", "Light1PosZ", iniTelteDex))
        Dim light2Intensity As Double = Val(INI.Lesen("Lights", "Light1Intensity", iniTelteDex))
        Dim light2Shadow As Double = Val(INI.Lesen("Lights", "Light1Shadow", iniTelteDex))
        ' The default X lies 1000 beyond the room width, so with roomWidth 4000 this light sits at
        ' X 5000.
        If light2PosX = 0 Then light2PosX = roomWidth + 1000
        ' The default Y is taken from maxWert of the two room depths: if that returns 3000, Y
        ' becomes -3000 - 1000 = -4000, on the same side of the room as the camera, which is at Y
        ' -2000.
        If light2PosY = 0 Then light2PosY = -1 * maxWert(roomDepth1, roomDepth2) - 1000
        If light2PosZ = 0 Then light2PosZ = 4500
        If light2Intensity = 0 Then light2Intensity = 2500
        If light2Shadow = 0 Then light2Shadow = 0
        ' The second light gets ID 2.
        LightID = LightID + 1
        wo.WriteLine("<Light X=""" & light2PosX.ToString & """ Y=""" & light2PosY.ToString & """ Z=""" & light2PosZ.ToString & """ ID=""" & LightID & """ Intensity=""" & light2Intensity.ToString & """ CabinetID=""0"" ResultsShadow=""" & light2Shadow.ToString & """/>")

        'top LightSource2
        Dim light20PosX As Double = Val(INI.Lesen("Lights", "Light2PosX", iniTelteDex))
        Dim light20PosY As Double = Val(INI.Lesen("Lights", "Light2PosY", iniTelteDex))
        Dim light20PosZ As Double = Val(INI.Lesen("Lights", "Light2PosZ", iniTelteDex))
        Dim light20Intensity As Double = Val(INI.Lesen("Lights", "Light20Intensity", iniTelteDex))
        Dim light20Shadow As Double = Val(INI.Lesen("Lights", "Light2Shadow", iniTelteDex))
        ' These defaults are fixed numbers that do not depend on the room dimensions.
        If light20PosX = 0 Then light20PosX = -2000
        If light20PosY = 0 Then light20PosY = 4000
        If light20PosZ = 0 Then light20PosZ = -2000
        If light20Intensity = 0 Then light20Intensity = 2500
        If light20Shadow = 0 Then light20Shadow = 0
        ' The third light gets ID 3.
        LightID = LightID + 1
        wo.WriteLine("<Light X=""" & light20PosX.ToString & """ Y=""" & light20PosY.ToString & """ Z=""" & light20PosZ.ToString & """ ID=""" & LightID & """ Intensity=""" & light20Intensity.ToString & """ CabinetID=""0"" ResultsShadow=""" & light20Shadow.ToString & """/>")

        'Light 3
        Dim light3PosX As Double = Val(INI.Lesen("Lights", "Light3PosX", iniTelteDex))
        Dim light3PosY As Double = Val(INI.Lesen("Lights", "Light3PosY", iniTelteDex))
        Dim light3PosZ As Double = Val(INI.Lesen("Lights", "Light3PosZ", iniTelteDex))
        Dim light3Intensity As Double = Val(INI.Lesen("Lights", "Light3Intensity", iniTelteDex))
        Dim light3Shadow As Double = Val(INI.Lesen("Lights", "Light3Shadow", iniTelteDex))
        ' The default places this weaker light (intensity 200) a third of the way across and 50
        ' below the ceiling; roomWidth 4500 gives X 1500, and if maxWert returns 3000 the default
        ' Y is -0.3 * 3000 = -900.
        If light3PosX = 0 Then light3PosX = roomWidth / 3
        If light3PosY = 0 Then light3PosY = -0.3 * maxWert(roomDepth1, roomDepth2)
        If light3PosZ = 0 Then light3PosZ = roomHeight - 50
        If light3Intensity = 0 Then light3Intensity = 200
        If light3Shadow = 0 Then light3Shadow = 1
        ' The fourth light gets ID 4.
        LightID = LightID + 1
        wo.WriteLine("<Light X=""" & light3PosX.ToString & """ Y=""" & light3PosY.ToString & """ Z=""" & light3PosZ.ToString & """ ID=""" & LightID & """ Intensity=""" & light3Intensity.ToString & """ CabinetID=""0"" ResultsShadow=""" & light3Shadow.ToString & """/>")
        'Light 4
        Dim light4PosX As Double = Val(INI.Lesen("Lights", "light4PosX", iniTelteDex))
        Dim light4PosY As Double = Val(INI.Lesen("Lights", "light4PosY", iniTelteDex))
        Dim light4PosZ As Double = Val(INI.Lesen("Lights", "light4PosZ", iniTelteDex))
        Dim light4Intensity As Double = Val(INI.Lesen("Lights", "light4Intensity", iniTelteDex))
        Dim light4Shadow As Double = Val(INI.Lesen("Lights", "light4Shadow", iniTelteDex))
        ' With roomWidth 4500 the default X is 3000; if maxWert returns 3000, Y becomes -0.6 *
        ' 3000 + 1000 = -800, and Z again sits 50 below the room height.
        If light4PosX = 0 Then light4PosX = roomWidth * 2 / 3
        If light4PosY = 0 Then light4PosY = -0.6 * maxWert(roomDepth1, roomDepth2) + 1000
        If light4PosZ = 0 Then light4PosZ = roomHeight - 50
        If light4Intensity = 0 Then light4Intensity = 200
        If light4Shadow = 0 Then light4Shadow = 1
        ' The fifth light gets ID 5.
        LightID = LightID + 1
        wo.WriteLine("<Light X=""" & light4PosX.ToString & """ Y=""" & light4PosY.ToString & """ Z=""" & light4PosZ.ToString & """ ID=""" & LightID & """ Intensity=""" & light4Intensity.ToString & """ CabinetID=""0"" ResultsShadow=""" & light4Shadow.ToString & """/>")


        ' Counts written elements across all cabinets and is never reset, so appending it to the
        ' part name keeps every Element name distinct, for example the third part written, named
        ' Door, becomes Door3.
        Dim i As Long = 0
        ' The bounds are inclusive, so cabParameterList must hold at least maxCab + 1 entries or
        ' indexing fails here.
        For j As Integer = 0 To maxCab
            ' Every cabinet gets zero X, Y, Z and W; its placement goes into the vertex
            ' coordinates that drawTRShape writes for each of its parts.
            wo.WriteLine("<CabinetPosition X=""0"" Y=""0"" Z=""0"" W=""0"" CabinetID=""" & j & """ ResultsShadow=""0""/>")
            ' A cabinet never set against a wall has no wall origin yet; drawTRShape reads it.
            If cabParameterList(j).cabWallOrigin Is Nothing Then cabParameterList(j).cabWallOrigin = New vec3DTC(0, 0, 0, "")
            For Each part As cabParts In cabParameterList(j).cabPartList
                ' Parts are skipped unless the bottom polygon exists, has at least three points
                ' and has as many points as the top polygon; a skipped part adds no Element and
                ' does not raise the counter.
                If Not part.partPolygonBottom Is Nothing AndAlso part.partPolygonBottom.Count >= 3 AndAlso part.partPolygonBottom.Count = part.partPolygonTop.Count Then
                    Dim name As String = part.partName
                    ' The name goes into an attribute value without escaping, and a bare ampersand
                    ' would make the XML malformed, so every ampersand is removed first.
                    name = Replace(name, "&", "")
                    i += 1
                    ' Texture names starting with three underscores are passed through
                    ' replaceMaterialNameBack, and the result is assigned to the part's Texture
                    ' before any texture path is written.
                    If part.Texture.StartsWith("___") Then
                        part.Texture = TelteDex2017.replaceMaterialNameBack(part.Texture)
                    End If
                    ' Every element gets ID 1, AreaIDH and AreaIDV 0, an empty Tag and IsConvex 1,
                    ' whatever the part's shape; only the name and CabinetID vary.
                    wo.WriteLine("<Element Name=""" & name & i & Chr(34) & " Tag=""" & Chr(34) & " ID=""1" & Chr(34) & " CabinetID=""" & j & Chr(34) & " AreaIDH=""0" & Chr(34) & " AreaIDV=""0" & Chr(34) & " IsConvex=""1" & Chr(34) & ">")
                    ' Writes the element's two polygons, texture and material; it must run here,
                    ' between the opening and closing Element tags.
                    Call drawTRShape(part)
                    wo.WriteLine("</Element>")

                End If
            Next
        Next

        ' The writer is closed before its stream so that buffered text is flushed into the file
        ' before the file is released.
        wo.WriteLine("</Session>")
        wo.Close()
        fso.Close()
        Dim hP As Integer = 600
        Dim vP As Integer = 400
        ' Any exception from starting the renderer is caught and not reported, so the caller
        ' cannot tell whether the program started; the scene file remains on disk either way.
        Try
            ' The arguments are -o, the quoted scene path, then width 600 and height 400; both paths with
            ' the system's separator (the started program's folder is taken from the path as given).
            ' Process.Start does not wait for the render to finish.
            Process.Start(RAYPfad.Replace("\"c, IO.Path.DirectorySeparatorChar), " -o """ & XMLPfad.Replace("\"c, IO.Path.DirectorySeparatorChar) & """ " & hP & " " & vP)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds scene coordinates for one part's bottom and top outlines, rebuilds wall outlines that
    ''' have windows, and writes Polygon1 from the bottom points and Polygon2 from the top points,
    ''' with every rounded corner replaced by five arc points, followed by a Textur block and a
    ''' Material block. It reads cabParameterList for the part's cabinet and for cabParameterActive,
    ''' and writes through wo, so the file must already be open.
    ''' </summary>
    Private Sub drawTRShape(ByVal drawPart As cabParts)
        ' p1List collects the bottom points and p2List the top points, in the same order as the
        ' part's polygons.
        Dim p1List As New List(Of vec3DTC)
        Dim p2List As New List(Of vec3DTC)
        ' This repeats the caller's count check; when the counts differ nothing is written, and
        ' the caller still closes an empty Element.
        If drawPart.partPolygonBottom.Count = drawPart.partPolygonTop.Count Then

            ' Each pass adds exactly one point to each list, so Last in the branches below always
            ' refers to the point just added in this pass.
            For i = 0 To drawPart.partPolygonBottom.Count - 1
                ' Three cases follow: parts of a cabinet with a nonzero angle that are not room
                ' parts, other non-room parts, and room parts.
                If cabParameterList(drawPart.partCabinetActive).cabPosAngle <> 0 And Not drawPart.partOfRoom Then
                    ' An edgePosition value of 10000 or more marks the leaning-wall case; this
                    ' test reads the wall origin of cabParameterActive, not of the part's own
                    ' cabinet.
                    If Val(cabParameterList(cabParameterActive).cabWallOrigin.edgePosition) >= 10000 Then
                        'cabinet on leaning wall
                        Dim s As Double = 0
                        ' s and t are offsets added to every point of the part: s along X, built
                        ' from cabinets on the same wall edge, and t along Y, built from
                        ' differences in cabinet depth.
                        Dim t As Double = 0
                        Dim w As Integer = drawPart.partCabinetActive
                        ' x is the first entry of the cabinet's cabIDAttachedToSnapLeft; the code
                        ' treats it as a cabinet index and needs it to be 0 or more, while the
                        ' second entry holds a code from 1 to 4 for this case.
                        Dim x As Integer = cabParameterList(w).cabIDAttachedToSnapLeft(0)
                        If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) >= 1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) <= 4 And x >= 0 Then
                            If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 1 Or cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 4 Then
                                ' For codes 1 and 4, t is this cabinet's depth minus that of
                                ' cabinet x; with depths 600 and 350 the part moves 250 along Y.
                                t = cabParameterList(w).cabParaDepthprop - cabParameterList(x).cabParaDepthprop
                            End If
                            ' Walks from the part's cabinet down to cabinet 0 and adds cabPosXprop
                            ' plus cabParaWidthprop of each cabinet whose edgePosition equals the
                            ' active cabinet's, leaving out the active cabinet itself; two such
                            ' cabinets at X 0 with widths 600 and 450 give s = 1050.
                            Do While w >= 0
                                If cabParameterList(cabParameterActive).cabWallOrigin.edgePosition = cabParameterList(w).cabWallOrigin.edgePosition And cabParameterActive <> w Then
                                    s = s + cabParameterList(w).cabPosXprop + cabParameterList(w).cabParaWidthprop
                                End If
                                ' For codes 2 and 3, t is reset on each pass from the depth of the
                                ' active cabinet's left neighbour minus the depth of the current
                                ' x, so the value that remains comes from the last pass that set
                                ' it.
                                If cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 2 Or cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(1) = 3 And x >= 0 Then
                                    t = cabParameterList(cabParameterList(cabParameterActive).cabIDAttachedToSnapLeft(0)).cabParaDepthprop - cabParameterList(x).cabParaDepthprop
                                End If
                                ' x moves along with w, so on each pass it is the first snap entry
                                ' of the cabinet being looked at.
                                w = w - 1
                                If w >= 0 Then
                                    x = cabParameterList(w).cabIDAttachedToSnapLeft(0)
                                End If
                            Loop
                        End If
                        ' The offsets are added to the part's own stored points, not to copies, so
                        ' they stay on the part after this call.
                        drawPart.partPolygonBottom(i).x = drawPart.partPolygonBottom(i).x + s
                        drawPart.partPolygonBottom(i).y = drawPart.partPolygonBottom(i).y + t
                        drawPart.partPolygonTop(i).x = drawPart.partPolygonTop(i).x + s
                        drawPart.partPolygonTop(i).y = drawPart.partPolygonTop(i).y + t
                        ' Each shifted point is passed to rotateVertexZ with the negated cabinet
                        ' angle and a vector whose X is the cabinet's X plus the active wall
                        ' origin's X and whose Y is the cabinet's Y minus the active wall origin's
                        ' Y.
                        p1List.Add(rotateVertexZ(New vec3DTC(drawPart.partPolygonBottom(i).x, drawPart.partPolygonBottom(i).y, drawPart.partPolygonBottom(i).z), -cabParameterList(drawPart.partCabinetActive).cabPosAngle, New vec3DTC(cabParameterList(drawPart.partCabinetActive).cabPosXprop + cabParameterList(cabParameterActive).cabWallOrigin.x, cabParameterList(drawPart.partCabinetActive).cabPosYprop - cabParameterList(cabParameterActive).cabWallOrigin.y, 1)))
                        p2List.Add(rotateVertexZ(New vec3DTC(drawPart.partPolygonTop(i).x, drawPart.partPolygonTop(i).y, drawPart.partPolygonTop(i).z), -cabParameterList(drawPart.partCabinetActive).cabPosAngle, New vec3DTC(cabParameterList(drawPart.partCabinetActive).cabPosXprop + cabParameterList(cabParameterActive).cabWallOrigin.x, cabParameterList(drawPart.partCabinetActive).cabPosYprop - cabParameterList(cabParameterActive).cabWallOrigin.y, 1)))
                    ElseIf cabParameterList(drawPart.partCabinetActive).cabIDAttachedToSnapLeft(1) = 1 Or cabParameterList(drawPart.partCabinetActive).cabIDAttachedToSnapLeft(1) = 4 Then
                        'erstes unterer kastenteil
                        p1List.Add(rotateVertexZ(New vec3DTC(drawPart.partPolygonBottom(i).x, drawPart.partPolygonBottom(i).y, drawPart.partPolygonBottom(i).z), -cabParameterList(drawPart.partCabinetActive).cabPosAngle, New vec3DTC(cabParameterList(drawPart.partCabinetActive).cabPosXprop, cabParameterList(drawPart.partCabinetActive).cabPosYprop - 0, 1)))
                        ' Snap codes 1 and 4 pass the cabinet's own X and Y to rotateVertexZ
                        ' without any wall origin.
                        p2List.Add(rotateVertexZ(New vec3DTC(drawPart.partPolygonTop(i).x, drawPart.partPolygonTop(i).y, drawPart.partPolygonTop(i).z), -cabParameterList(drawPart.partCabinetActive).cabPosAngle, New vec3DTC(cabParameterList(drawPart.partCabinetActive).cabPosXprop, cabParameterList(drawPart.partCabinetActive).cabPosYprop - 0, 1)))
                    ElseIf cabParameterList(drawPart.partCabinetActive).cabIDAttachedToSnapLeft(1) = 41 Or cabParameterList(drawPart.partCabinetActive).cabIDAttachedToSnapLeft(1) = 41 Then

                        'attacched cab seocnd part
                        p1List.Add(rotateVertexZ(New vec3DTC(drawPart.partPolygonBottom(i).x, drawPart.partPolygonBottom(i).y, drawPart.partPolygonBottom(i).z), -cabParameterList(drawPart.partCabinetActive).cabPosAngle, New vec3DTC(cabParameterList(drawPart.partCabinetActive).cabPosXprop, cabParameterList(drawPart.partCabinetActive).cabPosYprop - 0, 1)))
                        ' Same rotation for the top point.
                        p2List.Add(rotateVertexZ(New vec3DTC(drawPart.partPolygonTop(i).x, drawPart.partPolygonTop(i).y, drawPart.partPolygonTop(i).z), -cabParameterList(drawPart.partCabinetActive).cabPosAngle, New vec3DTC(cabParameterList(drawPart.partCabinetActive).cabPosXprop, cabParameterList(drawPart.partCabinetActive).cabPosYprop - 0, 1)))


                        ' An edgePosition of 100 or more names an edge of cabWallPolygon: pn =
                        ' value - 101, so "103" gives pn = 2 and the edge from point 2 to point 3;
                        ' a wall polygon with more than two points is required.
                        If Val(cabParameterList(drawPart.partCabinetActive).cabWallOrigin.edgePosition) >= 100 And cabWallPolygon.Count > 2 Then
                            Dim pn As Integer = Val(cabParameterList(drawPart.partCabinetActive).cabWallOrigin.edgePosition) - 100 - 1
                            Dim a As Double = Math.Atan((cabWallPolygon(pn + 1).y - cabWallPolygon(pn).y) / (cabWallPolygon(pn + 1).x - cabWallPolygon(pn).x))
                            If cabWallPolygon(pn + 1).y - cabWallPolygon(pn).y < 0 And cabWallPolygon(pn + 1).x - cabWallPolygon(pn).x < 0 Then
                                a = Math.PI + a
                            End If
                            ' The point just added is shifted by the wall origin minus the
                            ' cabinet's X, with the cabinet's Y added to X and subtracted from Y;
                            ' origin (2000, 500), cabinet X 300 and Y 50 give +1750 in X and +150
                            ' in Y.
                            p1List.Last.x = p1List.Last.x + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.x - cabParameterList(drawPart.partCabinetActive).cabPosXprop + cabParameterList(drawPart.partCabinetActive).cabPosYprop
                            p1List.Last.y = p1List.Last.y + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.y - cabParameterList(drawPart.partCabinetActive).cabPosXprop - cabParameterList(drawPart.partCabinetActive).cabPosYprop
                            p2List.Last.x = p2List.Last.x + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.x - cabParameterList(drawPart.partCabinetActive).cabPosXprop + cabParameterList(drawPart.partCabinetActive).cabPosYprop
                            p2List.Last.y = p2List.Last.y + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.y - cabParameterList(drawPart.partCabinetActive).cabPosXprop - cabParameterList(drawPart.partCabinetActive).cabPosYprop
                        End If

                    Else
                        ' All remaining rotated cases use the cabinet's X and Y as they are.
                        p1List.Add(rotateVertexZ(New vec3DTC(drawPart.partPolygonBottom(i).x, drawPart.partPolygonBottom(i).y, drawPart.partPolygonBottom(i).z), -cabParameterList(drawPart.partCabinetActive).cabPosAngle, New vec3DTC(cabParameterList(drawPart.partCabinetActive).cabPosXprop, cabParameterList(drawPart.partCabinetActive).cabPosYprop, 1)))
                        p2List.Add(rotateVertexZ(New vec3DTC(drawPart.partPolygonTop(i).x, drawPart.partPolygonTop(i).y, drawPart.partPolygonTop(i).z), -cabParameterList(drawPart.partCabinetActive).cabPosAngle, New vec3DTC(cabParameterList(drawPart.partCabinetActive).cabPosXprop, cabParameterList(drawPart.partCabinetActive).cabPosYprop, 1)))

                        ' Same edge test as above; here the rotated point is then moved by the
                        ' wall origin alone.
                        If Val(cabParameterList(drawPart.partCabinetActive).cabWallOrigin.edgePosition) >= 100 And cabWallPolygon.Count > 2 Then
                            Dim pn As Integer = Val(cabParameterList(drawPart.partCabinetActive).cabWallOrigin.edgePosition) - 100 - 1
                            Dim a As Double = Math.Atan((cabWallPolygon(pn + 1).y - cabWallPolygon(pn).y) / (cabWallPolygon(pn + 1).x - cabWallPolygon(pn).x))
                            If cabWallPolygon(pn + 1).y - cabWallPolygon(pn).y < 0 And cabWallPolygon(pn + 1).x - cabWallPolygon(pn).x < 0 Then
                                a = Math.PI + a
                            End If
                            ' Because the lists hold references, these additions change the object
                            ' returned by rotateVertexZ and do not touch the part's stored points.
                            p1List.Last.x = p1List.Last.x + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.x
                            p1List.Last.y = p1List.Last.y + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.y
                            p2List.Last.x = p2List.Last.x + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.x
                            p2List.Last.y = p2List.Last.y + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.y
                        End If

                    End If


                ElseIf Not drawPart.partOfRoom Then

                    ' The part's own point objects are added unchanged, so the wall shift below
                    ' also changes the stored polygon, and it does so again on every export.
                    p1List.Add(drawPart.partPolygonBottom(i))
                    p2List.Add(drawPart.partPolygonTop(i))

                    ' For a part whose cabinet has no angle but stands on wall edge pn, its points
                    ' are moved by the wall origin.
                    If Val(cabParameterList(drawPart.partCabinetActive).cabWallOrigin.edgePosition) >= 100 And cabWallPolygon.Count > 2 Then
                        Dim pn As Integer = Val(cabParameterList(drawPart.partCabinetActive).cabWallOrigin.edgePosition) - 100 - 1
                        Dim a As Double = Math.Atan((cabWallPolygon(pn + 1).y - cabWallPolygon(pn).y) / (cabWallPolygon(pn + 1).x - cabWallPolygon(pn).x))
                        If cabWallPolygon(pn + 1).y - cabWallPolygon(pn).y < 0 And cabWallPolygon(pn + 1).x - cabWallPolygon(pn).x < 0 Then
                            a = Math.PI + a
                        End If
                        p1List.Last.x = p1List.Last.x + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.x
                        p1List.Last.y = p1List.Last.y + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.y
                        p2List.Last.x = p2List.Last.x + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.x
                        p2List.Last.y = p2List.Last.y + cabParameterList(drawPart.partCabinetActive).cabWallOrigin.y
                    End If


                Else
                    ' Room parts are moved back by the active cabinet's wall origin; p1 and p2 are
                    ' the part's own point objects, so the stored polygon changes too.
                    Dim p1 As vec3DTC = drawPart.partPolygonBottom(i)
                    Dim p2 As vec3DTC = drawPart.partPolygonTop(i)
                    p1.x = p1.x - cabParameterList(cabParameterActive).cabWallOrigin.x
                    p1.y = p1.y - cabParameterList(cabParameterActive).cabWallOrigin.y
                    p2.x = p2.x - cabParameterList(cabParameterActive).cabWallOrigin.x
                    p2.y = p2.y - cabParameterList(cabParameterActive).cabWallOrigin.y
                    p1List.Add(p1)
                    p2List.Add(p2)

                End If

            Next

            ' A wall of subtype 2 with windows whose wall ID is 2 gets a new outline: the points
            ' built above are discarded, and the outline is rebuilt from the part's stored points
            ' and the raw window coordinates.
            If drawPart.partName = cabConstants.nameWall And drawPart.partSubType = 2 Then
                Dim windowList As List(Of roomParameters.roomWindow) = cabDimensions.wallWindows.Where(Function(a) a.windowWallID = 2).ToList()
                If windowList.Count > 0 Then
                    ' Windows are taken in increasing X so that each notch continues the outline
                    ' in the same direction along the base.
                    windowList = windowList.OrderBy(Function(b) b.windowPosX).ToList()
                    p1List.Clear()
                    p1List.Add(drawPart.partPolygonBottom(0))
                    For Each win As roomParameters.roomWindow In windowList
                        ' Each window adds six points tracing a notch from the base up and around
                        ' the opening and back down: posX 1000, LX 800, posZ 900, LZ 1200 and base
                        ' z 0 give (1000,0), (1000,2100), (1800,2100), (1800,900), (1000.01,900),
                        ' (1000.01,0) in X and Z.
                        p1List.Add(New vec3DTC(win.windowPosX, drawPart.partPolygonBottom(0).y, drawPart.partPolygonBottom(0).z))
                        p1List.Add(New vec3DTC(win.windowPosX, drawPart.partPolygonBottom(0).y, win.windowPosZ + win.windowLZ))
                        p1List.Add(New vec3DTC(win.windowPosX + win.windowLX, drawPart.partPolygonBottom(0).y, win.windowPosZ + win.windowLZ))
                        p1List.Add(New vec3DTC(win.windowPosX + win.windowLX, drawPart.partPolygonBottom(0).y, win.windowPosZ))
                        ' The 0.01 offset keeps the descending and ascending edges of the notch
                        ' from lying exactly on top of each other.
                        p1List.Add(New vec3DTC(win.windowPosX + 0.01, drawPart.partPolygonBottom(0).y, win.windowPosZ))
                        p1List.Add(New vec3DTC(win.windowPosX + 0.01, drawPart.partPolygonBottom(0).y, drawPart.partPolygonBottom(0).z))
                    Next
                    ' Points 1 to 4 are indexed directly, so the wall polygon must have at least
                    ' five points or this throws.
                    p1List.Add(drawPart.partPolygonBottom(1))
                    p1List.Add(drawPart.partPolygonBottom(2))
                    p1List.Add(drawPart.partPolygonBottom(3))
                    p1List.Add(drawPart.partPolygonBottom(4))
                    ' Any points after index 4 are appended in order.
                    If drawPart.partPolygonBottom.Count > 5 Then
                        For k = 5 To drawPart.partPolygonBottom.Count - 1
                            p1List.Add(drawPart.partPolygonBottom(k))
                        Next
                    End If

                    ' The top outline is rebuilt in the same way from the top polygon, so both
                    ' outlines keep equal point counts.
                    p2List.Clear()
                    p2List.Add(drawPart.partPolygonTop(0))
                    For Each win As roomParameters.roomWindow In windowList
                        p2List.Add(New vec3DTC(win.windowPosX, drawPart.partPolygonTop(0).y, drawPart.partPolygonTop(0).z))
                        p2List.Add(New vec3DTC(win.windowPosX, drawPart.partPolygonTop(0).y, win.windowPosZ + win.windowLZ))
                        p2List.Add(New vec3DTC(win.windowPosX + win.windowLX, drawPart.partPolygonTop(0).y, win.windowPosZ + win.windowLZ))
                        p2List.Add(New vec3DTC(win.windowPosX + win.windowLX, drawPart.partPolygonTop(0).y, win.windowPosZ))
                        p2List.Add(New vec3DTC(win.windowPosX + 0.01, drawPart.partPolygonTop(0).y, win.windowPosZ))
                        p2List.Add(New vec3DTC(win.windowPosX + 0.01, drawPart.partPolygonTop(0).y, drawPart.partPolygonTop(0).z))
                    Next
                    p2List.Add(drawPart.partPolygonTop(1))
                    p2List.Add(drawPart.partPolygonTop(2))
                    p2List.Add(drawPart.partPolygonTop(3))
                    p2List.Add(drawPart.partPolygonTop(4))
                    If drawPart.partPolygonTop.Count > 5 Then
                        For k = 5 To drawPart.partPolygonTop.Count - 1
                            p2List.Add(drawPart.partPolygonTop(k))
                        Next
                    End If

                End If
            End If

            ' A wall of subtype 1 lies in a plane of constant X, so window notches run along Y and
            ' keep the X of the wall's first point.
            If drawPart.partName = cabConstants.nameWall And drawPart.partSubType = 1 Then
                Dim windowList As List(Of roomParameters.roomWindow) = cabDimensions.wallWindows.Where(Function(a) a.windowWallID = 1).ToList()
                If windowList.Count > 0 Then
                    ' Windows are ordered by increasing Y; for this subtype only points 0 to 4 of
                    ' the wall are used, and any later points are not appended.
                    windowList = windowList.OrderBy(Function(b) b.windowPosY).ToList()
                    p1List.Clear()
                    p1List.Add(drawPart.partPolygonBottom(0))
                    For Each win As roomParameters.roomWindow In windowList
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY, drawPart.partPolygonBottom(0).z))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY, win.windowPosZ + win.windowLZ))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY + win.windowLY, win.windowPosZ + win.windowLZ))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY + win.windowLY, win.windowPosZ))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY + 0.01, win.windowPosZ))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY + 0.01, drawPart.partPolygonBottom(0).z))

                    Next
                    p1List.Add(drawPart.partPolygonBottom(1))
                    p1List.Add(drawPart.partPolygonBottom(2))
                    p1List.Add(drawPart.partPolygonBottom(3))
                    p1List.Add(drawPart.partPolygonBottom(4))


                    p2List.Clear()
                    p2List.Add(drawPart.partPolygonTop(0))
                    For Each win As roomParameters.roomWindow In windowList
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY, drawPart.partPolygonTop(0).z))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY, win.windowPosZ + win.windowLZ))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY + win.windowLY, win.windowPosZ + win.windowLZ))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY + win.windowLY, win.windowPosZ))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY + 0.01, win.windowPosZ))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY + 0.01, drawPart.partPolygonTop(0).z))

                    Next
                    p2List.Add(drawPart.partPolygonTop(1))
                    p2List.Add(drawPart.partPolygonTop(2))
                    p2List.Add(drawPart.partPolygonTop(3))
                    p2List.Add(drawPart.partPolygonTop(4))

                End If
            End If

            ' A wall of subtype 3 also runs along Y, but its windows extend towards smaller Y from
            ' windowPosY.
            If drawPart.partName = cabConstants.nameWall And drawPart.partSubType = 3 Then
                Dim windowList As List(Of roomParameters.roomWindow) = cabDimensions.wallWindows.Where(Function(a) a.windowWallID = 3).ToList()
                If windowList.Count > 0 Then
                    ' Windows are taken in decreasing Y so the notches follow the outline's
                    ' direction; posY 3000 with LY 900 gives notch edges at Y 3000 and 2100, with
                    ' the return edge at 2999.99.
                    windowList = windowList.OrderByDescending(Function(b) b.windowPosY).ToList()
                    p1List.Clear()
                    p1List.Add(drawPart.partPolygonBottom(0))
                    For Each win As roomParameters.roomWindow In windowList
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY, drawPart.partPolygonBottom(0).z))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY, win.windowPosZ + win.windowLZ))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY - win.windowLY, win.windowPosZ + win.windowLZ))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY - win.windowLY, win.windowPosZ))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY - 0.01, win.windowPosZ))
                        p1List.Add(New vec3DTC(drawPart.partPolygonBottom(0).x, win.windowPosY - 0.01, drawPart.partPolygonBottom(0).z))

                    Next
                    p1List.Add(drawPart.partPolygonBottom(1))
                    p1List.Add(drawPart.partPolygonBottom(2))
                    p1List.Add(drawPart.partPolygonBottom(3))
                    p1List.Add(drawPart.partPolygonBottom(4))


                    ' The top outline of this subtype is rebuilt in the same way.
                    p2List.Clear()
                    p2List.Add(drawPart.partPolygonTop(0))
                    For Each win As roomParameters.roomWindow In windowList
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY, drawPart.partPolygonTop(0).z))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY, win.windowPosZ + win.windowLZ))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY - win.windowLY, win.windowPosZ + win.windowLZ))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY - win.windowLY, win.windowPosZ))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY - 0.01, win.windowPosZ))
                        p2List.Add(New vec3DTC(drawPart.partPolygonTop(0).x, win.windowPosY - 0.01, drawPart.partPolygonTop(0).z))

                    Next
                    p2List.Add(drawPart.partPolygonTop(1))
                    p2List.Add(drawPart.partPolygonTop(2))
                    p2List.Add(drawPart.partPolygonTop(3))
                    p2List.Add(drawPart.partPolygonTop(4))

                End If
            End If

            ' The bottom outline is written as Polygon1 and the top outline as Polygon2; the
            ' renderer receives both outlines with their points in the same order.
            wo.WriteLine("    <Polygon1>")
            ' The loop stops one short of the end, so the last point of each list is never written
            ' as a vertex.
            For i = 0 To p1List.Count - 2
                ' A point with a nonzero r is written as a rounded corner, except on walls and on
                ' Sockelfuss parts; the arc is fitted through the previous, the current and the
                ' next point.
                If p1List(i).r <> 0 And drawPart.partName <> cabConstants.nameWall And drawPart.partName <> cabConstants.nameSockelfuss Then
                    Dim m As vec3DTC
                    Dim angleStart As Double
                    Dim angleMiddle As Double
                    Dim angleEnd As Double
                    If i + 1 >= p1List.Count Then
                        ' For YZ parts, X and Z are swapped before the circle is computed so that
                        ' the same planar code works, and the results are swapped back afterwards.
                        If drawPart.partOrientation = "YZ" Then
                            m = calcMPfrom3Points(New vec3DTC(p1List(i - 1).z, p1List(i - 1).y, p1List(i - 1).x), New vec3DTC(p1List(i - 0).z, p1List(i - 0).y, p1List(i - 0).x), New vec3DTC(p1List(0).z, p1List(0).y, p1List(0).x))
                            angleStart = calcAngleOnCircle(m, New vec3DTC(p1List(i - 1).z, p1List(i - 1).y, p1List(i - 1).x))
                            angleMiddle = calcAngleOnCircle(m, New vec3DTC(p1List(i - 0).z, p1List(i - 0).y, p1List(i - 0).x))
                            angleEnd = calcAngleOnCircle(m, New vec3DTC(p1List(i + 1).z, p1List(i + 1).y, p1List(i + 1).x))
                            Dim mx As Double = m.x
                            m.x = m.z
                            m.z = mx
                        Else
                            m = calcMPfrom3Points(New vec3DTC(p1List(i - 1).x, p1List(i - 1).y, p1List(i - 1).z), New vec3DTC(p1List(i - 0).x, p1List(i - 0).y, p1List(i - 0).z), New vec3DTC(p1List(0).x, p1List(0).y, p1List(0).z))
                            angleStart = calcAngleOnCircle(m, p1List(i - 1))
                            angleMiddle = calcAngleOnCircle(m, p1List(i - 0))
                            angleEnd = calcAngleOnCircle(m, p1List(0))
                        End If
                    Else
                        ' The usual case: m comes from calcMPfrom3Points on the neighbouring
                        ' points, and the start and end angles, in degrees, are those of the
                        ' previous and the next point about m.
                        If drawPart.partOrientation = "YZ" Then
                            m = calcMPfrom3Points(New vec3DTC(p1List(i - 1).z, p1List(i - 1).y, p1List(i - 1).x), New vec3DTC(p1List(i - 0).z, p1List(i - 0).y, p1List(i - 0).x), New vec3DTC(p1List(i + 1).z, p1List(i + 1).y, p1List(i + 1).x))
                            angleStart = calcAngleOnCircle(m, New vec3DTC(p1List(i - 1).z, p1List(i - 1).y, p1List(i - 1).x))
                            angleMiddle = calcAngleOnCircle(m, New vec3DTC(p1List(i - 0).z, p1List(i - 0).y, p1List(i - 0).x))
                            angleEnd = calcAngleOnCircle(m, New vec3DTC(p1List(i + 1).z, p1List(i + 1).y, p1List(i + 1).x))
                            Dim mx As Double = m.x
                            m.x = p1List(i - 1).x
                            m.z = mx
                        Else
                            m = calcMPfrom3Points(New vec3DTC(p1List(i - 1).x, p1List(i - 1).y, p1List(i - 1).z), New vec3DTC(p1List(i - 0).x, p1List(i - 0).y, p1List(i - 0).z), New vec3DTC(p1List(i + 1).x, p1List(i + 1).y, p1List(i + 1).z))
                            angleStart = calcAngleOnCircle(m, p1List(i - 1))
                            angleMiddle = calcAngleOnCircle(m, p1List(i - 0))
                            angleEnd = calcAngleOnCircle(m, p1List(i + 1))
                        End If
                    End If
                    ' When the end angle lies below the start angle the sweep crosses 0, so 360 is
                    ' added: a start of 300 and an end of 30 become a sweep from 300 to 390.
                    If angleEnd < angleStart Then angleEnd = angleEnd + 360
                    Dim radAngleStart As Double = calcDegToRad(angleStart)
                    Dim point As New vec3DTC(0, 0, 0)
                    ' The sweep is split into six equal steps; from 0 to 90 each step is 15
                    ' degrees.
                    Dim angle As Double = calcDegToRad((angleEnd - angleStart) / 6)
                    ' Only the five inner points are written, at 15, 30, 45, 60 and 75 degrees for
                    ' a sweep from 0 to 90, because the previous and next points are written as
                    ' vertices of their own; the radius used is the point's r, not its distance
                    ' from m.
                    For k = 1 To 5
                        point.x = m.x + p1List(i).r * Math.Cos(radAngleStart + k * angle)
                        point.y = m.y + p1List(i).r * Math.Sin(radAngleStart + k * angle)
                        point.z = p1List(i).z
                        ' For YZ parts the arc lies in the Z-Y plane, and X is kept from the
                        ' corner point.
                        If drawPart.partOrientation = "YZ" Then
                            point.z = m.z + p1List(i).r * Math.Cos(radAngleStart + k * angle)
                            point.y = m.y + p1List(i).r * Math.Sin(radAngleStart + k * angle)
                            point.x = p1List(i).x
                        End If
                        wo.WriteLine("        <Vertex x=""" & point.x & """ y=""" & point.y & """ z=""" & point.z & """/>")
                    Next

                Else
                    ' Points without r are written as they are; coordinates are converted to text
                    ' with the current culture's format.
                    wo.WriteLine("        <Vertex x=""" & p1List(i).x & """ y=""" & p1List(i).y & """ z=""" & p1List(i).z & """/>")
                End If
            Next
            wo.WriteLine("    </Polygon1>")
            wo.WriteLine("    <Polygon2>")
            ' Same arc handling as for Polygon1, applied to the top points.
            For i = 0 To p2List.Count - 2
                If p2List(i).r <> 0 And drawPart.partName <> cabConstants.nameWall And drawPart.partName <> cabConstants.nameSockelfuss Then
                    Dim m As vec3DTC
                    Dim angleStart As Double
                    Dim angleMiddle As Double
                    Dim angleEnd As Double
                    If i + 1 >= p2List.Count Then
                        If drawPart.partOrientation = "YZ" Then
                            m = calcMPfrom3Points(New vec3DTC(p2List(i - 1).z, p2List(i - 1).y, p2List(i - 1).x), New vec3DTC(p2List(i - 0).z, p2List(i - 0).y, p2List(i - 0).x), New vec3DTC(p2List(0).z, p2List(0).y, p2List(0).x))
                            angleStart = calcAngleOnCircle(m, New vec3DTC(p2List(i - 1).z, p2List(i - 1).y, p2List(i - 1).x))
                            angleMiddle = calcAngleOnCircle(m, New vec3DTC(p2List(i - 0).z, p2List(i - 0).y, p2List(i - 0).x))
                            angleEnd = calcAngleOnCircle(m, New vec3DTC(p2List(i + 1).z, p2List(i + 1).y, p2List(i + 1).x))
                            Dim mx As Double = m.x
                            m.x = m.z
                            m.z = mx
                        Else
                            m = calcMPfrom3Points(New vec3DTC(p2List(i - 1).x, p2List(i - 1).y, p2List(i - 1).z), New vec3DTC(p2List(i - 0).x, p2List(i - 0).y, p2List(i - 0).z), New vec3DTC(p2List(0).x, p2List(0).y, p2List(0).z))
                            angleStart = calcAngleOnCircle(m, p2List(i - 1))
                            angleMiddle = calcAngleOnCircle(m, p2List(i - 0))
                            angleEnd = calcAngleOnCircle(m, p2List(0))
                        End If
                    Else
                        If drawPart.partOrientation = "YZ" Then
                            m = calcMPfrom3Points(New vec3DTC(p2List(i - 1).z, p2List(i - 1).y, p2List(i - 1).x), New vec3DTC(p2List(i - 0).z, p2List(i - 0).y, p2List(i - 0).x), New vec3DTC(p2List(i + 1).z, p2List(i + 1).y, p2List(i + 1).x))
                            angleStart = calcAngleOnCircle(m, New vec3DTC(p2List(i - 1).z, p2List(i - 1).y, p2List(i - 1).x))
                            angleMiddle = calcAngleOnCircle(m, New vec3DTC(p2List(i - 0).z, p2List(i - 0).y, p2List(i - 0).x))
                            angleEnd = calcAngleOnCircle(m, New vec3DTC(p2List(i + 1).z, p2List(i + 1).y, p2List(i + 1).x))
                            Dim mx As Double = m.x
                            m.x = m.z
                            m.z = mx
                        Else
                            m = calcMPfrom3Points(New vec3DTC(p2List(i - 1).x, p2List(i - 1).y, p2List(i - 1).z), New vec3DTC(p2List(i - 0).x, p2List(i - 0).y, p2List(i - 0).z), New vec3DTC(p2List(i + 1).x, p2List(i + 1).y, p2List(i + 1).z))
                            angleStart = calcAngleOnCircle(m, p2List(i - 1))
                            angleMiddle = calcAngleOnCircle(m, p2List(i - 0))
                            angleEnd = calcAngleOnCircle(m, p2List(i + 1))
                        End If
                    End If

                    If angleEnd < angleStart Then angleEnd = angleEnd + 360
                    Dim radAngleStart As Double = calcDegToRad(angleStart)
                    Dim point As New vec3DTC(0, 0, 0)
                    Dim angle As Double = calcDegToRad((angleEnd - angleStart) / 6)
                    For k = 1 To 5
                        point.x = m.x + p2List(i).r * Math.Cos(radAngleStart + k * angle)
                        point.y = m.y + p2List(i).r * Math.Sin(radAngleStart + k * angle)
                        point.z = p2List(i).z
                        If drawPart.partOrientation = "YZ" Then
                            point.z = m.z + p2List(i).r * Math.Cos(radAngleStart + k * angle)
                            point.y = m.y + p2List(i).r * Math.Sin(radAngleStart + k * angle)
                            point.x = p2List(i).x
                        End If

                        wo.WriteLine("        <Vertex x=""" & point.x & """ y=""" & point.y & """ z=""" & point.z & """/>")
                    Next
                Else
                    ' Plain top points are written as they are.
                    wo.WriteLine("        <Vertex x=""" & p2List(i).x & """ y=""" & p2List(i).y & """ z=""" & p2List(i).z & """/>")
                End If
            Next
            wo.WriteLine("    </Polygon2>")


            ' Parts with a type of 0 or less, or of 998 or more, get a texture scale of 0.2; all
            ' others get 1.
            Dim scale As Double = 1
            If drawPart.partType <= 0 Or drawPart.partType >= 998 Then scale = 0.2
            ' Apart from CA and CI, parts named Sockelfuss, Wasserhahn, Dunstabzug or
            ' DunstabzugGlas, or whose names begin with handle, profile, interiorCR, interiorCL or
            ' ZargenSystemTC, are given the chrom.jpg texture and a scale of 1, which also
            ' replaces the 0.2 chosen above.
            If Not (drawPart.partName = "CA" Or drawPart.partName = "CI") Then
                If drawPart.partName = "Sockelfuss" Or
                        drawPart.partName = "Wasserhahn" Or
                        drawPart.partName = "Dunstabzug" Or
                        drawPart.partName = "DunstabzugGlas" Or
                        Mid(drawPart.partName, 1, 6) = "handle" Or
                        Mid(drawPart.partName, 1, 7) = "profile" Or
                        Mid(drawPart.partName, 1, 10) = "interiorCR" Or
                        Mid(drawPart.partName, 1, 10) = "interiorCL" Or
                        Mid(drawPart.partName, 1, 14) = "ZargenSystemTC" Then
                    drawPart.Texture = ".\Kuechen\chrom.jpg"
                    scale = 1
                End If
            End If

            ' Types 1 to 997 take this branch; everything else is written as floor or as a plain
            ' surface below.
            If drawPart.partType > 0 And drawPart.partType < 998 Then
                'alleartiken
                Dim pfad As String = drawPart.Texture
                ' Glass textures keep their path; other textures that start with ARGB are checked
                ' for a colour code.
                If Not (InStr(1, UCase(drawPart.Texture), "GLAS.JPG") <> 0 Or InStr(1, UCase(drawPart.Texture), "GLAS.BMP") <> 0) Then
                    If drawPart.Texture.StartsWith("ARGB") Then
                        Dim part() As String = Split(drawPart.Texture, "_")
                        If part.Length > 2 Then
                            ' An ARGB texture split on underscores into more than two pieces, such
                            ' as ARGB_128_x, is written with the glas.bmp texture path.
                            Dim alpha As Double = Math.Round(Val(part(1)) / 255, 1)
                            pfad = ".\glas.bmp"
                        End If
                    End If
                End If


                wo.WriteLine("    <Textur>")
                ' The path has every ".\" replaced with "\" and is appended to texturPath, so
                ' ".\Kuechen\chrom.jpg" becomes texturPath followed by "\Kuechen\chrom.jpg"; the
                ' same file is written for top, bottom and edges.
                wo.WriteLine("        <Top Path=""" & TelteDex2017.texturPath & Replace(pfad, ".\", "\") & """/>")
                wo.WriteLine("        <Bottom Path=""" & TelteDex2017.texturPath & Replace(pfad, ".\", "\") & """/>")
                wo.WriteLine("        <Edges Path=""" & TelteDex2017.texturPath & Replace(pfad, ".\", "\") & """/>")
                ' Rotated grain turns the texture by 90 degrees unless the part lies in the XY
                ' plane.
                If drawPart.partGrainRotated And drawPart.partOrientation <> "XY" Then
                    wo.WriteLine("        <Rotate A=""90""/>")
                Else
                    wo.WriteLine("        <Rotate A=""0""/>")
                End If

                ' X is always written as the negated scale, giving X "-1" and Y "1" for scale 1,
                ' or "-0.2" and "0.2" for scale 0.2.
                wo.WriteLine("        <Scale X=""" & -scale & """ Y=""" & scale & """/>")
                wo.WriteLine("        <Rotate A=""0""/>")
                ' The glass test looks at the part's Texture, not at the path written above, and
                ' matches GLAS.JPG or GLAS.BMP anywhere in the name regardless of case.
                If InStr(1, UCase(drawPart.Texture), "GLAS.JPG") <> 0 Or InStr(1, UCase(drawPart.Texture), "GLAS.BMP") <> 0 Then
                    ' Fixed values such as this alpha are written with a comma as the decimal
                    ' separator, whatever the current culture.
                    wo.WriteLine("        <Alpha Value=""0,3""/>")
                Else
                    wo.WriteLine("        <Alpha Value=""1""/>")
                End If

                wo.WriteLine("        <Refraction Index=""1""/>")

                wo.WriteLine("    </Textur>")
                wo.WriteLine("    <Material>")
                wo.WriteLine("        <Emission R=""0"" G=""0"" B=""0"" A=""0""/>")
                wo.WriteLine("        <Ambient R=""1"" G=""1"" B=""1"" A=""1""/>")
                wo.WriteLine("        <Diffuse R=""1"" G=""1"" B=""1"" A=""1""/>")
                wo.WriteLine("        <Specular R=""0"" G=""0"" B=""0"" A=""0""/>")
                wo.WriteLine("        <Shininess Path=""0""/>")
                wo.WriteLine("    </Material>")
            Else
                ' Parts whose name contains the floor name get a fixed texture without grain
                ' rotation and a duller material.
                If drawPart.partName.Contains(cabConstants.nameFloor) Then
                    wo.WriteLine("    <Textur>")
                    wo.WriteLine("        <Top Path=""" & TelteDex2017.texturPath & Replace(drawPart.Texture, ".\", "\") & """/>")
                    wo.WriteLine("        <Bottom Path=""" & TelteDex2017.texturPath & Replace(drawPart.Texture, ".\", "\") & """/>")
                    wo.WriteLine("        <Edges Path=""" & TelteDex2017.texturPath & Replace(drawPart.Texture, ".\", "\") & """/>")
                    wo.WriteLine("        <Rotate A=""0""/>")
                    wo.WriteLine("        <Scale X=""" & -scale & """ Y=""" & scale & """/>")
                    wo.WriteLine("        <Rotate A=""0""/>")
                    wo.WriteLine("        <Alpha Value=""1""/>")
                    wo.WriteLine("        <Refraction Index=""1""/>")

                    wo.WriteLine("    </Textur>")
                    wo.WriteLine("    <Material>")
                    wo.WriteLine("        <Emission R=""0"" G=""0"" B=""0"" A=""0""/>")
                    ' The floor's ambient and diffuse values are lowered to 0,6 and its specular
                    ' is raised to 0,4, compared with 1 and 0 for all other parts.
                    wo.WriteLine("        <Ambient R=""0,6"" G=""0,6"" B=""0,6"" A=""0,6""/>")
                    wo.WriteLine("        <Diffuse R=""0,6"" G=""0,6"" B=""0,6"" A=""0,6""/>")
                    wo.WriteLine("        <Specular R=""0,4"" G=""0,4"" B=""0,4"" A=""0,4""/>")
                    wo.WriteLine("        <Shininess Path=""0""/>")
                    wo.WriteLine("    </Material>")
                Else

                    ' All remaining parts of type 0 or less or 998 or more use their texture as it
                    ' is, with no grain rotation.
                    wo.WriteLine("    <Textur>")
                    wo.WriteLine("        <Top Path=""" & TelteDex2017.texturPath & Replace(drawPart.Texture, ".\", "\") & """/>")
                    wo.WriteLine("        <Bottom Path=""" & TelteDex2017.texturPath & Replace(drawPart.Texture, ".\", "\") & """/>")
                    wo.WriteLine("        <Edges Path=""" & TelteDex2017.texturPath & Replace(drawPart.Texture, ".\", "\") & """/>")
                    wo.WriteLine("        <Rotate A=""0""/>")
                    wo.WriteLine("        <Scale X=""" & -scale & """ Y=""" & scale & """/>")
                    wo.WriteLine("        <Rotate A=""0""/>")
                    ' The same glass test as in the typed branch sets a partial alpha of 0,3 for
                    ' glass textures.
                    If InStr(1, UCase(drawPart.Texture), "GLAS.JPG") <> 0 Or InStr(1, UCase(drawPart.Texture), "GLAS.BMP") <> 0 Then
                        wo.WriteLine("        <Alpha Value=""0,3""/>")
                    Else
                        wo.WriteLine("        <Alpha Value=""1""/>")
                    End If

                    wo.WriteLine("        <Refraction Index=""1""/>")

                    wo.WriteLine("    </Textur>")
                    wo.WriteLine("    <Material>")
                    wo.WriteLine("        <Emission R=""0"" G=""0"" B=""0"" A=""0""/>")
                    wo.WriteLine("        <Ambient R=""1"" G=""1"" B=""1"" A=""1""/>")
                    wo.WriteLine("        <Diffuse R=""1"" G=""1"" B=""1"" A=""1""/>")
                    wo.WriteLine("        <Specular R=""0"" G=""0"" B=""0"" A=""0""/>")
                    wo.WriteLine("        <Shininess Path=""0""/>")
                    wo.WriteLine("    </Material>")
                End If
            End If
        End If
    End Sub
End Module
