Imports System
Imports System.Data
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Bar
Imports DevComponents.DotNetBar.Metro
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Geometry
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Security.AccessControl
Imports RestSharp
Imports System.Net.Http
Imports devDept.Eyeshot.Translators
Imports System.Drawing
Imports devDept.Serialization

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Rebuilds the whole 3D scene from cabParameterList. It clears the model, the entity-ID lists
    ''' and the part lists, then walks cabinets 0 to maxCab: for each one it resets per-cabinet
    ''' state, calls cabDrawing.calcCabinetCall and a dimension drawer, and records the range of
    ''' entity indices the cabinet produced. That range is then used to hide the cabinet or to shift
    ''' and rotate it for the DXF export layout. Afterwards it draws the room, optionally explodes
    ''' and labels the entities, restores the active cabinet, takes timed undo and backup snapshots,
    ''' and calls UpdateUI, redrawing once more if the UI changed meanwhile.
    ''' </summary>
    Sub drawCabinetLocal(Optional ByVal writeTime As Integer = 0)

        ' The three-way split only chooses the marker written to the time log; writeTime = 1 is
        ' what the repeat call at the end of this method passes.
        If updateUIActive = 1 Then
            changeVarsUI.addToTimeStr("updateUIActive")
        ElseIf writeTime = 1 Then
            changeVarsUI.addToTimeStr("lastdraw")
        Else
            changeVarsUI.addToTimeStr("")
        End If
        Model1.WaitCursorMode = waitCursorType.Standard
        ' timerstart0 is the reference point for every later time-log stamp in this method and for
        ' the final lines of the timing file.
        timerstart0 = Date.Now
        timeStr = DateDiff("S", timerstart0, Now()).ToString

        ' An empty cabinet list draws nothing and leaves the model untouched; the whole body,
        ' including undo, backup and the timing file, is skipped.
        If cabParameterList.Count <> 0 Then

            ' While justStarting is True the body is skipped as well, so nothing is drawn or
            ' snapshotted during start-up.
            If justStarting = False Then
                ' updateUIActive is set to 1 only around the UpdateUI call near the end of this
                ' method, so a redraw requested by control events during that call is not done
                ' now; UIChanged = 1 records it and the tail of the outer call reruns the draw
                ' once UpdateUI returns.
                If updateUIActive = 1 Then
                    UIChanged = 1
                    Exit Sub
                End If

                ' Clamps the active index to the last cabinet, e.g. three cabinets and an active
                ' index of 5 gives 2, so every cabParameterList(cabParameterActive) below stays in
                ' range.
                If cabParameterActive >= cabParameterList.Count Then
                    cabParameterActive = cabParameterList.Count - 1
                End If

                ' If the model holds fewer entities than the active cabinet's recorded last ID,
                ' the stored ID ranges no longer match the model, so any partial redraw mode is
                ' dropped and a full redraw follows.
                If Model1.Entities.Count < cabParameterList(cabParameterActive).cabLastPartID Then
                    redrawActiveOnly = 0
                End If

                ' d is only the output target of the TryParse checks below; its value is never
                ' used.
                Dim d As String
                ' A room height of 0 is treated as an uninitialised room: height and both slope Z
                ' values become 2500, both slope X values 100 and both slope angles 0.
                If cabDimensions.roomHeight = 0 Then
                    cabDimensions.roomHeight = 2500
                    cabDimensions.slSZ = 2500
                    cabDimensions.srSZ = 2500
                    cabDimensions.slSX = 100
                    cabDimensions.srSX = 100
                    cabDimensions.slA = 0
                    cabDimensions.srA = 0
                End If

                ' Round-tripping the value through ToString and Decimal.TryParse checks that it
                ' parses as a number; if not, the X size falls back to 10 and the Z size to the
                ' room height.
                If Decimal.TryParse(cabDimensions.srSX.ToString, d) = False Then
                    cabDimensions.srSX = 10
                    cabDimensions.srSZ = cabDimensions.roomHeight
                End If
                If Decimal.TryParse(cabDimensions.slSX.ToString, d) = False Then
                    cabDimensions.slSX = 10
                    cabDimensions.slSZ = cabDimensions.roomHeight
                End If
                ' Angles below -1 are reset to 0; -1 itself and all larger values are kept as they
                ' are.
                If cabDimensions.slA < -1 Then
                    cabDimensions.slA = 0
                End If
                If cabDimensions.srA < -1 Then
                    cabDimensions.srA = 0
                End If
                changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString)

                ' When redrawActiveOnly is 22 and checkVersionOK passes, only the active cabinet
                ' is redrawn through drawCabinetActiveOnly, the active index is put back and the
                ' flag cleared, so the next call does a full redraw; undo, UpdateUI and the timing
                ' log are not reached on this path.
                If redrawActiveOnly = 22 And Not (redrawActiveOnly = 3) And checkVersionOK(202112) Then
                    Dim c0 As Integer
                    c0 = cabParameterActive
                    If redrawActiveOnly = 3 Then
                        drawCabinetActiveOnly(cabParameterActive, maxCab)
                    Else
                        drawCabinetActiveOnly(cabParameterActive, cabParameterActive)
                    End If
                    cabParameterActive = c0
                    redrawActiveOnly = 0
                    Exit Sub
                End If

                ' c keeps the user's active cabinet because the drawing loop overwrites
                ' cabParameterActive with each cabinet index in turn; it is restored after the
                ' exploded view.
                Dim c As Integer
                c = cabParameterActive
                cabActiveLast = cabParameterActive

                ' The combo is rebuilt with 1-based labels "n - name", e.g. index 0 named Base
                ' becomes "1 - Base"; the loop runs to maxCab and so relies on maxCab being below
                ' cabParameterList.Count.
                ComboBox1.Items.Clear()
                For a As Integer = 0 To maxCab
                    ComboBox1.Items.Add(CStr(a + 1) & " - " & cabParameterList(a).cabName)
                Next a
                drawHolesLast = True
                ' comboChangeUI is 1 only while Text is set here, which lets the combo's change
                ' handler tell this programmatic selection from one made by the user.
                comboChangeUI = 1
                ComboBox1.Text = CStr(cabParameterActive + 1) & " - " & cabParameterList(cabParameterActive).cabName

                comboChangeUI = 0

                changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString)

                ' With noRecalcPartlist True the grid keeps its rows from the previous draw.
                If noRecalcPartlist = False Then
                    DataGridView1.Rows.Clear()
                End If

                ' The ID lists hold indices into Model1.Entities, so they are cleared together
                ' with the entities; kept entries would point at whatever entity gets that index
                ' in the new drawing.
                Model1.Entities.Clear()
                cabIDsCA.Clear()
                cabIDsCI.Clear()
                cabIDsFront.Clear()
                cabIDsInterior.Clear()
                cabIDsArrow.Clear()
                cabIDsDim.Clear()
                cabIDsDimArea.Clear()
                cabIDsTCcube.Clear()
                cabIDsTCcubeArea.Clear()
                cabIDsPlinth.Clear()
                cabIDsTrimTop.Clear()
                cabIDsOBJImport.Clear()
                partList.Clear()
                cabPartList.Clear()
                ListBox1.Items.Clear()
                lastDrawerVector = New Vector3D(0, 0, 0)
                dimRoomDrawn = False
                lastDoorIDStr = ""
                partCountExport = 0
                isProVersionMsgShown = False
                ' Empty entries are removed from the parts backup list before the cabinets rebuild
                ' it.
                cabDrawing.removeEmptyItemscabPartsBackupList()

                TreeView1.Nodes.Clear()

                Dim time1 As DateTime, dTime1 As Long
                time1 = Date.Now

                ' drawCabParameterActive keeps the active index for the part-list drawing in the
                ' exploded view, which runs while cabParameterActive still points at the last
                ' drawn cabinet.
                drawCabParameterActive = c

                changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString)

                ' cabDistanceBack is derived for the active cabinet only, from its back-panel
                ' detail mode: 1 uses the groove distance, or iniWMMD when a wall mount is set and
                ' iniWMMD is positive; 2 uses rebate distance minus the thickness of partType(9),
                ' e.g. 10 minus 8 gives 2; 4 and 5 copy their groove distances; 3 keeps the value
                ' already stored.
                If cabParameterList(cabParameterActive).cabDetailBack <> 0 Then
                    If cabParameterList(cabParameterActive).cabDetailBack = 1 Then
                        cabParameterList(cabParameterActive).cabDistanceBack = (cabParameterList(cabParameterActive).cabBackGrooveDist)
                        If cabParameterList(cabParameterActive).cabBackWallMount <> "" And iniWMMD > 0 Then
                            cabParameterList(cabParameterActive).cabDistanceBack = iniWMMD
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabDetailBack = 2 Then
                        cabParameterList(cabParameterActive).cabDistanceBack = (cabParameterList(cabParameterActive).cabBackRebateDist - cabParameterList(cabParameterActive).partType(9).partTypeThickness)
                        ' A negative result, e.g. rebate 6 with an 8 mm back gives -2, is clamped
                        ' to 0 only when checkVersionOK passes; otherwise the negative distance
                        ' stays.
                        If (cabParameterList(cabParameterActive).cabBackRebateDist - cabParameterList(cabParameterActive).partType(9).partTypeThickness < 0) Then
                            If checkVersionOK(202619) Then
                                cabParameterList(cabParameterActive).cabDistanceBack = 0
                            End If
                        End If
                    ElseIf cabParameterList(cabParameterActive).cabDetailBack = 3 Then
                    ElseIf cabParameterList(cabParameterActive).cabDetailBack = 4 Then
                        cabParameterList(cabParameterActive).cabDistanceBack = cabParameterList(cabParameterActive).cabBackGrooveDistTyp4
                    ElseIf cabParameterList(cabParameterActive).cabDetailBack = 5 Then
                        cabParameterList(cabParameterActive).cabDistanceBack = cabParameterList(cabParameterActive).cabBackGrooveDist
                    End If
                End If

                ' The progress bar is laid over the right half of LabelX4 only for more than six
                ' cabinets (maxCab above 5) with startPelraTo set; Maximum = maxCab matches the loop
                ' index assigned to Value below.
                If maxCab > 5 And startPelraTo = True Then
                    ProgressBarX1.Left = LabelX4.Left + LabelX4.Width / 2
                    ProgressBarX1.Width = LabelX4.Width / 2
                    ProgressBarX1.Height = LabelX4.Height
                    ProgressBarX1.Top = LabelX4.Top
                    ProgressBarX1.Maximum = maxCab
                    ProgressBarX1.Visible = True
                    Panel3.Refresh()
                Else
                    ProgressBarX1.Visible = False
                    Panel3.Refresh()

                End If

                ' The texture log from the previous draw is deleted; any failure is swallowed so a
                ' locked file cannot stop the drawing.
                If IO.File.Exists(Application.StartupPath & "\AlsaViaTexture.log") Then
                    Try
                        Kill(Application.StartupPath & "\AlsaViaTexture.log")
                    Catch ex As Exception

                    End Try
                End If
                ' These three cursors hold the X offset at which the next cabinet facing 0, 90 or
                ' 270 degrees is placed in the DXF layout; with SpaceCab set to "1" in the ini
                ' file, the 90 and 270 rows start at the room width and the first room depth.
                exportBlumDXFposX0 = 0
                exportBlumDXFposX90 = 0
                exportBlumDXFposX270 = 0

                If INI.Lesen("Blum", "SpaceCab", iniTelteDex) = "1" Then
                    exportBlumDXFposX0 = 0
                    exportBlumDXFposX90 = cabDimensions.roomWidth
                    exportBlumDXFposX270 = cabDimensions.roomDepth1
                End If

                Dim blumminx As Double = 99999
                If exportBlumDXF = True Then
                    For a As Integer = 0 To maxCab
                        If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                            If cabParameterList(cabParameterActive).cabPosXprop < blumminx Then
                                blumminx = cabParameterList(cabParameterActive).cabPosXprop
                            End If

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 90 Then

                        ElseIf cabParameterList(cabParameterActive).cabAngleZprop = 270 Then

                        Else
                        End If

                    Next
                End If

                ' Main drawing loop; every cabinet index from 0 to maxCab takes one of the three
                ' branches below.
                For i As Integer = 0 To maxCab

                    ' This branch leaves the cabinet untouched: no entities, no price entry and no
                    ' reset. It applies when drawRoom3D is 0, the cabinet is not the active one,
                    ' and either the switch is off or startPelraTo is set, so in that mode only the
                    ' active cabinet is drawn and the others keep their previous ID ranges.
                    If drawRoom3D = 0 And Not cabParameterActive = i And (SwitchButtonItem1.Value = False Or startPelraTo = True) Then
                        drawRoom3D = drawRoom3D
                    ElseIf cabParameterList(i).cabShow = True Then
                        cabParameterActive = i
                        ' A fresh PriceEstimation is appended and the entry at this cabinet's
                        ' index is zeroed, so the following calculation fills its price figures
                        ' from zero.
                        priceDV.Add(New PriceEstimation)
                        priceDV(cabParameterActive).initialiseZero()
                        lastDrawerVector = New Vector3D(0, 0, 0)
                        lastDoorAngle = 0
                        ' Marks the start of each cabinet in the time log with its index.
                        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString & " >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>> New Cabinet : " & i)

                        Dim needsToRecalculate As Boolean
                        If checkVersionOK(202952) And needsToRecalculate = True Then
                            For Each p In cabParameterList(cabParameterActive).partType.Where(Function(a) (a.partTypePanel.panelName.StartsWith("$") And a.partTypePanel.panelName.EndsWith("$"))).ToList
                                Dim varMatIndex As Integer, idm As Double
                                idm = Val(Mid(p.partTypePanel.panelName, 3)) - 1
                                varMatIndex = idm + 1
                                p.partTypeThickness = 20
                                p.partTypeThicknessGes = 20
                                If cabParameterList(cabParameterActive).varMatThickness(varMatIndex) > 0 Then
                                    p.partTypeThickness = cabParameterList(cabParameterActive).varMatThickness(varMatIndex)
                                    p.partTypeThicknessGes = cabParameterList(cabParameterActive).varMatThickness(varMatIndex)
                                End If
                                If cabParameterList(cabParameterActive).varMatTexture(varMatIndex) <> "" Then
                                    p.partTypeMaterialName = cabParameterList(cabParameterActive).varMatTexture(varMatIndex)
                                    p.partTypeTexture = cabParameterList(cabParameterActive).varMatTexture(varMatIndex)
                                End If
                            Next
                            For Each p In cabParameterList(cabParameterActive).partType.Where(Function(a) (a.partTypeEdgeFront.edgeName IsNot Nothing)).ToList.Where(Function(a) (a.partTypeEdgeFront.edgeName.StartsWith("$") And a.partTypeEdgeFront.edgeName.EndsWith("$"))).ToList
                                Dim varMatIndex As Integer, idm As Double
                                idm = Val(Mid(p.partTypeEdgeFront.edgeName, 3)) - 1
                                varMatIndex = idm + 1 + maxVarMat
                                If cabParameterList(cabParameterActive).varMatThickness(varMatIndex) > 0 Then
                                    p.partTypeEdgeFront.edgeThickness = cabParameterList(cabParameterActive).varMatThickness(varMatIndex)
                                End If
                                If cabParameterList(cabParameterActive).varMatTexture(varMatIndex) <> "" Then
                                    p.partTypeEdgeFront.edgeTexture = cabParameterList(cabParameterActive).varMatTexture(varMatIndex)
                                End If
                            Next
                            For Each p In cabParameterList(cabParameterActive).partType.Where(Function(a) (a.partTypeEdgeBack.edgeName IsNot Nothing)).ToList.Where(Function(a) (a.partTypeEdgeBack.edgeName.StartsWith("$") And a.partTypeEdgeBack.edgeName.EndsWith("$"))).ToList
                                Dim varMatIndex As Integer, idm As Double
                                idm = Val(Mid(p.partTypeEdgeBack.edgeName, 3)) - 1
                                varMatIndex = idm + 1 + maxVarMat
                                If cabParameterList(cabParameterActive).varMatThickness(varMatIndex) > 0 Then
                                    p.partTypeEdgeBack.edgeThickness = cabParameterList(cabParameterActive).varMatThickness(varMatIndex)
                                End If
                                If cabParameterList(cabParameterActive).varMatTexture(varMatIndex) <> "" Then
                                    p.partTypeEdgeBack.edgeTexture = cabParameterList(cabParameterActive).varMatTexture(varMatIndex)
                                End If
                            Next
                            For Each p In cabParameterList(cabParameterActive).partType.Where(Function(a) (a.partTypeEdgeLeft.edgeName IsNot Nothing)).ToList.Where(Function(a) (a.partTypeEdgeLeft.edgeName.StartsWith("$") And a.partTypeEdgeLeft.edgeName.EndsWith("$"))).ToList
                                Dim varMatIndex As Integer, idm As Double
                                idm = Val(Mid(p.partTypeEdgeLeft.edgeName, 3)) - 1
                                varMatIndex = idm + 1 + maxVarMat
                                If cabParameterList(cabParameterActive).varMatThickness(varMatIndex) > 0 Then
                                    p.partTypeEdgeLeft.edgeThickness = cabParameterList(cabParameterActive).varMatThickness(varMatIndex)
                                End If
                                If cabParameterList(cabParameterActive).varMatTexture(varMatIndex) <> "" Then
                                    p.partTypeEdgeLeft.edgeTexture = cabParameterList(cabParameterActive).varMatTexture(varMatIndex)
                                End If
                            Next
                            For Each p In cabParameterList(cabParameterActive).partType.Where(Function(a) (a.partTypeEdgeRight.edgeName IsNot Nothing)).ToList.Where(Function(a) (a.partTypeEdgeRight.edgeName.StartsWith("$") And a.partTypeEdgeRight.edgeName.EndsWith("$"))).ToList
                                Dim varMatIndex As Integer, idm As Double
                                idm = Val(Mid(p.partTypeEdgeRight.edgeName, 3)) - 1
                                varMatIndex = idm + 1 + maxVarMat
                                If cabParameterList(cabParameterActive).varMatThickness(varMatIndex) > 0 Then
                                    p.partTypeEdgeRight.edgeThickness = cabParameterList(cabParameterActive).varMatThickness(varMatIndex)
                                End If
                                If cabParameterList(cabParameterActive).varMatTexture(varMatIndex) <> "" Then
                                    p.partTypeEdgeRight.edgeTexture = cabParameterList(cabParameterActive).varMatTexture(varMatIndex)
                                End If
                            Next

                        End If

                        ' fillPosXYZ and fillWidth prepare position and width of the cabinet at
                        ' cabParameterActive; its part list and connection areas are then emptied
                        ' so calcCabinetCall rebuilds them.
                        fillPosXYZ()
                        fillWidth()
                        cabParameterList(cabParameterActive).cabPartList.Clear()
                        cabParameterList(cabParameterActive).cabConnectionAreas.Clear()
                        ' cabFirstPartID is the entity count before drawing, i.e. the index of the
                        ' first new entity: with 120 entities present it is 120, and if drawing
                        ' adds 45 entities cabLastPartID becomes 164.
                        cabParameterList(cabParameterActive).cabFirstPartID = Model1.Entities.Count

                        cabDrawing.calcCabinetCall()

                        ' startBox selects the box dimensioning routine instead of the cabinet
                        ' one; both add entities that fall inside this cabinet's ID range.
                        If startBox Then
                            drawDimensionsOfBox(i)
                        Else

                            drawDimensionsOfCabinet(i)

                        End If
                        cabParameterList(cabParameterActive).cabLastPartID = Model1.Entities.Count - 1

                        If cabParameterList(cabParameterActive).cabShow = False Then
                            For j As Integer = cabParameterList(cabParameterActive).cabFirstPartID To cabParameterList(cabParameterActive).cabLastPartID
                                Model1.Entities(j).Visible = False
                            Next
                        ElseIf exportBlumDXF And cabParameterList(cabParameterActive).cabAngleZprop = 270 Then
                            For j As Integer = cabParameterList(cabParameterActive).cabFirstPartID To cabParameterList(cabParameterActive).cabLastPartID
                                Dim k As Integer
                                k = j
                                Model1.Entities(k).Rotate(-Math.PI / 2, New Vector3D(0, 0, 1), New Point3D(0, 0, 0))
                                Model1.Entities(k).Translate(New Vector3D(-exportBlumDXFposX270, 0, 0))
                            Next
                            If INI.Lesen("Blum", "SpaceCab", iniTelteDex) = "1" Then
                                exportBlumDXFposX270 = exportBlumDXFposX270 + cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop + exportBlumDXFXDist
                            Else
                                exportBlumDXFposX270 = 0
                            End If
                        ElseIf exportBlumDXF And cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                            For j As Integer = cabParameterList(cabParameterActive).cabFirstPartID To cabParameterList(cabParameterActive).cabLastPartID
                                Dim k As Integer
                                k = j
                                Model1.Entities(k).Translate(New Vector3D(0, -exportBlumDXFposX90, 0))
                                Model1.Entities(k).Rotate(Math.PI / 2, New Vector3D(0, 0, 1), New Point3D(cabDimensions.roomWidth, 0, 0))
                            Next
                            If INI.Lesen("Blum", "SpaceCab", iniTelteDex) = "1" Then
                                exportBlumDXFposX90 = exportBlumDXFposX90 + cabParameterList(cabParameterActive).cabPosXprop + cabParameterList(cabParameterActive).cabParaWidthprop + exportBlumDXFXDist
                            Else
                                exportBlumDXFposX90 = 0
                            End If
                        ElseIf exportBlumDXF And cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                            For j As Integer = cabParameterList(cabParameterActive).cabFirstPartID To cabParameterList(cabParameterActive).cabLastPartID
                                Model1.Entities(j).Translate(New Vector3D(-cabParameterList(cabParameterActive).cabPosXprop + exportBlumDXFposX0, 0, 0))
                            Next
                            If INI.Lesen("Blum", "SpaceCab", iniTelteDex) = "1" Then
                                exportBlumDXFposX0 = exportBlumDXFposX0 + cabParameterList(cabParameterActive).cabParaWidthprop + exportBlumDXFXDist
                            Else
                                exportBlumDXFposX0 = 0
                            End If
                        End If

                    Else
                        cabParameterActive = i
                        priceDV.Add(New PriceEstimation)
                        priceDV(cabParameterActive).initialiseZero()
                        lastDrawerVector = New Vector3D(0, 0, 0)
                        lastDoorAngle = 0

                        fillPosXYZ()
                        fillWidth()
                        cabParameterList(cabParameterActive).cabPartList.Clear()
                        cabParameterList(cabParameterActive).cabConnectionAreas.Clear()
                        cabParameterList(cabParameterActive).cabFirstPartID = Model1.Entities.Count
                    End If
                    ' Refresh and Update repaint the bar at once, since the loop does not return
                    ' to the message loop.
                    ProgressBarX1.Value = i
                    ProgressBarX1.Refresh()
                    ProgressBarX1.Update()

                    cabParameterList(cabParameterActive).cabNoItems = cabParameterList(cabParameterActive).cabLastPartID - cabParameterList(cabParameterActive).cabFirstPartID
                Next i

                ProgressBarX1.Visible = False

                ' The room is skipped only when startCorpora is set and the form is closing.
                If startCorpora = True And formIsClosing Then
                Else
                    drawRoom()
                End If

                changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString)

                ' With drawLast set, parts collected in cabPartList during the loop are meshed
                ' now, after all cabinets; cabParameterActive is set to each part's own cabinet
                ' first so drawPanel3DMergeMesh reads that cabinet's parameters. The three lengths
                ' are passed in both length slots.
                If drawLast = True Then
                    For Each collectedPart As cabParts In cabPartList
                        cabParameterActive = collectedPart.partCabinetActive
                        drawPanel3DMergeMesh(collectedPart.partPolygonBottom, collectedPart.partPolygonTop, collectedPart.partOrientation, collectedPart.lengthXprop, collectedPart.lengthYprop, collectedPart.lengthZprop, collectedPart.angleLeftprop, collectedPart.angleRightprop, collectedPart.angleFrontprop, collectedPart.angleBackprop, collectedPart.posXprop, collectedPart.posYprop, collectedPart.posZprop, collectedPart.lengthXprop, collectedPart.lengthYprop, collectedPart.lengthZprop, collectedPart.idPartprop, collectedPart.partName, collectedPart.partType, collectedPart.idParentAreaprop, collectedPart.rotateYprop, 0, 0, 0, 0, "")
                    Next
                End If

                ' Labels from the previous exploded view are removed on every draw and only the
                ' ones added below remain.
                Model1.ActiveViewport.Labels.Clear()

                Dim partlistAllow As Boolean
                partlistAllow = True

                ' In goOnly mode with the slider visible and the part-list box checked,
                ' handleGoOnly receives partCountExport times factorPartlistExport together with a
                ' message; a return of 0 ends the draw here, so restoring cabParameterActive,
                ' undo, UpdateUI and the timing log are all skipped.
                If goOnly = True And Slider1.Visible And CheckBoxX4.Checked = True Then
                    partlistAllow = False
                    If handleGoOnly(partCountExport * factorPartlistExport, "Partlist 3D : Parts : " & partCountExport & ";BrararioPOINTS : " & partCountExport * factorPartlistExport) = 0 Then
                        Exit Sub
                    Else
                        partlistAllow = True
                    End If
                End If

                ' Exploded view: a slider value of 1 only adds the part list, values above 1 also
                ' move, shrink and label parts. Every entity in the model is visited, including
                ' the room.
                If Slider1.Value >= 1 And Slider1.Visible Then
                    Dim pdcounter As Integer = 0
                    Dim idstrLetter As String = ""

                    For x = 0 To Model1.Entities.Count - 1
                        Dim elem0 As Entity
                        elem0 = Model1.Entities(x)
                        Dim minZ As Double
                        ' minZ is captured before any move; it decides later whether an area-0
                        ' part goes up or down.
                        minZ = elem0.BoxMin.Z

                        ' Cabinet mode: parts whose smallest extent is Y, such as fronts and
                        ' backs, are pushed a further cabDepth/2 out on their own side; every part
                        ' is then scaled about its own centre by 1/(1 + value/10), e.g. slider 5
                        ' gives 1/1.5, about 0.667.
                        If Slider1.Value > 1 And startBox = False Then
                            If elem0.BoxSize.Y < elem0.BoxSize.Z And elem0.BoxSize.Y < elem0.BoxSize.X Then
                                If elem0.BoxMin.Y < -cabDepth / 2 Then
                                    elem0.Translate(New Vector3D(0, -cabDepth / 2, 0))
                                Else
                                    elem0.Translate(New Vector3D(0, cabDepth / 2, 0))
                                End If
                            End If
                            elem0.Scale(New Point3D(elem0.BoxMin.X + elem0.BoxSize.X / 2, elem0.BoxMin.Y + elem0.BoxSize.Y / 2, elem0.BoxMin.Z + elem0.BoxSize.Z / 2), 1 / (1 + Slider1.Value / 10))

                            ' The column index runs area ID, then its level-1 area ID, then that
                            ' area's column; an area ID below 0 or past the end of the area list
                            ' falls back to area 0.
                            Dim pb As partDetails = CType(elem0.EntityData, partDetails)
                            Dim ID0 As Integer
                            If pb IsNot Nothing Then
                                ID0 = pb.partAreaIDprop
                                If ID0 < 0 Or cabParameterList(cabParameterActive).cabAreaList.Count <= pb.partAreaIDprop Then
                                    ID0 = 0
                                Else
                                    ID0 = cabParameterList(cabParameterActive).cabAreaList(pb.partAreaIDprop).cabAreaParameters.cabIDLevel1
                                End If

                                If ID0 >= 0 Then
                                    ID0 = cabParameterList(cabParameterActive).cabAreaList(ID0).idColumnprop
                                End If
                            End If

                            ' The letter and sideways offset follow the column: left sides stay at
                            ' "A"; right sides move cabParaNoVDprop times 1000 and get Chr(64 + n
                            ' + 1), e.g. n = 3 gives "D"; area-0 parts go to the middle and rise
                            ' 500 when their bottom sits at the top of area 0, else drop 500;
                            ' other parts move (ID0 - 1) times 1000 with Chr(64 + ID0), e.g.
                            ' column 2 moves 1000 and shows "B".
                            If pb Is Nothing Then
                                idstrLetter = ""
                            ElseIf pb.partNameprop = nameSeiteLinks Then
                                idstrLetter = "A"
                            ElseIf pb.partNameprop = nameRW And pb.partAreaIDprop = 123450 Then
                                idstrLetter = "A"
                            ElseIf pb.partNameprop = nameSeiteLinks Then
                                idstrLetter = "A"
                            ElseIf pb.partNameprop = nameSeiteRechts Then
                                elem0.Translate(New Vector3D(cabParameterList(cabParameterActive).cabParaNoVDprop * 1000, 0, 0))
                                idstrLetter = Chr(64 + cabParameterList(cabParameterActive).cabParaNoVDprop + 1)
                            ElseIf pb.partAreaIDprop = 0 Then
                                If Math.Abs(minZ - (cabParameterList(cabParameterActive).cabAreaList(0).posZprop + cabParameterList(cabParameterActive).cabAreaList(0).heightprop)) < 1 Then
                                    elem0.Translate(New Vector3D(cabParameterList(cabParameterActive).cabParaNoVDprop * 1000 / 2, 0, 500))
                                Else
                                    elem0.Translate(New Vector3D(cabParameterList(cabParameterActive).cabParaNoVDprop * 1000 / 2, 0, -500))
                                End If
                                idstrLetter = ""
                            Else
                                elem0.Translate(New Vector3D((ID0 - 1) * 1000, 0, 0))
                                idstrLetter = Chr(64 + ID0)
                            End If
                        End If

                        ' Entities without partDetails are hidden; while parts are being moved,
                        ' type-0 entities are hidden too unless their name starts with the rail
                        ' name.
                        Dim pd As partDetails = elem0.EntityData
                        If pd Is Nothing Then
                            elem0.Visible = False
                        ElseIf pd.partTypeID = 0 And Not pd.partNameprop.StartsWith(nameRail) And Slider1.Value > 1 Then
                            elem0.Visible = False
                        ElseIf elem0.Visible = True Then
                            If startBox = True Then
                                Dim drawThicknessBoxParts As Integer
                                ' 250 is the step per slider value used for every box-mode move
                                ' below.
                                drawThicknessBoxParts = 250

                                Dim labelPartbox As String = ""

                                ' Box mode picks each panel's side by its thinnest axis and its
                                ' position against the box centre (cabWidth/2, -cabDepth/2) or the
                                ' plinth height; side, front and back panels move slider times 250
                                ' outward and rise 500, e.g. slider 2 moves a left side -500 in X
                                ' and +500 in Z, while top and bottom panels move only half a step
                                ' per slider value, up or down.
                                If Slider1.Value > 1 And Not pd.partNameprop.Contains(nameSockel) Then
                                    If elem0.BoxMax.X < cabWidth / 2 And elem0.BoxSize.X < elem0.BoxSize.Y And elem0.BoxSize.X < elem0.BoxSize.Z Then
                                        elem0.Translate(-Slider1.Value * drawThicknessBoxParts, 0, drawThicknessBoxParts * 2)
                                    ElseIf elem0.BoxMax.Y < -cabDepth / 2 And elem0.BoxSize.Y < elem0.BoxSize.X And elem0.BoxSize.Y < elem0.BoxSize.Z Then
                                        elem0.Translate(0, -Slider1.Value * drawThicknessBoxParts, drawThicknessBoxParts * 2)
                                    ElseIf elem0.BoxMin.Y > -cabDepth / 2 And elem0.BoxSize.Y < elem0.BoxSize.X And elem0.BoxSize.Y < elem0.BoxSize.Z Then
                                        elem0.Translate(0, Slider1.Value * drawThicknessBoxParts, drawThicknessBoxParts * 2)

                                    ElseIf elem0.BoxMin.X > cabWidth / 2 And elem0.BoxSize.X < elem0.BoxSize.Y And elem0.BoxSize.X < elem0.BoxSize.Z Then
                                        elem0.Translate(Slider1.Value * drawThicknessBoxParts, 0, drawThicknessBoxParts * 2)

                                    ElseIf elem0.BoxMin.Z < cabParameterList(cabParameterActive).cabPlinthHeight And elem0.BoxSize.Z < elem0.BoxSize.Y And elem0.BoxSize.Z < elem0.BoxSize.X Then
                                        elem0.Translate(0, 0, -Slider1.Value * drawThicknessBoxParts / 2)
                                    ElseIf elem0.BoxMin.Z > cabParameterList(cabParameterActive).cabPlinthHeight And elem0.BoxSize.Z < elem0.BoxSize.Y And elem0.BoxSize.Z < elem0.BoxSize.X Then
                                        elem0.Translate(0, 0, Slider1.Value * drawThicknessBoxParts / 2)
                                    End If

                                    ' The label is anchored at the centre of the entity's bounding
                                    ' box; the profile case below moves it to the quarter point
                                    ' instead.
                                    Dim px As Double
                                    px = elem0.BoxMin.X + elem0.BoxSize.X / 2
                                    Dim py As Double
                                    py = elem0.BoxMin.Y + elem0.BoxSize.Y / 2
                                    Dim pz As Double
                                    pz = elem0.BoxMin.Z + elem0.BoxSize.Z / 2

                                    ' Box labels are boxArtikel plus a fixed suffix per known part
                                    ' name; any other name gets an empty label text.
                                    labelPartbox = pd.partNameprop
                                    If labelPartbox = nameSeiteLinks Then
                                        labelPartbox = boxArtikel & "-K1"
                                    ElseIf labelPartbox = nameSeiteRechts Then
                                        labelPartbox = boxArtikel & "-K2"
                                    ElseIf labelPartbox = nameFrontBlende Then
                                        labelPartbox = boxArtikel & "-L1"

                                    ElseIf labelPartbox = nameFrontBlende & "1" Then
                                        labelPartbox = boxArtikel & "-L1-1"
                                    ElseIf labelPartbox = nameFrontBlende & "2" Then
                                        labelPartbox = boxArtikel & "-L1-2"
                                    ElseIf labelPartbox = nameSeiteInnenLinks Then
                                        labelPartbox = boxArtikel & "-L2"
                                    ElseIf labelPartbox = nameSeiteInnenLinks & "1" Then
                                        labelPartbox = boxArtikel & "-L2-1"
                                    ElseIf labelPartbox = nameSeiteInnenLinks & "2" Then
                                        labelPartbox = boxArtikel & "-L2-2"

                                    ElseIf labelPartbox = nameBodenOben Then
                                        labelPartbox = boxArtikel & "-D"

                                    ElseIf labelPartbox = nameBodenUnten Then
                                        labelPartbox = boxArtikel & "-B"

                                    ElseIf labelPartbox = nameZwischenBoden Then
                                        labelPartbox = boxArtikel & "-P"

                                    ElseIf labelPartbox = nameBenchtop Then
                                        labelPartbox = boxArtikel & "-ZB"

                                    ElseIf labelPartbox = nameFachBoden Then
                                        labelPartbox = boxArtikel & "-EB"

                                    ElseIf labelPartbox = nameHerd Then
                                        Dim hpro As Double
                                        ' The profile length shown in the label is the larger of
                                        ' partListArray(2), parsed by valFromString, and
                                        ' partListArray(3) from the part's row in the cabinet part
                                        ' list.
                                        hpro = maxWert(valFromString(cabParameterList(cabParameterActive).cabPartList(pd.partIDprop).partListArray(2)), cabParameterList(cabParameterActive).cabPartList(pd.partIDprop).partListArray(3))
                                        labelPartbox = boxArtikel & "-HProfile" & " (" & hpro.ToString & " mm)"
                                        px = elem0.BoxMin.X + elem0.BoxSize.X / 4
                                        py = elem0.BoxMin.Y + elem0.BoxSize.Y / 4
                                        pz = elem0.BoxMin.Z + elem0.BoxSize.Z / 4
                                    Else
                                        labelPartbox = ""

                                    End If

                                    Dim ltxt As LeaderAndText
                                    ltxt = New LeaderAndText(New Point3D(px, py, pz), labelPartbox,
            New Font("Tahoma", 10), Color.White, New Vector2D(0, 0))

                                    ' The fill is fully transparent, so only the dark grey text
                                    ' and leader show.
                                    ltxt.FillColor = Color.FromArgb(0, 0, 0, 0)
                                    ltxt.Color = Color.FromArgb(255, 55, 55, 55)
                                    Model1.ActiveViewport.Labels.Add(ltxt)
                                Else
                                    ' Plinth parts are only lowered by slider times 250 and get no
                                    ' label.
                                    If pd.partNameprop.Contains(nameSockel) Then
                                        elem0.Translate(0, 0, -Slider1.Value * drawThicknessBoxParts)
                                    End If
                                End If

                                ' Only parts of the active cabinet get rows: partIDPartlistStr
                                ' starts with the 1-based cabinet number and its last "_" segment
                                ' is the 1-based row, e.g. "3_7" matches index 2 and draws row 6;
                                ' edges and type-0 parts are left out and pdcounter sets each
                                ' row's place.
                                If CheckBoxX4.Checked = True And partlistAllow = True Then
                                    If Val(pd.partIDPartlistStr) - 1 = drawCabParameterActive And pd.partTypeID <> 0 And pd.partTextureName <> "__EDGE__" And Not pd.partNameprop.Contains(nameSockel) Then
                                        Dim st1() As String
                                        st1 = Split(pd.partIDPartlistStr, "_")
                                        drawPartlist(drawCabParameterActive, Val(st1.Last) - 1, pdcounter, labelPartbox)
                                        pdcounter = pdcounter + 1
                                    End If
                                End If
                            Else
                                ' Cabinet mode labels each part at its box centre with the column
                                ' letter and its part-list ID, only while parts are moved apart.
                                If Slider1.Value > 1 Then
                                    Dim ltxt As LeaderAndText
                                    ltxt = New LeaderAndText(New Point3D(elem0.BoxMin.X + elem0.BoxSize.X / 2, elem0.BoxMin.Y + elem0.BoxSize.Y / 2, elem0.BoxMin.Z + elem0.BoxSize.Z / 2), idstrLetter & " " & pd.partIDPartlistStr,
        New Font("Tahoma", 10), Color.White, New Vector2D(0, 0))

                                    ltxt.FillColor = Color.FromArgb(0, 0, 0, 0)
                                    ltxt.Color = Color.FromArgb(255, 55, 55, 55)
                                    Model1.ActiveViewport.Labels.Add(ltxt)
                                End If

                                If CheckBoxX4.Checked = True And partlistAllow = True Then
                                    ' Unlike box mode, rails are listed here even though their
                                    ' type ID is 0.
                                    If Val(pd.partIDPartlistStr) - 1 = drawCabParameterActive And (pd.partTypeID <> 0 Or pd.partNameprop.StartsWith(nameRail)) And pd.partTextureName <> "__EDGE__" Then
                                        Dim st1() As String
                                        st1 = Split(pd.partIDPartlistStr, "_")
                                        drawPartlist(drawCabParameterActive, Val(st1.Last) - 1, pdcounter, "")
                                        pdcounter = pdcounter + 1
                                    End If
                                End If
                            End If
                        End If
                    Next x

                    ' The hardware list starts one row past the last part row.
                    If CheckBoxX4.Checked = True Then
                        drawPartlistHardware(drawCabParameterActive, pdcounter + 1)
                    End If

                    Model1.Entities.Regen()
                    Model1.Invalidate()
                End If

                Dim timerAfter16thSec As DateTime
                timerAfter16thSec = Date.Now

                Dim minBox As Double = 999999
                If Model1.Entities.Count > 0 Then
                    minBox = Model1.Entities(0).BoxMin.Y
                End If

                ' Puts back the cabinet that was active before drawing, so the toolbar and part
                ' list below reflect it.
                cabParameterActive = c

                ' Roof slopes are drawn when drawRoom3D is positive and not 33.
                If drawRoom3D > 0 And Not drawRoom3D = 33 Then
                    drawRoofSlopeL()
                    drawRoofSlopeR()
                End If

                ' The three toolbar buttons mirror the active cabinet's cabDetailMS: 1, 2 and 4
                ' check one button each, 3 clears all, and any other value leaves them as they
                ' were.
                If cabParameterList(cabParameterActive).cabDetailMS = 1 Then
                    ButtonItem74.Checked = False
                    ButtonItem93.Checked = False
                    ButtonItem95.Checked = True
                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                    ButtonItem74.Checked = True
                    ButtonItem93.Checked = False
                    ButtonItem95.Checked = False
                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 3 Then
                    ButtonItem74.Checked = False
                    ButtonItem93.Checked = False
                    ButtonItem95.Checked = False
                ElseIf cabParameterList(cabParameterActive).cabDetailMS = 4 Then
                    ButtonItem74.Checked = False
                    ButtonItem93.Checked = True
                    ButtonItem95.Checked = False
                End If

                ButtonItem66.Checked = cabParameterList(cabParameterActive).cabDivideTop
                ButtonItem85.Checked = cabParameterList(cabParameterActive).cabDivideBottom
                ButtonItem92.Checked = cabParameterList(cabParameterActive).cabDividePlinth

                Dim startZ19 As DateTime
                startZ19 = Date.Now

                changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString)

                ' The part list is filled only when the panel is wider than 100 pixels, the text
                ' box, label and ListView2 are hidden, and the combo does not name one of the two
                ' list formats excluded here.
                If Panel3.Width > 100 And cabParameterList.Count > 0 Then
                    If TextBoxX8.Visible = False And LabelX4.Visible = False Then

                        If ListView2.Visible = False Then

                            If ComboBox2.Text <> "Stückliste_20XX" Then
                                If ComboBox2.Text <> "hey.kitchen" Then
                                    fillPartlist()
                                End If

                            End If
                        End If
                    End If
                End If

                Model1.Entities.Regen()
                Model1.Invalidate()
                changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString)


                ' Whole seconds since the last backup and the last undo snapshot; they are
                ' compared against the intervals below.
                Dim secondsFromLastBackupWritten As Long
                secondsFromLastBackupWritten = DateDiff("s", lastBackupWritten, Now())

                Dim secondsFromLastUndoWritten As Long
                secondsFromLastUndoWritten = DateDiff("s", lastUndoWritten, Now())

                Dim backupDiff0 As Integer
                backupDiff0 = backupDiffTime
                Dim undoDiff0 As Integer
                undoDiff0 = undoDiffTime

                ' With the switch off or in demo mode the intervals are fixed at 300 s for backups
                ' and 60 s for undo, and startPelraTo divides both by ten, giving 30 s and 6 s;
                ' otherwise the configured backupDiffTime and undoDiffTime apply.
                If SwitchButtonItem1.Value = False Or isDemo Then
                    backupDiff0 = 300
                    undoDiff0 = 60
                    If startPelraTo Then
                        backupDiff0 = backupDiff0 / 10
                        undoDiff0 = undoDiff0 / 10
                    End If
                End If

                ' An undo snapshot is taken only when undo is not stopped and the undo interval
                ' has passed, so quick successive redraws share one snapshot.
                If stopUndoRedo = False And secondsFromLastUndoWritten > undoDiff0 Then
                    session.Data.nameProjectDM = nameProjectStr
                    session.Data.nameProjectCustomerDM = nameProjectCustomerStr
                    session.Data.nameProjectInfoDM = nameProjectInfoStr
                    session.Data.nameProjectCommissionDM = nameProjectCommissionStr
                    session.Data.roomSockelleistenHeightDM = cabDimensions.sockelleisteHeight
                    session.Data.roomSockelleistenDickeDM = cabDimensions.sockelleisteDicke
                    session.Data.roomSockelleistenYNDM = cabDimensions.sockelleisteYN
                    session.Data.roomSockelleistenCutoutDM = cabDimensions.sockelleisteCutout

                    session.Data.roomWidthDM = cabDimensions.roomWidth
                    session.Data.roomDepth1DM = cabDimensions.roomDepth1
                    session.Data.roomDepth2DM = cabDimensions.roomDepth2
                    session.Data.roomHeightDM = cabDimensions.roomHeight
                    session.Data.roomListChimneysDM = cabDimensions.chimneys
                    session.Data.roomListWindowsDM = cabDimensions.wallWindows
                    session.Data.roomListDoorsDM = cabDimensions.doors
                    session.Data.roomListSocketsDM = cabDimensions.sockets
                    session.Data.roomListPostersDM = cabDimensions.posters
                    session.Data.DtRDM = cabDimensions.DtR
                    session.Data.slSZDM = cabDimensions.slSZ
                    session.Data.slSXDM = cabDimensions.slSX
                    session.Data.slADM = cabDimensions.slA
                    session.Data.srSZDM = cabDimensions.srSZ
                    session.Data.srSXDM = cabDimensions.srSX
                    session.Data.srADM = cabDimensions.srA
                    session.Data.wall1TextureDM = cabDimensions.wall1Texture
                    session.Data.wall2TextureDM = cabDimensions.wall2Texture
                    session.Data.wall3TextureDM = cabDimensions.wall3Texture
                    session.Data.wall4TextureDM = cabDimensions.wall4Texture
                    session.Data.wallPolygonDM = cabWallPolygon
                    session.Data.windowTextureDM = cabDimensions.windowTexture
                    session.Data.chimneyTextureDM = cabDimensions.chimneyTexture
                    session.Data.socketTextureDM = cabDimensions.socketTexture
                    session.Data.doorTextureDM = cabDimensions.doorTexture
                    session.Data.posterTextureDM = cabDimensions.posterTexture
                    session.Data.floorTextureDM = cabDimensions.floorTexture
                    session.Data.ceilingTextureDM = cabDimensions.ceilingTexture
                    session.Data.heyKitchenDM = cabDimensions.heyKitchenVals

                    ' s is built fresh with the room, project and material lists and cabinets 0 to
                    ' maxCab, then replaces session.Data before PreserveDataState records the
                    ' snapshot.
                    Dim s As New DataModel(False)
                    s.roomWidthDM = cabDimensions.roomWidth
                    s.roomDepth1DM = cabDimensions.roomDepth1
                    s.roomDepth2DM = cabDimensions.roomDepth2
                    s.roomHeightDM = cabDimensions.roomHeight
                    s.DtRDM = cabDimensions.DtR
                    s.slSZDM = cabDimensions.slSZ
                    s.slSXDM = cabDimensions.slSX
                    s.slADM = cabDimensions.slA
                    s.srSZDM = cabDimensions.srSZ
                    s.srSXDM = cabDimensions.srSX
                    s.srADM = cabDimensions.srA
                    s.wall1TextureDM = cabDimensions.wall1Texture
                    s.wall2TextureDM = cabDimensions.wall2Texture
                    s.wall3TextureDM = cabDimensions.wall3Texture
                    s.wall4TextureDM = cabDimensions.wall4Texture
                    s.wallPolygonDM = cabWallPolygon
                    s.windowTextureDM = cabDimensions.windowTexture
                    s.chimneyTextureDM = cabDimensions.chimneyTexture
                    s.socketTextureDM = cabDimensions.socketTexture
                    s.doorTextureDM = cabDimensions.doorTexture
                    s.posterTextureDM = cabDimensions.posterTexture
                    s.floorTextureDM = cabDimensions.floorTexture
                    s.ceilingTextureDM = cabDimensions.ceilingTexture
                    s.roomListChimneysDM = cabDimensions.chimneys
                    s.roomListWindowsDM = cabDimensions.wallWindows
                    s.roomListDoorsDM = cabDimensions.doors
                    s.roomListSocketsDM = cabDimensions.sockets
                    s.roomListPostersDM = cabDimensions.posters
                    s.nameProjectDM = nameProjectStr
                    s.nameProjectCustomerDM = nameProjectCustomerStr
                    s.nameProjectInfoDM = nameProjectInfoStr
                    s.nameProjectCommissionDM = nameProjectCommissionStr
                    s.roomSockelleistenHeightDM = cabDimensions.sockelleisteHeight
                    s.roomSockelleistenDickeDM = cabDimensions.sockelleisteDicke
                    s.roomSockelleistenYNDM = cabDimensions.sockelleisteYN
                    s.roomSockelleistenCutoutDM = cabDimensions.sockelleisteCutout
                    s.heyKitchenDM = cabDimensions.heyKitchenVals

                    For i As Integer = 0 To maxCab
                        s.cabParameterListDM.Add(cabParameterList(i))
                    Next
                    s.cabAreaParameterBackupListDM = cabAreaParameterBackupList
                    s.cabPartsBackupListDM = cabPartsBackupList
                    s.cabConnectionsListDM = cabCNCConnectionList
                    s.cabCoverListDM = cabCNCCoverList
                    s.cabFreePatternListDM = cabCNCFreePatternList
                    s.cabSlidingDoorsListDM = cabCNCSlidingDoorsList
                    s.cabDrawersListDM = cabCNCDrawersList
                    s.cabHingesListDM = cabCNCHingesList
                    s.cabLidListDM = cabCNCLidList
                    s.cabPlinthLegListDM = cabCNCPlinthLegList
                    s.cabClothRailListDM = cabCNCClothRailList
                    s.cabPatternListDM = cabCNCPatternList
                    s.cabConnectionP2PFamilyDM = cabCNCConnectionP2PFamilyList
                    s.cabConnectionP2PDM = cabCNCConnectionP2PList
                    s.cabMaterialsetListDM = cabMaterialsetList
                    s.cabPanelListDM = cabPanelList
                    s.cabVeneerListDM = cabVeneerList
                    s.cabSurfaceListDM = cabSurfaceList
                    s.cabEdgeListDM = cabEdgeList
                    s.cabPricingListDM = cabPricingList

                    session.Data = s
                    session.PreserveDataState()
                    changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString & " Undo")

                    ' A backup is written only with writeBackupLast set and the backup interval
                    ' passed: once to a rotating numbered file and once to backupLast.tc3d, which
                    ' always holds the newest one.
                    If writeBackupLast = True And secondsFromLastBackupWritten > backupDiff0 Then
                        session.Save(Application.StartupPath + "\backup" & backupTC3D & ".tc3d")
                        session.Save(Application.StartupPath + "\backupLast.tc3d")
                        lastBackupWritten = Date.Now
                        ' The switch's off text is set the same way whether or not a backup was
                        ' written.
                        If startPelraTo = True Then
                            SwitchButtonItem1.OffText = "Beschlag"
                        Else
                            SwitchButtonItem1.OffText = "Off"
                        End If
                        changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString & " Backup")
                    Else
                        Dim secondsFromLastBackupWritten0 As Integer
                        secondsFromLastBackupWritten0 = DateDiff("n", lastBackupWritten, Now())
                        If startPelraTo = True Then
                            SwitchButtonItem1.OffText = "Beschlag"
                        Else
                            SwitchButtonItem1.OffText = "Off"
                        End If
                    End If
                    ' backupTC3D advances on every undo snapshot, not only on backups, and wraps
                    ' from 6 back to 1, so numbered backups rotate through slots 1 to 5.
                    backupTC3D = backupTC3D + 1
                    If backupTC3D >= 6 Then
                        backupTC3D = 1
                    End If
                    lastUndoWritten = Date.Now
                End If

                changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString)
                ' updateUIActive stays 1 only for the duration of UpdateUI, so redraw requests
                ' raised inside it come back early and set UIChanged instead.
                updateUIActive = 1
                UpdateUI()
                updateUIActive = 0

                ' If UpdateUI asked for a redraw, the view is zoomed to fit and the method calls
                ' itself once with writeTime 1; a single-cabinet project in redrawActiveOnly mode
                ' 1 is switched to a full redraw first. The inner call runs its own undo check and
                ' writes its own timing file.
                If UIChanged = 1 Then
                    UIChanged = 0
                    Model1.ZoomFit()
                    If redrawActiveOnly = 1 And maxCab = 0 Then
                        redrawActiveOnly = 0
                    End If
                    drawCabinetLocal(1)
                End If
                changeVarsUI.addToTimeStr(DateDiff("S", timerstart0, Now()).ToString & " Ende")

                ' The timing file is recreated on every draw, so after a repeated draw the outer
                ' call's write, which comes last, is what remains; it holds timeStr followed by a
                ' final stamp.
                Dim fs1 As FileStream = New FileStream(Application.StartupPath() & "\TimerDrawCabinet.log", FileMode.Create, FileAccess.Write)
                Dim writer1 As StreamWriter = New StreamWriter(fs1, System.Text.Encoding.Default)

                writer1.WriteLine(timeStr)
                timeStr = DateDiff("S", timerstart0, Now()).ToString & " Final"
                writer1.WriteLine(timeStr)
                writer1.Close()
                fs1.Close()

                ' endMouseMove is cleared when drawing finishes, and with iniBeep set to 1 a beep
                ' signals the end of the draw.
                endMouseMove = False
                If iniBeep = 1 Then
                    Beep()
                End If
            End If
        End If


    End Sub

End Class
