' Handles drag-over on the 3D model view. Each event first undoes any highlight, cube enlargement
' or material preview left by the previous event. It then projects the cursor onto a move plane
' and takes the drag delta from dragFrom to dragTo. When a preview block exists and nothing is
' under the cursor, the block range from entCabinetNewStart to entCabinetNewEnd is moved, and wall
' items are snapped to a wall and resized from form fields. Over an entity, the hovered part's
' data decides whether blocks snap into a cabinet area, turn to a cabinet or wall angle, or show a
' dropped material on one or many parts. State carried between events lives in form fields such as
' dragFrom, arrowBig and entCabinetNewWidth/Depth/Height and in globalVars, and the block-moving
' paths end by setting dragFrom so the next delta starts from the block's new place.
Imports devDept
Imports devDept.Data.Generic
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Serialization
Imports RestSharp
Imports System.CodeDom.Compiler
Imports System.Text.RegularExpressions
Imports VB = Microsoft.VisualBasic

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Runs for each DragOver the model raises while something is dragged across it, so it keeps
    ''' the scene consistent between calls: it reverts the previous call's temporary changes at the
    ''' top, then applies new ones and records what it changed. DragStr selects the kind of item
    ''' being dragged. DragVal is read only for material drops, and only the text before its first
    ''' semicolon is used, as a material name.
    ''' </summary>
    Private Sub model1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Model1.DragOver


        Dim index1 As Integer
        ' After each loop over the preview range this still holds the entity at entCabinetNewEnd,
        ' so a Scale call that follows a loop acts on that last entity alone.
        Dim entity As Entity
        ' Set to 0 or to a quarter turn (PI/2) by the area name test, then compared against to
        ' pick between rotated and unrotated scaling.
        Dim dragAngleLast As Double


        ' Undo step: entityIndexLast names the entity the previous event recolored. The count test
        ' keeps a stale index from reaching past the end of the collection after entities were
        ' removed.
        If globalVars.entityIndexLast >= 0 And Model1.Entities.Count > globalVars.entityIndexLast Then
            Dim entity0 = Model1.Entities(globalVars.entityIndexLast)

            ' A non-empty list means the previous event previewed a material on several entities.
            ' Each listed entity gets the color and material saved from the entity that was
            ' hovered then, and the list is cleared so this happens only once.
            If globalVars.entityIndexLastList.Count > 0 Then

                For Each item In globalVars.entityIndexLastList
                    Model1.Entities(item).MaterialName = globalVars.entityIndexLastTexture
                    Model1.Entities(item).Color = globalVars.entityIndexLastColor
                Next
                globalVars.entityIndexLastList.Clear()

            Else

                ' Single-entity case: the color and material saved just before the highlight are
                ' put back.
                entity0.Color = globalVars.entityIndexLastColor
                entity0.MaterialName = globalVars.entityIndexLastTexture


                Dim part22 As partDetails

                part22 = Model1.Entities(globalVars.entityIndexLast).EntityData
                If Not part22 Is Nothing Then
                    ' Shrinks only the entity that was enlarged, which arrowBig records. The
                    ' factor is the inverse of the enlargement about the same min point: with
                    ' dividerCubes 3 the cube was scaled by 6, and scaling by 1/6 returns it to
                    ' its size. Resetting arrowBig to -1 lets another cube be enlarged later.
                    If globalVars.dividerCubes > 1 AndAlso part22.partNameprop.StartsWith("cube") And arrowBig = globalVars.entityIndexLast Then
                        entity0.Scale(New Point3D(part22.partXMin, part22.partYMin, part22.partZMin), 1 / (globalVars.dividerCubes * 2))
                        arrowBig = -1
                    End If
                End If

            End If
        End If

        ' DragEventArgs gives screen coordinates, so they are mapped to the control's client area
        ' before the viewport projects them onto globalVars.movePlane. The projected point is
        ' written into dragTo.
        Dim cursorposition1 = Model1.PointToClient(New System.Drawing.Point(e.X, e.Y))
        Model1.ScreenToPlane(cursorposition1, globalVars.movePlane, dragTo)

        Dim Vx1 As Point3D = New Point3D(0, 0, 0)

        ' If no point was produced, dragTo falls back to the origin. On the first event dragFrom
        ' takes dragTo, so the first delta is zero instead of a jump from an unset start.
        If dragTo Is Nothing Then dragTo = New Point3D(0, 0, 0)
        If dragFrom Is Nothing Then dragFrom = dragTo

        If dragTo IsNot Nothing Then
            ' Vx1 is the raw cursor movement since the last handled event. The branches below
            ' either use it as is or replace parts of it with snapped values.
            Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
        End If


        ' Hides an area outline shown by an earlier hover on a "cubeArea" part. The first and last
        ' stored entity ids go to setinvisibleEntities and the list is emptied, so the outline can
        ' be shown afresh. index1 is assigned only below, so here it still holds its initial zero.
        If globalVars.cabCAShown And globalVars.cabVerticesSelectedFrom.Count > 0 Then
            If index1 <> globalVars.cabVerticesSelectedFrom.First Then
                setinvisibleEntities(globalVars.cabVerticesSelectedFrom.First, globalVars.cabVerticesSelectedFrom.Last)
                globalVars.cabVerticesSelectedFrom.Clear()
            End If
        End If

        index1 = Model1.GetEntityUnderMouseCursor(Model1.PointToClient(New System.Drawing.Point(e.X, e.Y)), True)
        ' This is cleared here and set again once this entity's color and material are saved, so
        ' the next event restores only an entity whose values were saved.
        globalVars.entityIndexLast = -1

        ' Preview-block path: a block range exists (entCabinetNew and entCabinetNewRange are not
        ' -1) and the cursor is over no entity or over entity 0. Each case here that moves the
        ' block redraws and ends the event early.
        If entCabinetNew > -1 And entCabinetNewRange > -1 And index1 <= 0 Then

            ' Places a movable item ("MV") by where the drag came from. Within 500 of X=0 and
            ' below Y=-200 it goes to the left wall. Within 500 of the room's right edge and below
            ' -200 it goes to the right wall. Anywhere else it goes to the back wall at Y=0. With
            ' roomWidth 4000, dragFrom (3700, -800) picks the right wall because 3700 > 3500.
            If DragStr = "MV" Then
                If dragFrom.X < 500 And dragFrom.Y < -200 Then
                    'move cabinet to the side wall
                    dragTo.X = 0
                    ' On a side wall the position along the wall comes from TextBoxItem54 as Y.
                    ' The cursor delta is discarded, and Vx1 becomes the jump from dragFrom to
                    ' this snapped point.
                    dragTo.Y = cabMath.valFromString(TextBoxItem54.Text)
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    ' Scales the entity left by the loop about its min corner: X by the
                    ' TextBoxItem53 value over the stored width, Y by TextBoxItem49 over the
                    ' stored depth. With fields 600 (53) and 400 (49), the back-wall case stored
                    ' width 400 and depth 600, so moving here scales X by 600/400 = 1.5 and Y by
                    ' 400/600. The stored sizes are then updated, so a repeat call in the same
                    ' zone scales by 1.
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem53.Text) / entCabinetNewWidth, cabMath.valFromString(TextBoxItem49.Text) / entCabinetNewDepth, 1)
                    entCabinetNewWidth = cabMath.valFromString(TextBoxItem53.Text)
                    entCabinetNewDepth = cabMath.valFromString(TextBoxItem49.Text)
                    ' lastWallID records the wall used: 1 for left, 3 for right and 2 for back.
                    ' Every wall-snapping branch in this handler sets it the same way.
                    lastWallID = 1
                Else If dragFrom.X > cabDimensions.roomWidth - 500 And dragFrom.Y < -200 Then
                    dragTo.X = cabDimensions.roomWidth
                    dragTo.Y = cabMath.valFromString(TextBoxItem54.Text)
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem53.Text) / entCabinetNewWidth, cabMath.valFromString(TextBoxItem49.Text) / entCabinetNewDepth, 1)
                    entCabinetNewWidth = cabMath.valFromString(TextBoxItem53.Text)
                    entCabinetNewDepth = cabMath.valFromString(TextBoxItem49.Text)
                    lastWallID = 3
                Else
                    ' Back-wall case: TextBoxItem54 now gives the X position and Y is pinned to 0.
                    ' The two size fields swap axes, so field 49 drives X and field 53 drives Y,
                    ' and the footprint's extents swap for this wall.
                    dragTo.X = cabMath.valFromString(TextBoxItem54.Text)
                    dragTo.Y = 0
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem49.Text) / entCabinetNewWidth, cabMath.valFromString(TextBoxItem53.Text) / entCabinetNewDepth, 1)
                    entCabinetNewWidth = cabMath.valFromString(TextBoxItem49.Text)
                    entCabinetNewDepth = cabMath.valFromString(TextBoxItem53.Text)
                    lastWallID = 2
                End If

                ' Regen rebuilds the changed entities before Invalidate repaints. dragFrom takes
                ' the snapped point so the next delta starts from where the block now sits.
                Model1.Entities.Regen()
                Model1.Invalidate()
                dragFrom = dragTo

                Exit Sub

            Else If DragStr = "WIN" Then

                ' Windows ("WIN") use the same three zones as "MV". The position along the wall
                ' comes from TextBoxItem43, the extent across the wall is fixed at 50, and
                ' TextBoxItem44 supplies the extent along it. With TextBoxItem44 at 1200, the back
                ' wall stores width 1200 and depth 50, so moving to the left wall scales X by
                ' 50/1200 and Y by 1200/50.
                If dragFrom.X < 500 And dragFrom.Y < -200 Then
                    'move dragto to the side wall
                    dragTo.X = 0
                    dragTo.Y = cabMath.valFromString(TextBoxItem43.Text)
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem44.Text) / entCabinetNewDepth, 1)
                    entCabinetNewWidth = 50
                    entCabinetNewDepth = cabMath.valFromString(TextBoxItem44.Text)
                    lastWallID = 1
                Else If dragFrom.X > cabDimensions.roomWidth - 500 And dragFrom.Y < -200 Then
                    'move dragto to the side wall
                    dragTo.X = cabDimensions.roomWidth
                    dragTo.Y = cabMath.valFromString(TextBoxItem43.Text)
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem44.Text) / entCabinetNewDepth, 1)
                    entCabinetNewWidth = 50
                    entCabinetNewDepth = cabMath.valFromString(TextBoxItem44.Text)
                    lastWallID = 3
                Else
                    ' Back wall for windows: X comes from TextBoxItem43 and Y is 0, with
                    ' TextBoxItem44 along X and the fixed 50 along Y.
                    dragTo.X = cabMath.valFromString(TextBoxItem43.Text)
                    dragTo.Y = 0
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem44.Text) / entCabinetNewWidth, 50 / entCabinetNewDepth, 1)
                    entCabinetNewWidth = cabMath.valFromString(TextBoxItem44.Text)
                    entCabinetNewDepth = 50
                    lastWallID = 2
                End If
                Model1.Entities.Regen()
                Model1.Invalidate()
                dragFrom = dragTo

                Exit Sub

            Else If DragStr = "POSTER" Then

                ' Posters ("POSTER") use the same zones and fixed thickness of 50 as windows. The
                ' position comes from TextBoxItem79 and the size along the wall from
                ' TextBoxItem77.
                If dragFrom.X < 500 And dragFrom.Y < -200 Then
                    'move dragto to the side wall
                    dragTo.X = 0
                    dragTo.Y = cabMath.valFromString(TextBoxItem79.Text)
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem77.Text) / entCabinetNewDepth, 1)
                    entCabinetNewWidth = 50
                    entCabinetNewDepth = cabMath.valFromString(TextBoxItem77.Text)
                    lastWallID = 1
                Else If dragFrom.X > cabDimensions.roomWidth - 500 And dragFrom.Y < -200 Then
                    'move dragto to the side wall
                    dragTo.X = cabDimensions.roomWidth
                    dragTo.Y = cabMath.valFromString(TextBoxItem79.Text)
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem77.Text) / entCabinetNewDepth, 1)
                    entCabinetNewWidth = 50
                    entCabinetNewDepth = cabMath.valFromString(TextBoxItem77.Text)
                    lastWallID = 3
                Else
                    dragTo.X = cabMath.valFromString(TextBoxItem79.Text)
                    dragTo.Y = 0
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem77.Text) / entCabinetNewWidth, 50 / entCabinetNewDepth, 1)
                    entCabinetNewWidth = cabMath.valFromString(TextBoxItem77.Text)
                    entCabinetNewDepth = 50
                    lastWallID = 2
                End If
                Model1.Entities.Regen()
                Model1.Invalidate()
                dragFrom = dragTo

                Exit Sub

            Else If DragStr = "DOOR" Then

                ' Doors ("DOOR") use the same zones and fixed thickness of 50 as windows. The
                ' position comes from TextBoxItem47 and the size along the wall from
                ' TextBoxItem42.
                If dragFrom.X < 500 And dragFrom.Y < -200 Then
                    'move dragto to the side wall
                    dragTo.X = 0
                    dragTo.Y = cabMath.valFromString(TextBoxItem47.Text)
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem42.Text) / entCabinetNewDepth, 1)
                    entCabinetNewWidth = 50
                    entCabinetNewDepth = cabMath.valFromString(TextBoxItem42.Text)
                    lastWallID = 1
                Else If dragFrom.X > cabDimensions.roomWidth - 500 And dragFrom.Y < -200 Then
                    'move dragto to the side wall
                    dragTo.X = cabDimensions.roomWidth
                    dragTo.Y = cabMath.valFromString(TextBoxItem47.Text)
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem42.Text) / entCabinetNewDepth, 1)
                    entCabinetNewWidth = 50
                    entCabinetNewDepth = cabMath.valFromString(TextBoxItem42.Text)
                    lastWallID = 3
                Else
                    dragTo.X = cabMath.valFromString(TextBoxItem47.Text)
                    dragTo.Y = 0
                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                    For i7 = entCabinetNewStart To entCabinetNewEnd
                        entity = Model1.Entities(i7)
                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                    Next
                    entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem42.Text) / entCabinetNewWidth, 50 / entCabinetNewDepth, 1)
                    entCabinetNewWidth = cabMath.valFromString(TextBoxItem42.Text)
                    entCabinetNewDepth = 50
                    lastWallID = 2
                End If
                Model1.Entities.Regen()
                Model1.Invalidate()
                dragFrom = dragTo

                Exit Sub

            Else If entCabinetNewEnd < Model1.Entities.Count Then
                For i7 = entCabinetNewStart To entCabinetNewEnd
                    entity = Model1.Entities(i7)
                    entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                Next

                Model1.Entities.Regen()
                Model1.Invalidate()
                dragFrom = dragTo
                Exit Sub
            End If
        Else
            ' Hover path: runs only when the cursor is over an entity, globalVars.drawingDepth is
            ' 100 and something is being dragged (DragStr not empty).
            If index1 >= 0 And globalVars.drawingDepth = 100 Then
                If DragStr <> "" Then
                    Dim entity0 = Model1.Entities(index1)
                    Dim part01 As partDetails

                    ' EntityData carries the partDetails of a part. An entity without it reaches
                    ' only the "K" case below.
                    part01 = entity0.EntityData

                    If part01 Is Nothing Then

                        ' "K" over an entity without part data moves the block by the cursor delta
                        ' plus one unit in X and Y, so a delta of (10, 5, 0) becomes (11, 6, 0).
                        If DragStr = "K" Then
                            Vx1.X = Vx1.X + 1
                            Vx1.Y = Vx1.Y + 1

                            For i7 = entCabinetNewStart To entCabinetNewEnd
                                entity = Model1.Entities(i7)
                                entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                            Next(i7)

                            Model1.Entities.Regen()
                            Model1.Invalidate()
                            dragFrom = dragTo


                            Exit Sub
                        End If


                    Else


                        ' The hovered part decides which cabinet is active, and the
                        ' cabParameterList lookups below index by this value.
                        globalVars.cabParameterActive = part01.partCabParameterActive

                        ' Hovering a "cubeArea" marker records the hotspot's name, area and
                        ' cabinet in globalVars. It also reveals that area's outline entity in
                        ' translucent magenta (alpha 50) and stores its id in
                        ' cabVerticesSelectedFrom, which the hide step near the top of a later
                        ' event reads.
                        If part01.partNameprop = "cubeArea" Then

                            globalVars.hotspotSelected = part01.partNameprop
                            globalVars.hotspotAreaSelected = part01.partAreaIDprop
                            globalVars.hotspotCabinetSelected = part01.partCabParameterActive


                            Dim index As Integer = part01.partAreaIDprop

                            ' The area id must be a real index into the cabinet's area list; -1
                            ' means no area.
                            If Not part01.partAreaIDprop = -1 And part01.partAreaIDprop < globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList.Count Then
                                Model1.Entities(globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(index).idPart).Visible = True

                                Model1.Entities(globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(index).idPart).Color = Color.FromArgb(50, 255, 0, 255)

                                globalVars.cabParameterList(globalVars.hotspotCabinetSelected).dimCAHeight = globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(index).idPart

                                globalVars.cabVerticesSelectedFrom.Add(globalVars.cabParameterList(globalVars.hotspotCabinetSelected).cabAreaList(index).idPart)

                                globalVars.cabCAShown = True

                                Model1.Invalidate()
                            End If
                        End If


                        If Not part01.partAreaIDprop < 0 And part01.partAreaIDprop < globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count Then
                            If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partAreaIDprop).noDividersprop <> 0 And (DragStr = "1" Or DragStr = "2") Then
                            End If

                        End If

                        ' The hovered entity's color and material are saved and its index stored
                        ' before anything changes them. This pairs with the undo step at the top
                        ' of the next event.
                        globalVars.entityIndexLastColor = entity0.Color
                        globalVars.entityIndexLastTexture = entity0.MaterialName
                        globalVars.entityIndexLast = index1

                        ' VB's True is -1, so 1 And True gives 1 and 1 And False gives 0, and the
                        ' test holds exactly when DragStr is not "Mat". Any such drag paints the
                        ' hovered entity translucent red (alpha 55).
                        If (1 And DragStr <> "Mat") > 0 Then
                            entity0.Color = Color.FromArgb(55, 255, 0, 0)

                            Dim part22 As partDetails

                            part22 = entity0.EntityData
                            ' Enlarges a hovered cube by dividerCubes*2 about its min point, and
                            ' only while arrowBig is -1, so at most one cube is enlarged at a
                            ' time. When part22 is Nothing the And on the left already yields
                            ' False, so the AndAlso never reaches StartsWith.
                            If Not part22 Is Nothing And globalVars.dividerCubes > 1 AndAlso part22.partNameprop.StartsWith("cube") And arrowBig = -1 Then
                                entity0.Scale(New Point3D(part22.partXMin, part22.partYMin, part22.partZMin), globalVars.dividerCubes * 2)
                                arrowBig = index1
                            End If
                            'My BLOCKS----------
                            If (DragStr = "41" Or DragStr = "51" Or DragStr = "54" _
                            Or DragStr = "I1" Or Mid(DragStr, 1, 1) = "F") And part01.partNameprop = "CA" Then
                                ' Blocks dropped onto a cabinet area ("CA") are sized to fill it.
                                ' Width and height come from the area, depth is 5 less, and the
                                ' anchor below is offset 5 in Y. An area with depth 560 at posY
                                ' 100 gives depth 555 placed at Y 105.
                                Dim widthi1 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).widthprop
                                Dim heighti As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).heightprop
                                Dim depthi As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).depthprop - 5
                                ' The current preview range is removed and InitDrag builds a new
                                ' one at the cursor with the area's sizes, so the transforms below
                                ' start from a fresh block each event. If no start point exists
                                ' afterwards, the event ends.
                                If entCabinetNew > -1 Then removeEntities(entCabinetNewStart, entCabinetNewEnd)
                                InitDrag(cursorposition1, widthi1, heighti, depthi, 0)
                                entCabinetNewRotate = 0
                                If dragFrom Is Nothing Then Exit Sub
                                ' Vx1 becomes the jump from dragFrom to the area's anchor, so
                                ' translating by it puts the block's reference point on the anchor
                                ' wherever the cursor is.
                                Vx1.X = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop - dragFrom.X
                                Vx1.Y = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop + 5 - dragFrom.Y
                                Vx1.Z = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posZprop - dragFrom.Z
                                Dim turnAngle As Double = 0


                                ' entCabinetNewRotate was just reset to 0, so the inequality
                                ' halves always hold and only the cabinet's cabAngleZprop decides.
                                ' 270 gives a turn of PI/2, 90 gives -PI/2, and any other angle
                                ' gives none.
                                If entCabinetNewRotate <> (3.0 * Math.PI / 2.0) _
                                   And globalVars.cabParameterList(part01.partCabParameterActive).cabAngleZprop = 270 Then
                                    turnAngle = Math.PI / 2.0
                                    entCabinetNewRotate = (3.0 * Math.PI / 2.0)
                                ElseIf entCabinetNewRotate <> (Math.PI / 2.0) _
                                   And globalVars.cabParameterList(part01.partCabParameterActive).cabAngleZprop = 90 Then
                                    turnAngle = -Math.PI / 2.0
                                    entCabinetNewRotate = Math.PI / 2.0
                                End If

                                ' Area ids whose string holds "a" or "b" get a quarter turn, and
                                ' both letter branches set the same angle. dragAngle then becomes
                                ' the difference from its previous value. With dragAngle 0, an "a"
                                ' area sets it to PI/2 - 0 = PI/2; a later "a" area with dragAngle
                                ' already PI/2 leaves it alone.
                                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).cabAreaParameters.areaIDString.Contains("a") = False _
                                    And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).cabAreaParameters.areaIDString.Contains("b") = False Then
                                    dragAngleLast = 0
                                    If Not dragAngle = dragAngleLast Then
                                        dragAngle = dragAngleLast - dragAngle
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).cabAreaParameters.areaIDString.Contains("a") Then
                                    dragAngleLast = Math.PI / 2
                                    If Not dragAngle = dragAngleLast Then
                                        dragAngle = dragAngleLast - dragAngle
                                    End If
                                ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).cabAreaParameters.areaIDString.Contains("b") Then
                                    dragAngleLast = Math.PI / 2
                                    If Not dragAngle = dragAngleLast Then
                                        dragAngle = dragAngleLast - dragAngle
                                    End If
                                End If

                                For i7 = entCabinetNewStart To entCabinetNewEnd
                                    entity = Model1.Entities(i7)
                                    entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)

                                    ' For a turned area the scale factors swap: X gets depthi and
                                    ' Y gets widthi1, because after the quarter turn about the
                                    ' vertical axis through the anchor the block's Y extent lies
                                    ' along X. The block is then shifted along X by the area's
                                    ' width.
                                    If dragAngleLast = Math.PI / 2 Then
                                        entity.Scale(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop, _
                                                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop + 5, _
                                                                 globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posZprop),
                                                     depthi / entCabinetNewWidth, widthi1 / entCabinetNewDepth, heighti / entCabinetNewHeight)

                                        entity.Rotate(dragAngle, New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop, 0), New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop, 1))
                                        entity.Translate(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).widthprop, 0, 0)


                                    Else

                                        entity.Scale(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop, _
                                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop + 5, _
                                                                globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posZprop),
                                                    widthi1 / entCabinetNewWidth, depthi / entCabinetNewDepth, heighti / entCabinetNewHeight)
                                    End If

                                    ' For cabinets at 90 or 270 the block is turned about the
                                    ' world Z axis through the origin and then shifted: by
                                    ' -roomDepth1 in Y for the 3PI/2 state, or by roomWidth in X
                                    ' for the PI/2 state.
                                    If turnAngle <> 0 Then
                                        'rotate or turn
                                        entity.Rotate(turnAngle, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                        If entCabinetNewRotate = (3.0 * Math.PI / 2.0) Then
                                            entity.Translate(0, -cabDimensions.roomDepth1, 0)
                                        Else If entCabinetNewRotate = Math.PI / 2.0 Then
                                            entity.Translate(cabDimensions.roomWidth, 0, 0)
                                        End If
                                    End If
                                Next(i7)

                                ' Vx1 was the anchor minus dragFrom, so this makes dragFrom the
                                ' area anchor, the point the block now sits on.
                                dragFrom = dragFrom + Vx1
                                entCabinetActive = globalVars.cabParameterActive
                                ' Stored sizes follow the block's axes. When turned, the X extent
                                ' is depthi and the Y extent is widthi1, so the next scaling's
                                ' ratios compare like with like.
                                If dragAngleLast = Math.PI / 2 Then
                                    entCabinetNewDepth = widthi1
                                    entCabinetNewHeight = heighti
                                    entCabinetNewWidth = depthi

                                Else
                                    entCabinetNewWidth = widthi1
                                    entCabinetNewHeight = heighti
                                    entCabinetNewDepth = depthi
                                End If

                            ElseIf DragStr = "41" Or DragStr = "51" Or DragStr = "54" _
                            Or DragStr = "I1" Or Mid(DragStr, 1, 1) = "F" Then
                                'insert blocks from folder

                                For i7 = entCabinetNewStart To entCabinetNewEnd
                                    ' The same block strings over a part that is not a cabinet
                                    ' area just follow the cursor. The index test skips entity 0
                                    ' and any index past the end of the collection.
                                    If i7 < Model1.Entities.Count And i7 > 0 Then
                                        entity = Model1.Entities(i7)
                                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                                    End If
                                Next(i7)
                                dragFrom = dragTo

                            Else If Mid(DragStr, 1, 1) = "I" And part01.partNameprop = "CI" Then
                                'insert blocks groups

                                Dim width0 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).widthprop
                                ' Group blocks ("I" strings over a "CI" part) snap to the area's
                                ' anchor and fill it like single blocks, with the same 5-unit
                                ' depth cut and Y offset. The preview range is not rebuilt here
                                ' and is never turned.
                                Dim height0 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).heightprop
                                Dim depth3 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).depthprop - 5
                                Vx1.X = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop - dragFrom.X
                                Vx1.Y = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop + 5 - dragFrom.Y
                                Vx1.Z = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posZprop - dragFrom.Z

                                For i7 = entCabinetNewStart To entCabinetNewEnd
                                    entity = Model1.Entities(i7)
                                    entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                                    entity.Scale(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop, _
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop + 5, _
                                     globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posZprop),
                                     width0 / entCabinetNewWidth, depth3 / entCabinetNewDepth, height0 / entCabinetNewHeight)


                                Next(i7)

                                ' dragFrom ends as the area anchor, the same point the block was
                                ' moved to.
                                dragFrom = Vx1
                                dragFrom.X = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop
                                dragFrom.Y = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop + 5
                                dragFrom.Z = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posZprop
                                entCabinetNewWidth = width0
                                entCabinetNewHeight = height0
                                entCabinetNewDepth = depth3


                            Else If Mid(DragStr, 1, 1) = "I" Then
                                ' Other "I" strings follow the cursor. An entity that throws
                                ' during lookup or translation is passed over, and the loop goes
                                ' on.
                                For i7 = entCabinetNewStart To entCabinetNewEnd
                                    Try
                                        entity = Model1.Entities(i7)
                                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                                    Catch ex As Exception

                                    End Try
                                Next(i7)
                                dragFrom = dragTo

                            Else If DragStr = "MV" Then

                                For i7 = entCabinetNewStart To entCabinetNewEnd
                                    entity = Model1.Entities(i7)
                                    ' Here the zone is judged from dragTo, the current cursor
                                    ' point, and a wall part can also pick the side. And binds
                                    ' tighter than Or, so this reads (A And B) Or (C And D):
                                    ' hovering a wall part with area id 1 picks the left side
                                    ' wherever the cursor is.
                                    If dragTo.Y < -200 And dragTo.X < 500 Or part01.partNameprop = cabConstants.nameWall And part01.partAreaIDprop = 1 Then
                                        'Left Side
                                        dragTo.X = 30
                                        ' Side placement puts the block 30 in from the wall line
                                        ' by moving X there. Y keeps the cursor delta, so the
                                        ' block slides along the side wall.
                                        Vx1.X = dragTo.X - dragFrom.X
                                        entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem53.Text) / entCabinetNewWidth, cabMath.valFromString(TextBoxItem49.Text) / entCabinetNewDepth, 1)
                                        entCabinetNewWidth = cabMath.valFromString(TextBoxItem53.Text)
                                        entCabinetNewDepth = cabMath.valFromString(TextBoxItem49.Text)
                                        lastWallID = 1
                                    ElseIf dragTo.Y < -200 And dragTo.X > cabDimensions.roomWidth - 500 Or part01.partNameprop = cabConstants.nameWall And part01.partAreaIDprop = 3 Then
                                        'Right Side
                                        dragTo.X = cabDimensions.roomWidth - 30
                                        Vx1.X = dragTo.X - dragFrom.X
                                        entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem53.Text) / entCabinetNewWidth, cabMath.valFromString(TextBoxItem49.Text) / entCabinetNewDepth, 1)
                                        entCabinetNewWidth = cabMath.valFromString(TextBoxItem53.Text)
                                        entCabinetNewDepth = cabMath.valFromString(TextBoxItem49.Text)
                                        lastWallID = 3
                                    Else
                                        ' Back-wall placement pins Y to 0 while X keeps the cursor
                                        ' delta, so the block slides along the back wall with its
                                        ' extents swapped as in the preview-block path.
                                        dragTo.Y = 0
                                        Vx1.Y = dragTo.Y - dragFrom.Y
                                        entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem49.Text) / entCabinetNewWidth, cabMath.valFromString(TextBoxItem53.Text) / entCabinetNewDepth, 1)
                                        entCabinetNewWidth = cabMath.valFromString(TextBoxItem49.Text)
                                        entCabinetNewDepth = cabMath.valFromString(TextBoxItem53.Text)
                                        lastWallID = 2
                                    End If
                                    Vx1.Y = Vx1.Y
                                    entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                                Next(i7)
                                dragFrom = dragTo


                            Else If DragStr = "WIN" Then
                                ' Windows over an entity use the same cursor-based zones and
                                ' 30-unit inset as "MV", with the fixed 50 and TextBoxItem44
                                ' sizes. The count test skips indices past the end of the
                                ' collection.
                                For i7 = entCabinetNewStart To entCabinetNewEnd
                                    If Model1.Entities.Count > i7 Then
                                        entity = Model1.Entities(i7)
                                        If dragTo.Y < -200 And dragTo.X < 500 Or part01.partNameprop = cabConstants.nameWall And part01.partAreaIDprop = 1 Then
                                            'Left Side
                                            dragTo.X = 30
                                            Vx1.X = dragTo.X - dragFrom.X
                                            entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem44.Text) / entCabinetNewDepth, 1)
                                            entCabinetNewWidth = 50
                                            entCabinetNewDepth = cabMath.valFromString(TextBoxItem44.Text)
                                            lastWallID = 1
                                        ElseIf dragTo.Y < -200 And dragTo.X > cabDimensions.roomWidth - 500 Or part01.partNameprop = cabConstants.nameWall And part01.partAreaIDprop = 3 Then
                                            'Right Side
                                            dragTo.X = cabDimensions.roomWidth - 30
                                            Vx1.X = dragTo.X - dragFrom.X
                                            entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem44.Text) / entCabinetNewDepth, 1)
                                            entCabinetNewWidth = 50
                                            entCabinetNewDepth = cabMath.valFromString(TextBoxItem44.Text)
                                            lastWallID = 3
                                        Else
                                            dragTo.Y = 0
                                            Vx1.Y = dragTo.Y - dragFrom.Y
                                            entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem44.Text) / entCabinetNewWidth, 50 / entCabinetNewDepth, 1)
                                            entCabinetNewWidth = cabMath.valFromString(TextBoxItem44.Text)
                                            entCabinetNewDepth = 50
                                            lastWallID = 2
                                        End If
                                        Vx1.Y = Vx1.Y
                                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                                    End If
                                Next(i7)

                                dragFrom = dragTo

                            Else If DragStr = "POSTER" Then

                                ' Posters over an entity follow the window rules, with
                                ' TextBoxItem77 as the size along the wall.
                                For i7 = entCabinetNewStart To entCabinetNewEnd
                                    If Model1.Entities.Count > i7 Then
                                        entity = Model1.Entities(i7)
                                        If dragTo.Y < -200 And dragTo.X < 500 Or part01.partNameprop = cabConstants.nameWall And part01.partAreaIDprop = 1 Then
                                            'Left Side
                                            dragTo.X = 30
                                            Vx1.X = dragTo.X - dragFrom.X
                                            entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem77.Text) / entCabinetNewDepth, 1)
                                            entCabinetNewWidth = 50
                                            entCabinetNewDepth = cabMath.valFromString(TextBoxItem77.Text)
                                            lastWallID = 1
                                        ElseIf dragTo.Y < -200 And dragTo.X > cabDimensions.roomWidth - 500 Or part01.partNameprop = cabConstants.nameWall And part01.partAreaIDprop = 3 Then
                                            'Right Side
                                            dragTo.X = cabDimensions.roomWidth - 30
                                            Vx1.X = dragTo.X - dragFrom.X
                                            entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem77.Text) / entCabinetNewDepth, 1)
                                            entCabinetNewWidth = 50
                                            entCabinetNewDepth = cabMath.valFromString(TextBoxItem77.Text)
                                            lastWallID = 3
                                        Else
                                            dragTo.Y = 0
                                            Vx1.Y = dragTo.Y - dragFrom.Y
                                            entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem77.Text) / entCabinetNewWidth, 50 / entCabinetNewDepth, 1)
                                            entCabinetNewWidth = cabMath.valFromString(TextBoxItem77.Text)
                                            entCabinetNewDepth = 50
                                            lastWallID = 2
                                        End If
                                        Vx1.Y = Vx1.Y
                                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                                    End If
                                Next(i7)

                                dragFrom = dragTo

                            Else If DragStr = "DOOR" Then

                                ' Doors over an entity follow the window rules, with TextBoxItem42
                                ' as the size along the wall.
                                For i7 = entCabinetNewStart To entCabinetNewEnd
                                    If Model1.Entities.Count > i7 Then
                                        entity = Model1.Entities(i7)
                                        If dragTo.Y < -200 And dragTo.X < 500 Or part01.partNameprop = cabConstants.nameWall And part01.partAreaIDprop = 1 Then
                                            'Left Side
                                            dragTo.X = 30
                                            Vx1.X = dragTo.X - dragFrom.X
                                            entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem42.Text) / entCabinetNewDepth, 1)
                                            entCabinetNewWidth = 50
                                            entCabinetNewDepth = cabMath.valFromString(TextBoxItem42.Text)
                                            lastWallID = 1
                                        ElseIf dragTo.Y < -200 And dragTo.X > cabDimensions.roomWidth - 500 Or part01.partNameprop = cabConstants.nameWall And part01.partAreaIDprop = 3 Then
                                            'Right Side
                                            dragTo.X = cabDimensions.roomWidth - 30
                                            Vx1.X = dragTo.X - dragFrom.X
                                            entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), 50 / entCabinetNewWidth, cabMath.valFromString(TextBoxItem42.Text) / entCabinetNewDepth, 1)
                                            entCabinetNewWidth = 50
                                            entCabinetNewDepth = cabMath.valFromString(TextBoxItem42.Text)
                                            lastWallID = 3
                                        Else
                                            dragTo.Y = 0
                                            Vx1.Y = dragTo.Y - dragFrom.Y
                                            entity.Scale(New Point3D(entity.BoxMin.X, entity.BoxMin.Y, entity.BoxMin.Z), cabMath.valFromString(TextBoxItem42.Text) / entCabinetNewWidth, 50 / entCabinetNewDepth, 1)
                                            entCabinetNewWidth = cabMath.valFromString(TextBoxItem42.Text)
                                            entCabinetNewDepth = 50
                                            lastWallID = 2
                                        End If
                                        Vx1.Y = Vx1.Y
                                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                                    End If
                                Next(i7)

                                dragFrom = dragTo

                                'my turnings-------------
                            Else If Mid(DragStr, 1, 1) = "K" Then

                                ' Turnings ("K" strings): over a cabinet area without dividers,
                                ' the block is rebuilt, snapped and sized as for single blocks and
                                ' may get the cabinet's turn, but never the area-name quarter
                                ' turn. Over an area with dividers the block stays put, and only
                                ' dragFrom advances.
                                If part01.partNameprop = "CA" Then

                                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).noDividersprop = 0 Then

                                        Dim widthi1 As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).widthprop
                                        Dim heighti As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).heightprop
                                        Dim depthi As Integer = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).depthprop - 5
                                        If entCabinetNew > -1 Then removeEntities(entCabinetNewStart, entCabinetNewEnd)
                                        InitDrag(cursorposition1, widthi1, heighti, depthi, 0)
                                        entCabinetNewRotate = 0
                                        If dragFrom Is Nothing Then Exit Sub
                                        Vx1.X = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop - dragFrom.X
                                        Vx1.Y = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop + 5 - dragFrom.Y
                                        Vx1.Z = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posZprop - dragFrom.Z
                                        Dim turnAngle As Double = 0
                                        'My NEW Drehung der MöbelElemente
                                        If Not entCabinetNewRotate = 3.0 * Math.PI / 2.0 And globalVars.cabParameterList(part01.partCabParameterActive).cabAngleZprop = 270 Then
                                            turnAngle = Math.PI / 2.0
                                            entCabinetNewRotate = 3.0 * Math.PI / 2.0
                                        ElseIf Not entCabinetNewRotate = Math.PI / 2.0 And globalVars.cabParameterList(part01.partCabParameterActive).cabAngleZprop = 90 Then
                                            turnAngle = -Math.PI / 2.0
                                            entCabinetNewRotate = Math.PI / 2.0
                                        End If

                                        For i7 = entCabinetNewStart To entCabinetNewEnd
                                            entity = Model1.Entities(i7)
                                            entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                                            entity.Scale(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posYprop + 5,
                                                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(part01.partIDprop).posZprop),
                                                     widthi1 / entCabinetNewWidth, depthi / entCabinetNewDepth, heighti / entCabinetNewHeight)
                                            If Not turnAngle = 0 Then
                                                'rotate or turn
                                                entity.Rotate(turnAngle, New Point3D(0, 0, 0), New Point3D(0, 0, 1))
                                                If entCabinetNewRotate = (3.0 * Math.PI / 2.0) Then
                                                    entity.Translate(0, -cabDimensions.roomDepth1, 0)
                                                ElseIf entCabinetNewRotate = Math.PI / 2.0 Then
                                                    entity.Translate(cabDimensions.roomWidth, 0, 0)
                                                End If
                                            End If
                                        Next
                                        ' dragFrom becomes the anchor the block was moved to.
                                        dragFrom = dragFrom + Vx1
                                        entCabinetActive = globalVars.cabParameterActive
                                        entCabinetNewWidth = widthi1
                                        entCabinetNewHeight = heighti
                                        entCabinetNewDepth = depthi

                                    Else
                                        dragFrom = dragTo
                                    End If
                                Else 'My ROTATION--------------------
                                    'from PARTS which contains a part.cabparameterList(ID-Part)
                                    Dim widthi1 As Integer = cabMath.valFromString(TextBoxItem1.Text)
                                    ' Over any other part the block takes its width, height and
                                    ' depth from TextBoxItem1, 2 and 3 and is placed against the
                                    ' part itself, not against the cursor.
                                    Dim heighti As Integer = cabMath.valFromString(TextBoxItem2.Text)
                                    Dim depth0 As Integer = cabMath.valFromString(TextBoxItem3.Text)
                                    Dim locLeft As Double = 0
                                    Dim locTop As Double = 0
                                    Dim locHeight As Double = 0

                                    ' Start offsets by the part's left angle, compared exactly. An
                                    ' angle of 0 gives -cabDepth in Y, 3PI/2 gives +cabDepth in X,
                                    ' and PI/2 gives -cabDepth in X; other angles give no offset.
                                    If part01.partAngleLeftprop = 0 Then
                                        locTop = -globalVars.cabDepth
                                    ElseIf part01.partAngleLeftprop = 3.0 * Math.PI / 2.0 Then
                                        locLeft = globalVars.cabDepth
                                    ElseIf part01.partAngleLeftprop = Math.PI / 2.0 Then
                                        locLeft = -globalVars.cabDepth
                                    End If
                                    Dim whilecount1 As Integer
                                    'check if end point lies on a cabinet with same angle
                                    For whilecount1 = globalVars.maxCab To 0 Step -1
                                        ' Searches cabinets from maxCab down for the first whose Z
                                        ' angle matches the part's angle in degrees. That
                                        ' cabinet's X position plus its width replaces locLeft for
                                        ' angle 0, or locTop otherwise. Setting the counter to 0
                                        ' ends the loop: with maxCab 3 and a match at 2, Next
                                        ' steps to -1 and stops. Val reads the leading number of
                                        ' each string.
                                        If cabMath.calcRadToDeg(part01.partAngleLeftprop) = globalVars.cabParameterList(whilecount1).cabAngleZprop Then
                                            If part01.partAngleLeftprop = 0 Then
                                                locLeft = Val(globalVars.cabParameterList(whilecount1).cabPosXprop) + Val(globalVars.cabParameterList(whilecount1).cabParaWidthprop)
                                                whilecount1 = 0
                                            Else
                                                locTop = Val(globalVars.cabParameterList(whilecount1).cabPosXprop) + Val(globalVars.cabParameterList(whilecount1).cabParaWidthprop)
                                                whilecount1 = 0
                                            End If
                                        End If
                                    Next

                                    ' The target is the part's length, width and thickness plus
                                    ' the offsets. The block is moved there from dragFrom and
                                    ' scaled about the active cabinet's position by the textbox
                                    ' sizes over the stored ones.
                                    dragTo = New Point3D(part01.partLengthprop + locLeft, part01.partWidthprop + locTop, part01.partThickprop + locHeight)

                                    Vx1 = New Point3D(dragTo.X - dragFrom.X, dragTo.Y - dragFrom.Y, dragTo.Z - dragFrom.Z)
                                    Vx1.X = Vx1.X
                                    Vx1.Y = Vx1.Y
                                    For i7 = entCabinetNewStart To entCabinetNewEnd
                                        entity = Model1.Entities(i7)
                                        entity.Translate(Vx1.X, Vx1.Y, Vx1.Z)
                                        entity.Scale(New Point3D(globalVars.cabParameterList(globalVars.cabParameterActive).cabPosXprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosYprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabPosZprop),
                                                     widthi1 / entCabinetNewWidth, depth0 / entCabinetNewDepth, heighti / entCabinetNewHeight)

                                    Next
                                    entCabinetActive = globalVars.cabParameterActive
                                    entCabinetNewWidth = widthi1
                                    entCabinetNewHeight = heighti
                                    entCabinetNewDepth = depth0
                                    dragFrom = dragTo

                                    ' On a wall part whose angle differs from the block's current
                                    ' turn, the block turns by the difference about a vertical
                                    ' axis through its new position; from 0 to a PI/2 wall it
                                    ' turns by -PI/2. The stored turn then matches the wall, so
                                    ' the next event over the same wall turns nothing.
                                    If part01.partNameprop = cabConstants.nameWall And Not entCabinetNewRotate = part01.partAngleLeftprop Then
                                        Dim rotateAngle As Double = entCabinetNewRotate - part01.partAngleLeftprop
                                        For i7 = entCabinetNewStart To entCabinetNewEnd
                                            entity = Model1.Entities(i7)
                                            entity.Rotate(rotateAngle, New Point3D(dragFrom.X, dragFrom.Y, 0), New Point3D(dragFrom.X, dragFrom.Y, 1))

                                        Next(i7)
                                        entCabinetNewRotate = part01.partAngleLeftprop
                                    End If

                                End If


                            End If


                            ' Every non-material drag ends here with one rebuild and repaint, and
                            ' the material code is skipped.
                            Model1.Entities.Regen()
                            Model1.Invalidate()
                            Exit Sub

                        ElseIf DragStr = "Mat" Then

                            Dim part22 As partDetails
                            Dim innerNr As Integer = 0

                            ' Material drop ("Mat"): only the text before the first semicolon of
                            ' DragVal is applied. The changed entities go into
                            ' entityIndexLastList, so the next event sets them back and the new
                            ' material acts as a preview while the cursor stays here.
                            Dim DragValSplit = Split(DragVal, ";")
                            ' With CheckBoxItem29 checked, only the hovered part gets the
                            ' material.
                            If CheckBoxItem29.Checked Then
                                'part
                                entity0.MaterialName = DragValSplit(0)
                                globalVars.entityIndexLastList.Add(index1)
                            Else

                                'Group
                                If part01.partNameprop.Contains(globalVars.strEinzelteilMarker) Then
                                    ' A part whose name holds strEinzelteilMarker also takes the
                                    ' material alone, whatever the group settings.
                                    entity0.MaterialName = DragValSplit(0)
                                    globalVars.entityIndexLastList.Add(index1)
                                Else

                                    ' Otherwise every entity is tested, and innerNr counts
                                    ' positions so the stored indices match Model1.Entities.
                                    ' Entities without part data never match, and nothing matches
                                    ' when the hovered part's type id is 0.
                                    For Each entityItem As Entity In Model1.Entities

                                        part22 = entityItem.EntityData

                                        ' CheckBoxItem27 checked matches across all cabinets;
                                        ' unchecked, a part must also belong to the hovered part's
                                        ' cabinet. CheckBoxItem26 checked matches by material
                                        ' group (partTypeGroupID), looked up in each part's own
                                        ' cabinet; unchecked, it matches the type id directly.
                                        If CheckBoxItem27.Checked Then
                                            'partType all same Cabinet checked
                                            If CheckBoxItem26.Checked Then
                                                'Materialgroup
                                                If Not part22 Is Nothing And part01.partTypeID <> 0 Then
                                                    If (globalVars.cabParameterList(part22.partCabParameterActive).partType(part22.partTypeID).partTypeGroupID = _
                                                        globalVars.cabParameterList(part01.partCabParameterActive).partType(part01.partTypeID).partTypeGroupID) Then
                                                        entityItem.MaterialName = DragValSplit(0)
                                                        globalVars.entityIndexLastList.Add(innerNr)
                                                    End If
                                                End If
                                            Else
                                                'no Materialgroup
                                                If Not part22 Is Nothing And part01.partTypeID <> 0 Then
                                                    If part22.partTypeID = part01.partTypeID Then
                                                        entityItem.MaterialName = DragValSplit(0)
                                                        globalVars.entityIndexLastList.Add(innerNr)
                                                    End If
                                                End If
                                            End If
                                        Else
                                            'partType same Cabinet not checked
                                            If CheckBoxItem26.Checked Then
                                                'Materialgroup
                                                If Not part22 Is Nothing And part01.partTypeID <> 0 Then
                                                    If (globalVars.cabParameterList(part22.partCabParameterActive).partType(part22.partTypeID).partTypeGroupID = _
                                                        globalVars.cabParameterList(part01.partCabParameterActive).partType(part01.partTypeID).partTypeGroupID) And _
                                                        part22.partCabParameterActive = part01.partCabParameterActive Then
                                                        entityItem.MaterialName = DragValSplit(0)
                                                        globalVars.entityIndexLastList.Add(innerNr)

                                                    End If
                                                End If
                                            Else
                                                'no Materialgroup
                                                If Not part22 Is Nothing And part01.partTypeID <> 0 Then
                                                    If part22.partTypeID = part01.partTypeID And part22.partCabParameterActive = part01.partCabParameterActive Then
                                                        entityItem.MaterialName = DragValSplit(0)
                                                        globalVars.entityIndexLastList.Add(innerNr)
                                                    End If
                                                End If
                                            End If
                                        End If

                                        innerNr = innerNr + 1


                                    Next

                                End If
                            End If

                            ' Rebuild errors after a material change are caught and ignored, and
                            ' the drag continues.
                            Try
                                Model1.Entities.Regen()
                                Model1.Invalidate()
                            Catch exG As Exception

                            End Try

                        Else
                            dragFrom = dragTo
                            Model1.Entities.Regen()
                            Model1.Invalidate()
                        End If

                    End If

                End If

            End If
        End If

    End Sub

End Class
