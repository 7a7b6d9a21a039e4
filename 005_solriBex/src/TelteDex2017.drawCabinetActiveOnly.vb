' Rebuilds the 3D model for a contiguous range of cabinets on the main form. It drops the range's
' stored entity IDs, part records and mesh entities, then recomputes and redraws each cabinet in
' order, recording the first and last entity index each one occupies. Afterwards it can draw the
' room, deferred merged panels, and an exploded view with part-number labels and part-list
' drawings, and it syncs ribbon toggles with the active cabinet. It then snapshots project, room
' and cabinet state into the undo session and, past a time threshold, writes rotating backup
' files. The global active-cabinet index is overwritten in the loops and restored from a saved
' copy before the ribbon sync.
Imports System
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports devDept.Geometry       'geometry
Imports devDept.Eyeshot.Labels
Imports devDept.Graphics
Imports devDept.Eyeshot      'model
Imports devDept.Serialization   'serialize3dm
Imports devDept.Eyeshot.Rendered
Imports devDept.Eyeshot.Entities
Imports System.Security.AccessControl
Imports devDept.Eyeshot.Translators
Imports System.IO.Compression
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Schema.Extensions
Imports RestSharp
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Utilities
Imports System.ComponentModel.Design

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

#Region "declaration"
#End Region
    '----------------------------------------------------------------------------------
    Sub drawCabinetActiveOnly(ByVal cabParameterActiveStart As Integer, ByVal cabParameterActiveLast As Integer)
        globalVars.timerstart0 = DateTime.Now

        ' With no cabinets there is nothing to index, and the range arguments would be out of
        ' bounds below.
        If globalVars.cabParameterList.Count = 0 Then Exit Sub

        If justStarting Then Exit Sub

        ' While another UI update is running, the redraw is not done here; UIChanged is set to 1
        ' so the request is recorded instead of lost.
        If updateUIActive = 1 Then
            UIChanged = 1
            Exit Sub
        End If

        globalVars.drawHolesLast = True
        ' comboChangeUI is 1 only for the duration of the text assignment, so code that reads the
        ' flag can tell this change came from here and not from the user.
        comboChangeUI = 1
        ' The label is the 1-based cabinet number plus its name, e.g. start index 0 for a cabinet
        ' named "Base" gives "1 - Base".
        ComboBox1.Text = (cabParameterActiveStart + 1).ToString + " - " + globalVars.cabParameterList(cabParameterActiveStart).cabName
        comboChangeUI = 0

        ' The part grid is emptied only when the part list is going to be recalculated;
        ' fillPartlist near the end may refill it.
        If noRecalcPartlist = False Then
            DataGridView1.Rows.Clear()
        End If
        ' Every stored ID whose value is at least the start index is dropped from each category
        ' list, so the redraw can add the range's IDs again without duplicates.
        globalVars.cabIDsCA.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsCI.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsFront.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsInterior.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsArrow.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsDim.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsDimArea.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsTCcube.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsTCcubeArea.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsPlinth.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsTrimTop.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        globalVars.cabIDsOBJImport.RemoveAll(Function(item As Integer) item >= cabParameterActiveStart)
        ' Inclusive count of model entities from the first part of the start cabinet to the last
        ' part of the end cabinet, e.g. first ID 120 and last ID 179 give 179 - 120 + 1 = 60.
        Dim lastCabIDsAdd = globalVars.cabParameterList(cabParameterActiveLast).cabLastPartID - globalVars.cabParameterList(cabParameterActiveStart).cabFirstPartID + 1 '+1 for next createcabinet   
        ' For each cabinet in the range, entity IDs are shifted by the block size and its part
        ' records are removed, so the part lists hold nothing stale when calcCabinetCall rebuilds
        ' them.
        For elem As Integer = cabParameterActiveStart To cabParameterActiveLast
            moveEntityIDs(elem, lastCabIDsAdd)
            globalVars.partList.RemoveAll(Function(item As partDetails) item.partCabinetActive = elem)
            globalVars.cabPartList.RemoveAll(Function(item As cabParts) item.partCabinetActive = elem)
        Next

        ' A pending new-cabinet preview (entCabinetNew > -1) has its entity span removed first.
        If entCabinetNew > -1 Then
            removeEntities(entCabinetNewStart, entCabinetNewEnd)
        End If
        ' Removing one block assumes the range's entities sit contiguously from the start
        ' cabinet's cabFirstPartID onward, which the cabFirstPartID/cabLastPartID bookkeeping in
        ' the draw loop sets up.
        Model1.Entities.RemoveRange(globalVars.cabParameterList(cabParameterActiveStart).cabFirstPartID, lastCabIDsAdd)

        ListBox1.Items.Clear()
        ' Per-draw accumulators are reset so the redraw starts from zero drawer offset, zero
        ' exported parts and the pro-version message not yet shown.
        lastDrawerVector = New Vector3D(0, 0, 0)
        globalVars.partCountExport = 0
        globalVars.isProVersionMsgShown = False
        cabDrawing.removeEmptyItemscabPartsBackupList()
        TreeView1.Nodes.Clear()


        Dim timerend0 As DateTime = DateTime.Now
        '---------------------------------------------
        drawCabParameterActive = globalVars.cabParameterActive
        ' cabDetailBack picks the source of the back-panel inset cabDistanceBack: 1 groove
        ' distance, 2 rebate distance minus the thickness of partType(9), e.g. 20 - 8 = 12, and 4
        ' or 5 their own groove distances. With 0 or 3 the value is left as it is. Only the active
        ' cabinet is updated, not every cabinet in the range.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack <> 0 Then
            If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 1 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDist
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 2 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackRebateDist - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 3 Then
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 4 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDistTyp4
            ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBack = 5 Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabBackGrooveDistTyp5
            End If
        End If
        '---------------------------------------------


        For elem As Integer = cabParameterActiveStart To cabParameterActiveLast

            ' Drawing routines read the global active index, so it is set to each cabinet before
            ' that cabinet is computed.
            globalVars.cabParameterActive = elem
            ' A price record is appended for each drawn cabinet, and the entry at the active index
            ' is then zeroed.
            globalVars.priceDV.Add(New PriceEstimation())
            globalVars.priceDV(globalVars.cabParameterActive).initialiseZero()
            fillPosXYZ()
            fillWidth()
            ' The cabinet's own part and connection-area lists are cleared so calcCabinetCall
            ' fills them afresh and does not append to old data.
            globalVars.cabParameterList(elem).cabPartList.Clear()
            globalVars.cabParameterList(elem).cabConnectionAreas.Clear()
            ' The current entity count is the index of the first entity this cabinet will add,
            ' e.g. 120 existing entities give cabFirstPartID 120.
            globalVars.cabParameterList(elem).cabFirstPartID = Model1.Entities.Count()
            cabDrawing.calcCabinetCall()

            ' startBox selects box dimensioning instead of cabinet dimensioning; both add entities
            ' before cabLastPartID is taken, so dimensions fall inside the cabinet's span.
            If globalVars.startBox = True Then
                drawDimensionsOfBox(elem)
            Else
                drawDimensionsOfCabinet(elem)
            End If
            ' The last added entity is at Count - 1, e.g. with 180 entities after drawing the span
            ' is 120 to 179; the next call relies on this for its removal count.
            globalVars.cabParameterList(elem).cabLastPartID = Model1.Entities.Count() - 1
        Next
        ' The room is skipped only when startCorpora and formIsClosing are both true.
        If Not (globalVars.startCorpora And globalVars.formIsClosing) Then
            roomDrawing.drawRoom()
        End If

        Dim timerend1 As DateTime = DateTime.Now
        ' With drawLast set, panels queued in cabPartList are drawn now as merged meshes, each
        ' with the active index switched to its own cabinet. The length values are passed both as
        ' the panel size and again after the position.
        If globalVars.drawLast Then
            For Each cab As cabParts In globalVars.cabPartList
                globalVars.cabParameterActive = cab.partCabinetActive
                drawPanel3DMergeMesh(cab.partPolygonBottom, cab.partPolygonTop, cab.partOrientation, cab.lengthXprop, cab.lengthYprop, cab.lengthZprop, _
                            cab.angleLeftprop, cab.angleRightprop, cab.angleFrontprop, cab.angleBackprop, _
                            cab.posXprop, cab.posYprop, cab.posZprop, cab.lengthXprop, cab.lengthYprop, cab.lengthZprop, _
                            cab.idPartprop, cab.partName, cab.partType, cab.idParentAreaprop, cab.rotateYprop, 0, 0, 0, 0, "")
            Next
        End If

        ' Labels are cleared on every redraw and rebuilt below only for the exploded view, so old
        ' part numbers never remain.
        Model1.ActiveViewport.Labels.Clear()
        ' The slider drives an exploded view. Value 1 only runs the visibility and part-list pass,
        ' and values above 1 also move, shrink and label parts.
        If Slider1.Value >= 1 And Slider1.Visible = True Then
            Dim entiD As Integer = 0
            For i As Integer = 0 To Model1.Entities.Count - 1
                Dim en As Entity = Model1.Entities(i)
                If Slider1.Value > 1 Then
                    ' Entities thinnest along Y (front- or back-facing panels) are pushed away by
                    ' half the cabinet depth, outward when their minimum Y is already below
                    ' -cabDepth/2, otherwise in +Y.
                    If en.BoxSize.Y < en.BoxSize.Z And en.BoxSize.Y < en.BoxSize.X Then
                        If en.BoxMin.Y < -globalVars.cabDepth / 2 Then
                            en.Translate(New Vector3D(0, -globalVars.cabDepth / 2, 0))
                        Else
                            en.Translate(New Vector3D(0, +globalVars.cabDepth / 2, 0))
                        End If
                    End If
                    ' Each entity shrinks about its own box centre by 1/(1 + value/10), e.g.
                    ' slider 5 gives 1/1.5, about 0.67.
                    en.Scale(New Point3D(en.BoxMin.X + en.BoxSize.X / 2, en.BoxMin.Y + en.BoxSize.Y / 2, en.BoxMin.Z + en.BoxSize.Z / 2), 1 / (1 + Slider1.Value / 10))

                End If
                Dim p As partDetails = CType(en.EntityData, partDetails)
                ' Entities without partDetails data (room, dimensions and similar) are hidden in
                ' the exploded view, as are part type 0 entities once the slider is above 1.
                If p Is Nothing Then
                    en.Visible = False
                ElseIf p.partTypeID = 0 And Slider1.Value > 1 Then
                    en.Visible = False
                Else
                    If en.Visible Then
                        If Slider1.Value > 1 Then
                            ' The label sits at the centre of the box as it is after scaling and
                            ' shows the part's list string, with a transparent fill and dark grey
                            ' text.
                            Dim lts As New LeaderAndText(New Point3D(en.BoxMin.X + en.BoxSize.X / 2, en.BoxMin.Y + en.BoxSize.Y / 2, en.BoxMin.Z + en.BoxSize.Z / 2), p.partIDPartlistStr, New Font("Tahoma", 10), Color.White, New Vector2D(0, 0))
                            CType(lts, TextOnly).FillColor = Color.FromArgb(0, 0, 0, 0)
                            lts.Color = Color.FromArgb(255, 55, 55, 55)
                            Model1.ActiveViewport.Labels.Add(lts)
                        End If
                        ' Only parts of the saved active cabinet are listed. Val reads the leading
                        ' number of e.g. "3_12" as 3, i.e. cabinet index 2, and edge entities and
                        ' type 0 are excluded.
                        If CheckBoxX4.Checked = True And Val(p.partIDPartlistStr) - 1 = drawCabParameterActive And p.partTypeID <> 0 And p.partTextureName <> "__EDGE__" Then 'entity is visible
                            Dim partIDPartlistStr() As String = Split(p.partIDPartlistStr, "_")
                            ' The text after the last underscore is the 1-based part number, e.g.
                            ' "12" becomes index 11. entiD counts the rows drawn so far.
                            drawPartlist(drawCabParameterActive, Val(partIDPartlistStr.Last) - 1, entiD, "")
                            entiD = entiD + 1
                        End If
                    End If


                End If
            Next
            If CheckBoxX4.Checked = True Then
                ' Hardware rows start one slot after the last part row.
                drawPartlistHardware(drawCabParameterActive, entiD + 1)
            End If

            Model1.Entities.Regen()
            Model1.Invalidate()
        End If


        Dim timerend2 As DateTime = DateTime.Now

        ' From here on the previously active cabinet is current again for the roof, the ribbon
        ' toggles and the part list.
        globalVars.cabParameterActive = drawCabParameterActive
        ' Roof slopes are drawn for any positive drawRoom3D except 33.
        If globalVars.drawRoom3D > 0 And globalVars.drawRoom3D <> 33 Then
            drawRoofSlopeL()
            drawRoofSlopeR()
        End If
        ' cabDetailMS maps to the three exclusive toggles: 1 checks ButtonItem95, 2 checks
        ' ButtonItem74, 4 checks ButtonItem93, and 3 clears all three. Any other value leaves them
        ' as they were.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 1 Then
            Me.ButtonItem74.Checked = False
            Me.ButtonItem93.Checked = False
            Me.ButtonItem95.Checked = True
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 2 Then
            Me.ButtonItem74.Checked = True
            Me.ButtonItem93.Checked = False
            Me.ButtonItem95.Checked = False
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 3 Then
            Me.ButtonItem74.Checked = False
            Me.ButtonItem93.Checked = False
            Me.ButtonItem95.Checked = False
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailMS = 4 Then
            Me.ButtonItem74.Checked = False
            Me.ButtonItem93.Checked = True
            Me.ButtonItem95.Checked = False
        End If
        ' Divide toggles mirror the active cabinet's flags directly.
        Me.ButtonItem66.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideTop
        Me.ButtonItem85.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabDivideBottom
        Me.ButtonItem92.Checked = globalVars.cabParameterList(globalVars.cabParameterActive).cabDividePlinth


        Dim timerend3 As DateTime = DateTime.Now
        ' The part list is refilled only when the side panel is wider than 100 pixels, the overlay
        ' controls are hidden, and ComboBox2 is not set to either of the two excluded list names.
        If Panel3.Width > 100 And globalVars.cabParameterList.Count > 0 And Me.TextBoxX8.Visible = False And Me.LabelX4.Visible = False And ListView2.Visible = False And Me.ComboBox2.Text <> "Stückliste_20XX" And Me.ComboBox2.Text <> "hey.kitchen" Then
            fillPartlist()
        End If

        Model1.Entities.Regen()
        Model1.Invalidate()
        ' DateDiff with "s" gives whole seconds since the last backup and since the last undo
        ' snapshot.
        Dim secondsSinceBackup As Long = DateDiff("s", globalVars.lastBackupWritten, Now)
        Dim secondsSinceUndo As Long = DateDiff("s", globalVars.lastUndoWritten, Now)
        Dim parT As Integer = 10
        Dim parT2 As Integer = 3
        ' Thresholds are 10 s for backups and 3 s for undo snapshots, relaxed to 300 s and 60 s
        ' when SwitchButtonItem1 is off or in demo mode.
        If SwitchButtonItem1.Value = False Or globalVars.isDemo Then
            parT = 300
            parT2 = 60
        End If
        ' A snapshot is taken only when undo/redo is not stopped and more than parT2 seconds have
        ' passed, which limits how often history is written during rapid redraws.
        If stopUndoRedo = False And secondsSinceUndo > parT2 Then
            'write history
            session.Data.nameProjectDM = globalVars.nameProjectStr
            session.Data.nameProjectCustomerDM = globalVars.nameProjectCustomerStr
            session.Data.nameProjectInfoDM = globalVars.nameProjectInfoStr
            session.Data.nameProjectCommissionDM = globalVars.nameProjectCommissionStr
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
            session.Data.wallPolygonDM = globalVars.cabWallPolygon
            session.Data.windowTextureDM = cabDimensions.windowTexture
            session.Data.chimneyTextureDM = cabDimensions.chimneyTexture
            session.Data.socketTextureDM = cabDimensions.socketTexture
            session.Data.doorTextureDM = cabDimensions.doorTexture
            session.Data.posterTextureDM = cabDimensions.posterTexture
            session.Data.floorTextureDM = cabDimensions.floorTexture
            session.Data.ceilingTextureDM = cabDimensions.ceilingTexture
            session.Data.heyKitchenDM = cabDimensions.heyKitchenVals
            '-------
            Dim dataObjectUndo As New DataModel(False)
            dataObjectUndo.roomWidthDM = cabDimensions.roomWidth
            dataObjectUndo.roomDepth1DM = cabDimensions.roomDepth1
            dataObjectUndo.roomDepth2DM = cabDimensions.roomDepth2
            dataObjectUndo.roomHeightDM = cabDimensions.roomHeight
            dataObjectUndo.DtRDM = cabDimensions.DtR
            dataObjectUndo.slSZDM = cabDimensions.slSZ
            dataObjectUndo.slSXDM = cabDimensions.slSX
            dataObjectUndo.slADM = cabDimensions.slA
            dataObjectUndo.srSZDM = cabDimensions.srSZ
            dataObjectUndo.srSXDM = cabDimensions.srSX
            dataObjectUndo.srADM = cabDimensions.srA
            dataObjectUndo.wall1TextureDM = cabDimensions.wall1Texture
            dataObjectUndo.wall2TextureDM = cabDimensions.wall2Texture
            dataObjectUndo.wall3TextureDM = cabDimensions.wall3Texture
            dataObjectUndo.wall4TextureDM = cabDimensions.wall4Texture
            dataObjectUndo.wallPolygonDM = globalVars.cabWallPolygon
            dataObjectUndo.windowTextureDM = cabDimensions.windowTexture
            dataObjectUndo.chimneyTextureDM = cabDimensions.chimneyTexture
            dataObjectUndo.socketTextureDM = cabDimensions.socketTexture
            dataObjectUndo.doorTextureDM = cabDimensions.doorTexture
            dataObjectUndo.posterTextureDM = cabDimensions.posterTexture
            dataObjectUndo.floorTextureDM = cabDimensions.floorTexture
            dataObjectUndo.ceilingTextureDM = cabDimensions.ceilingTexture
            dataObjectUndo.roomListChimneysDM = cabDimensions.chimneys
            dataObjectUndo.roomListWindowsDM = cabDimensions.wallWindows
            dataObjectUndo.roomListDoorsDM = cabDimensions.doors
            dataObjectUndo.roomListSocketsDM = cabDimensions.sockets
            dataObjectUndo.roomListPostersDM = cabDimensions.posters
            dataObjectUndo.nameProjectDM = globalVars.nameProjectStr
            dataObjectUndo.nameProjectCustomerDM = globalVars.nameProjectCustomerStr
            dataObjectUndo.nameProjectInfoDM = globalVars.nameProjectInfoStr
            dataObjectUndo.nameProjectCommissionDM = globalVars.nameProjectCommissionStr
            dataObjectUndo.roomSockelleistenHeightDM = cabDimensions.sockelleisteHeight
            dataObjectUndo.roomSockelleistenDickeDM = cabDimensions.sockelleisteDicke
            dataObjectUndo.roomSockelleistenYNDM = cabDimensions.sockelleisteYN
            dataObjectUndo.roomSockelleistenCutoutDM = cabDimensions.sockelleisteCutout
            dataObjectUndo.heyKitchenDM = cabDimensions.heyKitchenVals
            '--------
            For elem As Integer = 0 To globalVars.cabParameterList.Count - 1
                dataObjectUndo.cabParameterListDM.Add(globalVars.cabParameterList(elem))
            Next

            dataObjectUndo.cabAreaParameterBackupListDM = globalVars.cabAreaParameterBackupList
            dataObjectUndo.cabPartsBackupListDM = globalVars.cabPartsBackupList
            dataObjectUndo.cabConnectionsListDM = globalVars.cabCNCConnectionList
            dataObjectUndo.cabCoverListDM = globalVars.cabCNCCoverList
            dataObjectUndo.cabFreePatternListDM = globalVars.cabCNCFreePatternList
            dataObjectUndo.cabSlidingDoorsListDM = globalVars.cabCNCSlidingDoorsList
            dataObjectUndo.cabDrawersListDM = globalVars.cabCNCDrawersList
            dataObjectUndo.cabHingesListDM = globalVars.cabCNCHingesList
            dataObjectUndo.cabLidListDM = globalVars.cabCNCLidList
            dataObjectUndo.cabPlinthLegListDM = globalVars.cabCNCPlinthLegList
            dataObjectUndo.cabClothRailListDM = globalVars.cabCNCClothRailList
            dataObjectUndo.cabPatternListDM = globalVars.cabCNCPatternList
            dataObjectUndo.cabConnectionP2PFamilyDM = globalVars.cabCNCConnectionP2PFamilyList
            dataObjectUndo.cabConnectionP2PDM = globalVars.cabCNCConnectionP2PList
            dataObjectUndo.cabMaterialsetListDM = globalVars.cabMaterialsetList
            dataObjectUndo.cabPanelListDM = globalVars.cabPanelList
            dataObjectUndo.cabVeneerListDM = globalVars.cabVeneerList
            dataObjectUndo.cabSurfaceListDM = globalVars.cabSurfaceList
            dataObjectUndo.cabEdgeListDM = globalVars.cabEdgeList
            dataObjectUndo.cabPricingListDM = globalVars.cabPricingList

            session.Data = dataObjectUndo
            session.PreserveDataState()

            ' A backup is written only when writeBackupLast is set and more than parT seconds have
            ' passed. It goes to a numbered rotating file and to backupLast.tc3d, and the backup
            ' timestamp is reset.
            If (writeBackupLast = True And secondsSinceBackup > parT) Then
                session.Save(Application.StartupPath & "\backup" & backupTC3D & ".tc3d")
                session.Save(Application.StartupPath & "\backupLast.tc3d")

                globalVars.lastBackupWritten = Now
                ' Both branches give the switch the same off label, chosen by startPelraTo.
                If (globalVars.startPelraTo) Then
                    SwitchButtonItem1.OffText = "Beschlag"
                Else
                    SwitchButtonItem1.OffText = "Off"
                End If
            Else
                Dim test As Long = DateDiff("n", globalVars.lastBackupWritten, Now)
                If (globalVars.startPelraTo) Then
                    SwitchButtonItem1.OffText = "Beschlag"
                Else
                    SwitchButtonItem1.OffText = "Off"
                End If
            End If
            ' The backup slot advances on each undo snapshot, whether or not a backup was written,
            ' and cycles through 1 to 5, e.g. 5 becomes 6 and is then reset to 1.
            backupTC3D += 1
            If backupTC3D >= 6 Then
                backupTC3D = 1
            End If
        End If


    End Sub
    '------------------------------------------------------------------------------

#Region "Designer"
#End Region

End Class
