' Reacts to every mouse move over the 3D model. It first restores the colour, material and scale
' of the entity hovered on the previous move and removes the labels that move added, then takes
' one of three paths. In cabinet-move mode it shifts the moved cabinet, and the chain of cabinets
' snapped to its left, by a step on a 10-unit grid, and attaches it to the snap hotspot under the
' cursor. In hover mode it highlights the entity under the cursor, builds an information label and
' returns. Otherwise it turns the snapped offset from globalVars.moveFrom into a new value for the
' dimension or overlap of the arrow named in cabChangeStr, clamps it and redraws. Each call
' depends on state the previous call left in globalVars (entityIndexLast with its saved colour and
' texture, moveFrom, cabVerticesSelectedFrom) and in form fields such as arrowBig, the label
' indices and the *Backup values.
Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Runs once per mouse move. It returns early when an Eyeshot action mode is active, when the
    ''' cursor is over the viewport toolbar, when TextBoxX8 is visible outside the two ArrowPartY
    ''' drags, or when cabParameterActive does not point into cabParameterList. Cursor positions
    ''' come from ScreenToPlane on globalVars.movePlane, so which arrow branch can react depends on
    ''' that plane as well as on cabChangeStr. stopUndoRedo and movingMouse are True while a move is
    ''' processed and are reset to False on the normal exits.
    ''' </summary>
    Private Sub model1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Model1.MouseMove

        ' While ActionMode is anything other than None, or while the cursor is over the viewport
        ' toolbar, the move is ignored completely. No highlight is reset, no label is removed and
        ' none of the flags further down are touched.
        If Model1.ActionMode <> devDept.Eyeshot.actionType.None Or Model1.ActiveViewport.ToolBar.Contains(e.Location) Then
            Exit Sub
        End If

        If Not cabChangeStr = "" Then
            'mit enter kann cabChangeStr zurückgesetzt werden und lastEntSelectedPD bekommt den PartDetails index entsprechend
            lastEntSelectedPD = lastEntSelectedPD

        End If

        ' Mouse offsets are rounded down to multiples of gridSnap. snapTolerance is the catch
        ' distance used when an area edge snaps to the matching edge of another area, or to the
        ' computed maximum height in the area height branch.
        Dim gridSnap As Integer = 10
        Dim snapTolerance As Integer = 50
        Dim vertices As devDept.Geometry.Point3D()

        entCabinetNew = -1
        'Textbox besitzt focus, wird ausgewählt beim drücken der Enter Taste - dann focus nicht wegnehmen
        If TextBoxX8.Visible And Not cabChangeStr = "ArrowPartYmin" And Not cabChangeStr = "ArrowPartYmax" Then
            ' Keeping focus on the visible text box lets an Enter press confirm the typed value,
            ' and the move stops here. The ArrowPartYmin and ArrowPartYmax drags are excluded, so
            ' their branches further down keep running and keep feeding the box through
            ' enterValInTextBox.
            TextBoxX8.Focus()
            Exit Sub
        End If


        ' Guards every later cabParameterList(cabParameterActive) access: with no cabinets, or
        ' with an active index past the end, the move is dropped. Example: with 3 cabinets and
        ' cabParameterActive 3, Count - 1 is 2, which is below 3, so the method returns.
        If globalVars.cabParameterList.Count = 0 Or globalVars.cabParameterList.Count - 1 < globalVars.cabParameterActive Then
            Exit Sub

        End If
        Dim maxID As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count
        ' The previously hovered index is copied before globalVars.entityIndexLast is overwritten
        ' further down. The hover branch uses this copy as a fallback part when CTRL is held over
        ' a Pick hotspot.
        Dim entityIndexLastEntityData As Integer = globalVars.entityIndexLast

        'setzt die zuvor unter der Maus liegende Objekt Farbe zurück


        'setzt globalVars.entityIndexLast Farbe zurück, wenn keine Kabinette oder neu ausgewählt oder gelöscht werden
        If Not (globalVars.cabVerticesSelected = True And globalVars.cabVerticesSelectedID = globalVars.entityIndexLast) Then

            ' The previous hover highlight is undone only when that entity is neither the cabinet
            ' whose vertices are selected nor the fixed selection entSelectedFix. Both of those
            ' keep their marking across moves.
            If (entSelectedFix <> globalVars.entityIndexLast) Then
                ' The index is checked against the current entity count because entities can be
                ' removed or rebuilt between two moves. The restore is also skipped while the left
                ' button is held, so a drag keeps its highlight.
                If globalVars.entityIndexLast >= 0 And Model1.Entities.Count > 0 And Model1.Entities.Count > globalVars.entityIndexLast And Not e.Button = MouseButtons.Left Then
                    Dim ent As devDept.Eyeshot.Entities.Entity = Model1.Entities.Item(globalVars.entityIndexLast)
                    ' Writes back the colour and material that the hover or move branch saved in
                    ' entityIndexLastColor and entityIndexLastTexture before it painted the entity
                    ' magenta.
                    ent.Color = globalVars.entityIndexLastColor
                    ent.MaterialName = globalVars.entityIndexLastTexture
                    ' The part data stored in EntityData decides whether an enlarged cube or arrow
                    ' hotspot has to be shrunk back.
                    Dim entCab As partDetails = Model1.Entities.Item(globalVars.entityIndexLast).EntityData

                    ' Hotspots are only ever enlarged when dividerCubes is above 1. With 1 or
                    ' less, or with an entity that carries no part data, there is no scaling to
                    ' undo.
                    If Not (entCab Is Nothing Or globalVars.dividerCubes <= 1) Then
                        If entCab.partNameprop.Contains("Arrow") Or entCab.partNameprop.StartsWith("cube") Then
                            ' Only the entity recorded in arrowBig was scaled up. Scaling it by 1
                            ' / dividerCubes around the same corner (partXMin, partYMin, partZMin)
                            ' returns it to its size: with dividerCubes 2, the earlier factor 2 is
                            ' undone by 0.5.
                            If arrowBig = globalVars.entityIndexLast Then ent.Scale(New devDept.Geometry.Point3D(entCab.partXMin, entCab.partYMin, entCab.partZMin), 1 / globalVars.dividerCubes)

                        End If

                    End If
                    ' arrowBig is cleared whenever a restore ran, which lets the hover branch
                    ' enlarge the next hotspot it meets.
                    arrowBig = -1
                End If

            End If

        End If


        'Kabinette farbig markieren
        Dim entityIndex As Integer = Model1.GetEntityUnderMouseCursor(e.Location, True)
        ' The entity now under the cursor becomes the one restored on the next move. A negative
        ' result means nothing is hit, and the checks below test for that with >= 0.
        globalVars.entityIndexLast = entityIndex

        'Labels löschen wenn nicht definiert
        If labelIDEntity > -1 Then
            ' Labels added by the previous move are removed by their stored list positions. Each
            ' index goes back to -1, so it is removed only once, and an index at or past the
            ' current label count is dropped without a removal.
            If Model1.ActiveViewport.Labels.Count > labelIDEntity Then
                Model1.ActiveViewport.Labels.RemoveAt(labelIDEntity)
            End If
            labelIDEntity = -1
        End If
        If labelIDVertex2 > -1 Then
            If Model1.ActiveViewport.Labels.Count > labelIDVertex2 Then
                Model1.ActiveViewport.Labels.RemoveAt(labelIDVertex2)
            End If
            labelIDVertex2 = -1
        End If
        ' labelIDVertex1 and labelIDEntity can hold the same position, because the CTRL vertex
        ' label below stores its index in both.
        If labelIDVertex1 > -1 Then
            If Model1.ActiveViewport.Labels.Count > labelIDVertex1 Then
                Model1.ActiveViewport.Labels.RemoveAt(labelIDVertex1)
            End If
            labelIDVertex1 = -1
        End If

        Dim entCab2 As partDetails = Nothing
        ' A negative entityIndex, or any failure inside findPartDetailsOfEntity, ends in the empty
        ' Catch, so entCab2 stays Nothing and no vertex label is drawn.
        Try
            entCab2 = findPartDetailsOfEntity(Model1.Entities(entityIndex))
        Catch ex As Exception

        End Try

        If entCab2 IsNot Nothing Then



            ' Vertex read-outs are shown only for real parts. Connection areas, dimension
            ' entities, cube and ArrowCab hotspots, and the CA and CI area boxes are excluded by
            ' name.
            If Not (entCab2.partNameprop = "connArea" Or entCab2.partNameprop.StartsWith("dim") Or entCab2.partNameprop.StartsWith("cube") Or entCab2.partNameprop.StartsWith("ArrowCab") Or entCab2.partNameprop = "cubeCabinet" Or entCab2.partNameprop = "cubeArea" Or entCab2.partNameprop = "CA" Or entCab2.partNameprop = "CI") Then

                ' The vertex read-out appears only while CTRL is held and an entity is under the
                ' cursor.
                If CTRLDown = True And entityIndex >= 0 Then
                    Dim entPt As New devDept.Geometry.Point3D()

                    Model1.FindClosestVertex(e.Location, pickRadiusEntity, entPt)
                    ' The label position is the closest vertex of the hovered entity within
                    ' pickRadiusEntity of the cursor. When no vertex is that close, vert is
                    ' Nothing and nothing is added.
                    Dim vert As devDept.Eyeshot.Entities.HitVertex = Model1.FindClosestVertex(Model1.Entities(entityIndex), e.Location, pickRadiusEntity)

                    If Not vert Is Nothing Then

                        ' The label text lists the part name and the vertex coordinates, with X
                        ' and Y taken through a Point2D conversion of the Point3D.
                        entPt = vert.Vertex
                        'entity name und x,y,z entspechend der maus position
                        Dim labelString As String = entCab2.partNameprop + vbNewLine + " x= " + CStr(CType(entPt, devDept.Geometry.Point2D).X) + " y= " + CStr(CType(entPt, devDept.Geometry.Point2D).Y) + " z= " + CStr(entPt.Z)

                        ' For hole parts, partIDStr is added as the hardware name line.
                        If entCab2.partNameprop = "hole" Then
                            labelString = labelString + vbNewLine + "Name HW : " + entCab2.partIDStr
                        End If

                        ' The label sits on the vertex with a short leader offset of (0, 5). Its
                        ' red fill sets it apart from the black information labels built in the
                        ' hover branch.
                        Dim lt1 As New devDept.Eyeshot.Labels.LeaderAndText(New devDept.Geometry.Point3D(entPt.X, entPt.Y, entPt.Z), labelString, New Font("Tahoma", 8.25), Color.White, New devDept.Geometry.Vector2D(-0, 5))
                        lt1.FillColor = Color.Red
                        Model1.ActiveViewport.Labels.Add(lt1)
                        ' Both indices point at the same red label, so the removal at the top of
                        ' the next move finds it through either one.
                        labelIDVertex1 = Model1.ActiveViewport.Labels.Count - 1
                        labelIDEntity = Model1.ActiveViewport.Labels.Count - 1

                    End If

                End If
            End If
        End If

        'punkt movefrom im ctrl modus anzeigen
        If (CTRLDown And Not globalVars.moveFromPick Is Nothing) Then
            'x,y,z der movefrom position
            Dim entPt As devDept.Geometry.Point3D = globalVars.moveFromPick
            ' While CTRL is held and a start point has been picked in globalVars.moveFromPick,
            ' that point is shown with its coordinates in a green label. Its position in the label
            ' list is kept in labelIDVertex2 for removal on the next move.
            Dim lt1 As New devDept.Eyeshot.Labels.LeaderAndText(New devDept.Geometry.Point3D(entPt.X, entPt.Y, entPt.Z), " x= " + CStr(CType(entPt, devDept.Geometry.Point2D).X) + " y= " + CStr(CType(entPt, devDept.Geometry.Point2D).Y) + " z= " + CStr(entPt.Z), New Font("Tahoma", 8.25), Color.White, New devDept.Geometry.Vector2D(-0, 5))
            lt1.FillColor = Color.Green
            Model1.ActiveViewport.Labels.Add(lt1)
            labelIDVertex2 = Model1.ActiveViewport.Labels.Count - 1
        End If

        ' Dimension entities shown for an area stay while the cursor is still on the first entity
        ' of their range. Once the cursor is elsewhere, the whole range from First to Last is
        ' removed with removeEntities and the list is emptied.
        If globalVars.cabCADimShown = True And globalVars.cabVerticesSelectedFrom.Count > 0 Then
            If Not entityIndex = globalVars.cabVerticesSelectedFrom.First Then
                removeEntities(globalVars.cabVerticesSelectedFrom.First, globalVars.cabVerticesSelectedFrom.Last)
                globalVars.cabVerticesSelectedFrom.Clear()

            End If

        End If

        ' Same check for area boxes made visible by the cubeArea hover below, but here the range
        ' is only hidden with setinvisibleEntities. If both flags are set, the check above has
        ' already emptied the list and this one does nothing on that move.
        If globalVars.cabCAShown = True And globalVars.cabVerticesSelectedFrom.Count > 0 Then
            If Not entityIndex = globalVars.cabVerticesSelectedFrom.First Then
                setinvisibleEntities(globalVars.cabVerticesSelectedFrom.First, globalVars.cabVerticesSelectedFrom.Last)
                globalVars.cabVerticesSelectedFrom.Clear()

            End If

        End If

        ' An index past the end of the entity list is replaced by 0 in all three places, so later
        ' Entities.Item calls stay in range.
        If entityIndex >= Model1.Entities.Count Then
            entityIndex = 0
            globalVars.entityIndexLast = entityIndex
            globalVars.entityIndex = entityIndex


        End If

        ' diffmove1 is the cursor projected onto movePlane, and diffmove is its grid-snapped
        ' offset from globalVars.moveFrom. The *Before values start as that offset and may then be
        ' rotated, snapped or clamped; they are the values the branches actually apply.
        Dim diffmove1 As devDept.Geometry.Point3D
        Dim diffmove As devDept.Geometry.Vector3D
        Dim diffmoveXBefore As Double
        Dim diffmoveYBefore As Double
        Dim diffmoveZBefore As Double

        'Verhindern des fensterns beim bewegen mit Maus
        If labelIDVertex1 >= 0 And False Then

            'Movemode Cabinet
        ElseIf globalVars.moveCabinetXY = True And globalVars.movePlane = devDept.Geometry.Plane.XY And Model1.Entities.Count > 0 And globalVars.drawingDepth = 100 And e.Button = MouseButtons.None Then
            'Mausbewegung darf nicht undo/redo auslösen
            stopUndoRedo = True
            ' Cabinet move mode runs only on the XY plane at drawingDepth 100 with no button
            ' pressed, so the cabinet follows the cursor without a drag. Unlike the hover branch
            ' it does not return at its end: the general arrow section after this If block also
            ' runs on the same move.
            globalVars.movingMouse = True

            Dim partCabinet As partDetails = Nothing
            Dim ent As devDept.Eyeshot.Entities.Entity
            ' With an entity under the cursor, that entity is painted magenta unless it is the
            ' fixed selection. Its colour and material are saved first for the restore at the
            ' start of the next move. With nothing under the cursor, partCabinet stays Nothing and
            ' the snap points are cleared below.
            If Not entityIndex < 0 Then

                ent = Model1.Entities.Item(entityIndex)
                globalVars.entityIndex = entityIndex
                If Not entSelectedFix = globalVars.entityIndex Then
                    globalVars.entityIndexLastColor = ent.Color
                    globalVars.entityIndexLastTexture = ent.MaterialName
                    ent.Color = Color.FromArgb(255, 0, 255)
                    ent.MaterialName = Nothing

                End If
                vertices = ent.Vertices
                ' findPartDetailsUnderMouse supplies the part whose name selects the snap case
                ' below.
                partCabinet = findPartDetailsUnderMouse()

            End If

            ' ScreenToPlane writes the projected point into diffmove1 by reference. When it is
            ' left as Nothing, the origin is used instead.
            Model1.ScreenToPlane(e.Location, globalVars.movePlane, diffmove1)
            ' moveTotal and moveFrom are created on first use. moveFrom starts at the current
            ' point, so the first step of a move session is zero.
            If diffmove1 Is Nothing Then diffmove1 = New devDept.Geometry.Point3D(0, 0, 0)
            If globalVars.moveTotal Is Nothing Then
                globalVars.moveTotal = New devDept.Geometry.Point3D(0, 0, 0)
            End If

            If globalVars.moveFrom Is Nothing Then
                globalVars.moveFrom = diffmove1

            End If

            'bewegung in mm gerastert
            diffmove = devDept.Geometry.Vector3D.Subtract(diffmove1, globalVars.moveFrom)
            ' Int rounds down, so each axis snaps to a multiple of 10 toward negative infinity: 27
            ' becomes 20 and -27 becomes -30.
            diffmove.X = Int(diffmove.X / gridSnap) * gridSnap
            diffmove.Y = Int(diffmove.Y / gridSnap) * gridSnap
            diffmove.Z = Int(diffmove.Z / gridSnap) * gridSnap

            diffmoveXBefore = diffmove.X
            diffmoveYBefore = diffmove.Y

            diffmoveZBefore = diffmove.Z

            ' The gate result chooses how the cabinet moves. When it passes, its entities are
            ' translated here and moveFrom advances by the applied step. When it fails, the
            ' cabinet is redrawn from its position text by drawCabinetLocal at the end of this
            ' branch.
            If cabMath.checkVersionOK(202118) Then

                ' cabFirstPartID to cabLastPartID is the entity range of the moved cabinet. Each
                ' entity in it is shifted by the snapped X and Y step, and Z stays untouched.
                Dim firstPartEntity As Integer = globalVars.cabParameterList(globalVars.moveCabinet).cabFirstPartID
                Dim lastPartEntity As Integer = globalVars.cabParameterList(globalVars.moveCabinet).cabLastPartID
                For cabCount2 = firstPartEntity To lastPartEntity
                    Model1.Entities.Item(cabCount2).Translate(New devDept.Geometry.Vector3D(diffmoveXBefore, diffmoveYBefore, 0))

                Next

                ' Later cabinets are followed as a chain. A cabinet whose left snap partner
                ' cabIDAttachedToSnapLeft(0) is the last cabinet moved is shifted as well and
                ' becomes the new link. Example: moving 2 shifts 3 if 3 snaps left to 2, then 4 if
                ' 4 snaps left to 3. A second cabinet snapped to 2 that comes after 3 is not
                ' moved, and cabinets with lower indices are never scanned.
                Dim maxCabBefore As Integer = globalVars.moveCabinet
                For cabCount = globalVars.moveCabinet + 1 To globalVars.maxCab

                    If globalVars.cabParameterList(cabCount).cabIDAttachedToSnapLeft(0) = maxCabBefore Then
                        firstPartEntity = globalVars.cabParameterList(cabCount).cabFirstPartID
                        lastPartEntity = globalVars.cabParameterList(cabCount).cabLastPartID
                        For cabCount2 = firstPartEntity To lastPartEntity

                            Model1.Entities.Item(cabCount2).Translate(New devDept.Geometry.Vector3D(diffmoveXBefore, diffmoveYBefore, 0))

                        Next

                        maxCabBefore = cabCount
                    End If
                Next

                ' moveFrom advances by exactly the applied snapped step, so a remainder smaller
                ' than one grid cell carries over into the next move's offset. Z of moveFrom is
                ' set to 0.
                globalVars.moveFrom = New devDept.Geometry.Point3D(globalVars.moveFrom.X + diffmoveXBefore, globalVars.moveFrom.Y + diffmoveYBefore, 0)


                ' moveTotal adds up the X and Y displacement applied over the move session.
                globalVars.moveTotal = New devDept.Geometry.Point3D(globalVars.moveTotal.X + diffmoveXBefore, globalVars.moveTotal.Y + diffmoveYBefore, 0)
                ' entSelectedPD becomes the hotspot under the cursor. The Ymin and Ymax arrow
                ' branches further down read it for top and bottom panel offsets.
                entSelectedPD = partCabinet

            End If


            ' Without a hotspot under the cursor, displayed snap points are cleared. A hotspot
            ' that belongs to the moved cabinet itself is ignored.
            If partCabinet Is Nothing Then
                clearSnappoints()

            ElseIf Not partCabinet.partCabParameterActive = globalVars.moveCabinet Then

                ' partID is the index of the cabinet that owns the hotspot, which makes it the
                ' snap target.
                Dim partID As Integer = partCabinet.partCabParameterActive

                If partID = globalVars.moveCabinet And
                        (globalVars.cabParameterList(partID).cabIDAttachedToSnapLeft(0) >= 0 Or globalVars.cabParameterList(partID).cabIDAttachedToSnapRight(0) >= 0) Then
                    Exit Sub
                End If

                ' Old snap points are cleared before the new attachment is made. The hotspot name
                ' chooses the attach setter and the numeric code passed to it; the codes are
                ' stored as they are.
                clearSnappoints()

                ' A CA area box as target copies that area's X, Y and Z position into the moved
                ' cabinet's text fields and adopts entCabinetNewRotate converted to degrees. It
                ' then records the target cabinet and area as the snap-area attachment and sets
                ' the left snap with 0.
                If partCabinet.partNameprop = "CA" And partCabinet.partIDprop >= 0 Then
                    changeVarsUI.cabParameterList_cabPosXTextprop(globalVars.moveCabinet, CStr(globalVars.cabParameterList(partID).cabAreaList(partCabinet.partIDprop).posXprop))

                    changeVarsUI.cabParameterList_cabPosYTextprop(globalVars.moveCabinet, CStr(-1 * globalVars.cabParameterList(partID).cabAreaList(partCabinet.partIDprop).posYprop + globalVars.cabParameterList(partID).cabAreaList(partCabinet.partIDprop).depthprop - globalVars.cabParameterList(partID).cabParaDepthprop))
                    ' This overwrites the Y text set on the line before, so the value kept is
                    ' -(posY + depth) of the target area. Example: posY -600 and depth 400 give
                    ' 200.
                    changeVarsUI.cabParameterList_cabPosYTextprop(globalVars.moveCabinet, CStr(-1 * (globalVars.cabParameterList(partID).cabAreaList(partCabinet.partIDprop).posYprop + globalVars.cabParameterList(partID).cabAreaList(partCabinet.partIDprop).depthprop)))

                    changeVarsUI.cabParameterList_cabPosZTextprop(globalVars.moveCabinet, CStr(globalVars.cabParameterList(partID).cabAreaList(partCabinet.partIDprop).posZprop))

                    changeVarsUI.cabParameterList_cabAngleZprop(cabMath.calcRadToDeg(entCabinetNewRotate))
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapArea(globalVars.moveCabinet, partID, CInt(partCabinet.partIDprop))
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 0)

                    ' The step becomes the negated position read here. The X and Y written at the
                    ' end of this branch are the position current at that moment plus this value,
                    ' so the mouse step itself is discarded for a snapped cabinet.
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeORH" And partCabinet.partIDprop >= 0 Then


                    ' cubeORH passes code 31 when the target part's partAngleLeftprop is 1 and
                    ' code 3 otherwise. Each of the other exact names passes one fixed code.
                    If partCabinet.partAngleLeftprop = 1 Then
                        changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 31)

                    Else
                        changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 3)

                    End If

                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeORHCR" And partCabinet.partIDprop >= 0 Then
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 7)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeURH" And partCabinet.partIDprop >= 0 Then
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 2)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeURHCR" And partCabinet.partIDprop >= 0 Then
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 6)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeORV" And partCabinet.partIDprop >= 0 Then

                    If partCabinet.partAngleLeftprop = 1 Then
                        changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 41)

                    Else
                        changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 4)

                    End If

                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeORVCR" And partCabinet.partIDprop >= 0 Then
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 8)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeURV" And partCabinet.partIDprop >= 0 Then
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 1)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeURVCR" And partCabinet.partIDprop >= 0 Then
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 5)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeOLH" And partCabinet.partIDprop >= 0 Then
                    If partCabinet.partAngleLeftprop = 1 Then
                        changeVarsUI.cabParameterList_cabIDAttachedToSnapRight(globalVars.moveCabinet, partID, 31)

                    Else
                        changeVarsUI.cabParameterList_cabIDAttachedToSnapRight(globalVars.moveCabinet, partID, 3)

                    End If
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeULH" And partCabinet.partIDprop >= 0 Then
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapRight(globalVars.moveCabinet, partID, 2)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeOLV" And partCabinet.partIDprop >= 0 Then

                    If partCabinet.partAngleLeftprop = 1 Then
                        changeVarsUI.cabParameterList_cabIDAttachedToSnapRight(globalVars.moveCabinet, partID, 41)

                    Else
                        changeVarsUI.cabParameterList_cabIDAttachedToSnapRight(globalVars.moveCabinet, partID, 4)

                    End If

                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop = "cubeULV" And partCabinet.partIDprop >= 0 Then
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapRight(globalVars.moveCabinet, partID, 1)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop.StartsWith("cubeORH") And partCabinet.partIDprop >= 0 Then
                    Dim partIDAreaBegin As Integer = Val(Replace(partCabinet.partNameprop, "cubeORH", ""))
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapAreaLeftTopBack(globalVars.moveCabinet, partID, partIDAreaBegin)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop.StartsWith("cubeORV") And partCabinet.partIDprop >= 0 Then
                    Dim partIDAreaBegin As Integer = Val(Replace(partCabinet.partNameprop, "cubeORV", ""))
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapAreaLeftTopFront(globalVars.moveCabinet, partID, partIDAreaBegin)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop.StartsWith("cubeOLH") And partCabinet.partIDprop >= 0 Then
                    Dim partIDAreaEnd As Integer = Val(Replace(partCabinet.partNameprop, "cubeOLH", ""))
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapAreaRightTopBack(globalVars.moveCabinet, partID, partIDAreaEnd)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                ElseIf partCabinet.partNameprop.StartsWith("cubeOLV") And partCabinet.partIDprop >= 0 Then
                    Dim partIDAreaEnd As Integer = Val(Replace(partCabinet.partNameprop, "cubeOLV", ""))
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapAreaRightTopFront(globalVars.moveCabinet, partID, partIDAreaEnd)
                    diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
                    diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
                Else
                    ' Any other hotspot name attaches left with code 1 and, unlike the named
                    ' cases, keeps the mouse step.
                    changeVarsUI.cabParameterList_cabIDAttachedToSnapLeft(globalVars.moveCabinet, partID, 1)

                End If

            End If

            'maus move in x richtung
            If globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop + diffmoveXBefore < 0 Then
                ' The four clamps keep the cabinet in the room. X runs from 0 to roomWidth -
                ' width, and Y runs from 0 down to a depth bound, with Y values at or below 0.
                ' Each clamp replaces the step with the one that lands exactly on its bound: X 0
                ' here, Y 0 in the next check.
                diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop
            End If
            'maus move in Y Richtung
            If globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop + diffmoveYBefore > 0 Then
                diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop
            End If
            ' Example for the right bound: roomWidth 3000, width 600, X 2350 and step 100 would
            ' give 2450, which is beyond 2400, so the step becomes 50.
            If globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop + diffmoveXBefore > cabDimensions.roomWidth - globalVars.cabParameterList(globalVars.moveCabinet).cabParaWidthprop Then
                diffmoveXBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop + cabDimensions.roomWidth - globalVars.cabParameterList(globalVars.moveCabinet).cabParaWidthprop
            End If
            If globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop + diffmoveYBefore < -1 * cabMath.maxWert(cabDimensions.roomDepth1, cabDimensions.roomDepth2) + globalVars.cabParameterList(globalVars.moveCabinet).cabParaDepthprop Then

                ' With D as the result of cabMath.maxWert for the two room depths, the step is
                ' chosen so that the Y position becomes exactly -(D - cabParaDepthprop).
                diffmoveYBefore = -1 * globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop - (cabMath.maxWert(cabDimensions.roomDepth1, cabDimensions.roomDepth2) - globalVars.cabParameterList(globalVars.moveCabinet).cabParaDepthprop)

            End If

            ' X is written as the new coordinate. Y is negated, so it is stored as a non-negative
            ' distance: a Y coordinate of -250 is written as 250.
            changeVarsUI.cabParameterList_cabPosXTextprop(globalVars.moveCabinet, CStr(globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop + diffmoveXBefore))

            changeVarsUI.cabParameterList_cabPosYTextprop(globalVars.moveCabinet, CStr(-1 * (globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop + diffmoveYBefore)))
            ' redrawActiveOnly 3 stays set for the redraw below and is put back to 0 at the end of
            ' the method.
            globalVars.redrawActiveOnly = 3
            ' Without the gate, no entities were translated above. The cabinet is redrawn from the
            ' updated text, and moveFrom becomes the cabinet's own position instead of the cursor
            ' point, so the next move's offset is measured from that position.
            If Not cabMath.checkVersionOK(202118) Then
                drawCabinetLocal(0)

                'speichert aktuellen mousmove Punkt, damit dann direkt für nächster mouse move diese wieder abgezogen werden.
                globalVars.moveFrom = New devDept.Geometry.Point3D(globalVars.cabParameterList(globalVars.moveCabinet).cabPosXprop, globalVars.cabParameterList(globalVars.moveCabinet).cabPosYprop, globalVars.cabParameterList(globalVars.moveCabinet).cabPosZprop)

            End If

        ElseIf entityIndex >= 0 And Model1.Entities.Count > 0 And globalVars.drawingDepth = 100 And e.Button = MouseButtons.None Then

            'Mausbewegung darf nicht undo/redo auslösen
            stopUndoRedo = True

            ' Hover mode applies with an entity under the cursor at drawingDepth 100 and no button
            ' pressed. The entity is highlighted and labelled, and the method returns at the end
            ' of this branch, so the arrow section is skipped.
            globalVars.movingMouse = True

            ' Part data of the previously hovered entity, read only when its index is still inside
            ' the entity list. It replaces the hotspot when CTRL is held over a Pick marker.
            Dim partArrowID As Integer = entityIndexLastEntityData
            Dim partArrow As partDetails


            Dim partHotspot As partDetails
            Dim partDet As partDetails = Model1.Entities.Item(entityIndex).EntityData

            If partArrowID >= 0 And partArrowID < Model1.Entities.Count Then partArrow = Model1.Entities.Item(partArrowID).EntityData
            partHotspot = findPartDetailsUnderMouse()
            ' Without CTRL, or without a hotspot, partHotspot keeps whatever
            ' findPartDetailsUnderMouse returned, which may be Nothing.
            If partHotspot Is Nothing Or Not CTRLDown Then

            ElseIf partHotspot.partNameprop = "Pick" Then
                partHotspot = partArrow
            End If

            If Not partDet Is Nothing And Not partHotspot Is Nothing Then
                If partDet.partNameprop = cabConstants.nameBodenOben And partHotspot.partNameprop = "Pick" Then
                    partDet = partDet
                End If
            End If


            ' Colour and material are saved before any highlight, so the restore at the start of
            ' the next move returns the entity to its real look.
            Dim ent As devDept.Eyeshot.Entities.Entity = Model1.Entities.Item(entityIndex)
            globalVars.entityIndex = entityIndex
            globalVars.entityIndexLastColor = ent.Color
            globalVars.entityIndexLastTexture = ent.MaterialName

            ' A Pick hotspot keeps its name.
            If Not partHotspot Is Nothing Then
                If partHotspot.partNameprop = "Pick" Then
                    partHotspot.partNameprop = partHotspot.partNameprop
                ElseIf partHotspot.partNameprop.StartsWith("handle") Then
                    ' A handle hotspot is renamed to cabConstants.nameHandle with partTypeID 32
                    ' directly on the part data object. The change persists in that object for
                    ' later moves, and the label code below treats the part as a handle.
                    partHotspot.partNameprop = cabConstants.nameHandle
                    partHotspot.partTypeID = 32
                ElseIf globalVars.startBox And Not partHotspot.partNameprop = "connArea" And Not partHotspot.partNameprop.StartsWith("dim") And Not partHotspot.partNameprop.StartsWith("cube") And Not partHotspot.partNameprop.StartsWith("ArrowCab") And Not partHotspot.partNameprop = "cubeCabinet" And Not partHotspot.partNameprop = "cubeArea" And Not partHotspot.partNameprop = "CA" And Not partHotspot.partNameprop = "CI" Then

                Else

                    ' Parts hovered in startBox mode keep their colours. All other hotspots turn
                    ' magenta unless they are the fixed selection: helper hotspots in startBox
                    ' mode, and every hotspot outside it. The first arrow or cube hotspot hovered
                    ' is also scaled up by dividerCubes around its minimum corner, and arrowBig
                    ' keeps this to one entity until the next move shrinks it back.
                    If entSelectedFix <> globalVars.entityIndex Then
                        ent.Color = Color.FromArgb(255, 0, 255)
                        ent.MaterialName = Nothing

                        If Not (partDet Is Nothing Or globalVars.dividerCubes <= 1) Then

                            If partDet.partNameprop.Contains("Arrow") And arrowBig = -1 Then
                                ' Example: with dividerCubes 3, an arrow hotspot is drawn three
                                ' times its size while hovered and scaled by 1/3 on the next move.
                                ent.Scale(New devDept.Geometry.Point3D(partDet.partXMin, partDet.partYMin, partDet.partZMin), globalVars.dividerCubes)
                                arrowBig = entityIndex
                            ElseIf partDet.partNameprop.StartsWith("cube") And arrowBig = -1 Then
                                ent.Scale(New devDept.Geometry.Point3D(partDet.partXMin, partDet.partYMin, partDet.partZMin), globalVars.dividerCubes)
                                arrowBig = entityIndex
                            End If

                        End If
                    End If
                    vertices = ent.Vertices
                End If
            End If

            If Not partHotspot Is Nothing Then

                If Not partHotspot.partNameprop = "Pick" Then

                    If Not partHotspot.partNameprop.StartsWith("dim") Then

                        If partHotspot.partNameprop.StartsWith("cube") And CTRLDown Then
                            ' A cube hotspot under CTRL ends the move here, before the
                            ' regeneration and before stopUndoRedo and movingMouse are set back to
                            ' False.
                            Exit Sub
                        ElseIf globalVars.cabParameterActive <> partHotspot.partCabParameterActive And Not cabChangeStr = "" Then

                        End If

                    End If
                End If
            End If
            If Not partHotspot Is Nothing Then

                ' dimHeight hotspots get no label. For every other name, the branches below pick
                ' which label to build.
                If Not partHotspot.partNameprop = "dimHeight" Then

                    If partHotspot.partNameprop.StartsWith("cube") And CTRLDown Then


                    ElseIf partHotspot.partNameprop = "cubeCabinet" Then
                        ' Hovering a cubeCabinet hotspot records it as the selected hotspot with
                        ' area -1 and makes its cabinet the active one. That changes
                        ' cabParameterActive for all later code.
                        globalVars.hotspotSelected = partHotspot.partNameprop
                        globalVars.hotspotAreaSelected = -1
                        globalVars.hotspotCabinetSelected = partHotspot.partCabParameterActive
                        Dim intID As Integer = partHotspot.partCabParameterActive
                        globalVars.cabParameterActive = intID
                        Dim strID As String = CStr(globalVars.cabParameterActive)
                        Dim strDistLeft As String = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabPosXText
                        Dim strDistBack As String = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabPosYText
                        Dim strDistDown As String = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabPosZText
                        Dim strWallAngle As String = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAngleZprop
                        Dim strPosAngle As String = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabPosAngle
                        ' The detailed cabinet label is built only when isTelteDexSerialnumber is
                        ' set.
                        If globalVars.isTelteDexSerialnumber Then
                            Dim strSnapRight As String = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabIDAttachedToSnapRight(0)
                            Dim strSnapAreaRight As String = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabIDAttachedToSnapRight(1)
                            Dim strSnapLeft As String = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabIDAttachedToSnapLeft(0)
                            Dim strSnapAreaLeft As String = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabIDAttachedToSnapLeft(1)
                            ' Snap partners are stored 0-based and shown 1-based, and -1 (no
                            ' partner) is shown unchanged. Example: left partner 0 with area 2 is
                            ' shown as 1/3.
                            If strSnapRight <> "-1" Then strSnapRight = CStr(Val(strSnapRight) + 1)
                            If strSnapAreaRight <> "-1" Then strSnapAreaRight = CStr(Val(strSnapAreaRight) + 1)
                            If strSnapLeft <> "-1" Then strSnapLeft = CStr(Val(strSnapLeft) + 1)
                            If strSnapAreaLeft <> "-1" Then strSnapAreaLeft = CStr(Val(strSnapAreaLeft) + 1)

                            ' Information labels are anchored at the centre of the hovered
                            ' entity's bounding box, computed per axis as BoxMin + (BoxMax -
                            ' BoxMin) / 2, with a leader offset of (0, 20) and a black fill. The
                            ' text lists the wall angle, the 1-based ID, the three distances, the
                            ' angle and both snaps.
                            Dim lt1 As New devDept.Eyeshot.Labels.LeaderAndText(New devDept.Geometry.Point3D((CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).X - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X) / 2), (CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).Y - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y) / 2), (Model1.Entities.Item(entityIndex).BoxMin.Z + (Model1.Entities.Item(entityIndex).BoxMax.Z - Model1.Entities.Item(entityIndex).BoxMin.Z) / 2)), cabConstants.nameWall + " : " + strWallAngle + vbNewLine + "ID = " + (intID + 1).ToString + vbNewLine + "Dist links : " + strDistLeft + vbNewLine + "Dist hinten : " + strDistBack + vbNewLine + "Dist unten : " + strDistDown + vbNewLine + "Winkel : " + strPosAngle + vbNewLine + "Links : " + strSnapLeft + "/" + strSnapAreaLeft + vbNewLine + "Rechts : " + strSnapRight + "/" + strSnapAreaRight, New Font("Tahoma", 8.25), Color.White, New devDept.Geometry.Vector2D(0, 20))
                            lt1.FillColor = Color.Black
                            Model1.ActiveViewport.Labels.Add(lt1)
                            labelIDEntity = Model1.ActiveViewport.Labels.Count - 1

                        End If
                    ElseIf partHotspot.partNameprop = "cubeArea" Then
                        globalVars.hotspotSelected = partHotspot.partNameprop
                        globalVars.hotspotAreaSelected = partHotspot.partAreaIDprop
                        globalVars.hotspotCabinetSelected = partHotspot.partCabParameterActive
                        Dim intAreaID As Integer = partHotspot.partAreaIDprop
                        ' Only a valid area index makes the area's box entity visible in
                        ' translucent magenta (alpha 50). The size lines below read the area by
                        ' the same index outside this check.
                        If Not partHotspot.partAreaIDprop = -1 And partHotspot.partAreaIDprop < globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList.Count Then
                            Model1.Entities.Item(globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).idPart).Visible = True
                            Model1.Entities.Item(globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).idPart).Color = Color.FromArgb(50, 255, 0, 255)
                            ' dimCAHeight records the entity index of the shown area box.
                            globalVars.cabParameterList(globalVars.hotspotCabinetSelected).dimCAHeight = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).idPart
                            ' Registering the box in cabVerticesSelectedFrom with cabCAShown lets
                            ' the check near the top hide it again once the cursor leaves it.
                            globalVars.cabVerticesSelectedFrom.Add(globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).idPart)

                            globalVars.cabCAShown = True
                            Model1.Invalidate()

                        End If
                        ' Sizes are rounded to two decimals.
                        Dim strCAHeight As String = Math.Round(globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).heightprop, 2).ToString()
                        Dim strCADepth As String = Math.Round(globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).depthprop, 2).ToString()
                        Dim strCAWidth As String = Math.Round(globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).widthprop, 2).ToString()
                        Dim partTypeString As String = ""
                        ' An areaWidth or areaHeight parameter above 10 adds (f) to the width or
                        ' height text.
                        If globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).cabAreaParameters.areaWidth > 10 Then
                            strCAWidth += "(f)"
                        End If

                        If globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).cabAreaParameters.areaHeight > 10 Then
                            strCAHeight += "(f)"
                        End If
                        Dim labelIDLeftRight As String = ""

                        ' Behind the version gate, the left and right neighbour area IDs are
                        ' appended, each preceded by ';'. Example: idLeftprop {2, 5} gives the
                        ' line "Left: ;2;5", and an empty list adds no line.
                        If cabMath.checkVersionOK(202234) Then
                            labelIDLeftRight = vbNewLine
                            Dim areaIDLeft As String = "Left: "
                            If globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).idLeftprop.Count > 0 Then
                                For Each actID As Integer In globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).idLeftprop
                                    areaIDLeft = areaIDLeft + ";" + CStr(actID)

                                Next
                                labelIDLeftRight = labelIDLeftRight + areaIDLeft + vbNewLine
                            End If
                            Dim areaIDRight As String = "Right: "
                            If globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).idRightprop.Count > 0 Then
                                For Each actID As Integer In globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(intAreaID).idRightprop
                                    areaIDRight = areaIDRight + ";" + CStr(actID)

                                Next
                                labelIDLeftRight = labelIDLeftRight + areaIDRight + vbNewLine

                            End If
                        End If

                        ' The label text has the hotspot name with the area ID, width x depth x
                        ' height, and the area name with its ID string in brackets, followed by
                        ' any neighbour lines.
                        Dim lt1 As New devDept.Eyeshot.Labels.LeaderAndText(New devDept.Geometry.Point3D((CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).X - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X) / 2), (CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).Y - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y) / 2), (Model1.Entities.Item(entityIndex).BoxMin.Z + (Model1.Entities.Item(entityIndex).BoxMax.Z - Model1.Entities.Item(entityIndex).BoxMin.Z) / 2)), partTypeString + partHotspot.partNameprop + ", ID = " + intAreaID.ToString + vbNewLine + strCAWidth + " x " + strCADepth + " x " + strCAHeight + vbNewLine + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(intAreaID).cabAreaParameters.areaNameString + " (" + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(intAreaID).cabAreaParameters.areaIDString + ")" + labelIDLeftRight, New Font("Tahoma", 8.25), Color.White, New devDept.Geometry.Vector2D(0, 20))
                        lt1.FillColor = Color.Black
                        Model1.ActiveViewport.Labels.Add(lt1)
                        labelIDEntity = Model1.ActiveViewport.Labels.Count - 1


                    ElseIf partHotspot.partNameprop = "CA" Or partHotspot.partNameprop = "CI" Then

                        ' CA and CI boxes are tinted translucent magenta.
                        ent.Color = Color.FromArgb(50, 255, 0, 255)

                        ent.MaterialName = Nothing
                        ' hotspotSelected is set to cubeArea followed by the box ID, so a CA with
                        ' ID 4 is recorded as cubeArea4.
                        globalVars.hotspotSelected = "cubeArea" + partHotspot.partIDprop.ToString
                        ' The label is added only while labelIDEntity is still -1, so a label
                        ' already added during this move is not doubled.
                        If labelIDEntity = -1 Then
                            ' Each side starts with '-', and every neighbour ID is followed by
                            ' '-'. Left neighbours 3 and 4 give -3-4-, and no neighbours give -.
                            Dim strL As String = "-"
                            Dim strR As String = "-"
                            Dim strT As String = "-"
                            Dim strB As String = "-"
                            If globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(partHotspot.partIDprop).idLeftprop.Count > 0 Then
                                For Each actID As Integer In globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(partHotspot.partIDprop).idLeftprop
                                    strL += actID.ToString + "-"
                                Next

                            End If
                            If globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(partHotspot.partIDprop).idRightprop.Count > 0 Then
                                For Each actID As Integer In globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(partHotspot.partIDprop).idRightprop
                                    strR += actID.ToString + "-"
                                Next

                            End If
                            If globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(partHotspot.partIDprop).idTopprop.Count > 0 Then
                                For Each actID As Integer In globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(partHotspot.partIDprop).idTopprop
                                    strT += actID.ToString + "-"
                                Next

                            End If
                            If globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(partHotspot.partIDprop).idBottomprop.Count > 0 Then
                                For Each actID As Integer In globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(partHotspot.partIDprop).idBottomprop
                                    strB += actID.ToString + "-"
                                Next

                            End If

                            Dim lt1 As New devDept.Eyeshot.Labels.LeaderAndText(New devDept.Geometry.Point3D((CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).X - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X) / 2), (CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).Y - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y) / 2), (Model1.Entities.Item(entityIndex).BoxMin.Z + (Model1.Entities.Item(entityIndex).BoxMax.Z - Model1.Entities.Item(entityIndex).BoxMin.Z) / 2)), partHotspot.partNameprop + ", ID = " + partHotspot.partIDprop.ToString + vbNewLine + "L=" + strL + ", R=" + strR + ", T=" + strT + ", B=" + strB, New Font("Tahoma", 8.25), Color.White, New devDept.Geometry.Vector2D(0, 20))
                            lt1.FillColor = Color.Black
                            Model1.ActiveViewport.Labels.Add(lt1)
                            labelIDEntity = Model1.ActiveViewport.Labels.Count - 1
                        End If
                    ElseIf partHotspot.partNameprop = "connArea" Then
                        ' Connection area label: box size and minimum corner of the hovered
                        ' entity, plus the two part IDs stored for the connection area at
                        ' partAreaIDprop.
                        If labelIDEntity = -1 Then

                            Dim lt1 As New devDept.Eyeshot.Labels.LeaderAndText(New devDept.Geometry.Point3D((CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).X - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X) / 2), (CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).Y - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y) / 2), (Model1.Entities.Item(entityIndex).BoxMin.Z + (Model1.Entities.Item(entityIndex).BoxMax.Z - Model1.Entities.Item(entityIndex).BoxMin.Z) / 2)), partHotspot.partNameprop + ", ID = " + partHotspot.partAreaIDprop.ToString + vbNewLine + CStr(Model1.Entities.Item(entityIndex).BoxSize.X) + " x " + CStr(Model1.Entities.Item(entityIndex).BoxSize.Y) + " x " + CStr(Model1.Entities.Item(entityIndex).BoxSize.Z) + vbNewLine + "Pos. X=" + CStr(Model1.Entities.Item(entityIndex).BoxMin.X) + " Y=" + CStr(Model1.Entities.Item(entityIndex).BoxMin.Y) + " Z=" + CStr(Model1.Entities.Item(entityIndex).BoxMin.Z) + vbNewLine + "P1=" + CStr(globalVars.cabParameterList(partHotspot.partCabParameterActive).cabConnectionAreas(partHotspot.partAreaIDprop).connectionAreaPartID1) + " P2=" + CStr(globalVars.cabParameterList(partHotspot.partCabParameterActive).cabConnectionAreas(partHotspot.partAreaIDprop).connectionAreaPartID2), New Font("Tahoma", 8.25), Color.White, New devDept.Geometry.Vector2D(0, 20))
                            lt1.FillColor = Color.Black
                            Model1.ActiveViewport.Labels.Add(lt1)
                            labelIDEntity = Model1.ActiveViewport.Labels.Count - 1
                        End If

                    ElseIf CTRLDown And Not partHotspot.partNameprop = "" And Not partHotspot.partNameprop = "Pick" And Not partHotspot.partNameprop = cabConstants.nameWall And Not Mid(partHotspot.partNameprop, 1, 3) = "dim" And Not Mid(partHotspot.partNameprop, 1, 4) = "cube" And Not Mid(partHotspot.partNameprop, 1, 5) = "Arrow" And Not Mid(partHotspot.partNameprop, 2, 5) = "Arrow" And Not Mid(partHotspot.partNameprop, 3, 5) = "Arrow" And entSelectedFix < 0 Then
                        ' CTRL over a real part with no fixed selection shows the full part label.
                        ' Excluded are empty names, Pick, the wall, and names with dim, cube or
                        ' Arrow at positions 1 to 3. Earlier target vertex entities are always
                        ' removed first.
                        If globalVars.cabVerticesSelectedTo.Count > 0 Then
                            removeEntities(globalVars.cabVerticesSelectedTo.First, globalVars.cabVerticesSelectedTo.Last)
                            globalVars.cabVerticesSelectedTo.Clear()
                        End If

                        ' Start vertex entities are removed only while no vertex selection is
                        ' active, so a chosen start point survives the move.
                        If globalVars.cabVerticesSelectedFrom.Count > 0 And Not globalVars.cabVerticesSelected Then

                            removeEntities(globalVars.cabVerticesSelectedFrom.First, globalVars.cabVerticesSelectedFrom.Last)
                            globalVars.cabVerticesSelectedFrom.Clear()
                        End If
                        Dim labelPosX As Double
                        Dim labelPosY As Double
                        Dim labelPosZ As Double

                        Dim hotspotPartlistID As String
                        Dim totalVerticesNumber As Integer = 0
                        ' The label position values are the bounding box minimum.
                        ' hotspotPartlistID is the part-list ID that is split below.
                        If Model1.Entities.Count - 1 >= entityIndex Then
                            labelPosX = Model1.Entities.Item(entityIndex).BoxMin.X
                            labelPosY = Model1.Entities.Item(entityIndex).BoxMin.Y
                            labelPosZ = Model1.Entities.Item(entityIndex).BoxMin.Z
                            hotspotPartlistID = partHotspot.partIDPartlistStr
                            If Not vertices Is Nothing Then totalVerticesNumber = vertices.Length
                            If partHotspot.partNameprop = "hole" Or partHotspot.partNameprop = "Pick" Or vertices Is Nothing Or totalVerticesNumber = 58 Then

                            ElseIf Not partHotspot.partNameprop = "Pick" And globalVars.startBox = False Then

                            End If
                            If labelIDEntity = -1 Then

                                ' The base text holds the ID, the box size rounded to two
                                ' decimals, the minimum corner and the entity index. It is
                                ' replaced or extended below when the part is found in the part
                                ' list.
                                Dim lt2 As String = ", ID = " + hotspotPartlistID + vbNewLine _
                                    + CStr(Math.Round(CType(Model1.Entities.Item(entityIndex).BoxSize, devDept.Geometry.Point2D).X, 2)) + " x " + CStr(Math.Round(CType(Model1.Entities.Item(entityIndex).BoxSize, devDept.Geometry.Point2D).Y, 2)) + " x " + CStr(Math.Round(CType(Model1.Entities.Item(entityIndex).BoxSize, devDept.Geometry.Point3D).Z, 2)) + vbNewLine _
                                    + "Pos. X=" + CStr(Math.Round(labelPosX, 2)) + " Y=" + CStr(Math.Round(labelPosY, 2)) + " Z=" + CStr(Math.Round(labelPosZ, 2)) + vbNewLine _
                                    + "CAD-ID=" + entityIndex.ToString
                                ' The part-list ID is split at '_'. The last piece is read with
                                ' Val, made 0-based and used to index cabPartList. Example: 2_15
                                ' gives part index 14. An ID without '_' gives one piece that
                                ' serves as both first and last.
                                Dim strLTSplit() As String = Split(hotspotPartlistID, "_")
                                Dim labelIDCabBefore As Integer = Val(strLTSplit.First) - 1
                                Dim labelIDPartBefore As Integer = Val(strLTSplit.Last) - 1
                                ' Material details are added only for a part index inside
                                ' cabPartList with a partType below 990, and only in the pro
                                ' version.
                                If labelIDPartBefore >= 0 And labelIDPartBefore < globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList.Count Then
                                    If globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partType < 990 And globalVars.isProVersion Then

                                        ' typeID chooses the part-type defaults to compare
                                        ' against. It starts as the stored partType and becomes 32
                                        ' for handles, 18 for the cloth rail, 19 for the cloth
                                        ' lift, and 31 for parts whose idPartStr contains
                                        ' _profile. The checks run in that order and the first
                                        ' match wins.
                                        Dim typeID As Integer = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partType
                                        If partHotspot.partTypeID = 32 Then
                                            typeID = 32
                                        ElseIf globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partName = cabConstants.nameClothRail Then

                                            typeID = 18
                                        ElseIf globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partName = cabConstants.nameClothLift Then

                                            typeID = 19
                                        ElseIf Not globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).idPartStr Is Nothing Then
                                            If globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).idPartStr.Contains("_profile") Then
                                                typeID = 31

                                            End If
                                        End If

                                        ' Missing surface and veneer objects on the part type are
                                        ' created empty, so the name reads below do not hit
                                        ' Nothing.
                                        If globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceOutside Is Nothing Then globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceOutside = New Surfaces
                                        If globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceInside Is Nothing Then globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceInside = New Surfaces
                                        If globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeVeneerOutside Is Nothing Then globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeVeneerOutside = New Veneers
                                        If globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeVeneerInside Is Nothing Then globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeVeneerInside = New Veneers

                                        If globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceOutside Is Nothing Then globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceOutside = New Surfaces
                                        If globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceInside Is Nothing Then globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceInside = New Surfaces
                                        ' The part type supplies the expected names: panel, four
                                        ' edges, two veneers and two surfaces.
                                        Dim panName As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypePanel.panelName

                                        Dim edgeNameLeft As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeEdgeLeft.edgeName
                                        Dim edgeNameRight As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeEdgeRight.edgeName
                                        Dim edgeNameFront As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeEdgeFront.edgeName
                                        Dim edgeNameBack As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeEdgeBack.edgeName
                                        Dim veneerNameOutside As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeVeneerOutside.veneerName
                                        Dim veneerNameInside As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeVeneerInside.veneerName
                                        Dim surfaceNameOutside As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceOutside.surfaceName
                                        Dim surfaceNameInside As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypeSurfaceInside.surfaceName

                                        ' partListArray holds the names actually on the part: 5
                                        ' panel, 6 front edge, 9 right, 12 back, 15 left, 18 and
                                        ' 19 veneer outside and inside, 20 and 21 surface outside
                                        ' and inside.
                                        Dim panNameP As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(5)
                                        Dim edgeFP As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(6)
                                        Dim edgeRP As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(9)
                                        Dim edgeBP As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(12)
                                        Dim edgeLP As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(15)
                                        Dim veneerOP As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(18)
                                        Dim veneerIP As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(19)
                                        Dim surfaceOP As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(20)
                                        Dim surfaceIP As String = globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(21)
                                        Dim endStringPanName As String = ""
                                        Dim endStringEdgeLeft As String = ""
                                        Dim endStringEdgeRight As String = ""
                                        Dim endStringEdgeFront As String = ""
                                        Dim endStringEdgeBack As String = ""
                                        Dim endStringVeneerOutside As String = ""
                                        Dim endStringVeneerInside As String = ""
                                        Dim endStringSurfaceOutside As String = ""
                                        Dim endStringSurfaceInside As String = ""
                                        ' For types 31, 19 and 18 the part adopts the type's
                                        ' names, so none of them is flagged. Panel and the four
                                        ' edges are also written into partListArray; veneer and
                                        ' surface names are matched only in local variables.
                                        If typeID = 31 Or typeID = 19 Or typeID = 18 Then
                                            panNameP = panName
                                            edgeLP = edgeNameLeft
                                            edgeRP = edgeNameRight
                                            edgeFP = edgeNameFront
                                            edgeBP = edgeNameBack
                                            veneerOP = veneerNameOutside
                                            veneerIP = veneerNameInside
                                            surfaceOP = surfaceNameOutside
                                            surfaceIP = surfaceNameInside
                                            globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(5) = panName
                                            globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(6) = edgeNameFront
                                            globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(9) = edgeNameRight
                                            globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(12) = edgeNameBack
                                            globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(15) = edgeNameLeft

                                        End If

                                        ' Each name that differs from the part type's default gets
                                        ' the suffix " - (!)" in its label line.
                                        If Not panName = panNameP Then endStringPanName = " - (!)"

                                        If Not edgeNameLeft = edgeLP Then endStringEdgeLeft = " - (!)"

                                        If Not edgeNameFront = edgeFP Then endStringEdgeFront = " - (!)"

                                        If Not edgeNameRight = edgeRP Then endStringEdgeRight = " - (!)"

                                        If Not edgeNameBack = edgeBP Then endStringEdgeBack = " - (!)"

                                        If Not veneerNameOutside = veneerOP Then endStringVeneerOutside = " - (!)"

                                        If Not veneerNameInside = veneerIP Then endStringVeneerInside = " - (!)"

                                        If Not surfaceNameOutside = surfaceOP Then endStringSurfaceOutside = " - (!)"

                                        If Not surfaceNameInside = surfaceIP Then endStringSurfaceInside = " - (!)"

                                        ' Parts whose idPartStr contains _frontW show part-list
                                        ' entries 2, 3 and 4 as the size instead of the bounding
                                        ' box, with unrounded position values.
                                        If Not globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).idPartStr Is Nothing Then
                                            If globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).idPartStr.Contains("_frontW") Then

                                                lt2 = ", ID = " + hotspotPartlistID + vbNewLine _
                                                    + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(2) + " x " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(3) + " x " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(4) + vbNewLine +
                                                    "Pos. X=" + CStr(labelPosX) + " Y=" + CStr(labelPosY) + " Z=" + CStr(labelPosZ) + vbNewLine _
                                                    + "CAD-ID=" + entityIndex.ToString

                                            End If

                                        End If

                                        ' Material and edge lines use language strings from
                                        ' globalVars.useLanguage and the values now in
                                        ' partListArray. For types 31, 19 and 18 they therefore
                                        ' show the names just written.
                                        lt2 = lt2 + vbNewLine
                                        lt2 = lt2 + vbNewLine + globalVars.useLanguage.MetroTabItem6_Material + " : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(5) + endStringPanName
                                        lt2 = lt2 + vbNewLine + globalVars.useLanguage.partListHeaderEdgeFrontNameLanguage + ": " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(6) + endStringEdgeFront
                                        lt2 = lt2 + vbNewLine + globalVars.useLanguage.partListHeaderEdgeRightNameLanguage + " : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(9) + endStringEdgeRight
                                        lt2 = lt2 + vbNewLine + globalVars.useLanguage.partListHeaderEdgeBackNameLanguage + " : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(12) + endStringEdgeBack
                                        lt2 = lt2 + vbNewLine + globalVars.useLanguage.partListHeaderEdgeLeftNameLanguage + " : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(15) + endStringEdgeLeft
                                        lt2 = lt2 + vbNewLine
                                        ' Veneer and surface lines are left out in startPelraTo mode
                                        ' and when the checkVersionOK gate fails.
                                        If Not globalVars.startPelraTo Then
                                            If cabMath.checkVersionOK(202428) Then
                                                lt2 = lt2 + vbNewLine + globalVars.useLanguage.partListHeaderVeneerOutsideNameLanguage + " : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(18) + endStringVeneerOutside
                                                lt2 = lt2 + vbNewLine + globalVars.useLanguage.partListHeaderVeneerInsideNameLanguage + " : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(19) + endStringVeneerInside
                                                lt2 = lt2 + vbNewLine + globalVars.useLanguage.partListHeaderSurfaceOutsideNameLanguage + " : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(20) + endStringSurfaceOutside
                                                lt2 = lt2 + vbNewLine + globalVars.useLanguage.partListHeaderSurfaceInsideNameLanguage + " : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(21) + endStringSurfaceInside
                                                lt2 = lt2 + vbNewLine

                                            End If

                                        End If

                                        ' Price line: part-list entry 22 followed by the currency
                                        ' of the first pricing entry. It is left out in
                                        ' startPelraTo mode.
                                        If Not globalVars.startPelraTo Then
                                            lt2 = lt2 + vbNewLine + globalVars.useLanguage.labelTextPreis + "(" + globalVars.useLanguage.MetroTabItem6_Material + ") : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partListArray(22) + " " + globalVars.cabPricingList(0).priceCurrency

                                        End If
                                        lt2 = lt2 + vbNewLine
                                        ' The cabinet number is shown 1-based. Area name and ID
                                        ' come from the part's parent area, idParentAreaprop.
                                        lt2 = lt2 + vbNewLine + globalVars.useLanguage.aktuellerSchrank + " : " + (partHotspot.partCabParameterActive + 1).ToString
                                        lt2 = lt2 + vbNewLine + globalVars.useLanguage.SettingsAreaText_NameBereich + " : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).idParentAreaprop).cabAreaParameters.areaNameString
                                        lt2 = lt2 + vbNewLine + "ID : " + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabAreaList(globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).idParentAreaprop).cabAreaParameters.areaIDString

                                        ' Snap partners appear only when set (>= 0), with the
                                        ' cabinet shown 1-based and the area value as stored.
                                        If globalVars.cabParameterList(partHotspot.partCabParameterActive).cabIDAttachedToSnapLeft(0) >= 0 Then


                                            lt2 = lt2 + vbNewLine + "Snap to left : " + (globalVars.cabParameterList(partHotspot.partCabParameterActive).cabIDAttachedToSnapLeft(0) + 1).ToString + ";" + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabIDAttachedToSnapLeft(1).ToString

                                        End If
                                        If globalVars.cabParameterList(partHotspot.partCabParameterActive).cabIDAttachedToSnapRight(0) >= 0 Then


                                            lt2 = lt2 + vbNewLine + "Snap to right : " + (globalVars.cabParameterList(partHotspot.partCabParameterActive).cabIDAttachedToSnapRight(0) + 1).ToString + ";" + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabIDAttachedToSnapRight(1).ToString

                                        End If
                                        ' Holes add their hardware name. A handle replaces the
                                        ' whole text built so far with the handle name and the
                                        ' panel name of its part type.
                                        If partHotspot.partNameprop = "hole" Then
                                            lt2 = lt2 + vbNewLine + "Name HW : " + partHotspot.partIDStr
                                        ElseIf partHotspot.partNameprop = cabConstants.nameHandle Then
                                            lt2 = cabConstants.nameHandle + vbNewLine + globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(typeID).partTypePanel.panelName

                                        End If
                                    End If
                                End If
                                ' The Try covers the part-list lookups on the next line. When
                                ' labelIDPartBefore is out of range, the indexing throws, the
                                ' Catch swallows the exception and no label is added.
                                Try

                                    ' The part name and the pair (partType/partTypeGroupID) are
                                    ' placed in front of the text built so far.
                                    lt2 = partHotspot.partNameprop + " (" + globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partType.ToString + "/" + globalVars.cabParameterList(partHotspot.partCabParameterActive).partType(globalVars.cabParameterList(partHotspot.partCabParameterActive).cabPartList(labelIDPartBefore).partType).partTypeGroupID.ToString + ") " + lt2
                                    Dim lt1 As New devDept.Eyeshot.Labels.LeaderAndText(New devDept.Geometry.Point3D((CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).X - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).X) / 2), (CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y + (CType(Model1.Entities.Item(entityIndex).BoxMax, devDept.Geometry.Point2D).Y - CType(Model1.Entities.Item(entityIndex).BoxMin, devDept.Geometry.Point2D).Y) / 2), (Model1.Entities.Item(entityIndex).BoxMin.Z + (Model1.Entities.Item(entityIndex).BoxMax.Z - Model1.Entities.Item(entityIndex).BoxMin.Z) / 2)), lt2, New Font("Tahoma", 8.25), Color.White, New devDept.Geometry.Vector2D(0, 20))
                                    lt1.FillColor = Color.Black
                                    Model1.ActiveViewport.Labels.Add(lt1)
                                    labelIDEntity = Model1.ActiveViewport.Labels.Count - 1

                                Catch ex As Exception

                                End Try

                            End If
                        End If


                    ElseIf partHotspot.partNameprop = "Pick" And Not globalVars.moveFromPick Is Nothing Then

                        partHotspot.partNameprop = partHotspot.partNameprop

                    End If

                End If

            End If


            ' Before returning, the hover path regenerates and repaints the model, allows
            ' undo/redo again and clears movingMouse.
            Model1.Entities.Regen()

            Model1.Invalidate()

            'nachdem Mausbewegung ist wieder undo/redo erlaub
            stopUndoRedo = False

            'nachdem Mausbewegung ist entitySelectMode zurückgesetzt
            globalVars.movingMouse = False

            Exit Sub
        End If

        ' Reached when neither the move nor the hover branch returned, including directly after
        ' cabinet-move mode. The arrow branches below never advance moveFrom, so each value is its
        ' backup plus the whole offset since moveFrom was set. Nothing is added up move by move.
        Model1.ScreenToPlane(e.Location, globalVars.movePlane, diffmove1)

        'mit Maus moveFrom Punkt speichern 
        If diffmove1 Is Nothing Then

            diffmove1 = New devDept.Geometry.Point3D(0, 0, 0)
        End If

        If globalVars.moveFrom Is Nothing Then
            globalVars.moveFrom = diffmove1

        End If

        'bewegung in mm gerastert
        diffmove = devDept.Geometry.Vector3D.Subtract(diffmove1, globalVars.moveFrom)
        ' Same rounding down to the 10 grid: 44.9 becomes 40 and -0.5 becomes -10.
        diffmove.X = Int(diffmove.X / gridSnap) * gridSnap
        diffmove.Y = Int(diffmove.Y / gridSnap) * gridSnap
        diffmove.Z = Int(diffmove.Z / gridSnap) * gridSnap

        ' Offsets are mapped into the active cabinet's axes. At angle 0, and for the four
        ' perspective arrows at any angle, X and Y are used as they are; at 270, X takes world Y
        ' and Y takes minus world X; at 90 the signs are reversed. Example at 270: a world step of
        ' (30, 0) becomes X 0 and Y -30.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 Or cabChangeStr = "ArrowSLHeight" Or cabChangeStr = "ArrowSLWidth" Or cabChangeStr = "ArrowSRHeight" Or cabChangeStr = "ArrowSRWidth" Then
            diffmoveXBefore = diffmove.X
            diffmoveYBefore = diffmove.Y
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 Then
            ' At any angle other than 0, 90 and 270, diffmoveXBefore and diffmoveYBefore keep what
            ' they already held: 0, or the values left by cabinet-move mode on this move.
            diffmoveXBefore = diffmove.Y
            diffmoveYBefore = -diffmove.X

        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 90 Then
            diffmoveXBefore = -diffmove.Y
            diffmoveYBefore = diffmove.X

        End If
        ' Z is never rotated.
        diffmoveZBefore = diffmove.Z


        'Allgemeine Bewegungen die sich nicht auf Cabinet, Bereich bzw Nachbarn auswirken
        'globalVars.drawingDepth < 100 is im Movemode und Paint Mode
        'Maus bewegung darf hier nicht undo/redo aktivieren
        stopUndoRedo = True
        globalVars.movingMouse = True

        ' redrawActiveOnly 4 is the default for this section. Cabinet-level branches set 3 and
        ' perspective branches set 0, and the end of the method resets it to 0.
        globalVars.redrawActiveOnly = 4

        ' Val reads the leading number of cabChangeStr as the area index: 3ArrowAreaHeight gives 3
        ' and ArrowCabWidth gives 0. An index at or past the active cabinet's area count ends the
        ' move here with the flags reset, before any area is indexed.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count <= Int(Val(cabChangeStr)) Then

            maxID = maxID

            stopUndoRedo = False
            globalVars.movingMouse = False
            globalVars.redrawActiveOnly = 0
            Exit Sub

        End If

        ' At drawingDepth 0 with no button pressed, the stored entity is kept highlighted in
        ' magenta and the viewport repainted.
        If (globalVars.entityIndex <> -1 AndAlso globalVars.drawingDepth = 0 And e.Button = MouseButtons.None) Then

            Dim ent As devDept.Eyeshot.Entities.Entity = Model1.Entities.Item(globalVars.entityIndex)

            ent.Color = Color.FromArgb(255, 0, 255)
            ent.MaterialName = Nothing
            Model1.Entities.Regen()

            ' Refresh to viewport.
            Model1.Invalidate()
        ElseIf cabChangeStr = "" AndAlso globalVars.entityIndex <> -1 AndAlso Model1.Entities.Count > globalVars.entityIndex AndAlso globalVars.drawingDepth = 0 And e.Button = MouseButtons.Left Then
            'Kabinette verschieben
            'Normaler Move - Hand

            globalVars.moveFrom = diffmove1

        ElseIf cabChangeStr = "" AndAlso Not lastEntSelectedPD Is Nothing Then

            cabChangeStr = cabChangeStr


        ElseIf Not cabChangeStr = "" Then

            ' cabChangeStr names the arrow being dragged, and each branch also requires the plane
            ' on which that arrow is measured. The depth arrows take cabHeightBackup minus or plus
            ' the Y offset and keep a depth of at least 50.
            If globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabDepth" Then


                ' Example: a backup of 600 and a Y offset of -100 give 700 here, and 500 in the
                ' ArrowCabDepth- branch.
                changeVarsUI.cabParameterList_cabParaDepthprop(globalVars.cabParameterActive, cabHeightBackup - diffmove.Y)

                ' cabHTB is read back from the stored value after the setter and is not computed
                ' locally.
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                If cabHTB <= 50 Then
                    cabHTB = 50
                    changeVarsUI.cabParameterList_cabParaDepthprop(globalVars.cabParameterActive, cabHTB)

                End If
                globalVars.redrawActiveOnly = 3
                drawCabinetLocal(0)


            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabDepth-" Then


                changeVarsUI.cabParameterList_cabParaDepthprop(globalVars.cabParameterActive, cabHeightBackup + diffmove.Y)

                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
                If cabHTB <= 50 Then
                    cabHTB = 50
                    changeVarsUI.cabParameterList_cabParaDepthprop(globalVars.cabParameterActive, cabHTB)

                End If
                globalVars.redrawActiveOnly = 3
                drawCabinetLocal(0)


                'Wand nach Oben - unten
            ElseIf (globalVars.movePlane = devDept.Geometry.Plane.XZ Or globalVars.movePlane = devDept.Geometry.Plane.YZ) And cabChangeStr = "ArrowCabHeight" Then

                ' Height follows the Z offset on either vertical plane.
                changeVarsUI.cabParameterList_cabParaHeightprop(globalVars.cabParameterActive, cabHeightBackup + diffmove.Z)
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop


                'snapDist als Toleranz Grenzwert bei Snap to different Obejct einstellbar 0 = no snapping
                If Not snapDist = 0 Then
                    ' With snapDist set, the new top edge (posZ + height) snaps to another
                    ' cabinet's top, then to its bottom (posZ), whenever it is within snapDist;
                    ' every other cabinet is checked in turn. Example: snapDist 20, active posZ
                    ' 100, height 1890 and a neighbour top at 2000 give a gap of 10, so the height
                    ' becomes 1900.
                    For cabCountHeight = 0 To globalVars.maxCab
                        If Not cabCountHeight = globalVars.cabParameterActive Then
                            If Math.Abs((globalVars.cabParameterList(cabCountHeight).cabPosZprop + globalVars.cabParameterList(cabCountHeight).cabParaHeightprop) - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabHTB)) < snapDist Then
                                changeVarsUI.cabParameterList_cabParaHeightprop(globalVars.cabParameterActive, globalVars.cabParameterList(cabCountHeight).cabPosZprop + globalVars.cabParameterList(cabCountHeight).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop)
                                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop

                            End If
                            If Math.Abs(globalVars.cabParameterList(cabCountHeight).cabPosZprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop + cabHTB)) < snapDist Then
                                changeVarsUI.cabParameterList_cabParaHeightprop(globalVars.cabParameterActive, globalVars.cabParameterList(cabCountHeight).cabPosZprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop)
                                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop
                            End If

                        End If

                    Next

                End If
                ' The height ends between 50 and roomHeight: 50 or less becomes 50, and anything
                ' above roomHeight becomes roomHeight.
                If cabHTB > 50 And cabHTB <= cabDimensions.roomHeight Then

                ElseIf cabHTB <= 50 Then
                    cabHTB = 50
                    changeVarsUI.cabParameterList_cabParaHeightprop(globalVars.cabParameterActive, cabHTB)

                Else
                    cabHTB = cabDimensions.roomHeight
                    changeVarsUI.cabParameterList_cabParaHeightprop(globalVars.cabParameterActive, cabHTB)

                End If

                globalVars.redrawActiveOnly = 3
                drawCabinetLocal(0)
            ElseIf (globalVars.movePlane = devDept.Geometry.Plane.XZ Or globalVars.movePlane = devDept.Geometry.Plane.YZ) And cabChangeStr = "ArrowCabHeight-" Then

                ' The minus arrow subtracts the Z offset. The limits are the same, but there is no
                ' snapping.
                changeVarsUI.cabParameterList_cabParaHeightprop(globalVars.cabParameterActive, cabHeightBackup - diffmove.Z)

                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop

                If cabHTB > 50 And cabHTB <= cabDimensions.roomHeight Then

                ElseIf cabHTB <= 50 Then
                    cabHTB = 50
                    changeVarsUI.cabParameterList_cabParaHeightprop(globalVars.cabParameterActive, cabHTB)

                Else
                    cabHTB = cabDimensions.roomHeight
                    changeVarsUI.cabParameterList_cabParaHeightprop(globalVars.cabParameterActive, cabHTB)

                End If

                globalVars.redrawActiveOnly = 3
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And InStr(cabChangeStr, "ArrowAreaHeight") > 0 Then


                ' maxHeightCalc is what cabMath.maxHeightatXLeft returns for the area's X position
                ' less the thickness of part type 5, using the left slope values slSZ and slA,
                ' lowered by 5.
                Dim maxHeightCalc As Double = cabMath.maxHeightatXLeft(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).partType(5).partTypeThickness, 1, 0, cabDimensions.slSZ, cabDimensions.slA)
                maxHeightCalc -= 5
                Dim diffHeightCalc As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - maxHeightCalc
                ' If the new top offset zDiffBackup + Z is within snapTolerance of maxHeightCalc -
                ' height, it is set exactly to that. Otherwise it snaps to the first other area
                ' whose zDiffTop is within tolerance. Example: height 2400 and maxHeightCalc 2295
                ' give -105, so a drag to -120 lands on -105.
                If Math.Abs(globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - maxHeightCalc + (zDiffBackup + diffmove.Z)) < snapTolerance Then
                    diffmove.Z = diffmove.Z - (diffHeightCalc + (zDiffBackup + diffmove.Z))
                Else
                    For Each entArea As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                        If Not entArea.idCAprop = Int(Val(cabChangeStr)) Then
                            If Math.Abs(entArea.cabAreaParameters.zDiffTop - (zDiffBackup + diffmove.Z)) < snapTolerance Then
                                diffmove.Z = diffmove.Z + (entArea.cabAreaParameters.zDiffTop - ((zDiffBackup + diffmove.Z)))
                                Exit For
                            End If

                        End If
                    Next

                End If

                ' The area height is height - zDiffBottom + zDiffTop. If that is not above
                ' cabPlinthHeight + 50, zDiffTop is set so the height equals that minimum.
                ' Example: height 2000, zDiffBottom 0 and plinth 100 limit zDiffTop to -1850,
                ' which leaves 150.
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_zDiffTop(Int(Val(cabChangeStr)), zDiffBackup + diffmove.Z, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.zDiffBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.zDiffTop

                'überprüfung der groesse des Schrank ob unterschritten mindestmaß

                If cabHTB > globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + 50 Then

                Else

                    cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.zDiffBottom - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight + 50)

                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_zDiffTop(Int(Val(cabChangeStr)), -cabHTB, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))

                End If

                ' Area branches draw with redrawActiveOnly still at 4 from above.
                drawCabinetLocal(0)


            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And InStr(cabChangeStr, "ArrowAreaPosZ") > 0 Then
                'Abstand zum Boden (oben oder unten)

                For Each entArea As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                    ' The bottom offset snaps to the first other area whose zDiffBottom is within
                    ' snapTolerance. Areas are matched by idCAprop against the index read from
                    ' cabChangeStr.
                    If Not entArea.idCAprop = Int(Val(cabChangeStr)) Then
                        If Math.Abs(entArea.cabAreaParameters.zDiffBottom - (zDiffBottomBackup + diffmove.Z)) < snapTolerance Then
                            diffmove.Z = diffmove.Z + (entArea.cabAreaParameters.zDiffBottom - ((zDiffBottomBackup + diffmove.Z)))
                            Exit For
                        End If

                    End If
                Next

                ' If the area height drops to 50 or less, zDiffBottom is set to height - zDiffTop
                ' - 50. With zDiffTop 0, that leaves an area height of exactly 50.
                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_zDiffBottom(Int(Val(cabChangeStr)), zDiffBottomBackup + diffmove.Z, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.zDiffBottom + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.zDiffTop

                'überprüfung der groesse des Schrank ob unterschritten mindestmaß

                If cabHTB > 50 Then

                Else

                    cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.zDiffTop - 50
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_zDiffBottom(Int(Val(cabChangeStr)), cabHTB, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))

                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And InStr(cabChangeStr, "ArrowAreaTopDepth") > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).idSubAreaprop = 0 Then

                ' Top front depth offset for subarea 0, measured with the Y offset; subarea 1 uses
                ' the X offset in the next branch. It snaps to another area's yDiffTopFront within
                ' snapTolerance.
                For Each entArea As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                    If Not entArea.idCAprop = Int(Val(cabChangeStr)) Then
                        If Math.Abs(entArea.cabAreaParameters.yDiffTopFront - (yDiffTopFrontBackup + diffmoveYBefore)) < snapTolerance Then
                            diffmoveYBefore = diffmoveYBefore + (entArea.cabAreaParameters.yDiffTopFront - ((yDiffTopFrontBackup + diffmoveYBefore)))
                            Exit For
                        End If

                    End If
                Next

                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffTopFront(Int(Val(cabChangeStr)), yDiffTopFrontBackup + diffmoveYBefore, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                ' The top depth is depth + yDiffTopBack - yDiffTopFront. Above
                ' globalVars.cabDepth, the front offset resets to 0. At 50 or less, it becomes
                ' depth - yDiffTopBack - 50.
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffTopBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffTopFront

                'überprüfung der groesse des Schrank ob unterschritten mindestmaß
                If cabHTB > 50 And cabHTB <= globalVars.cabDepth Then

                ElseIf cabHTB > globalVars.cabDepth Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffTopFront(Int(Val(cabChangeStr)), 0, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                Else
                    cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffTopBack - 50
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffTopFront(Int(Val(cabChangeStr)), cabHTB, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))

                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And InStr(cabChangeStr, "ArrowAreaTopDepth") > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).idSubAreaprop = 1 Then

                ' Subarea 1 uses the X offset; otherwise it works like the branch above.
                For Each entArea As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                    If Not entArea.idCAprop = Int(Val(cabChangeStr)) Then
                        If Math.Abs(entArea.cabAreaParameters.yDiffTopFront - (yDiffTopFrontBackup + diffmoveXBefore)) < snapTolerance Then
                            diffmoveXBefore = diffmoveXBefore + (entArea.cabAreaParameters.yDiffTopFront - ((yDiffTopFrontBackup + diffmoveXBefore)))
                            Exit For
                        End If

                    End If
                Next

                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffTopFront(Int(Val(cabChangeStr)), yDiffTopFrontBackup + diffmoveXBefore, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffTopBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffTopFront

                'überprüfung der groesse des Schrank ob unterschritten mindestmaß
                If cabHTB > 50 And cabHTB <= globalVars.cabDepth Then

                ElseIf cabHTB > globalVars.cabDepth Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffTopFront(Int(Val(cabChangeStr)), 0, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                Else
                    cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffTopBack - 50
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffTopFront(Int(Val(cabChangeStr)), cabHTB, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))

                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And InStr(cabChangeStr, "ArrowAreaPosY") > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).idSubAreaprop = 0 Then

                ' Front offset of the area, measured with the Y offset for subarea 0; subareas 1
                ' and 2 use the X offset further down. A remaining depth of 50 or less sets
                ' yDiffFront to depth - yDiffBack - 50.
                For Each entArea As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                    If Not entArea.idCAprop = Int(Val(cabChangeStr)) Then
                        If Math.Abs(entArea.cabAreaParameters.yDiffFront - (yDiffBackup + diffmoveYBefore)) < snapTolerance Then
                            diffmoveYBefore = diffmoveYBefore + (entArea.cabAreaParameters.yDiffFront - ((yDiffBackup + diffmoveYBefore)))
                            Exit For
                        End If

                    End If
                Next

                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffFront(Int(Val(cabChangeStr)), yDiffBackup + diffmoveYBefore, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffFront

                'überprüfung der groesse des Schrank ob unterschritten mindestmaß
                If cabHTB > 50 Then

                Else
                    cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffBack - 50
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffFront(Int(Val(cabChangeStr)), cabHTB, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))

                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And InStr(cabChangeStr, "ArrowAreaDepth") > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).idSubAreaprop = 0 Then

                ' Back offset for subarea 0, snapping to other areas' yDiffBack. Other subareas
                ' match no branch for this arrow.
                For Each entArea As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                    If Not entArea.idCAprop = Int(Val(cabChangeStr)) Then
                        If Math.Abs(entArea.cabAreaParameters.yDiffBack - (yDiffBackBackup + diffmoveYBefore)) < snapTolerance Then
                            diffmoveYBefore = diffmoveYBefore + (entArea.cabAreaParameters.yDiffBack - ((yDiffBackBackup + diffmoveYBefore)))
                            Exit For
                        End If

                    End If
                Next

                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffBack(Int(Val(cabChangeStr)), yDiffBackBackup + diffmoveYBefore, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffFront

                'überprüfung der groesse des Schrank ob unterschritten mindestmaß
                If cabHTB > 50 Then

                Else
                    cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffFront - 50
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffBack(Int(Val(cabChangeStr)), cabHTB, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))

                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And InStr(cabChangeStr, "ArrowAreaPosY") > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).idSubAreaprop = 1 Then

                ' Subareas 1 and 2 measure the front offset with the X offset. The snapping and
                ' the minimum rule are the same as for subarea 0.
                For Each entArea As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                    If Not entArea.idCAprop = Int(Val(cabChangeStr)) Then
                        If Math.Abs(entArea.cabAreaParameters.yDiffFront - (yDiffBackup + diffmoveXBefore)) < snapTolerance Then
                            diffmoveXBefore = diffmoveXBefore + (entArea.cabAreaParameters.yDiffFront - ((yDiffBackup + diffmoveXBefore)))
                            Exit For
                        End If

                    End If
                Next

                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffFront(Int(Val(cabChangeStr)), yDiffBackup + diffmoveXBefore, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffFront

                'überprüfung der groesse des Schrank ob unterschritten mindestmaß
                If cabHTB > 50 Then

                Else
                    cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffBack - 50
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffFront(Int(Val(cabChangeStr)), cabHTB, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))

                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And InStr(cabChangeStr, "ArrowAreaPosY") > 0 And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).idSubAreaprop = 2 Then

                For Each entArea As cabArea In globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList
                    If Not entArea.idCAprop = Int(Val(cabChangeStr)) Then
                        If Math.Abs(entArea.cabAreaParameters.yDiffFront - (yDiffBackup + diffmoveXBefore)) < snapTolerance Then
                            diffmoveXBefore = diffmoveXBefore + (entArea.cabAreaParameters.yDiffFront - ((yDiffBackup + diffmoveXBefore)))
                            Exit For
                        End If

                    End If
                Next

                changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffFront(Int(Val(cabChangeStr)), yDiffBackup + diffmoveXBefore, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))
                cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop + globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffBack - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffFront

                'überprüfung der groesse des Schrank ob unterschritten mindestmaß
                If cabHTB > 50 Then

                Else
                    cabHTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffBack - 50
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_yDiffFront(Int(Val(cabChangeStr)), cabHTB, Int(Val(cabChangeStr)), Int(Val(cabChangeStr)))

                End If
                drawCabinetLocal(0)

                'Section Width Cabinet (x Achse)
            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And cabChangeStr = "ArrowCabWidth" Then

                ' The width before this step is kept, so the cabinet is redrawn only when the
                ' final width differs.
                Dim cabParaWidthbefore As Double = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop

                ' The width is cabWidthBackup plus the cabinet-local X offset.
                changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabWidthBackup + diffmoveXBefore)

                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop

                'snapDist als Toleranz Grenzwert bei Snap to different Obejct einstellbar 0 = no snapping
                If Not snapDist = 0 Then

                    ' With snapDist set, other cabinets are compared only when both they and the
                    ' active one stand at angle 0. The right edge posX + width snaps to another
                    ' cabinet's right edge, then to its left edge posX, whenever it is within
                    ' snapDist.
                    For cabCount = 0 To globalVars.maxCab
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 0 And globalVars.cabParameterList(cabCount).cabAngleZprop = 0 Then

                            If Not cabCount = globalVars.cabParameterActive Then
                                If Math.Abs((globalVars.cabParameterList(cabCount).cabPosXprop + globalVars.cabParameterList(cabCount).cabParaWidthprop) - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + cabLTB)) < snapDist Then
                                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, globalVars.cabParameterList(cabCount).cabPosXprop + globalVars.cabParameterList(cabCount).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop)
                                    cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop

                                End If
                                If Math.Abs(globalVars.cabParameterList(cabCount).cabPosXprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + cabLTB)) < snapDist Then
                                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, globalVars.cabParameterList(cabCount).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop)
                                    cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop
                                End If

                            End If

                        End If

                    Next

                Else

                    ' With snapDist 0, a fixed catch of 50 is used. The first cabinet in list
                    ' order whose posX lies within 50 of the new right edge sets the width. Its
                    ' first part's partCabinetActive is recorded as the right width-snap partner.
                    ' The Where also looks at the active cabinet itself.
                    Dim compCabs As List(Of cabParameter) = globalVars.cabParameterList.Where(Function(a) Math.Abs(a.cabPosXprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + cabLTB)) < 50).ToList

                    If compCabs.Count > 0 Then
                        cabLTB = compCabs.Item(0).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
                        changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                        changeVarsUI.cabParameterList_cabIDAttachedToSnapWidthRight(globalVars.cabParameterActive, compCabs(0).cabPartList(0).partCabinetActive)
                    Else

                        ' Without such a cabinet, the top-level areas (idLevelprop 1, idCI 0) of
                        ' cabinets before the active one are checked. Each one within 50 of the
                        ' right edge sets the width and the area attachment, so a later match
                        ' overrides an earlier one.
                        For cabCount As Integer = 0 To globalVars.cabParameterActive - 1
                            Dim cabAreaYes As List(Of cabArea) = globalVars.cabParameterList(cabCount).cabAreaList.Where(Function(a) a.idLevelprop = 1 And a.idCI = 0).ToList
                            If cabAreaYes.Count > 0 Then

                                For Each ent As cabArea In cabAreaYes
                                    If Math.Abs(ent.posXprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + cabLTB)) < 50 Then
                                        cabLTB = ent.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
                                        changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                                        changeVarsUI.cabParameterList_cabIDAttachedToSnapAreaWidthRight(globalVars.cabParameterActive, cabCount, ent.idCAprop)
                                    End If

                                Next

                            End If

                        Next
                    End If

                End If

                'Überprüfung der MinMax Breite des Cabinets
                If cabLTB >= 50 And cabLTB <= cabDimensions.roomWidth Then

                ElseIf cabLTB < 50 Then
                    ' The width ends between 50 and roomWidth.
                    cabLTB = 50
                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                Else
                    cabLTB = cabDimensions.roomWidth
                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                End If
                'Draw nur wenn Änderung gegeben ist
                If Not cabParaWidthbefore = cabLTB Then

                    globalVars.redrawActiveOnly = 3
                    drawCabinetLocal(0)

                End If

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.YZ And cabChangeStr = "ArrowCabWidth" Then

                ' On the YZ plane, only cabinets at angle 270, like the active one, are snap
                ' candidates. The width range is the same, 50 to roomWidth.
                changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabWidthBackup + diffmoveXBefore)

                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop
                'snapDist als Toleranz Grenzwert bei Snap to different Obejct einstellbar 0 = no snapping
                If Not snapDist = 0 Then

                    For cabCount = 0 To globalVars.maxCab
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAngleZprop = 270 And Not cabCount = globalVars.cabParameterActive And globalVars.cabParameterList(cabCount).cabAngleZprop = 270 Then

                            If Math.Abs((globalVars.cabParameterList(cabCount).cabPosXprop + globalVars.cabParameterList(cabCount).cabParaWidthprop) - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + cabLTB)) < snapDist Then
                                changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, globalVars.cabParameterList(cabCount).cabPosXprop + globalVars.cabParameterList(cabCount).cabParaWidthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop)
                                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop

                            End If
                            If Math.Abs(globalVars.cabParameterList(cabCount).cabPosXprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + cabLTB)) < snapDist Then
                                changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, globalVars.cabParameterList(cabCount).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop)
                                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop
                            End If


                        End If

                    Next

                End If
                'Überprüfung der MinMax Breite des Cabinets
                If cabLTB >= 50 And cabLTB <= cabDimensions.roomWidth Then

                ElseIf cabLTB < 50 Then
                    cabLTB = 50
                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                Else
                    cabLTB = cabDimensions.roomWidth
                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                End If
                globalVars.redrawActiveOnly = 3
                drawCabinetLocal(0)


            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And cabChangeStr = "ArrowCabWidth-" Then

                ' The minus width arrow subtracts the X offset and always uses the fixed 50 catch,
                ' whatever snapDist holds.
                changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabWidthBackup - diffmoveXBefore)

                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop
                Dim compCabs As List(Of cabParameter) = globalVars.cabParameterList.Where(Function(a) Math.Abs(a.cabPosXprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + cabLTB)) < 50).ToList

                If compCabs.Count > 0 Then
                    cabLTB = compCabs.Item(0).cabPosXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                    changeVarsUI.cabParameterList_cabIDAttachedToSnapWidthRight(globalVars.cabParameterActive, compCabs(0).cabPartList(0).partCabinetActive)
                Else

                    For cabCount As Integer = 0 To globalVars.cabParameterActive - 1
                        Dim cabAreaYes As List(Of cabArea) = globalVars.cabParameterList(cabCount).cabAreaList.Where(Function(a) a.idLevelprop = 1 And a.idCI = 0).ToList
                        If cabAreaYes.Count > 0 Then

                            For Each ent As cabArea In cabAreaYes
                                If Math.Abs(ent.posXprop - (globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop + cabLTB)) < 50 Then
                                    cabLTB = ent.posXprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop
                                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                                    changeVarsUI.cabParameterList_cabIDAttachedToSnapAreaWidthRight(globalVars.cabParameterActive, cabCount, ent.idCAprop)
                                End If

                            Next

                        End If

                    Next
                End If

                'Überprüfung der MinMax Breite des Cabinets
                If cabLTB >= 50 And cabLTB <= cabDimensions.roomWidth Then

                ElseIf cabLTB < 50 Then
                    cabLTB = 50
                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                Else
                    cabLTB = cabDimensions.roomWidth
                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                End If
                globalVars.redrawActiveOnly = 3
                drawCabinetLocal(0)


                'Überprüfung der MinMax Breite des Cabinets
            ElseIf globalVars.movePlane = devDept.Geometry.Plane.YZ And cabChangeStr = "ArrowCabWidth-" Then

                ' On YZ, the minus width is limited to roomDepth1 instead of roomWidth.
                changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabWidthBackup - diffmoveXBefore)

                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop
                If cabLTB >= 50 And cabLTB <= cabDimensions.roomDepth1 Then

                ElseIf cabLTB < 50 Then
                    cabLTB = 50
                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                Else
                    cabLTB = cabDimensions.roomDepth1
                    changeVarsUI.cabParameterList_cabParaWidthprop(globalVars.cabParameterActive, cabLTB)

                End If
                globalVars.redrawActiveOnly = 3
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabEndLeft" Then
                ' In startBox mode the left end arrow changes the cabinet depth: cabDepthBackup
                ' minus the Y offset, at least 50.
                If globalVars.startBox = True Then
                    changeVarsUI.cabParameterList_cabParaDepthprop(globalVars.cabParameterActive, cabDepthBackup - diffmoveYBefore)
                    cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop

                    If cabLTB < 50 Then
                        cabLTB = 50
                        changeVarsUI.cabParameterList_cabParaDepthprop(globalVars.cabParameterActive, cabLTB)

                    End If

                Else
                    ' Otherwise it sets the left end length. A stored length below cabDepth is
                    ' first raised to cabDepth, and then the backup minus the Y offset is written.
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop < globalVars.cabDepth Then changeVarsUI.cabParameterList_cabEndLeftLengthprop(globalVars.cabDepth)

                    changeVarsUI.cabParameterList_cabEndLeftLengthprop(cabEndLeftLengthBackup - diffmoveYBefore)
                    cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLengthprop
                    ' A length above cabDepth plus two msThicknessGes per vertical in
                    ' cabEndLeftNoVerticalsprop makes the end type 5, unless it is already 6.
                    ' Example: cabDepth 600, 2 verticals and thickness 19 need more than 676.
                    If cabLTB > globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftNoVerticalsprop * globalVars.cabParameterList(globalVars.cabParameterActive).msThicknessGes * 2 Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 6 Then

                        Else

                            changeVarsUI.cabParameterList_cabEndLeftprop(5)
                        End If
                    Else
                        ' At or below the threshold, the end resets to length cabDepth, type 0 and
                        ' firstAreaIDLeft 0.
                        cabLTB = 0
                        changeVarsUI.cabParameterList_cabEndLeftLengthprop(globalVars.cabDepth)
                        changeVarsUI.cabParameterList_cabEndLeftprop(0)
                        changeVarsUI.cabParameterList_firstAreaIDLeft(0)
                    End If

                End If
                globalVars.redrawActiveOnly = 3
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabEndRight" Then
                ' The right end uses cabDepth alone as its threshold. Type 5 and the reset work as
                ' on the left.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightLengthprop < globalVars.cabDepth Then changeVarsUI.cabParameterList_cabEndRightLengthprop(globalVars.cabDepth)

                changeVarsUI.cabParameterList_cabEndRightLengthprop(cabEndRightLengthBackup - diffmoveYBefore)
                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightLengthprop
                If cabLTB > globalVars.cabDepth Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 6 Then

                    Else

                        changeVarsUI.cabParameterList_cabEndRightprop(5)
                    End If
                Else
                    cabLTB = 0
                    changeVarsUI.cabParameterList_cabEndRightLengthprop(globalVars.cabDepth)
                    changeVarsUI.cabParameterList_cabEndRightprop(0)
                    changeVarsUI.cabParameterList_firstAreaIDRight(0)

                End If
                globalVars.redrawActiveOnly = 3
                drawCabinetLocal(0)

                'Ange left

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabEndLeftAngleDist" Then
                ' Angled left end. The limit is cabDepth - cabDistanceBack - the thickness of part
                ' type 9; for example, 600 - 20 - 8 gives 572. A stored depth above the limit is
                ' first lowered to it.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop > globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthprop(globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness)

                ' Depth and width both follow the backup plus the Y offset. Inside (0, limit) the
                ' end type becomes 1 unless it is 3, at 0 or below it resets to 0, and at the
                ' limit the depth is held there.
                changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthprop(cabEndLeftAngleDistDepthBackup + diffmoveYBefore)
                changeVarsUI.cabParameterList_cabEndLeftAngleDistWidthprop(cabEndLeftAngleDistDepthBackup + diffmoveYBefore)


                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthprop
                'Maximum und Minimum für Anschnitt in Cabinet Tiefe festgelegt

                If cabLTB > 0 And cabLTB < globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftprop = 3 Then

                    Else

                        changeVarsUI.cabParameterList_cabEndLeftprop(1)
                    End If

                ElseIf cabLTB <= 0 Then
                    cabLTB = 0
                    changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthprop(0)
                    changeVarsUI.cabParameterList_cabEndLeftprop(0)
                ElseIf cabLTB >= globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then

                    cabLTB = globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness

                    changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthprop(globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness)
                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabEndLeftAngleDistBack" Then
                ' Left back angle: depth and width follow the backup minus the Y offset and are
                ' kept between 0 and cabDepth. The end type is not changed here.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthBackprop > globalVars.cabDepth Then changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthBackprop(globalVars.cabDepth)

                changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthBackprop(cabEndLeftBackAngleDistDepthBackup - diffmoveYBefore)
                changeVarsUI.cabParameterList_cabEndLeftAngleDistWidthBackprop(cabEndLeftBackAngleDistDepthBackup - diffmoveYBefore)
                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthBackprop
                'Maximum und Minimum für Anschnitt in Cabinet Tiefe festgelegt

                If cabLTB > 0 And cabLTB < globalVars.cabDepth Then


                ElseIf cabLTB <= 0 Then
                    cabLTB = 0
                    changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthBackprop(0)
                    changeVarsUI.cabParameterList_cabEndLeftAngleDistWidthBackprop(0)

                ElseIf cabLTB >= globalVars.cabDepth Then
                    cabLTB = globalVars.cabDepth
                    changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthBackprop(globalVars.cabDepth)
                    changeVarsUI.cabParameterList_cabEndLeftAngleDistWidthBackprop(globalVars.cabDepth)

                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabEndRightAngleDist" Then
                ' Mirror of the angled left end. It uses the same sign of the Y offset and sets
                ' end type 1 unless the type is 3.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthprop > globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then changeVarsUI.cabParameterList_cabEndRightAngleDistDepthprop(globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness)

                changeVarsUI.cabParameterList_cabEndRightAngleDistDepthprop(cabEndRightAngleDistDepthBackup + diffmoveYBefore)
                changeVarsUI.cabParameterList_cabEndRightAngleDistWidthprop(cabEndRightAngleDistDepthBackup + diffmoveYBefore)


                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthprop
                'Maximum und Minimum für Anschnitt in Cabinet Tiefe festgelegt

                If cabLTB > 0 And cabLTB < globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightprop = 3 Then

                    Else

                        changeVarsUI.cabParameterList_cabEndRightprop(1)
                    End If

                ElseIf cabLTB <= 0 Then
                    cabLTB = 0
                    changeVarsUI.cabParameterList_cabEndRightAngleDistDepthprop(0)
                    changeVarsUI.cabParameterList_cabEndRightprop(0)
                ElseIf cabLTB >= globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then

                    cabLTB = globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness

                    changeVarsUI.cabParameterList_cabEndRightAngleDistDepthprop(globalVars.cabDepth - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness)
                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabEndRightAngleDistBack" Then
                ' Mirror of the left back angle, limited to 0 through cabDepth.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthBackprop > globalVars.cabDepth Then changeVarsUI.cabParameterList_cabEndRightAngleDistDepthBackprop(globalVars.cabDepth)

                changeVarsUI.cabParameterList_cabEndRightAngleDistDepthBackprop(cabEndRightBackAngleDistDepthBackup - diffmoveYBefore)
                changeVarsUI.cabParameterList_cabEndRightAngleDistWidthBackprop(cabEndRightBackAngleDistDepthBackup - diffmoveYBefore)
                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthBackprop
                'Maximum und Minimum für Anschnitt in Cabinet Tiefe festgelegt

                If cabLTB > 0 And cabLTB < globalVars.cabDepth Then


                ElseIf cabLTB <= 0 Then
                    cabLTB = 0
                    changeVarsUI.cabParameterList_cabEndRightAngleDistDepthBackprop(0)
                    changeVarsUI.cabParameterList_cabEndRightAngleDistWidthBackprop(0)

                ElseIf cabLTB >= globalVars.cabDepth Then
                    cabLTB = globalVars.cabDepth
                    changeVarsUI.cabParameterList_cabEndRightAngleDistDepthBackprop(globalVars.cabDepth)
                    changeVarsUI.cabParameterList_cabEndRightAngleDistWidthBackprop(globalVars.cabDepth)

                End If
                drawCabinetLocal(0)

                'Ange links in Tiefe in Breite links
            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabEndLeftAngleDistLeft" Then

                ' Left side angle. The limit is the width of area firstAreaIDLeft less
                ' cabDistanceBack and the part type 9 thickness. Inside (0, limit),
                ' cabEndLeftLeftprop becomes 4. Any other value, including one at or above the
                ' limit, resets depth, width and type to 0.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthLeftprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthLeftprop(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness)

                changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthLeftprop(cabEndLeftAngleDistDepthLeftBackup - diffmoveXBefore)
                changeVarsUI.cabParameterList_cabEndLeftAngleDistWidthLeftprop(cabEndLeftAngleDistDepthLeftBackup - diffmoveXBefore)
                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftAngleDistDepthLeftprop
                'Maximum und Minimum für Anschnitt in Cabinet Tiefe festgelegt

                If cabLTB > 0 And cabLTB < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDLeft).widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then
                    changeVarsUI.cabParameterList_cabEndLeftLeftprop(4)

                Else
                    cabLTB = 0
                    changeVarsUI.cabParameterList_cabEndLeftAngleDistDepthLeftprop(0)
                    changeVarsUI.cabParameterList_cabEndLeftAngleDistWidthLeftprop(0)
                    changeVarsUI.cabParameterList_cabEndLeftLeftprop(0)
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabEndLeftLeftprop = 0

                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowCabEndRightAngleDistRight" Then
                ' Right side angle: the same rule with firstAreaIDRight, except that the X offset
                ' is added instead of subtracted.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthRightprop > globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDRight).widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then changeVarsUI.cabParameterList_cabEndRightAngleDistDepthRightprop(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDRight).widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness)

                changeVarsUI.cabParameterList_cabEndRightAngleDistDepthRightprop(cabEndrightAngleDistDepthrightBackup + diffmoveXBefore)
                changeVarsUI.cabParameterList_cabEndRightAngleDistWidthRightprop(cabEndrightAngleDistDepthrightBackup + diffmoveXBefore)
                cabLTB = globalVars.cabParameterList(globalVars.cabParameterActive).cabEndRightAngleDistDepthRightprop
                'Maximum und Minimum für Anschnitt in Cabinet Tiefe festgelegt

                If cabLTB > 0 And cabLTB < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(globalVars.cabParameterList(globalVars.cabParameterActive).firstAreaIDRight).widthprop - globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack - globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness Then
                    changeVarsUI.cabParameterList_cabEndRightRightprop(4)

                Else
                    cabLTB = 0
                    changeVarsUI.cabParameterList_cabEndRightAngleDistDepthRightprop(0)
                    changeVarsUI.cabParameterList_cabEndRightAngleDistWidthRightprop(0)
                    changeVarsUI.cabParameterList_cabEndRightRightprop(0)

                End If
                drawCabinetLocal(0)

                'Hotspots section (left,right, top, bottom)

                'Hotspot Bodenöberstand vorne
            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowPartYmin" Then

                ' Overlap arrows act on lastEntSelectedPD according to its name. For the front
                ' edge (Ymin), the benchtop trim and the outer sides and top of level 0 areas take
                ' the backup minus the Y offset, echo it in the text box and, except for the
                ' benchtop, set hotspotSelected.
                If lastEntSelectedPD.partNameprop = cabConstants.nameBenchtop Then

                    changeVarsUI.cabParameterList_cabTrimPanelTopOverlapFront(partYMinBackup - diffmoveYBefore)
                    enterValInTextBox(CStr(partYMinBackup - diffmoveYBefore), cabConstants.labelOverlapPartFront + " (" + lastEntSelectedPD.partNameprop + ")")

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteLinks And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                    changeVarsUI.cabParameterList_cabOverlapLeftSideFront(partYMinBackup - diffmoveYBefore)
                    enterValInTextBox(CStr(partYMinBackup - diffmoveYBefore), cabConstants.labelOverlapLeftSideFront)
                    globalVars.hotspotSelected = "cubeMLV"

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteRechts And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                    changeVarsUI.cabParameterList_cabOverlapRightSideFront(partYMinBackup - diffmoveYBefore)
                    enterValInTextBox(CStr(partYMinBackup - diffmoveYBefore), cabConstants.labelOverlapRightSideFront)
                    globalVars.hotspotSelected = "cubeMRV"

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenOben And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                    changeVarsUI.cabParameterList_cabOverlapTopFront(partYMinBackup - diffmoveYBefore)
                    enterValInTextBox(CStr(partYMinBackup - diffmoveYBefore), cabConstants.labelOverlapTopFront)
                    globalVars.hotspotSelected = "cubeOMV"

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenOben And Not entSelectedPD Is Nothing Then
                    ' A top panel on any other level uses entSelectedPD's area and the backup plus
                    ' the Y offset.
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetTopFront(entSelectedPD.partAreaIDprop, partYMinBackup + diffmoveYBefore, entSelectedPD.partAreaIDprop, entSelectedPD.partAreaIDprop)

                    enterValInTextBox(CStr(partYMinBackup + diffmoveYBefore), cabConstants.labelOverlapTopFront)
                    globalVars.hotspotSelected = "cubeOMV"
                End If
                ' Bottom panels are checked in a separate If after the top chain. Level 0 uses the
                ' cabinet-wide bottom overlap; other levels use the area's bottom front offset
                ' with the opposite sign.
                If lastEntSelectedPD.partNameprop = cabConstants.nameBodenUnten And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                    changeVarsUI.cabParameterList_cabOverlapBottomFront(partYMinBackup - diffmoveYBefore)
                    enterValInTextBox(CStr(partYMinBackup - diffmoveYBefore), cabConstants.labelOverlapBottomFront)
                    globalVars.hotspotSelected = "cubeUMV"

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenUnten And Not entSelectedPD Is Nothing Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBottomFront(lastEntSelectedPD.partAreaIDprop, partYMinBackup + diffmoveYBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                    enterValInTextBox(CStr(partYMinBackup + diffmoveYBefore), cabConstants.labelOverlapBottomFront)
                    globalVars.hotspotSelected = "cubeUMV"
                End If
                ' Intermediate and shelf panels set the front horizontal overlap of their own
                ' area.
                If lastEntSelectedPD.partNameprop = cabConstants.nameZwischenBoden Or lastEntSelectedPD.partNameprop = cabConstants.nameFachBoden Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalFront(lastEntSelectedPD.partAreaIDprop, partYMinBackup - diffmoveYBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)
                End If


                ' An inner left side is stored on the area before it, hence partAreaIDprop - 1.
                If lastEntSelectedPD.partNameprop = cabConstants.nameSeiteInnenLinks Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalFront(lastEntSelectedPD.partAreaIDprop - 1, partYMinBackup - diffmoveYBefore, lastEntSelectedPD.partAreaIDprop - 1, lastEntSelectedPD.partAreaIDprop - 1)

                End If
                ' Middle and inner right sides use their own area. The back wall case is reached
                ' only when the part is neither of these.
                If lastEntSelectedPD.partNameprop = cabConstants.nameMittelSeite Or lastEntSelectedPD.partNameprop = cabConstants.nameSeiteInnenRechts Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalFront(lastEntSelectedPD.partAreaIDprop, partYMinBackup - diffmoveYBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                    'Rückwand auf Mittelebene Items verschärfen unter +/- 10 mm
                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameRW Then

                    ' A back wall within 10 of mid-depth (cabDepth / 2) snaps to an offset of
                    ' -(cabDepth / 2 + half the part type 9 thickness). Past the front limit
                    ' -cabDepth + thickness + cabDistanceBack, it is held at that limit. Example:
                    ' cabDepth 600 and thickness 8: a drag to -295 is within 10 of 300 and sets
                    ' -304.
                    If Math.Abs((-1 * (partYMinBackup + diffmoveYBefore)) - globalVars.cabDepth / 2) < 10 Then
                        ' diffmoveYBefore is recomputed from the area depth; the result is used
                        ' only for the value echoed in the text box.
                        diffmoveYBefore = -1 * (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).depthprop / 2 - partYMinBackup)
                        changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBack(lastEntSelectedPD.partAreaIDprop, -(globalVars.cabDepth / 2 + (globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness / 2)), lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)
                        enterValInTextBox(CStr(partYMinBackup + diffmoveYBefore), cabChangeStr + " ; " + lastEntSelectedPD.partNameprop)

                    ElseIf (partYMinBackup + diffmoveYBefore) < -globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack Then
                        diffmoveYBefore = -1 * (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).depthprop / 2 - partYMinBackup)
                        changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBack(lastEntSelectedPD.partAreaIDprop, -globalVars.cabDepth + globalVars.cabParameterList(globalVars.cabParameterActive).partType(9).partTypeThickness + globalVars.cabParameterList(globalVars.cabParameterActive).cabDistanceBack, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)
                        enterValInTextBox(CStr(partYMinBackup + diffmoveYBefore), cabChangeStr + " ; " + lastEntSelectedPD.partNameprop)

                    Else
                        changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBack(lastEntSelectedPD.partAreaIDprop, partYMinBackup + diffmoveYBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)
                        enterValInTextBox(CStr(partYMinBackup + diffmoveYBefore), cabChangeStr + " ; " + lastEntSelectedPD.partNameprop)

                    End If
                    Model1.Entities.Regen()


                End If

                drawCabinetLocal(0)
            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowPartYmax" Then
                ' The back edge (Ymax) follows Ymin but with the backup plus the Y offset.
                ' Intermediate and shelf panels set the back overlap in subarea 0 and the front
                ' overlap in subareas 10 and up; other subareas change nothing.
                If lastEntSelectedPD.partNameprop = cabConstants.nameBenchtop Then

                    changeVarsUI.cabParameterList_cabTrimPanelTopOverlapBack(partYMaxBackup + diffmoveYBefore)
                    enterValInTextBox(CStr(partYMaxBackup + diffmoveYBefore), cabConstants.labelOverlapPartBack + " (" + lastEntSelectedPD.partNameprop + ")")

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteLinks And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then

                    changeVarsUI.cabParameterList_cabOverlapLeftSideBack(partYMaxBackup + diffmoveYBefore)
                    ' The side text shows -(backup - Y offset), while the stored overlap is backup
                    ' + Y offset.
                    enterValInTextBox(CStr((-1 * (partYMaxBackup - diffmoveYBefore))), cabConstants.labelOverlapLeftSideBack)
                    globalVars.hotspotSelected = "cubeMLH"
                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteRechts And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then

                    changeVarsUI.cabParameterList_cabOverlapRightSideBack(partYMaxBackup + diffmoveYBefore)
                    enterValInTextBox(CStr((-1 * (partYMaxBackup - diffmoveYBefore))), cabConstants.labelOverlapRightSideBack)
                    globalVars.hotspotSelected = "cubeMRH"
                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenOben And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                    changeVarsUI.cabParameterList_cabOverlapTopBack(partYMaxBackup + diffmoveYBefore)
                    enterValInTextBox(CStr(partYMaxBackup + diffmoveYBefore), cabConstants.labelOverlapPartBack + " (" + lastEntSelectedPD.partNameprop + ")")
                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenOben And Not entSelectedPD Is Nothing Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetTopBack(entSelectedPD.partAreaIDprop, partYMaxBackup + diffmoveYBefore, entSelectedPD.partIDprop, entSelectedPD.partAreaIDprop)
                    enterValInTextBox(CStr(partYMaxBackup + diffmoveYBefore), cabConstants.labelOverlapPartBack + " (" + lastEntSelectedPD.partNameprop + ")")

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenUnten And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                    changeVarsUI.cabParameterList_cabOverlapBottomBack(partYMaxBackup + diffmoveYBefore)
                    enterValInTextBox(CStr(partYMaxBackup + diffmoveYBefore), cabConstants.labelOverlapPartBack + " (" + lastEntSelectedPD.partNameprop + ")")
                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenUnten Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBottomBack(lastEntSelectedPD.partAreaIDprop, partYMaxBackup + diffmoveYBefore, lastEntSelectedPD.partIDprop, lastEntSelectedPD.partAreaIDprop)
                    enterValInTextBox(CStr(partYMaxBackup + diffmoveYBefore), cabConstants.labelOverlapPartBack + " (" + lastEntSelectedPD.partNameprop + ")")


                ElseIf (lastEntSelectedPD.partNameprop = cabConstants.nameZwischenBoden Or lastEntSelectedPD.partNameprop = cabConstants.nameFachBoden) And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idSubAreaprop = 0 Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBack(lastEntSelectedPD.partAreaIDprop, partYMaxBackup + diffmoveYBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf (lastEntSelectedPD.partNameprop = cabConstants.nameZwischenBoden Or lastEntSelectedPD.partNameprop = cabConstants.nameFachBoden) And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idSubAreaprop >= 10 Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalFront(lastEntSelectedPD.partAreaIDprop, partYMaxBackup + diffmoveYBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteInnenLinks Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBack(lastEntSelectedPD.partAreaIDprop - 1, partYMaxBackup + diffmoveYBefore, lastEntSelectedPD.partAreaIDprop - 1, lastEntSelectedPD.partAreaIDprop - 1)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameMittelSeite Or lastEntSelectedPD.partNameprop = cabConstants.nameSeiteInnenRechts Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBack(lastEntSelectedPD.partAreaIDprop, partYMaxBackup + diffmoveYBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                End If

                drawCabinetLocal(0)

                'X suche Links
            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowPartXmin" Then

                ' Left edge (Xmin): the benchtop trim takes the backup minus the X offset, and the
                ' horizontal panels take the backup plus it.
                If lastEntSelectedPD.partNameprop = cabConstants.nameBenchtop Then
                    changeVarsUI.cabParameterList_cabTrimPanelTopOverlapLeft(partXMinBackup - diffmoveXBefore)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameZwischenBoden Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalLeft(lastEntSelectedPD.partAreaIDprop, partXMinBackup + diffmoveXBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenUnten Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBottomLeft(lastEntSelectedPD.partAreaIDprop, partXMinBackup + diffmoveXBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenOben Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalLeft(lastEntSelectedPD.partAreaIDprop, partXMinBackup + diffmoveXBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)


                End If
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XY And cabChangeStr = "ArrowPartXmax" Then

                ' Right edge (Xmax): every case adds the X offset to the backup.
                If lastEntSelectedPD.partNameprop = cabConstants.nameBenchtop Then

                    changeVarsUI.cabParameterList_cabTrimPanelTopOverlapRight(partXMaxBackup + diffmoveXBefore)
                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameZwischenBoden Then

                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalRight(lastEntSelectedPD.partAreaIDprop, partXMaxBackup + diffmoveXBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenUnten Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalBottomRight(lastEntSelectedPD.partAreaIDprop, partXMaxBackup + diffmoveXBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameBodenOben Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapHorizontalRight(lastEntSelectedPD.partAreaIDprop, partXMaxBackup + diffmoveXBefore, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                End If
                drawCabinetLocal(0)
            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And cabChangeStr = "ArrowPartZmin" Then

                ' Bottom edge (Zmin): the back wall's bottom offset and the level 0 side overlaps
                ' take the backup plus Z. Inner sides store the negated sum. Doors are matched by
                ' Contains on the left or right door name.
                If lastEntSelectedPD.partNameprop = cabConstants.nameRW Then

                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBackBottom(lastEntSelectedPD.partAreaIDprop, partZMinBackup + diffmove.Z, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteLinks And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                    changeVarsUI.cabParameterList_cabOverlapBottomLeft(partZMinBackup + diffmove.Z)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteRechts And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                    changeVarsUI.cabParameterList_cabOverlapBottomRight(partZMinBackup + diffmove.Z)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteInnenLinks Then

                    ' The inner left side again writes to the area before its own.
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBottom(lastEntSelectedPD.partAreaIDprop - 1, -(partZMinBackup + diffmove.Z), lastEntSelectedPD.partAreaIDprop - 1, lastEntSelectedPD.partAreaIDprop - 1)


                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameMittelSeite Or lastEntSelectedPD.partNameprop = cabConstants.nameSeiteInnenRechts Then
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalBottom(lastEntSelectedPD.partAreaIDprop, -(partZMinBackup + diffmove.Z), lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf lastEntSelectedPD.partNameprop.Contains(cabConstants.nameDoorLeft) Or lastEntSelectedPD.partNameprop.Contains(cabConstants.nameDoorRight) Then


                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapFrontBottom(lastEntSelectedPD.partAreaIDprop, partZMinBackup + diffmove.Z, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop, 0)

                End If
                drawCabinetLocal(0)


            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And cabChangeStr = "ArrowPartZmax" Then


                ' Top edge (Zmax): the back wall and inner sides use the backup minus Z, with
                ' inner sides negated; outer sides and doors use the backup plus Z.
                If lastEntSelectedPD.partNameprop = cabConstants.nameRW Then

                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBackTop(lastEntSelectedPD.partAreaIDprop, partZMaxBackup - diffmove.Z, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteLinks And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then

                    changeVarsUI.cabParameterList_cabOverlapTopLeft(partZMaxBackup + diffmove.Z)
                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteRechts And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then

                    changeVarsUI.cabParameterList_cabOverlapTopRight(partZMaxBackup + diffmove.Z)
                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameSeiteInnenLinks Then

                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalTop(lastEntSelectedPD.partAreaIDprop - 1, -(partZMaxBackup - diffmove.Z), lastEntSelectedPD.partAreaIDprop - 1, lastEntSelectedPD.partAreaIDprop - 1)

                ElseIf lastEntSelectedPD.partNameprop = cabConstants.nameMittelSeite Or lastEntSelectedPD.partNameprop = cabConstants.nameSeiteInnenLinks Or lastEntSelectedPD.partNameprop = cabConstants.nameSeiteInnenRechts Then

                    ' An inner left side is already caught by the case above, so this case applies
                    ' to middle and inner right sides.
                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapVerticalTop(lastEntSelectedPD.partAreaIDprop, -(partZMaxBackup - diffmove.Z), lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop)

                ElseIf lastEntSelectedPD.partNameprop.Contains(cabConstants.nameDoorLeft) Or lastEntSelectedPD.partNameprop.Contains(cabConstants.nameDoorRight) Then


                    changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_overlapFrontTop(lastEntSelectedPD.partAreaIDprop, partZMaxBackup + diffmove.Z, lastEntSelectedPD.partAreaIDprop, lastEntSelectedPD.partAreaIDprop, 0)

                End If
                drawCabinetLocal(0)

                'Perspective Bearbeitung
            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And cabChangeStr = "ArrowSLWidth" Then
                ' The left slope start slSX is kept above 5 and at most roomWidth - srSX, so slSX
                ' + srSX stays within roomWidth.
                cabDimensions.slSX = slWidthBackup + diffmoveXBefore
                'maximum und Minimum Werte für Perspektive
                If cabDimensions.slSX < cabDimensions.roomWidth - cabDimensions.srSX And cabDimensions.slSX > 5 Then


                ElseIf cabDimensions.slSX >= cabDimensions.roomWidth - cabDimensions.srSX Then
                    cabDimensions.slSX = cabDimensions.roomWidth - cabDimensions.srSX
                ElseIf cabDimensions.slSX <= 5 Then
                    cabDimensions.slSX = 5
                End If
                ' slA is the slope angle in degrees, atan((roomHeight - slSZ) / slSX). Example:
                ' roomHeight 2500, slSZ 1500 and slSX 1000 give 45.
                cabDimensions.slA = Math.Atan((cabDimensions.roomHeight - cabDimensions.slSZ) / cabDimensions.slSX) / Math.PI * 180

                ' The perspective arrows redraw with redrawActiveOnly 0.
                globalVars.redrawActiveOnly = 0
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And cabChangeStr = "ArrowSLHeight" Then
                ' slSZ is kept above 1 and below roomHeight - 5. At or above roomHeight it becomes
                ' roomHeight - 5, while values from roomHeight - 5 up to just below roomHeight
                ' pass unchanged.
                cabDimensions.slSZ = slHeightBackup + diffmove.Z

                If cabDimensions.slSZ < cabDimensions.roomHeight - 5 And cabDimensions.slSZ > 1 Then


                ElseIf cabDimensions.slSZ >= cabDimensions.roomHeight Then
                    cabDimensions.slSZ = cabDimensions.roomHeight - 5
                ElseIf cabDimensions.slSZ <= 1 Then
                    cabDimensions.slSZ = 1
                End If
                cabDimensions.slA = Math.Atan((cabDimensions.roomHeight - cabDimensions.slSZ) / cabDimensions.slSX) / Math.PI * 180

                globalVars.redrawActiveOnly = 0
                drawCabinetLocal(0)
            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And cabChangeStr = "ArrowSRWidth" Then
                ' The right slope width subtracts the X offset, so dragging to the right shrinks
                ' srSX. The angle srA is recomputed from srSZ the same way as slA.
                cabDimensions.srSX = srWidthBackup - diffmoveXBefore
                If cabDimensions.srSX < cabDimensions.roomWidth - cabDimensions.slSX And cabDimensions.srSX > 5 Then


                ElseIf cabDimensions.srSX >= cabDimensions.roomWidth - cabDimensions.slSX Then
                    cabDimensions.srSX = cabDimensions.roomWidth - cabDimensions.slSX
                ElseIf cabDimensions.srSX <= 5 Then
                    cabDimensions.srSX = 5
                End If
                cabDimensions.srA = Math.Atan((cabDimensions.roomHeight - cabDimensions.srSZ) / cabDimensions.srSX) / Math.PI * 180
                globalVars.redrawActiveOnly = 0
                drawCabinetLocal(0)

            ElseIf globalVars.movePlane = devDept.Geometry.Plane.XZ And cabChangeStr = "ArrowSRHeight" Then
                ' srSZ follows the same limits as slSZ, including the unchanged values from
                ' roomHeight - 5 up to just below roomHeight.
                cabDimensions.srSZ = srHeightBackup + diffmove.Z

                If cabDimensions.srSZ < cabDimensions.roomHeight - 5 And cabDimensions.srSZ > 1 Then


                ElseIf cabDimensions.srSZ >= cabDimensions.roomHeight Then
                    cabDimensions.srSZ = cabDimensions.roomHeight - 5
                ElseIf cabDimensions.srSZ <= 1 Then
                    cabDimensions.srSZ = 1
                End If
                cabDimensions.srA = Math.Atan((cabDimensions.roomHeight - cabDimensions.srSZ) / cabDimensions.srSX) / Math.PI * 180

                globalVars.redrawActiveOnly = 0
                drawCabinetLocal(0)

            ElseIf (globalVars.entityIndex <> -1 AndAlso Model1.Entities.Count > globalVars.entityIndex AndAlso globalVars.drawingDepth = 0 And e.Button = MouseButtons.Left) Then
                'Kabinette verschieben
                'Normaler Move - Hand

                globalVars.moveFrom = diffmove1


            End If


        End If


        ' Common end of the paths that reach here: the redraw mode returns to 0, entities are
        ' regenerated and the viewport is refreshed and invalidated.
        globalVars.redrawActiveOnly = 0

        Model1.Entities.Regen()

        ' Refresh to viewport.
        Model1.Refresh()
        Model1.Invalidate()


        'Maus bewegung darf hier nicht undo/redo aktivieren
        stopUndoRedo = False

        ' Undo/redo is allowed again and movingMouse is cleared only after the redraw above has
        ' finished.
        globalVars.movingMouse = False

    End Sub

End Class
