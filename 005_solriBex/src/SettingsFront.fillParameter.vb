Imports devDept.Geometry

Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies every grid row to the selected front or the active cabinet, then backs up and
    ''' redraws. The hotspot string picks the area and front. Each row is matched by name to a
    ''' listSettings index and parsed into one property. After the loop, cabParameterBackup and
    ''' drawCabinetLocal run once each, in that order. The backup therefore sees all edits of this
    ''' pass, and the redraw follows it.
    ''' </summary>
    Private Sub fillParameter()
        ' hotspotSelected is split on "_". Part 1 is the cabAreaList key and part 2 the fronts
        ' key, so for "x_3_1" area 3 and front 1 are edited.
        Dim hotspotSP() As String = Split(globalVars.hotspotSelected, "_")
        ' If the hotspot has fewer than three parts, nothing is applied, backed up or redrawn.
        If hotspotSP.Length >= 3 Then
            ' Area of the selected hotspot. It supplies the oneFront flag and the ID values handed
            ' to cabParameterBackup after the loop.
            Dim cabArea As cabArea = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1))
            ' Front that the per-front rows write to: handles, hinge offsets, drawer sizes, names
            ' and overlaps.
            Dim cabAreaFront As cabAreaParameter.front = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1)).cabAreaParameters.fronts(hotspotSP(2))
            ' Rows are applied top to bottom. If the same name appears twice, the later row
            ' overwrites the earlier value.
            For i = 0 To DataGridView1.Rows.Count - 1
                ' Selection follows the row being applied. This only changes what the grid shows
                ' and does not affect the values written.
                DataGridView1.ClearSelection()
                DataGridView1.Rows(i).Selected = True
                ' The first Case whose nameSetting equals the name cell wins, so two settings with
                ' the same name would only ever feed the lower index. Rows with no matching name
                ' are skipped.
                Select Case DataGridView1.Item(0, i).Value
                    Case listSettings(0).nameSetting
                        ' Values above 10 count as a fixed height and values of 10 or less as a
                        ' ratio. For example, 250 sets heightFix 250 and heightRatio 0, while 2
                        ' sets heightRatio 2 and heightFix 0.
                        If cabMath.valFromString(DataGridView1.Item(1, i).Value) > 10 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1)).cabAreaParameters.fronts(hotspotSP(2)).heightFix = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1)).cabAreaParameters.fronts(hotspotSP(2)).heightRatio = 0
                        Else
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1)).cabAreaParameters.fronts(hotspotSP(2)).heightRatio = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1)).cabAreaParameters.fronts(hotspotSP(2)).heightFix = 0
                            ' A ratio of 0 would leave the front with neither a fixed height nor a
                            ' ratio, so it is raised to 1. Entering 0 therefore gives heightRatio
                            ' 1 and heightFix 0.
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1)).cabAreaParameters.fronts(hotspotSP(2)).heightRatio = 0 Then
                                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1)).cabAreaParameters.fronts(hotspotSP(2)).heightRatio = 1
                            End If
                        End If
                        ' height keeps the raw parsed number in both modes, so it holds either
                        ' millimetres or a ratio, depending on the branch above.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1)).cabAreaParameters.fronts(hotspotSP(2)).height = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(1).nameSetting
                        ' Front type is stored on the area parameters, so it covers every front of
                        ' that area.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(hotspotSP(1)).cabAreaParameters.Fronttype = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(2).nameSetting
                        ' A single "-" means no handle and is stored as the text "-1". Any other
                        ' value is parsed as a number.
                        If DataGridView1.Item(1, i).Value = "-" Then cabAreaFront.handleType = "-1" Else cabAreaFront.handleType = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(3).nameSetting
                        cabAreaFront.distHoles = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(4).nameSetting
                        cabAreaFront.distHandleHorizontal = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(5).nameSetting
                        cabAreaFront.distHandleVertical = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(6).nameSetting
                        ' Rows written to cabParameterList(cabParameterActive) change the whole
                        ' active cabinet, not just the selected front.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabHandlePosHandleZMax = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(7).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabHandleMaxWidthDrawer = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(8).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistBottom = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(9).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeDistTop = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(10).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                        ' A missing, zero or negative maximum hinge distance is replaced by 600,
                        ' so the stored value is always positive.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist <= 0 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxDist = 600
                        End If
                    Case listSettings(11).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeMaxWidth = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(12).nameSetting
                        ' Rows 12 through 21 fill doorHingeDistMoveZ slots 0 through 9, one slot
                        ' per row. The array therefore needs at least ten entries.
                        cabAreaFront.doorHingeDistMoveZ(0) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(13).nameSetting
                        cabAreaFront.doorHingeDistMoveZ(1) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(14).nameSetting
                        cabAreaFront.doorHingeDistMoveZ(2) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(15).nameSetting
                        cabAreaFront.doorHingeDistMoveZ(3) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(16).nameSetting
                        cabAreaFront.doorHingeDistMoveZ(4) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(17).nameSetting
                        cabAreaFront.doorHingeDistMoveZ(5) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(18).nameSetting
                        cabAreaFront.doorHingeDistMoveZ(6) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(19).nameSetting
                        cabAreaFront.doorHingeDistMoveZ(7) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(20).nameSetting
                        cabAreaFront.doorHingeDistMoveZ(8) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(21).nameSetting
                        cabAreaFront.doorHingeDistMoveZ(9) = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(22).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabWoodenDrawerType = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(23).nameSetting
                        cabAreaFront.drawerHeight = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(24).nameSetting
                        cabAreaFront.drawerDepth = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(25).nameSetting
                        ' The whole cell text goes through valFromString for the maximum drawer
                        ' height. The same text may also carry slash-separated extras, read below.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDrawerMaxHeight = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                        Dim cabDrawerMaxHeight As String = DataGridView1.Item(1, i).Value
                        Dim cabDrawerMaxHeightSP() As String = Split(cabDrawerMaxHeight, "/")
                        ' Only four or more parts set the extras. For example, "400/10/12/2" gives
                        ' lzSideLeft 10, lzSideRight 12 and noShelvesDrawer 2. "400/10" leaves all
                        ' three unchanged.
                        If cabDrawerMaxHeightSP.Length > 3 Then
                            cabAreaFront.lzSideLeft = cabMath.valFromString(cabDrawerMaxHeightSP(1))
                            cabAreaFront.lzSideRight = cabMath.valFromString(cabDrawerMaxHeightSP(2))
                            cabAreaFront.noShelvesDrawer = cabMath.valFromString(cabDrawerMaxHeightSP(3))
                        End If
                    Case listSettings(26).nameSetting
                        cabAreaFront.moveDrawerZ = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(27).nameSetting
                        ' oneFront becomes True only when the value is 1 and
                        ' checkVersionOK(202305) returns True. Every other case clears it, so an
                        ' unchecked version always switches it off.
                        If cabMath.valFromString(DataGridView1.Item(1, i).Value) = 1 And cabMath.checkVersionOK(202305) Then cabArea.cabAreaParameters.oneFront = True Else cabArea.cabAreaParameters.oneFront = False
                    Case listSettings(28).nameSetting
                        ' A value like "3/5" sets cabGapBottomprop from the whole text and
                        ' cabGapBottomFrontblende to 5. Without a slash, the Frontblende value
                        ' keeps its previous setting.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomprop = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                        Dim cabGapBottom As String = DataGridView1.Item(1, i).Value
                        Dim cabGapBottomSP() As String = Split(cabGapBottom, "/")
                        If cabGapBottomSP.Length > 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabGapBottomFrontblende = cabMath.valFromString(cabGapBottomSP(1))
                        End If
                    Case listSettings(29).nameSetting
                        ' Same split as for the bottom gap: the part after the first slash sets
                        ' cabGapTopFrontblende, and any further parts are ignored.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopprop = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                        Dim cabGapTop As String = DataGridView1.Item(1, i).Value
                        Dim cabGapTopSP() As String = Split(cabGapTop, "/")
                        If cabGapTopSP.Length > 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabGapTopFrontblende = cabMath.valFromString(cabGapTopSP(1))
                        End If
                    Case listSettings(30).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabGapLeftprop = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(31).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabGapRightprop = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(32).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideprop = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(33).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInside2MS = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(34).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabGapInsideZ = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(35).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabDistInlayFront = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(36).nameSetting
                        cabAreaFront.drawFrontAsFrame = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(37).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameWidth = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(38).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameMinSize = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(39).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameFillingOverlap = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(40).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameType = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(41).nameSetting
                        ' Stored as the raw cell value, without valFromString, as is the divider
                        ' row below.
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDepthShakerPocket = DataGridView1.Item(1, i).Value
                    Case listSettings(42).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontFrameDivider = DataGridView1.Item(1, i).Value
                    Case listSettings(43).nameSetting
                        If cabMath.valFromString(DataGridView1.Item(1, i).Value) = 1 Then
                            ' Only a parsed value of exactly 1 enables the trim face frame. Any
                            ' other number disables it.
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame = True
                        Else
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrame = False
                        End If
                    Case listSettings(44).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimFaceFrameWidth = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(45).nameSetting
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabFrontCornerRadius = cabMath.valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(46).nameSetting
                        ' When startPelraTo is set, the typed drawer name is ignored and the current
                        ' one is kept.
                        If globalVars.startPelraTo Then
                            cabAreaFront.drawerName = cabAreaFront.drawerName
                        Else
                            cabAreaFront.drawerName = DataGridView1.Item(1, i).Value
                        End If
                    Case listSettings(47).nameSetting

                        ' Appends only when the cell is not empty, a drawer name already exists
                        ' and checkVersionOK(202047) returns True. If row 46 comes earlier in the
                        ' grid, the name built here starts from the value that row just set.
                        If DataGridView1.Item(1, i).Value <> "" And cabAreaFront.drawerName <> "" And cabMath.checkVersionOK(202047) Then
                            If globalVars.startPelraTo Then
                                cabAreaFront.drawerName = PelraToAuszugStr
                            Else
                                ' For example, drawer name "Box" and cell "Soft" give "Box >>
                                ' Soft". Each further pass appends another " >> " segment to the
                                ' stored name.
                                cabAreaFront.drawerName = cabAreaFront.drawerName & " >> " & DataGridView1.Item(1, i).Value
                            End If

                        End If

                    Case listSettings(48).nameSetting
                        ' Hinge name is copied unparsed, so empty text clears it.
                        cabAreaFront.hingeName = DataGridView1.Item(1, i).Value
                    Case listSettings(49).nameSetting
                        ' The handle material row only has an effect when startPelraTo is set. In
                        ' that case it sets the doorHandle part type's material name and takes the
                        ' texture from PelraToDistTexture. Otherwise the row is ignored.
                        If globalVars.startPelraTo Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.PartTypeEnum.doorHandle).partTypeMaterialName = DataGridView1.Item(1, i).Value
                            globalVars.cabParameterList(globalVars.cabParameterActive).partType(globalVars.PartTypeEnum.doorHandle).partTypeTexture = globalVars.PelraToDistTexture
                        End If
                    Case listSettings(50).nameSetting
                        ' The individual overlaps are assigned straight from the cell, with no
                        ' valFromString parsing.
                        cabAreaFront.overlapfrontIndividualright = DataGridView1.Item(1, i).Value
                    Case listSettings(51).nameSetting
                        cabAreaFront.overlapfrontIndividualleft = DataGridView1.Item(1, i).Value
                    Case listSettings(52).nameSetting
                        ' Val reads only the leading numeric part of the text, so "1 on" yields 1
                        ' and text starting with a letter yields 0.
                        cabAreaFront.pufferOnOff = Val(DataGridView1.Item(1, i).Value)
                    Case listSettings(53).nameSetting
                        ' Val equal to 1 sets cabHingeRefInArea True. Any other value, including
                        ' empty text, sets it False.
                        If Val(DataGridView1.Item(1, i).Value) = 1 Then
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeRefInArea = True
                        Else
                            globalVars.cabParameterList(globalVars.cabParameterActive).cabHingeRefInArea = False
                        End If
                End Select
            Next
            ' Runs once after all rows with the area's ID values, so the backup holds the complete
            ' set of edits from this dialog.
            Call cabDrawing.cabParameterBackup(cabArea.idCAprop, cabArea.idColumnprop, cabArea.idRowprop, cabArea.idCI, cabArea.idSubAreaprop, cabArea.idLevelprop, cabArea.cabAreaParameters.areaIDString)
            ' Redraw comes after the backup, so the drawing uses the parameters just saved.
            TelteDex2017.drawCabinetLocal(0)
        End If
    End Sub
    ''' <summary>
    ''' The handler is empty, so editing a cell changes nothing until fillParameter runs.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

    End Sub
End Class
