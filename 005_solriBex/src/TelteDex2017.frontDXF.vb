' Exports the cabinet fronts as a 2D DXF file named front.dxf in the application folder, plus a
' JPEG snapshot beside it. The handler puts the scene into export mode and redraws it. It hides
' dimension entities and lays each cabinet's part entities out in one front plane, grouped by
' wall. It then takes one of three paths chosen by the DXF/2DFlat INI value: flat drawings from
' drawFrontFlat, outline curves on colour layers built from the stored part polygons, or a
' hidden-line projection. Because the export moves, clones, hides and removes entities, the end
' restores the flags and the active cabinet and redraws the scene.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports DevComponents.DotNetBar.Metro

Partial Public Class TelteDex2017
    Inherits MetroForm

    ''' <summary>
    ''' Every stage edits Model1.Entities in place, and later stages depend on the indices and
    ''' transforms left by earlier ones, so the order of the stages matters.
    ''' </summary>
    Private Sub ButtonItem228_Click(sender As Object, e As EventArgs) Handles ButtonItem228.Click
        MetroAppButton1.ClosePopup()

        ' Without the 2D feature the handler stops before anything in the scene changes, so
        ' nothing needs restoring.
        If no2D Then
            changeVarsUI.ShowMessageErwerben()
            Exit Sub
        End If

        Dim bigCase As Integer = 0
        Dim doGo As Boolean = True
        ' The active cabinet is saved here and put back near the end, just before the final
        ' redraw.
        Dim cpa = cabParameterActive
        If Not cabParameterList(0).cabPointsCheckChangeOPT = "DXF" & createCheckStr() Then
            doGo = False
        End If
        ' In goOnly mode the user is asked first, with the part count and the export point count;
        ' a return of 0 cancels before any state changes.
        If bigCase = 0 AndAlso goOnly Then
            If changeVarsUI.handleGoOnly(CLng(partCountExport * factorOPTExport), "2D-DXF : Parts : " & partCountExport & ";BrararioPOINTS : " & partCountExport * factorDXFExport) = 0 Then
                Exit Sub
            End If
        End If

        ' The view aids are switched off for the export and the dimension flags follow two
        ' checkboxes; all of them are set back to true at the end.
        visibleTCCube = False
        visibleTCCubeArea = False
        visibleArrow = False
        If CheckBoxItem62.Checked = True Then
            visibleDim = True
        Else
            visibleDim = False
        End If
        If CheckBoxItem63.Checked = True Then
            visibleDimRoom = True
        Else
            visibleDimRoom = False
        End If
        ' exportOBJ and the red menu colour mark export mode and are reset at the end.
        exportOBJ = True
        RadialMenuViewIntelliTouch.CircularBackColor = Color.Red

        ' The part and dimension indices read below are used against the entity list as it stands
        ' after this redraw.
        drawCabinetLocal(0)
        Dim fileName = Application.StartupPath & "\front.dxf"
        ' Any earlier export is deleted, so the writers below start without an existing file.
        If IO.File.Exists(fileName) Then
            Kill(fileName)
        End If
        Model1.ActiveViewport.Camera.ProjectionMode = projectionType.Perspective

        ' A dimension index of 0 means unset, so only positive indices that fall inside the list
        ' are hidden.
        If dimSLAngle > 0 And Model1.Entities.Count > dimSLAngle Then
            Model1.Entities(dimSLAngle).Visible = False
        End If
        If dimSRAngle > 0 And Model1.Entities.Count > dimSRAngle Then
            Model1.Entities(dimSRAngle).Visible = False
        End If
        ' These indices are 0 when unset too. Any other index here can be out of range, and a
        ' failure only leaves that dimension visible.
        Try
            If dimSRLength > 0 Then Model1.Entities(dimSRLength).Visible = False
            If dimSRStartZ > 0 Then Model1.Entities(dimSRStartZ).Visible = False
            If dimSLLength > 0 Then Model1.Entities(dimSLLength).Visible = False
            If dimSLStartZ > 0 Then Model1.Entities(dimSLStartZ).Visible = False
        Catch ex As Exception

        End Try

        Dim f_x As Double = 0
        Dim f_y As Double = -cabDimensions.roomDepth1 - 10000
        Dim f_z As Double = cabDimensions.roomWidth + 10000
        If Not CheckBoxItem122.Checked Then
            ' Lays out each cabinet's part entities in one plane. f_x, f_y and f_z are running
            ' offsets along X for front-wall, wall-1 and wall-2+ cabinets. The side walls start
            ' 10000 beyond the room depth or width, which keeps their groups apart from the
            ' front-wall group.
            For i1 = 0 To maxCab
                ' A cabinet gets drawer views when any of its areas has a sub-area id of 10 or
                ' more and at least one front; the first match is enough.
                Dim doSchubladen As Boolean = False
                For Each areaX As cabArea In cabParameterList(i1).cabAreaList
                    If areaX.idSubAreaprop >= 10 And areaX.cabAreaParameters.fronts.Count > 0 Then
                        doSchubladen = True
                        Exit For
                    End If
                Next
                If cabParameterList(i1).dimCabdepth < Model1.Entities.Count Then
                    Model1.Entities(cabParameterList(i1).dimCabdepth).Visible = False
                End If
                If cabParameterList(i1).dimRoomHeight < Model1.Entities.Count And visibleDimRoom = False Then
                    Model1.Entities(cabParameterList(i1).dimRoomHeight).Visible = False
                End If
                ' cabLast is clamped to the last existing entity; for example, cabLastPartID 120
                ' with 100 entities gives 99. A hidden cabinet gets its first index minus 1, so
                ' the part loop runs zero times.
                Dim cabLast = cabParameterList(i1).cabLastPartID
                If Model1.Entities.Count <= cabLast Then
                    cabLast = Model1.Entities.Count - 1
                End If
                If Not cabParameterList(i1).cabShow Then
                    cabLast = cabParameterList(i1).cabFirstPartID - 1
                End If
                ' The bound is read once, and clones and labels are appended at the end of the
                ' list. They therefore never shift the part indices being walked and are never
                ' visited by this loop.
                For i2 = cabParameterList(i1).cabFirstPartID To cabLast
                    ' The last part is shown only if its part id string is non-empty; a
                    ' single-part cabinet shows its only entity in every case.
                    If i2 = cabParameterList(i1).cabLastPartID Then
                        i2 = i2
                        If CType(Model1.Entities(i2).EntityData, partDetails).partIDStr = "" Then

                        Else
                            Model1.Entities(i2).Visible = True
                        End If
                    End If
                    If cabParameterList(i1).cabFirstPartID = cabParameterList(i1).cabLastPartID Then
                        Model1.Entities(i2).Visible = True
                    End If
                    ' Wall-1 parts turn -90° about the Z axis through the origin and shift by f_y
                    ' along X. Wall-2+ parts turn +90° about a vertical axis at the room width and
                    ' shift by f_z. Front-wall parts shift by cabPosXprop + cabWidth + f_x; for
                    ' example, 600 + 500 + 2000 moves a part 3100 along X.
                    If cabParameterList(i1).cabWall = 1 Then
                        Model1.Entities(i2).Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                        Model1.Entities(i2).Translate(New Vector3D(f_y, 0, 0))
                    ElseIf cabParameterList(i1).cabWall >= 2 Then
                        Model1.Entities(i2).Rotate(Math.PI / 2, New Point3D(cabDimensions.roomWidth, 0, 0), New Point3D(cabDimensions.roomWidth, 0, 1))
                        Model1.Entities(i2).Translate(New Vector3D(f_z, 0, 0))
                    Else
                        Model1.Entities(i2).Translate(New Vector3D(cabParameterList(i1).cabPosXprop + cabWidth + f_x, 0, 0))
                    End If
                    'SCHUBLADEN-Start--------

                    If doSchubladen Then
                        Try
                            Model1.Entities.Add(Model1.Entities(i2).Clone())
                            Model1.Entities.Last().Rotate(Math.PI, New Point3D(cabParameterList(i1).cabPosXprop + cabWidth / 2, 0, 0), New Point3D(cabParameterList(i1).cabPosXprop + cabWidth / 2, 0, 1))
                            Model1.Entities.Last().Translate(New Vector3D(0, 0, -cabHeight - 10000))
                        Catch ex As Exception

                        End Try
                    End If
                    'SCHUBLADEN-Ende--------
                    '----Front-Text
                    Dim part As partDetails = Nothing
                    ' part stays Nothing when no record is found, which skips the label.
                    If Model1.Entities.Count > i2 Then
                        part = findPartDetailsOfEntity(Model1.Entities(i2))
                    End If
                    If CheckBoxItem108.Checked Then
                        ' A label is added only for a part with a nonzero id whose id string
                        ' contains _front or _blind, and only when checkVersionOK(202234) passes
                        ' and isProVersion is set. The text is 50 high and turned 90° about X to
                        ' stand in the XZ front plane. It sits 50 right of and 50 above the part's
                        ' box minimum, in dark grey.
                        If Not part Is Nothing AndAlso part.partIDprop <> 0 AndAlso Not part.partIDStr Is Nothing AndAlso ((part.partIDStr.Contains("_front") Or part.partIDStr.Contains("_blind")) And checkVersionOK(202234) And isProVersion) Then
                            Dim h As Integer = 50
                            Dim dx As Integer = 50
                            Dim dy As Integer = 50
                            Dim textE As New devDept.Eyeshot.Entities.Text(New Point3D(0, 0, 0), part.partIDPartlistStr, h)
                            textE.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
                            textE.Translate(Model1.Entities(i2).BoxMin.X + dx, 0, Model1.Entities(i2).BoxMin.Z + dy)
                            Model1.Entities.Add(textE, 0, Color.FromArgb(55, 55, 55))
                        End If
                    End If
                Next

                ' Offsets advance only with labels off. Wall 1 moves f_y further negative by the
                ' cabinet width plus 1000, wall 2+ moves f_z up the same way, and the front wall
                ' adds a flat 1000. For example, a 600-wide wall-1 cabinet pushes the next one
                ' 1600 further.
                If Not CheckBoxItem108.Checked Then
                    If cabParameterList(i1).cabWall = 1 Then
                        f_y = f_y - cabParameterList(i1).cabParaWidthprop - 1000
                    ElseIf cabParameterList(i1).cabWall >= 2 Then
                        f_z = f_z + cabParameterList(i1).cabParaWidthprop + 1000
                    Else
                        f_x = f_x + 1000
                    End If
                End If
            Next
        End If

        ' In mode 2, also gated by checkVersionOK(202619), drawFrontFlat draws each visible entity
        ' flat, then the source entities are dropped and the rest is written.
        If INI.Lesen("DXF", "2DFlat", iniTelteDex) = "2" And checkVersionOK(202619) Then

            Dim iFound As Boolean
            iFound = False
            ' The dash line type is registered only once; the scan checks every type and does not
            ' stop at the first match.
            For I As Integer = 0 To Model1.LineTypes.Count - 1
                If Model1.LineTypes.Item(I).Name = nameDashDash Then
                    iFound = True
                End If
            Next
            If Not iFound = True Then
                ' Positive values are dashes and negative values are gaps, each 10 long.
                Model1.LineTypes.Add(nameDashDash, New Single() {10.0F, -10.0F, 10.0F, -10.0F})
            End If

            ' count is fixed before the loop, so entities appended by drawFrontFlat are not
            ' visited. It also covers the clones and labels added above, so those are removed
            ' together with the sources.
            Dim count = Model1.Entities.Count - 1
            For i = 0 To count
                If Model1.Entities(i).Visible Then

                    ' New Integer(7) {} is an 8-element array of zeros and New Integer(8) {} a
                    ' 9-element one.
                    drawFrontFlat(i, -10000, 0, New Integer(7) {}, New Integer(8) {})

                End If
            Next
            ' Drops the source solids, indices 0 to count, and keeps what was appended after them.
            Model1.Entities.RemoveRange(0, count + 1)
            ' After RemoveRange, index 0 is the first entity appended by drawFrontFlat.
            Model1.Entities.Regen()

            Dim _fileName As String = fileName
            If _fileName <> "" And _fileName.ToLower().EndsWith(".dxf") Then
                ' The writer outputs the remaining entities and layers in millimetres.
                ' CheckBoxItem57 selects R12, otherwise CheckBoxItem59 selects R2018, and
                ' otherwise R2007 is used.
                Dim dxfParams As WriteAutodeskParams = New WriteAutodeskParams(Model1.Entities, Model1.Layers, Nothing, Nothing, Nothing, Nothing, linearUnitsType.Millimeters, False, Nothing, False, 1, Nothing)

                If CheckBoxItem57.Checked = True Then
                    dxfParams.Version = WriteAutodesk.versionType.R12
                    Model1.DoWork(New WriteAutodesk(dxfParams, _fileName))
                Else
                    If CheckBoxItem59.Checked = True Then
                        dxfParams.Version = WriteAutodesk.versionType.R2018
                        Model1.DoWork(New WriteAutodesk(dxfParams, _fileName))
                    Else
                        dxfParams.Version = WriteAutodesk.versionType.R2007
                        Model1.DoWork(New WriteAutodesk(dxfParams, _fileName))
                    End If
                End If
            End If

        ElseIf INI.Lesen("DXF", "2DFlat", iniTelteDex) = "1" Then
            ' In mode 1, each qualifying visible entity gets an outline curve built from its
            ' cabinet part's stored polygons, on a layer per part type group.
            Dim partNameList() As String
            Dim count = Model1.Entities.Count - 1
            For i = 0 To count
                If Model1.Entities(i).Visible Then
                    Dim part As partDetails = Nothing
                    ' An entity is skipped when it has no part record, an empty name, the __EDGE__
                    ' texture, or a partlist id with fewer than two fields separated by _.
                    Dim doCreate As Boolean = True
                    If Model1.Entities.Count > i Then
                        part = findPartDetailsOfEntity(Model1.Entities(i))
                        If part Is Nothing Then
                            doCreate = False
                        Else
                            If part.partNameprop = "" Then
                                doCreate = False
                            ElseIf part.partTextureName = "__EDGE__" Then
                                doCreate = False
                            Else
                                Dim partName = part.partNameprop
                                partNameList = Split(part.partIDPartlistStr, "_")
                                If partNameList.Length < 2 Then
                                    doCreate = False
                                End If
                            End If
                        End If
                    End If
                    If doCreate Then
                        ' The first two fields are 1-based cabinet and part numbers, so "3_12"
                        ' gives cabinet index 2 and part index 11. Val returns 0 for non-numeric
                        ' text, which becomes -1 here.
                        Dim c = Val(partNameList(0)) - 1
                        Dim p = Val(partNameList(1)) - 1
                        Dim listOfCurves As List(Of ICurve) = New List(Of ICurve)()
                        listOfCurves.Clear()
                        Dim compositeCurve As CompositeCurve
                        ' Polygon x and z become drawing X and Y at Z 0. XY parts run bottom0,
                        ' bottom1, top1, top0 and YZ parts run bottom0, top0, top1, bottom1; both
                        ' return to bottom0 as four lines.
                        If cabParameterList(c).cabPartList(p).partOrientation = "XY" Then
                            Dim values1 = cabParameterList(c).cabPartList(p).partPolygonBottom(0).x
                            Dim values1b = cabParameterList(c).cabPartList(p).partPolygonBottom(1).x
                            Dim values2 = cabParameterList(c).cabPartList(p).partPolygonTop(1).x
                            Dim values2b = cabParameterList(c).cabPartList(p).partPolygonTop(0).x
                            Dim valuesZ1 = cabParameterList(c).cabPartList(p).partPolygonBottom(0).z
                            Dim valuesZ1b = cabParameterList(c).cabPartList(p).partPolygonBottom(1).z
                            Dim valuesZ2 = cabParameterList(c).cabPartList(p).partPolygonTop(1).z
                            Dim valuesZ2b = cabParameterList(c).cabPartList(p).partPolygonTop(0).z
                            listOfCurves.Add(New Line(values1, valuesZ1, 0.0, values1b, valuesZ1b, 0.0))
                            listOfCurves.Add(New Line(values1b, valuesZ1b, 0.0, values2, valuesZ2, 0.0))
                            listOfCurves.Add(New Line(values2, valuesZ2, 0.0, values2b, valuesZ2b, 0.0))
                            listOfCurves.Add(New Line(values2b, valuesZ2b, 0.0, values1, valuesZ1, 0.0))
                        ElseIf cabParameterList(c).cabPartList(p).partOrientation = "XZ" Then
                            ' XZ parts follow the bottom polygon point by point, giving n-1 lines
                            ' for n points. The outline closes only if the polygon's last point
                            ' equals its first.
                            Dim values1((cabParameterList(c).cabPartList(p).partPolygonBottom.Count) - 1) As Double
                            Dim values1b((cabParameterList(c).cabPartList(p).partPolygonBottom.Count) - 1) As Double
                            For i2 = 0 To cabParameterList(c).cabPartList(p).partPolygonBottom.Count - 2
                                values1(i2) = cabParameterList(c).cabPartList(p).partPolygonBottom(i2).x
                                values1b(i2) = cabParameterList(c).cabPartList(p).partPolygonBottom(i2).z
                                listOfCurves.Add(New Line(values1(i2), values1b(i2), 0.0, cabParameterList(c).cabPartList(p).partPolygonBottom(i2 + 1).x, cabParameterList(c).cabPartList(p).partPolygonBottom(i2 + 1).z, 0.0))
                            Next
                        ElseIf cabParameterList(c).cabPartList(p).partOrientation = "YZ" Then
                            Dim values1 = cabParameterList(c).cabPartList(p).partPolygonBottom(0).x
                            Dim values1b = cabParameterList(c).cabPartList(p).partPolygonTop(0).x
                            Dim values2 = cabParameterList(c).cabPartList(p).partPolygonTop(1).x
                            Dim values2b = cabParameterList(c).cabPartList(p).partPolygonBottom(1).x
                            Dim valuesZ1 = cabParameterList(c).cabPartList(p).partPolygonBottom(0).z
                            Dim valuesZ1b = cabParameterList(c).cabPartList(p).partPolygonTop(0).z
                            Dim valuesZ2 = cabParameterList(c).cabPartList(p).partPolygonTop(1).z
                            Dim valuesZ2b = cabParameterList(c).cabPartList(p).partPolygonBottom(1).z
                            listOfCurves.Add(New Line(values1, valuesZ1, 0.0, values1b, valuesZ1b, 0.0))
                            listOfCurves.Add(New Line(values1b, valuesZ1b, 0.0, values2, valuesZ2, 0.0))
                            listOfCurves.Add(New Line(values2, valuesZ2, 0.0, values2b, valuesZ2b, 0.0))
                            listOfCurves.Add(New Line(values2b, valuesZ2b, 0.0, values1, valuesZ1, 0.0))
                        Else
                            'noBOX:
                            listOfCurves.Add(New Line(Model1.Entities(i).BoxMin.X, Model1.Entities(i).BoxMin.Z, 0.0, Model1.Entities(i).BoxMax.X, Model1.Entities(i).BoxMin.Z, 0.0))
                            listOfCurves.Add(New Line(Model1.Entities(i).BoxMax.X, Model1.Entities(i).BoxMin.Z, 0.0, Model1.Entities(i).BoxMax.X, Model1.Entities(i).BoxMax.Z, 0.0))
                            listOfCurves.Add(New Line(Model1.Entities(i).BoxMax.X, Model1.Entities(i).BoxMax.Z, 0.0, Model1.Entities(i).BoxMin.X, Model1.Entities(i).BoxMax.Z, 0.0))
                            listOfCurves.Add(New Line(Model1.Entities(i).BoxMin.X, Model1.Entities(i).BoxMax.Z, 0.0, Model1.Entities(i).BoxMin.X, Model1.Entities(i).BoxMin.Z, 0.0))
                        End If

                        compositeCurve = New CompositeCurve(listOfCurves)
                        Dim reg As New devDept.Eyeshot.Entities.Region(compositeCurve)

                        ' Colour follows the part type group: 2 is blue, 1 red, 0 grey and any
                        ' other value green. The layer is named after the group id with special
                        ' characters removed and is created with that colour on first use.
                        Dim col As Color = Color.Green
                        Dim partTyp = cabParameterList(c).cabPartList(p).partType
                        Dim partTypeGroupID = cabParameterList(c).partType(partTyp).partTypeGroupID
                        If partTypeGroupID = 2 Then
                            col = Color.Blue
                        ElseIf partTypeGroupID = 1 Then
                            col = Color.Red
                        ElseIf partTypeGroupID = 0 Then
                            col = Color.Gray
                        End If
                        Dim part1 As String = removeSpecialCharacters(partTypeGroupID)
                        If Not Model1.Layers.Contains(part1) Then
                            Model1.Layers.Add(part1, col)
                        End If
                        Model1.Entities.Add(compositeCurve, part1, col)
                    End If

                    ' Hides the source entity. It is removed anyway with the source entities,
                    ' indices 0 to count, below.
                    Model1.Entities(i).Visible = False
                End If

            Next
            ' Removes every source entity up to count, so only the curves appended in this loop
            ' remain for the writer.
            Model1.Entities.RemoveRange(0, count + 1)
            Model1.Entities.Regen()

            Dim _fileName As String = fileName
            If _fileName <> "" And _fileName.ToLower().EndsWith(".dxf") Then
                ' The writer and the version choice are the same as in mode 2.
                Dim dxfParams As WriteAutodeskParams = New WriteAutodeskParams(Model1.Entities, Model1.Layers, Nothing, Nothing, Nothing, Nothing, linearUnitsType.Millimeters, False, Nothing, False, 1, Nothing)

                If CheckBoxItem57.Checked = True Then
                    dxfParams.Version = WriteAutodesk.versionType.R12
                    Model1.DoWork(New WriteAutodesk(dxfParams, _fileName))
                Else
                    If CheckBoxItem59.Checked = True Then
                        dxfParams.Version = WriteAutodesk.versionType.R2018
                        Model1.DoWork(New WriteAutodesk(dxfParams, _fileName))
                    Else
                        dxfParams.Version = WriteAutodesk.versionType.R2007
                        Model1.DoWork(New WriteAutodesk(dxfParams, _fileName))
                    End If
                End If
            End If
        Else
            'HIDDENLINES
            Model1.Entities.Regen()
            ' The default path fits a top view to the whole model, then writes a hidden-line
            ' projection straight to the file.
            Model1.SetView(viewType.Top)
            Model1.ZoomFit()
            Model1.Refresh()

            Dim hiddenLinesView As HiddenLinesViewSettings = New HiddenLinesViewSettings(Model1)
            ' Hidden segments are kept but drawn with white pens, and visible ones in black, all
            ' at penThicknessDXF.
            hiddenLinesView.KeepHiddenSegments = True
            hiddenLinesView.KeepEntityColor = False
            hiddenLinesView.KeepEntityLineWeight = False
            hiddenLinesView.FillTexts = False

            hiddenLinesView.PenSilhouette = New Pen(Color.Black, penThicknessDXF)
            hiddenLinesView.PenEdge = New Pen(Color.Black, penThicknessDXF)
            hiddenLinesView.PenWire = New Pen(Color.Black, penThicknessDXF)
            hiddenLinesView.PenHiddenSilhouette = New Pen(Color.White, penThicknessDXF)
            hiddenLinesView.PenHiddenEdge = New Pen(Color.White, penThicknessDXF)
            hiddenLinesView.PenHiddenWire = New Pen(Color.White, penThicknessDXF)

            ' The bound is read once, so labels appended here are not checked again. They are
            ' built the same way as in the layout loop.
            For i2 = 0 To Model1.Entities.Count - 1
                Dim part As partDetails = Nothing
                If Model1.Entities.Count > i2 Then
                    part = findPartDetailsOfEntity(Model1.Entities(i2))
                End If
                If CheckBoxItem108.Checked Then
                    If Not part Is Nothing AndAlso part.partIDprop <> 0 AndAlso Not part.partIDStr Is Nothing AndAlso ((part.partIDStr.Contains("_front") Or part.partIDStr.Contains("_blind")) And checkVersionOK(202234) And isProVersion) Then
                        Dim h As Integer = 50
                        Dim dx As Integer = 50
                        Dim dy As Integer = 50
                        Dim textE As New devDept.Eyeshot.Entities.Text(New Point3D(0, 0, 0), part.partIDPartlistStr, h)
                        textE.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
                        textE.Translate(Model1.Entities(i2).BoxMin.X + dx, 0, Model1.Entities(i2).BoxMin.Z + dy)
                        Model1.Entities.Add(textE, 0, Color.FromArgb(55, 55, 55))
                    End If
                End If
            Next

            ' The projection is written as R2010 at scale 1.0 in millimetres; dxfChangeHeader then
            ' edits the written file.
            Dim hiddenLinesViewOnFile As HiddenLinesView = New HiddenLinesViewOnFileAutodesk(hiddenLinesView, fileName, WriteAutodesk.versionType.R2010, 1.0, linearUnitsType.Millimeters, lineWeightUnitsType.Millimeters, True)
            Model1.DoWork(hiddenLinesViewOnFile)
            dxfChangeHeader(fileName)

        End If
        ' A white background is set only for the snapshot, rendered at four times the viewport
        ' size; the grey gradient is restored afterwards.
        Model1.ActiveViewport.Background.TopColor = Color.White
        Model1.ActiveViewport.Background.BottomColor = Color.White
        Dim bitmap = Model1.RenderToBitmap(New System.Drawing.Size(Model1.Width * 4, Model1.Height * 4))
        ' The image path swaps .dxf for .jpg, so front.dxf becomes front.jpg in the same folder.
        bitmap.Save(Replace(fileName, ".dxf", ".jpg").Replace("\"c, IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)
        Model1.ActiveViewport.Background.TopColor = Color.LightGray
        Model1.ActiveViewport.Background.BottomColor = Color.DarkGray
        start2DDXF(fileName)
        ' Undoes export mode: orthographic camera, view aids on, exportOBJ off, white menu colour
        ' and the saved active cabinet.
        Model1.ActiveViewport.Camera.ProjectionMode = projectionType.Orthographic
        visibleTCCube = True
        visibleTCCubeArea = True
        visibleArrow = True
        visibleDim = True
        visibleDimRoom = True
        exportOBJ = False

        RadialMenuViewIntelliTouch.CircularBackColor = Color.White

        cabParameterActive = cpa

        ' Rebuilds the scene, because the export moved, cloned, hid or removed entities.
        drawCabinetLocal(0)

        ' Stores the export count and the current check string on cabinet 0, using the same DXF
        ' prefix as the comparison at the start.
        cabParameterList(0).cabPointsDXF = getNoOfExports()
        cabParameterList(0).cabPointsCheckChangeDXF = "DXF" & createCheckStr()


    End Sub

End Class
