' Exports the cabinet layout as a 2D hidden-line DXF drawing and a JPG snapshot when a menu button
' is clicked. After the no2D and goOnly checks, it redraws the scene with export flags set. It
' then places each cabinet's parts side by side along X and appends turned, shifted and sectioned
' clones of them to Model1, keeping running extents that set where the next cabinet goes. The
' scene is viewed from the top in orthographic mode and passed to Eyeshot's hidden-lines
' processor, which writes ansichten.dxf in the startup folder. That file then goes to
' dxfChangeHeader and start2DDXF, and a large bitmap is saved beside it. Finally the view
' settings, flags and active cabinet are restored, drawCabinetLocal runs again and the export
' counters are stored on cabinet 0.
Imports solriBex.globalVars
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Data
Imports System.Windows.Forms
Imports System.IO
Imports System.IO.Path
Imports System.Drawing
Imports devDept.Serialization
Imports devDept.Eyeshot.Translators
Imports solriBex.ArrayII

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private Sub ButtonItem149_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItem149.Click
        MetroAppButton1.ClosePopup()

        ' When no2D is set, the click only shows changeVarsUI's message and returns before any
        ' flag or entity has been touched.
        If no2D = True Then
            changeVarsUI.ShowMessageErwerben()
            Exit Sub
        End If

        ' change stays 0, so the first test of the If below never passes by itself and the export
        ' rests on goOnly and handleGoOnly. tmp holds the active cabinet index so it can be put
        ' back before the final redraw.
        Dim change As Integer = 0
        Dim tmp As Integer = cabParameterActive

        If cabParameterList(0).cabPointsCheckChangeOPT = "DXF" & createCheckStr() Then
        End If

        ' handleGoOnly is only called when change is 0 and goOnly is set. It gets partCountExport
        ' times factorOPTExport, while the label uses factorDXFExport; with 12 parts and a factor
        ' of 3, the label reads "2D-DXF : Parts : 12;BrararioPOINTS : 36".
        If change <> 0 OrElse goOnly = False OrElse changeVarsUI.handleGoOnly(partCountExport * factorOPTExport, "2D-DXF : Parts : " & partCountExport & ";BrararioPOINTS : " & partCountExport * factorDXFExport) Then

            ' These flags and exportOBJ are set before drawCabinetLocal is called. They are reset
            ' before it is called again at the end, so the export scene and the restored scene are
            ' each drawn with their own settings.
            visibleTCCube = False
            visibleTCCubeArea = False
            visibleArrow = False
            ' Only the two dimension checkboxes decide whether cabinet and room dimensions stay
            ' visible in the export; the cube, cube area and arrow markers are always switched
            ' off.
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
            exportOBJ = True
            RadialMenuViewIntelliTouch.CircularBackColor = System.Drawing.Color.Red

            drawCabinetLocal(&H0)

            'HIDDEN LINE
            Dim newProjection As String = System.Windows.Forms.Application.StartupPath & "\ansichten.dxf"


            ' Any earlier export is removed first. Kill raises an error on a missing file, which
            ' the Exists test rules out.
            If System.IO.File.Exists(newProjection) = True Then
                Kill(newProjection)
            End If

            '=====ohne perpektive

            Model1.ActiveViewport.Camera.ProjectionMode = projectionType.Orthographic


            ' Dimension entities are hidden by their stored index. Each is skipped when the index
            ' is zero or less, as it is when unset. The first two are wrapped in Try; the others
            ' are only touched when the index is below Entities.Count.
            If globalVars.dimSLAngle > &H0 Then
                Try
                    Model1.Entities.Item(CInt(globalVars.dimSLAngle)).Visible = False
                Catch ex As Exception

                End Try
            End If
            If globalVars.dimSRAngle > &H0 Then
                Try
                    Model1.Entities.Item(CInt(globalVars.dimSRAngle)).Visible = False
                Catch ex As Exception

                End Try
            End If
            If globalVars.dimSRLength > &H0 And Model1.Entities.Count > globalVars.dimSRLength Then
                Model1.Entities.Item(CInt(globalVars.dimSRLength)).Visible = False
            End If
            If globalVars.dimSRStartZ > &H0 And Model1.Entities.Count > globalVars.dimSRStartZ Then
                Model1.Entities.Item(CInt(globalVars.dimSRStartZ)).Visible = False
            End If
            If globalVars.dimSLLength > &H0 And Model1.Entities.Count > globalVars.dimSLLength Then
                Model1.Entities.Item(CInt(globalVars.dimSLLength)).Visible = False
            End If
            If globalVars.dimSLStartZ > &H0 And Model1.Entities.Count > globalVars.dimSLStartZ Then
                Model1.Entities.Item(CInt(globalVars.dimSLStartZ)).Visible = False
            End If
            ' Running extents of the shown parts, seeded with -9999 and 9999 so the first visible
            ' part sets them. They are never reset per cabinet, so oldMaxX and oldMaxZ only grow
            ' as cabinets are laid out. oldX is the X offset where the current cabinet starts.
            Dim oldX As Double = 0
            Dim oldMaxX As Double = -9999
            Dim oldMaxY As Double = -9999
            Dim oldMaxZ As Double = -9999
            Dim lastX As Double = -9999
            Dim oldMinX As Double = 9999
            Dim oldMinY As Double = 9999
            Dim oldMinZ As Double = 9999
            Dim lastY As Double = 0
            Dim lastZ As Double = 0
            Dim lastWallY As Double = 0
            ' Each cabinet's parts are the entity range cabFirstPartID to cabLastPartID. Every
            ' clone is appended to the end of Model1.Entities, so these indices keep pointing at
            ' the original parts while the loops run.
            For tmpcCab = 0 To maxCab
                ' The cabinet depth dimension is hidden only when its index lies inside the entity
                ' list.
                If Model1.Entities.Count > (cabParameterList(tmpcCab).dimCabdepth) Then
                    Model1.Entities.Item(cabParameterList(tmpcCab).dimCabdepth).Visible = False
                End If

                ' tmpDoCopy is set as soon as any area has idSubAreaprop of 10 or more. It adds a
                ' turned copy of every part of this cabinet in the loop below.
                Dim tmpDoCopy As Boolean = False

                For Each tmpArea As cabArea In cabParameterList(tmpcCab).cabAreaList
                    If tmpArea.idSubAreaprop >= 10 Then
                        tmpDoCopy = True
                        Exit For
                    End If
                Next
                For tmpPart = (cabParameterList(tmpcCab).cabFirstPartID) To (cabParameterList(tmpcCab).cabLastPartID)
                    ' A cabinet made of a single entity is forced visible, here and in each later
                    ' loop, so it and its copies appear in the export.
                    If cabParameterList(tmpcCab).cabFirstPartID = cabParameterList(tmpcCab).cabLastPartID Then
                        Model1.Entities.Item(tmpPart).Visible = True
                    End If

                    ' Wall 1 parts turn -90° about the Z axis through the origin and move 1000
                    ' left. Parts on wall 2 or higher turn +90° about the vertical line at X =
                    ' roomWidth and move 1000 right. Other parts keep their orientation. This runs
                    ' before any clone is made, so every copy below starts from the turned part.
                    If cabParameterList(tmpcCab).cabWall = 1 Then
                        Model1.Entities.Item(tmpPart).Rotate(-Math.PI / 2, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                        Model1.Entities.Item(tmpPart).Translate(New Vector3D(-1000, 0, 0))
                    ElseIf cabParameterList(tmpcCab).cabWall >= 2 Then
                        Model1.Entities.Item(tmpPart).Rotate(Math.PI / 2, New Point3D(cabDimensions.roomWidth, 0, 0), New Point3D(cabDimensions.roomWidth, 0, 1))
                        Model1.Entities.Item(tmpPart).Translate(New Vector3D(1000, 0, 0))
                    End If
                    Dim cabPartdetailsData As partDetails = Nothing
                    ' Part details are looked up only for an index inside the list. Otherwise they
                    ' stay Nothing and no label is added.
                    If Model1.Entities.Count > tmpPart Then
                        cabPartdetailsData = findPartDetailsOfEntity(Model1.Entities.Item(tmpPart))
                    End If

                    ' Labels are added only for parts whose partIDStr contains _front or _blind,
                    ' with checkbox 108 ticked, isProVersion set and checkVersionOK(202234)
                    ' returning True.
                    If CheckBoxItem108.Checked = True AndAlso cabPartdetailsData IsNot Nothing AndAlso cabPartdetailsData.partIDprop <> &H0 AndAlso cabPartdetailsData.partIDStr IsNot Nothing AndAlso (cabPartdetailsData.partIDStr.Contains("_front") = True Or cabPartdetailsData.partIDStr.Contains("_blind") = True) And cabMath.checkVersionOK(202234) = True And isProVersion = True Then
                        Dim tmpFontSize As Integer = 50
                        Dim tmpFontSizeY As Integer = 50
                        Dim tmpFontSizeZ As Integer = 50
                        Dim text_partID As New Entities.Text(New Point3D(0, 0, 0), cabPartdetailsData.partIDPartlistStr, tmpFontSize)
                        ' The text is created flat at the origin with height 50, then turned 90°
                        ' about X so it stands upright in the XZ plane.
                        text_partID.Rotate(Math.PI / 2, New Vector3D(1, 0, 0))
                        ' The part has not yet been shifted, so its shift below (oldX and down by
                        ' its Z position, for a shown cabinet only) is added here. This places the
                        ' text 50 right of the part's left edge and 50 above its bottom after the
                        ' shift.
                        text_partID.Translate(Model1.Entities.Item(tmpPart).BoxMin.X + tmpFontSizeY + If(cabParameterList(tmpcCab).cabShow, oldX, 0), 0, Model1.Entities.Item(tmpPart).BoxMin.Z + tmpFontSizeZ - If(cabParameterList(tmpcCab).cabShow, cabParameterList(tmpcCab).cabPosZprop, 0))
                        Model1.Entities.Add(text_partID, 0, System.Drawing.Color.FromArgb(55, 55, 55))
                    End If
                    ' The copy is turned 180° about the vertical line through cabPosXprop +
                    ' cabWidth / 2. It is then moved by oldX and down by cabHeight + cabDepth +
                    ' 4000. It is cloned before the cabShow shift below, so the X offset is added
                    ' here directly.
                    If tmpDoCopy = True Then
                        Try
                            Model1.Entities.Add(Model1.Entities.Item(tmpPart).Clone)
                            Model1.Entities.Last.Rotate(Math.PI, New Point3D((cabParameterList(tmpcCab).cabPosXprop + cabWidth / 2), 0, 0), New Point3D((cabParameterList(tmpcCab).cabPosXprop + cabWidth / 2), 0, 1))
                            Model1.Entities.Last.Translate(New Vector3D(oldX, 0, -cabHeight - cabDepth - 4000))
                        Catch ex As Exception

                        End Try
                    End If

                    ' Only shown cabinets are moved: right by oldX and down by their cabPosZprop.
                    ' Their visible parts then widen the running extents. Hidden parts, and
                    ' cabinets with cabShow False, leave the extents unchanged.
                    If cabParameterList(tmpcCab).cabShow = True Then
                        Model1.Entities.Item(tmpPart).Translate(New Vector3D(oldX, 0, -cabParameterList(tmpcCab).cabPosZprop))
                        If oldMaxX < Model1.Entities.Item(tmpPart).BoxMax.X And Model1.Entities.Item(tmpPart).Visible = True Then
                            oldMaxX = Model1.Entities.Item(tmpPart).BoxMax.X
                        End If
                        If oldMaxY < Model1.Entities.Item(tmpPart).BoxMax.Y And Model1.Entities.Item(tmpPart).Visible = True Then
                            oldMaxY = Model1.Entities.Item(tmpPart).BoxMax.Y
                        End If
                        If oldMaxZ < Model1.Entities.Item(tmpPart).BoxMax.Z And Model1.Entities.Item(tmpPart).Visible = True Then
                            oldMaxZ = Model1.Entities.Item(tmpPart).BoxMax.Z
                        End If

                        If oldMinX > Model1.Entities.Item(tmpPart).BoxMin.X And Model1.Entities.Item(tmpPart).Visible = True Then
                            oldMinX = Model1.Entities.Item(tmpPart).BoxMin.X
                        End If
                        If oldMinY > Model1.Entities.Item(tmpPart).BoxMin.Y And Model1.Entities.Item(tmpPart).Visible = True Then
                            oldMinY = Model1.Entities.Item(tmpPart).BoxMin.Y
                        End If
                        If oldMinZ > Model1.Entities.Item(tmpPart).BoxMin.Z And Model1.Entities.Item(tmpPart).Visible = True Then
                            oldMinZ = Model1.Entities.Item(tmpPart).BoxMin.Z
                        End If

                    End If
                Next
                ' lastX sets where the side copies of the fourth loop go. Example: if the first
                ' cabinet is not shown, oldX is 0 and oldMaxX is still -9999, so lastX = 8000. If
                ' a shown first cabinet reaches X 600, lastX = 600 and its copies shift by 2600.
                lastX = oldMaxX
                If oldX > lastX Then
                    lastX = oldX + 8000
                End If
                ' First copy set: each part turns +90° about the X-direction line at Y =
                ' cabPosYprop, Z = 0. This maps height onto -Y and the Y offset onto Z, and the
                ' copy then moves 1000 down. Example: a point 700 high ends at Y = cabPosYprop -
                ' 700.
                For tmpPart = (cabParameterList(tmpcCab).cabFirstPartID) To (cabParameterList(tmpcCab).cabLastPartID)
                    If cabParameterList(tmpcCab).cabFirstPartID = cabParameterList(tmpcCab).cabLastPartID Then
                        Model1.Entities.Item(tmpPart).Visible = True
                    End If
                    Try
                        Model1.Entities.Add(Model1.Entities.Item(tmpPart).Clone)
                        Model1.Entities.Last.Rotate(Math.PI / 2, New Point3D(0, (cabParameterList(tmpcCab).cabPosYprop), 0), New Point3D(1, (cabParameterList(tmpcCab).cabPosYprop), 0))
                        Model1.Entities.Last.Translate(New Vector3D(0, 0, -1000))
                    Catch ex As Exception

                    End Try
                    ' The three cabinet dimension copies in this set are hidden.
                    If tmpPart = cabParameterList(tmpcCab).dimCabdepth Then
                        Model1.Entities.Last.Visible = False
                    ElseIf tmpPart = cabParameterList(tmpcCab).dimCabHeight Then
                        Model1.Entities.Last.Visible = False
                    ElseIf tmpPart = cabParameterList(tmpcCab).dimCabWidth Then
                        Model1.Entities.Last.Visible = False
                    End If
                    If cabParameterList(tmpcCab).cabFirstPartID = cabParameterList(tmpcCab).cabLastPartID Then
                        Model1.Entities.Last.Visible = True
                    End If
                Next
                ' Second copy set: only parts crossing the plane Y = cabPosYprop -
                ' cabParaDepthprop / 2 are copied, and the copies are raised by oldMaxZ + 1000.
                ' The comparisons are strict. Example: cabPosYprop 600 and depth 560 give the
                ' plane Y = 320. A part from 300 to 340 is copied; one from 320 to 600 is not.
                For tmpPart = (cabParameterList(tmpcCab).cabFirstPartID) To (cabParameterList(tmpcCab).cabLastPartID)
                    If cabParameterList(tmpcCab).cabFirstPartID = cabParameterList(tmpcCab).cabLastPartID Then
                        Model1.Entities.Item(tmpPart).Visible = True
                    End If
                    If (Model1.Entities.Item(tmpPart).BoxMin.Y) < ((cabParameterList(tmpcCab).cabPosYprop) - cabParameterList(tmpcCab).cabParaDepthprop / 2) And (Model1.Entities.Item(tmpPart).BoxMax.Y) > ((cabParameterList(tmpcCab).cabPosYprop) - cabParameterList(tmpcCab).cabParaDepthprop / 2) Then
                        Try
                            Model1.Entities.Add(Model1.Entities.Item(tmpPart).Clone)
                            Model1.Entities.Last.Translate(New Vector3D(0, 0, 0 + oldMaxZ + 1000))
                        Catch ex As Exception

                        End Try
                    End If
                Next
                ' Third copy set: each part turns -90° about the vertical line at X = 0, Y =
                ' cabPosYprop, so its offset from cabPosYprop becomes X. It then moves right by
                ' lastX + 2000. Each visible copy can widen oldMaxX and so pushes the next cabinet
                ' further right.
                For tmpPart = (cabParameterList(tmpcCab).cabFirstPartID) To (cabParameterList(tmpcCab).cabLastPartID)
                    If cabParameterList(tmpcCab).cabFirstPartID = cabParameterList(tmpcCab).cabLastPartID Then
                        Model1.Entities.Item(tmpPart).Visible = True
                    End If
                    Try
                        Model1.Entities.Add(Model1.Entities.Item(tmpPart).Clone)
                        Model1.Entities.Last.Rotate(-Math.PI / 2, New Point3D(0, (cabParameterList(tmpcCab).cabPosYprop), 0), New Point3D(0, (cabParameterList(tmpcCab).cabPosYprop), 1))
                        Model1.Entities.Last.Translate(New Vector3D(lastX + 2000, 0, 0))
                        If oldMaxX < Model1.Entities.Last.BoxMax.X And Model1.Entities.Last.Visible = True Then
                            oldMaxX = Model1.Entities.Last.BoxMax.X
                        End If
                    Catch ex As Exception

                    End Try
                    ' In this set the depth dimension copy is shown, while the height and width
                    ' copies stay hidden.
                    If tmpPart = cabParameterList(tmpcCab).dimCabdepth Then
                        Model1.Entities.Last.Visible = True
                    ElseIf tmpPart = cabParameterList(tmpcCab).dimCabHeight Then
                        Model1.Entities.Last.Visible = False
                    ElseIf tmpPart = cabParameterList(tmpcCab).dimCabWidth Then
                        Model1.Entities.Last.Visible = False
                    End If
                    If cabParameterList(tmpcCab).cabFirstPartID = cabParameterList(tmpcCab).cabLastPartID Then
                        Model1.Entities.Last.Visible = True
                    End If
                Next

                ' Per-wall offsets: wall 1 lowers lastZ by depth + 1000, wall 2 and up raise
                ' lastWallY by depth + 1000, and any other cabinet adds 1000 to lastY.
                If cabParameterList(tmpcCab).cabWall = 1 Then
                    lastZ = lastZ - cabParameterList(tmpcCab).cabParaDepthprop - 1000
                ElseIf cabParameterList(tmpcCab).cabWall >= 2 Then
                    lastWallY = lastWallY + cabParameterList(tmpcCab).cabParaDepthprop + 1000
                Else
                    lastY = lastY + 1000
                End If

                ' The next cabinet starts 1000 right of the furthest visible X so far, side copies
                ' included. Example: oldMaxX 3900 gives oldX 4900.
                oldX = oldMaxX + 1000
            Next
            ' Regen refreshes the entities after all these transforms. The top view and zoom fit
            ' fix what the hidden-lines job sees from the camera.
            Model1.Entities.Regen()
            Model1.SetView(viewType.Top)
            Model1.ZoomFit()

            Model1.Refresh()

            Dim hiddenLinesSettings As New devDept.Eyeshot.HiddenLinesViewSettings(CType(Model1, devDept.Eyeshot.Environment))  'Creates Hidden lines view with default parameters 

            hiddenLinesSettings.KeepHiddenSegments = True   'Keep hidden wires drawn as seen from camera
            hiddenLinesSettings.KeepEntityColor = False        'Removes original entities colors 
            hiddenLinesSettings.KeepEntityLineWeight = False   'Removes original entities line weights
            hiddenLinesSettings.FillTexts = False              'Do not convert text into 3D wires 
            hiddenLinesSettings.PenSilhouette = New Drawing.Pen(Color.Black, penThicknessDXF)  'Draws silhouette segments in black 
            hiddenLinesSettings.PenEdge = New Drawing.Pen(Color.Black, penThicknessDXF)        'Draws visible edge segments in black 
            hiddenLinesSettings.PenWire = New Drawing.Pen(Color.Black, penThicknessDXF)        'Draw visible wires segments in black 
            ' The hidden segments are still kept, but they are drawn in white rather than black.
            hiddenLinesSettings.PenHiddenSilhouette = New Drawing.Pen(Color.White, penThicknessDXF) 'Draws hidden silhouette segments in white 
            hiddenLinesSettings.PenHiddenEdge = New Drawing.Pen(Color.White, penThicknessDXF)       'Draws hidden edge segments in white 
            hiddenLinesSettings.PenHiddenWire = New Drawing.Pen(Color.White, penThicknessDXF)

            ' The target is newProjection, written as DXF14 with millimetre units and line weights
            ' in centimetres; all pens use penThicknessDXF.
            Dim hiddenLinesOnFile As devDept.Eyeshot.HiddenLinesView = New devDept.Eyeshot.HiddenLinesViewOnFileAutodesk(hiddenLinesSettings, newProjection, devDept.Eyeshot.Translators.WriteAutodesk.versionType.DXF14, 1, devDept.Geometry.linearUnitsType.Millimeters, devDept.Geometry.lineWeightUnitsType.Centimeters, True)

            ' DoWork runs the hidden-lines job to completion before returning, so the file exists
            ' when dxfChangeHeader and start2DDXF receive its path.
            Model1.DoWork(hiddenLinesOnFile)

            dxfChangeHeader(newProjection)


            ' A white background is set for start2DDXF and the bitmap render. The gray gradient is
            ' put back right after.
            Model1.ActiveViewport.Background.TopColor = Color.White
            Model1.ActiveViewport.Background.BottomColor = Color.White

            start2DDXF(newProjection)

            Dim img As System.Drawing.Bitmap

            ' The bitmap is four times the viewport in each direction, so 800 × 600 gives 3200 ×
            ' 2400. It is saved next to the DXF under the same name with .jpg, with backslashes
            ' turned into the platform separator.
            img = Model1.RenderToBitmap(New Size(Model1.Width * 4, Model1.Height * 4))
            img.Save(Replace(newProjection, ".dxf", ".jpg").Replace("\"c, Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)

            Model1.ActiveViewport.Background.TopColor = Color.LightGray
            Model1.ActiveViewport.Background.BottomColor = Color.DarkGray
            Model1.ActiveViewport.Camera.ProjectionMode = projectionType.Perspective

            ' The normal display flags and perspective mode are restored before the second
            ' drawCabinetLocal call, which runs with the saved active cabinet.
            visibleTCCube = True
            visibleTCCubeArea = True
            visibleArrow = True
            visibleDim = True
            visibleDimRoom = True
            exportOBJ = False
            RadialMenuViewIntelliTouch.CircularBackColor = System.Drawing.Color.White

            cabParameterActive = tmp
            drawCabinetLocal(&H0)
            ' Cabinet 0 keeps the export count from protectAPP and a check string built the same
            ' way as the one compared near the top.
            cabParameterList(0).cabPointsDXF = protectAPP.getNoOfExports()
            cabParameterList(0).cabPointsCheckChangeDXF = "DXF" & createCheckStr()
        End If
    End Sub

End Class
