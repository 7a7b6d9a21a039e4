Imports System.IO
Imports System.IO.File
Imports Newtonsoft.Json
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Data
Imports System.Data.OleDb
Imports System.Security.AccessControl
Imports System.Net.Http
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Model
Imports devDept.Eyeshot.Translators
Imports devDept.Serialization
Imports devDept.Graphics
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Control.ToolBar
Imports System.Reflection.Assembly
Imports RestSharp

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm
    Private Sub model1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Model1.MouseDown

        ' entType is cleared on every press, so a value left from an earlier click never survives
        ' into this one. Only the Dimension branch sets it again, to "dim"; the partDetails branch
        ' clears it once more.
        entType = ""
        ' The pressed button is recorded for every click, even though only left presses go on to
        ' the picking logic. The codes are 1 for left, 2 for right, 3 for middle and 0 for any
        ' other button, such as the extra side buttons.
        If e.Button = MouseButtons.Left Then
            lastMouseButtonPressed = 1
        ElseIf e.Button = MouseButtons.Right Then
            lastMouseButtonPressed = 2

        ElseIf e.Button = MouseButtons.Middle Then
            lastMouseButtonPressed = 3
        Else
            lastMouseButtonPressed = 0
        End If

        ' Picking runs only for the left button and only while Model1.ActionMode is 0. In any
        ' other action mode the press is left to the viewport and none of the code below runs.
        If e.Button = MouseButtons.Left AndAlso Model1.ActionMode = 0 Then
            ' A press on the active viewport's toolbar ends the handler at once, so toolbar
            ' buttons are never also treated as picks on the model underneath them.
            If Model1.ActiveViewport.ToolBar.Contains(e.Location) Then Exit Sub
            ' GetEntityUnderMouseCursor returns an index into Model1.Entities, or a negative value
            ' when nothing is hit. The value is copied into entityIndexMouseDown as the entity hit
            ' on press, because entityIndex itself can be overwritten further down (the startBox
            ' branch replaces it with an area id).
            entityIndex = Model1.GetEntityUnderMouseCursor(e.Location, True)
            entityIndexMouseDown = entityIndex


            ' Everything below needs a hit. A press on empty space changes nothing except the
            ' button code and entType.
            If entityIndex >= 0 Then
                ' With Ctrl held the click is a measuring step: the first click on a vertex stores
                ' it and the second shows the distance from it. A Ctrl click that finds no vertex
                ' near the cursor continues as a normal click only for the pro version.
                If CTRLDown Then
                    ' pickedVertex starts as the origin and is replaced by the vertex of the hit
                    ' found on the clicked entity.
                    Dim pickedVertex As Point3D = New Point3D()
                    Dim pickedPart As HitVertex
                    Model1.FindClosestVertex(e.Location, pickRadiusEntity, pickedVertex)
                    ' This overload searches only the clicked entity for a vertex within
                    ' pickRadiusEntity of the mouse position. It returns Nothing when no vertex is
                    ' close enough, which sends the click to the Else path below.
                    pickedPart = Model1.FindClosestVertex(Model1.Entities(entityIndex), e.Location, pickRadiusEntity)
                    If pickedPart IsNot Nothing Then
                        pickedVertex = pickedPart.Vertex
                        ' moveFromPick is Nothing between measurements, so the first vertex is
                        ' stored and the handler ends with no other action. The stored point stays
                        ' in the field until the next Ctrl click on a vertex.
                        If moveFromPick Is Nothing Then
                            moveFromPick = pickedVertex
                            Exit Sub
                        Else
                            ' Example: first vertex (0,0,0) and second vertex (300,400,0) give the
                            ' text "dx=300/ dy=400/ dz=0", a line break and "l=500". The three
                            ' components are rounded to two decimals, but the length is the
                            ' unrounded Euclidean distance, so it can show many decimals.
                            Dim pickText As String = "dx=" & Math.Round(pickedVertex.X - moveFromPick.X, 2) & "/ dy=" & Math.Round(pickedVertex.Y - moveFromPick.Y, 2) & "/ dz=" & Math.Round(pickedVertex.Z - moveFromPick.Z, 2) & vbCrLf & "l=" & Math.Sqrt((pickedVertex.X - moveFromPick.X) * (pickedVertex.X - moveFromPick.X) + (pickedVertex.Y - moveFromPick.Y) * (pickedVertex.Y - moveFromPick.Y) + (pickedVertex.Z - moveFromPick.Z) * (pickedVertex.Z - moveFromPick.Z))
                            ' A new TopMost form is passed as owner so the message box appears in
                            ' front of the model window. The box shows the same text that was
                            ' built into pickText.
                            Using ownerForm As New Form With {.TopMost = True}
                            MessageBox.Show(
                            ownerForm, "dx=" & Math.Round(pickedVertex.X - moveFromPick.X, 2) & "/ dy=" & Math.Round(pickedVertex.Y - moveFromPick.Y, 2) & "/ dz=" & Math.Round(pickedVertex.Z - moveFromPick.Z, 2) & vbCrLf & "l=" & Math.Sqrt((pickedVertex.X - moveFromPick.X) * (pickedVertex.X - moveFromPick.X) + (pickedVertex.Y - moveFromPick.Y) * (pickedVertex.Y - moveFromPick.Y) + (pickedVertex.Z - moveFromPick.Z) * (pickedVertex.Z - moveFromPick.Z)))
                            End Using
                            ' Clearing CTRLDown and moveFromPick ends the measurement. The next
                            ' Ctrl click therefore starts a new first point instead of measuring
                            ' from the old one.
                            CTRLDown = False
                            moveFromPick = Nothing

                            ' The measured text also goes to the clipboard so the values can be
                            ' pasted elsewhere. Clipboard access needs an STA thread, which the
                            ' Windows Forms UI thread running this event handler is.
                            Clipboard.SetDataObject(pickText)
                            setCubesVisibility()
                            Exit Sub
                        End If
                    Else
                        ' No vertex near the cursor. Unless the pro version passes checkVersionOK
                        ' with its fixed argument, the click ends here. Otherwise it goes on as a
                        ' normal click with CTRLDown still set, so it can later reach the Ctrl
                        ' part-list branch. And evaluates both sides, so checkVersionOK is called
                        ' even when isProVersion is False.
                        If isProVersion And checkVersionOK(202133) = True Then
                        Else
                            Exit Sub
                        End If
                    End If
                End If

                ' The entity is fetched by index directly; the hit test above guarantees the index
                ' is not negative.
                Dim pickedEntity As Entity = Model1.Entities(entityIndex)
                ' Part details are queried separately from the entity and can be Nothing. Branches
                ' further down that read pickedParameters without a check (cabinet cube, corner,
                ' front, wall and startBox branches) rely on it being set for those hotspot
                ' entities.
                Dim pickedParameters As partDetails = findPartDetailsUnderMouse()


                ' Making the clicked part's cabinet active before the dimension tests means every
                ' cabinet dimension index below is looked up in that cabinet, not in the one that
                ' was active before the click.
                If pickedParameters IsNot Nothing Then
                    cabParameterActive = pickedParameters.partCabParameterActive
                End If

                ' This test comes before the Dimension check. While ButtonItem14 is checked, any
                ' entity with part details under the mouse takes this branch instead of the
                ' dimension or hotspot handling below.
                If ButtonItem14.Checked And pickedParameters IsNot Nothing Then
                    If pickedParameters.partNameprop <> "" Then
                    End If
                ElseIf TypeOf pickedEntity Is Dimension Then
                    entType = "dim"
                    ' pdID is reset to 0 and takes the part id only when part details exist, so an
                    ' id from an earlier click never carries over.
                    pdID = 0
                    If pickedParameters IsNot Nothing Then
                        pdID = pickedParameters.partIDprop
                    End If
                    If entityIndex = dimSLLength Then
                        ' A stored side length below 5 is presented as 0. For example, an slSX of
                        ' 3 opens the entry with 0, while 7 opens it with 7.
                        If cabDimensions.slSX < 5 Then
                            activateTextBox(0, cabConstants.labelDimSLSX)
                        Else
                            activateTextBox(cabDimensions.slSX, cabConstants.labelDimSLSX)
                        End If
                    ElseIf entityIndex = dimSLStartZ Then
                        activateTextBox(cabDimensions.slSZ, cabConstants.labelDimSLSZ)
                    ElseIf entityIndex = dimSLAngle Then
                        activateTextBox(cabDimensions.slA, cabConstants.labelDimSLA)
                    ElseIf entityIndex = dimSRLength Then
                        ' The right side panel uses the same below-5 rule as the left one.
                        If cabDimensions.srSX < 5 Then
                            activateTextBox(0, cabConstants.labelDimSRSX)
                        Else
                            activateTextBox(cabDimensions.srSX, cabConstants.labelDimSRSX)
                        End If
                    ElseIf entityIndex = dimSRStartZ Then
                        activateTextBox(cabDimensions.srSZ, cabConstants.labelDimSRSZ)
                    ElseIf entityIndex = dimSRAngle Then
                        activateTextBox(cabDimensions.srA, cabConstants.labelDimSRA)
                    ElseIf entityIndex = cabParameterList(0).dimRoomWidth And Not startBox Then
                        activateTextBox(cabDimensions.roomWidth, cabConstants.labelRoomWidth)
                    ElseIf entityIndex = cabParameterList(0).dimRoomDepth1 And Not startBox Then
                        activateTextBox(cabDimensions.roomDepth1, cabConstants.labelRoomDepth1)
                    ElseIf entityIndex = cabParameterList(0).dimRoomDepth2 And Not startBox Then
                        activateTextBox(cabDimensions.roomDepth2, cabConstants.labelRoomDepth2)
                    ElseIf entityIndex = cabParameterList(0).dimRoomHeight And Not startBox Then
                        activateTextBox(cabDimensions.roomHeight, cabConstants.labelRoomHeight)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabWidth Then
                        If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                            ' Example: a cabPosXText of "x/120/600/0/720/50/560" splits into seven
                            ' fields. Width shows "600" (field 2). The other cabinet dimensions
                            ' use field 1 for X position, 3 for Z position, 4 for height, 5 for Y
                            ' position and 6 for depth. With fewer than seven fields the stored
                            ' property is shown instead.
                            Dim posTextParts() As String = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If posTextParts.Length >= 7 Then
                                activateTextBox(posTextParts(2), cabConstants.labelCabWidth)
                            Else
                                activateTextBox(cabParameterList(cabParameterActive).cabParaWidthprop, cabConstants.labelCabWidth)
                            End If
                        Else
                            ' Outside a snap area the width is always the stored cabParaWidthprop.
                            activateTextBox(cabParameterList(cabParameterActive).cabParaWidthprop, cabConstants.labelCabWidth)
                        End If
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabdepth Then
                        ' Depth follows the same snap-area rule as width, with field 6 of the
                        ' split text supplying the value.
                        If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                            Dim posTextParts() As String = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If posTextParts.Length >= 7 Then
                                activateTextBox(posTextParts(6), cabConstants.labelCabDepth)
                            Else
                                activateTextBox(cabParameterList(cabParameterActive).cabParaDepthprop, cabConstants.labelCabDepth)
                            End If
                        Else
                            activateTextBox(cabParameterList(cabParameterActive).cabParaDepthprop, cabConstants.labelCabDepth)
                        End If
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabLeftDepth Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndLeftDepthprop, cabConstants.labelCabDepth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabRightDepth Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndRightDepthprop, cabConstants.labelCabDepth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabHeight And Not startBox Then
                        ' Height follows the snap-area rule with field 4. Like the room dimensions
                        ' it is skipped in startBox mode, and the search then goes on to the later
                        ' tests.
                        If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                            Dim posTextParts() As String = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If posTextParts.Length >= 7 Then
                                activateTextBox(posTextParts(4), cabConstants.labelCabHeight)
                            Else
                                activateTextBox(cabParameterList(cabParameterActive).cabParaHeightprop, cabConstants.labelCabHeight)
                            End If
                        Else
                            activateTextBox(cabParameterList(cabParameterActive).cabParaHeightprop, cabConstants.labelCabHeight)
                        End If
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabPosX Then
                        ' X position uses field 1 of the snap text when the cabinet is attached on
                        ' both snap sides.
                        If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                            Dim posTextParts() As String = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If posTextParts.Length >= 7 Then
                                activateTextBox(posTextParts(1), cabConstants.labelCabPosX)
                            Else
                                activateTextBox(cabParameterList(cabParameterActive).cabPosXprop, cabConstants.labelCabPosX)
                            End If
                        Else
                            activateTextBox(cabParameterList(cabParameterActive).cabPosXprop, cabConstants.labelCabPosX)
                        End If
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabPosY Then
                        ' Y position uses field 5 of the snap text under the same condition.
                        If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                            Dim posTextParts() As String = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If posTextParts.Length >= 7 Then
                                activateTextBox(posTextParts(5), cabConstants.labelCabPosY)
                            Else
                                activateTextBox(cabParameterList(cabParameterActive).cabPosYprop, cabConstants.labelCabPosY)
                            End If
                        Else
                            activateTextBox(cabParameterList(cabParameterActive).cabPosYprop, cabConstants.labelCabPosY)
                        End If
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimCabPosZ Then
                        ' Z position uses field 3 of the snap text under the same condition.
                        If cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(0) > -1 And cabParameterList(cabParameterActive).cabIDAttachedToSnapArea(1) > -1 Then
                            Dim posTextParts() As String = Split(cabParameterList(cabParameterActive).cabPosXText, "/")
                            If posTextParts.Length >= 7 Then
                                activateTextBox(posTextParts(3), cabConstants.labelCabPosZ)
                            Else
                                activateTextBox(cabParameterList(cabParameterActive).cabPosZprop, cabConstants.labelCabPosZ)
                            End If
                        Else
                            activateTextBox(cabParameterList(cabParameterActive).cabPosZprop, cabConstants.labelCabPosZ)
                        End If
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistDepth Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop, cabConstants.labelCabLeftAngleDistDepth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistDepthBack Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthBackprop, cabConstants.labelCabLeftAngleDistDepth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistWidth Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthprop, cabConstants.labelCabLeftAngleDistWidth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistWidthBack Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthBackprop, cabConstants.labelCabLeftAngleDistWidth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistDepth Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop, cabConstants.labelCabRightAngleDistDepth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistWidth Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndRightAngleDistWidthprop, cabConstants.labelCabRightAngleDistWidth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistDepthBack Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndRightAngleDistDepthBackprop, cabConstants.labelCabRightAngleDistDepth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistWidthBack Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndRightAngleDistWidthBackprop, cabConstants.labelCabRightAngleDistWidth)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistDepthLeft Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthLeftprop, cabConstants.labelCabLeftAngleDistDepthLeft)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngleDistWidthLeft Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndLeftAngleDistWidthLeftprop, cabConstants.labelCabLeftAngleDistWidthLeft)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftLength Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndLeftLengthprop, cabConstants.labelCabEndLeftLength)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftLengthCornerCabinet Then
                        ' Corner-cabinet end lengths reuse the plain end-length label, so the
                        ' entry looks the same for both kinds of end length.
                        activateTextBox(cabParameterList(cabParameterActive).cabEndLeftLengthCornerCabinet, cabConstants.labelCabEndLeftLength)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndLeftAngle Then
                        ' An end angle of 0 is presented as 90, so an unset angle appears as a
                        ' right angle. Any other stored value is shown unchanged.
                        If cabParameterList(cabParameterActive).cabEndLeftAngleprop = 0 Then
                            activateTextBox(90, cabConstants.labelCabEndLeftAngle)
                        Else
                            activateTextBox(cabParameterList(cabParameterActive).cabEndLeftAngleprop, cabConstants.labelCabEndLeftAngle)
                        End If
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistDepthRight Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndRightAngleDistDepthRightprop, cabConstants.labelCabrightAngleDistDepthright)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngleDistWidthRight Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndRightAngleDistWidthRightprop, cabConstants.labelCabrightAngleDistWidthright)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightLength Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndRightLengthprop, cabConstants.labelCabEndrightLength)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightLengthCornerCabinet Then
                        activateTextBox(cabParameterList(cabParameterActive).cabEndRightLengthCornerCabinet, cabConstants.labelCabEndrightLength)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimEndRightAngle Then
                        ' The right end angle follows the same 0-to-90 presentation rule as the
                        ' left one.
                        If cabParameterList(cabParameterActive).cabEndRightAngleprop = 0 Then
                            activateTextBox(90, cabConstants.labelCabEndrightAngle)
                        Else
                            activateTextBox(cabParameterList(cabParameterActive).cabEndRightAngleprop, cabConstants.labelCabEndrightAngle)
                        End If
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimCAHeight And pickedParameters IsNot Nothing And Not startBox Then
                        activateTextBox(cabParameterList(cabParameterActive).cabAreaList(pickedParameters.partIDprop).cabAreaParameters.areaHeight, cabConstants.labelAreaHeight)
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxHeight Then
                        ' The box dimensions take their label text from literal strings rather
                        ' than from cabConstants.
                        activateTextBox(cabParameterList(cabParameterActive).cabParaHeightprop, "Höhe der Box (Außen)")
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxHeightI Then
                        ' Inner box height is the outer height minus the plinth and two panel
                        ' thicknesses. In startBox mode a cabPlinthType of 0 counts the plinth as
                        ' zero. Example: outer 720, plinth 100 and a partType(7) total thickness
                        ' of 19 give 720 - 100 - 38 = 582, or 682 when the plinth is ignored.
                        Dim plinthHeight As Double = cabParameterList(cabParameterActive).cabPlinthHeight
                        If startBox AndAlso cabParameterList(cabParameterActive).cabPlinthType = 0 Then
                            plinthHeight = 0
                        End If
                        activateTextBox(cabParameterList(cabParameterActive).cabParaHeightprop - plinthHeight - cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes * 2, "Höhe der Box (Innen)")
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxWidth Then
                        activateTextBox(cabParameterList(cabParameterActive).cabParaWidthprop, "Länge der Box (Außen)")
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxWidthI Then
                        ' Inner length subtracts two partType(7) thicknesses; for example, 800
                        ' outer with a thickness of 19 shows 762.
                        activateTextBox(cabParameterList(cabParameterActive).cabParaWidthprop - cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes * 2, "Länge der Box (Innen)")
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxDepth Then
                        activateTextBox(cabParameterList(cabParameterActive).cabParaDepthprop, "Tiefe der Box (Außen)")
                    ElseIf entityIndex = cabParameterList(cabParameterActive).dimBoxDepthI Then
                        ' Inner depth uses the same subtraction as inner length, without any
                        ' plinth term.
                        activateTextBox(cabParameterList(cabParameterActive).cabParaDepthprop - cabParameterList(cabParameterActive).partType(7).partTypeThicknessGes * 2, "Tiefe der Box (Innen)")
                    Else
                        ' No fixed dimension matched, so every area of the active cabinet is
                        ' searched. The dimArea* collections are indexed by area position, in
                        ' parallel with cabAreaList, and each entry holds the entity index of that
                        ' area's dimension.
                        For areaIndex As Integer = 0 To cabParameterList(cabParameterActive).cabAreaList.Count - 1
                            ' Areas with an idCI of 0 offer the full set of area dimensions. Areas
                            ' with any other idCI offer only the two horizontal overlap dimensions
                            ' in the Else part.
                            If cabParameterList(cabParameterActive).cabAreaList(areaIndex).idCI = 0 Then
                                ' Only the height and first-width matches leave the loop. The
                                ' other matches keep scanning the remaining areas, so every later
                                ' dimArea* entry equal to entityIndex also triggers its own
                                ' activateTextBox call.
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaHeight(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.areaHeight, cabConstants.labelAreaHeight)
                                    Exit For
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaWidth1(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.areaWidth, cabConstants.labelAreaWidth)
                                    Exit For
                                End If
                                ' The top and bottom height offsets of the area are edited through
                                ' these two dimensions.
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaZDiff(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.zDiffTop, cabConstants.labelAreaZDiffTop)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaZDiffBottom(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.zDiffBottom, cabConstants.labelAreaZDiffBottom)
                                End If
                                ' The front and back depth offsets follow, then the top front
                                ' offset.
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaYDiff(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.yDiffFront, cabConstants.labelAreaYDiffFront)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaYDiffBack(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.yDiffBack, cabConstants.labelAreaYDiffBack)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaYTopDiff(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.yDiffTopFront, cabConstants.labelAreaYDiffTopFront)
                                End If
                                ' The horizontal overlaps come next: front, back, left and right,
                                ' then the two bottom-corner variants, each with its own label.
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalYDiffFront(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapHorizontalFront, cabConstants.labelHorizontalYDiffTopFront)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalYDiffBack(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapHorizontalBack, cabConstants.labelHorizontalYDiffTopBack)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalXDiffLeft(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapHorizontalLeft, cabConstants.labelHorizontalXDiffLeft)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalXDiffRight(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapHorizontalRight, cabConstants.labelHorizontalXDiffRight)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalXDiffBottomLeft(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapHorizontalBottomLeft, cabConstants.labelHorizontalXDiffBottomLeft)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalXDiffBottomRight(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapHorizontalBottomRight, cabConstants.labelHorizontalXDiffBottomRight)
                                End If
                                ' The vertical overlaps of the area follow: front, back, top and
                                ' bottom.
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaVerticalYDiffFront(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapVerticalFront, cabConstants.labelVerticalYDiffTopFront)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaVerticalYDiffBack(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapVerticalBack, cabConstants.labelVerticalYDiffTopBack)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaVerticalYDiffTop(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapVerticalTop, cabConstants.labelVerticalYDiffTopTop)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaVerticalYDiffBottom(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapVerticalBottom, cabConstants.labelVerticalYDiffTopBottom)
                                End If
                                ' The back-panel offsets cover all four sides, each with its own
                                ' property and label.
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaBackDiffTop(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.offsetBackTop, cabConstants.labelBackDiffTopTop)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaBackDiffBottom(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.offsetBackBottom, cabConstants.labelBackDiffTopBottom)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaBackDiffLeft(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.offsetBackLeft, cabConstants.labelBackDiffTopLeft)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaBackDiffRight(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.offsetBackRight, cabConstants.labelBackDiffTopRight)
                                End If
                                ' The second width dimension shows the area width plus two
                                ' partType(8) thicknesses when cabDetailMS is 2 and the width is
                                ' above 10. Example: a width of 500 and a thickness of 19 show
                                ' 538.
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaWidth(areaIndex) Then
                                    Dim areaWidthValue As Double = cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.areaWidth
                                    If cabParameterList(cabParameterActive).cabDetailMS = 2 And areaWidthValue > 10 Then
                                        areaWidthValue = areaWidthValue + cabParameterList(cabParameterActive).partType(8).partTypeThickness * 2
                                    End If
                                    ' Stored widths of -1 and 0 are shown as 0 and 1. The
                                    ' thickness adjustment above never changes them, because it
                                    ' only applies to widths above 10.
                                    If areaWidthValue = -1 Then
                                        areaWidthValue = 0
                                    ElseIf areaWidthValue = 0 Then
                                        areaWidthValue = 1
                                    End If
                                    activateTextBox(areaWidthValue, cabConstants.labelAreaWidth)
                                End If
                            Else
                                ' Areas with a non-zero idCI match only their horizontal front and
                                ' back overlap dimensions.
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalYDiffFront(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapHorizontalFront, cabConstants.labelHorizontalYDiffTopFront)
                                End If
                                If entityIndex = cabParameterList(cabParameterActive).dimAreaHorizontalYDiffBack(areaIndex) Then
                                    activateTextBox(cabParameterList(cabParameterActive).cabAreaList(areaIndex).cabAreaParameters.overlapHorizontalBack, cabConstants.labelHorizontalYDiffTopBack)
                                End If
                            End If
                        Next
                    End If
                ElseIf TypeOf pickedEntity.EntityData Is partDetails Then
                    ' ced is the clicked entity's own data, while pickedParameters comes from
                    ' findPartDetailsUnderMouse. The branches read the name from ced and mostly
                    ' take ids from pickedParameters.
                    Dim ced As partDetails = CType(pickedEntity.EntityData, partDetails)
                    entType = ""
                    ' With moveCabinetXY set and the version check passing, a click can only be
                    ' the target of a cabinet swap. None of the menu or drag branches in the Else
                    ' part run in this mode.
                    If moveCabinetXY = True And checkVersionOK(nextPatchKW) = True Then
                        ' A swap needs a cabinet cube chosen before (hotspotSelected is
                        ' "cubeCabinet") and a click on a cabinet cube now. And evaluates every
                        ' operand, so checkVersionOK is called whenever this test runs.
                        If hotspotSelected = "cubeCabinet" And ced.partNameprop = "cubeCabinet" And checkVersionOK(202533) = True Then
                            Dim hotspotSelectedTemp As String = hotspotSelected
                            Dim hotspotPosX As String = cabParameterList(hotspotCabinetSelected).cabPosXText
                            Dim hotspotPosY As String = cabParameterList(hotspotCabinetSelected).cabPosYText

                            ' The cabinet at index hotspotCabinetSelected first takes the clicked
                            ' cabinet's left snap attachment and its position texts.
                            cabParameterList(hotspotCabinetSelected).cabIDAttachedToSnapLeft(0) = cabParameterList(ced.partCabParameterActive).cabIDAttachedToSnapLeft(0)
                            cabParameterList(hotspotCabinetSelected).cabIDAttachedToSnapLeft(1) = cabParameterList(ced.partCabParameterActive).cabIDAttachedToSnapLeft(1)

                            cabParameterList(hotspotCabinetSelected).cabPosXText = cabParameterList(ced.partCabParameterActive).cabPosXText
                            cabParameterList(hotspotCabinetSelected).cabPosYText = cabParameterList(ced.partCabParameterActive).cabPosYText

                            ' The clicked cabinet's record then receives the values held in
                            ' movePosXText, movePosYText, moveSnapLeft0 and moveSnapLeft1.
                            cabParameterList(ced.partCabParameterActive).cabPosXText = movePosXText
                            cabParameterList(ced.partCabParameterActive).cabPosYText = movePosYText

                            cabParameterList(ced.partCabParameterActive).cabIDAttachedToSnapLeft(0) = moveSnapLeft0
                            cabParameterList(ced.partCabParameterActive).cabIDAttachedToSnapLeft(1) = moveSnapLeft1

                            ' The two records then trade slots in cabParameterList. The field
                            ' writes above happen before this, so they go to the records at their
                            ' old indices. After the swap, the selected cabinet's slot holds the
                            ' clicked cabinet's record, and the clicked cabinet's slot holds the
                            ' selected one.
                            Dim temporaryCabParameter As cabParameter = cabParameterList(hotspotCabinetSelected)
                            cabParameterList(hotspotCabinetSelected) = cabParameterList(ced.partCabParameterActive)
                            cabParameterList(ced.partCabParameterActive) = temporaryCabParameter

                            ' Backup entries store a cabinet index, so after the slot swap every
                            ' entry pointing at one of the two indices is repointed at the other.
                            ' The ElseIf keeps an entry from switching twice: with two separate
                            ' Ifs, an entry moved from the selected index to the clicked one would
                            ' be moved straight back. Example: with selected 2 and clicked 5,
                            ' entries with 2 become 5 and entries with 5 become 2.
                            For Each cabAreaParameterBackup In cabAreaParameterBackupList
                                If cabAreaParameterBackup.cabParameterActiveID = hotspotCabinetSelected Then
                                    cabAreaParameterBackup.cabParameterActiveID = ced.partCabParameterActive
                                ElseIf cabAreaParameterBackup.cabParameterActiveID = ced.partCabParameterActive Then
                                    cabAreaParameterBackup.cabParameterActiveID = hotspotCabinetSelected
                                End If

                            Next

                            ' Part backups get the same two-way remapping as the area backups, for
                            ' the same reason.
                            For Each cabPartsBackup As cabPartsParameter In cabPartsBackupList
                                If cabPartsBackup.cabParameterActiveID = hotspotCabinetSelected Then
                                    cabPartsBackup.cabParameterActiveID = ced.partCabParameterActive
                                ElseIf cabPartsBackup.cabParameterActiveID = ced.partCabParameterActive Then
                                    cabPartsBackup.cabParameterActiveID = hotspotCabinetSelected
                                End If

                            Next

                        End If


                    Else
                        ' Cabinet cube: the cabinet becomes the hotspot with no area (-1) and is
                        ' made active. With Shift held it is redrawn at once through
                        ' drawCabinetLocal(0); otherwise the cabinet radial menu opens at the
                        ' click point.
                        If ced.partNameprop = "cubeCabinet" Then

                            hotspotSelected = ced.partNameprop
                            hotspotAreaSelected = -1
                            ' The cabinet index comes from pickedParameters, so the cube entity
                            ' must resolve to part details under the mouse.
                            hotspotCabinetSelected = pickedParameters.partCabParameterActive

                            Dim cabIDActive As Integer = Val(Strings.Replace(hotspotSelected, "cubeCabinet", ""))

                            cabParameterActive = pickedParameters.partCabParameterActive
                            If ShiftDown = True Then
                                drawCabinetLocal(0)
                            Else
                                ' Radial menu locations are form coordinates, so the mouse
                                ' position inside Model1 is offset by the control's Left and Top.
                                RadialMenuCabParameters.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                                         Me.Model1.Top + e.Location.Y)
                                RadialMenuCabParameters.IsOpen = True
                            End If

                        ElseIf ced.partNameprop = "cubeORV" Or ced.partNameprop = "cubeORH" Or ced.partNameprop = "cubeOLV" Or ced.partNameprop = "cubeOLH" Then
                            hotspotSelected = ced.partNameprop
                            hotspotAreaSelected = pickedParameters.partAreaIDprop
                            hotspotCabinetSelected = pickedParameters.partCabParameterActive
                            If ced.partNameprop = "cubeOLV" Or ced.partNameprop = "cubeOLH" Then
                                RadialMenuHorizontal.Image = My.Resources.TC48_08
                                RadialMenuVertical.Image = My.Resources.TC48_07
                                RadialMenuMitre.Image = My.Resources.TC48_09
                                RadialMenuOverlapTopLeftRight.Image = My.Resources.TelteDex_Icons_80

                                ' With useYellow set, the default icons just assigned are replaced
                                ' by the alternative set, and the remove items get matching
                                ' images. Without it, only the remove items get new images.
                                If useYellow = True Then
                                    RadialMenuHorizontal.Image = My.Resources.Icon_12a
                                    RadialMenuVertical.Image = My.Resources.Icon_11a
                                    RadialMenuMitre.Image = My.Resources.Icon_13a
                                    RadialMenuOverlapTopLeftRight.Image = My.Resources.Icon_108a
                                    If ced.partNameprop = "cubeOLV" Or ced.partNameprop = "cubeOLH" Then
                                        RadialMenuRemoveVertical.Image = My.Resources.Icon_135a
                                        RadialMenuRemoveHorizontal.Image = My.Resources.Icon_133a
                                    End If

                                Else
                                    If ced.partNameprop = "cubeOLV" Or ced.partNameprop = "cubeOLH" Then
                                        RadialMenuRemoveVertical.Image = My.Resources.TelteDex_Icons_97a
                                        RadialMenuRemoveHorizontal.Image = My.Resources.TelteDex_Icons_95a
                                    End If
                                End If
                                ' Each remove tooltip joins a localized part name and the
                                ' localized delete word, separated by " : ".
                                RadialMenuRemoveVertical.Tooltip = useLanguage.nameSeiteLinksLanguage & " : " & useLanguage.detailsLoeschen
                                RadialMenuRemoveHorizontal.Tooltip = useLanguage.nameBodenObenLanguage & " : " & useLanguage.detailsLoeschen
                            Else
                                RadialMenuHorizontal.Image = My.Resources.TC48_08or
                                RadialMenuVertical.Image = My.Resources.TC48_07or
                                RadialMenuMitre.Image = My.Resources.TC48_09or
                                RadialMenuOverlapTopLeftRight.Image = My.Resources.TelteDex_Icons_80or

                                If useYellow = True Then
                                    RadialMenuHorizontal.Image = My.Resources.Icon_86a
                                    RadialMenuVertical.Image = My.Resources.Icon_83a
                                    RadialMenuMitre.Image = My.Resources.Icon_87a
                                    RadialMenuOverlapTopLeftRight.Image = My.Resources.Icon_126a
                                    If ced.partNameprop = "cubeORV" Or ced.partNameprop = "cubeORH" Then
                                        RadialMenuRemoveVertical.Image = My.Resources.Icon_136a
                                        RadialMenuRemoveHorizontal.Image = My.Resources.Icon_133a
                                    End If

                                Else
                                    If ced.partNameprop = "cubeORV" Or ced.partNameprop = "cubeORH" Then
                                        RadialMenuRemoveVertical.Image = My.Resources.TelteDex_Icons_98a
                                        RadialMenuRemoveHorizontal.Image = My.Resources.TelteDex_Icons_95a
                                    End If
                                End If
                                RadialMenuRemoveVertical.Tooltip = useLanguage.nameSeiteRechtsLanguage & " : " & useLanguage.detailsLoeschen
                                RadialMenuRemoveHorizontal.Tooltip = useLanguage.nameBodenObenLanguage & " : " & useLanguage.detailsLoeschen
                            End If
                            ' Both sides open the same corner menu at the click point; only icons
                            ' and tooltips differ.
                            RadialMenuCornerDetails.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                        Me.Model1.Top + e.Location.Y)
                            RadialMenuCornerDetails.IsOpen = True
                        ElseIf ced.partNameprop = "cubeURV" Or ced.partNameprop = "cubeURH" Or ced.partNameprop = "cubeULV" Or ced.partNameprop = "cubeULH" Then
                            hotspotSelected = ced.partNameprop
                            hotspotAreaSelected = pickedParameters.partAreaIDprop
                            hotspotCabinetSelected = pickedParameters.partCabParameterActive
                            If ced.partNameprop = "cubeULV" Or ced.partNameprop = "cubeULH" Then
                                RadialMenuHorizontal.Image = My.Resources.TC48_08ul
                                RadialMenuVertical.Image = My.Resources.TC48_07ul
                                RadialMenuMitre.Image = My.Resources.TC48_09ul
                                RadialMenuOverlapTopLeftRight.Image = My.Resources.TelteDex_Icons_80ul

                                If useYellow = True Then
                                    RadialMenuHorizontal.Image = My.Resources.Icon_84a
                                    RadialMenuVertical.Image = My.Resources.Icon_81a
                                    RadialMenuMitre.Image = My.Resources.Icon_88a
                                    RadialMenuOverlapTopLeftRight.Image = My.Resources.Icon_127a
                                    If ced.partNameprop = "cubeULV" Or ced.partNameprop = "cubeULH" Then
                                        RadialMenuRemoveVertical.Image = My.Resources.Icon_135a
                                        RadialMenuRemoveHorizontal.Image = My.Resources.Icon_134a
                                    End If
                                Else
                                    If ced.partNameprop = "cubeULV" Or ced.partNameprop = "cubeULH" Then
                                        RadialMenuRemoveVertical.Image = My.Resources.TelteDex_Icons_97a
                                        RadialMenuRemoveHorizontal.Image = My.Resources.TelteDex_Icons_96a
                                    End If
                                End If
                                RadialMenuRemoveVertical.Tooltip = useLanguage.nameSeiteLinksLanguage & " : " & useLanguage.detailsLoeschen
                                RadialMenuRemoveHorizontal.Tooltip = useLanguage.nameBodenUntenLanguage & " : " & useLanguage.detailsLoeschen
                            Else
                                RadialMenuHorizontal.Image = My.Resources.TC48_08ur
                                RadialMenuVertical.Image = My.Resources.TC48_07ur
                                RadialMenuMitre.Image = My.Resources.TC48_09ur
                                RadialMenuOverlapTopLeftRight.Image = My.Resources.TelteDex_Icons_80ur

                                If useYellow = True Then
                                    RadialMenuHorizontal.Image = My.Resources.Icon_85a
                                    RadialMenuVertical.Image = My.Resources.Icon_82a
                                    RadialMenuMitre.Image = My.Resources.Icon_89a
                                    RadialMenuOverlapTopLeftRight.Image = My.Resources.Icon_128a
                                    If ced.partNameprop = "cubeURV" Or ced.partNameprop = "cubeURH" Then
                                        RadialMenuRemoveVertical.Image = My.Resources.Icon_136a
                                        RadialMenuRemoveHorizontal.Image = My.Resources.Icon_134a
                                    End If
                                Else
                                    If ced.partNameprop = "cubeURV" Or ced.partNameprop = "cubeURH" Then
                                        RadialMenuRemoveVertical.Image = My.Resources.TelteDex_Icons_98a
                                        RadialMenuRemoveHorizontal.Image = My.Resources.TelteDex_Icons_96a
                                    End If
                                End If
                                RadialMenuRemoveVertical.Tooltip = useLanguage.nameSeiteRechtsLanguage & " : " & useLanguage.detailsLoeschen
                                RadialMenuRemoveHorizontal.Tooltip = useLanguage.nameBodenUntenLanguage & " : " & useLanguage.detailsLoeschen
                            End If
                            RadialMenuCornerDetails.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                        Me.Model1.Top + e.Location.Y)
                            RadialMenuCornerDetails.IsOpen = True
                        ElseIf ced.partNameprop = "cubeORVCR" Or ced.partNameprop = "cubeORHCR" Or ced.partNameprop = "cubeOLVCL" Or ced.partNameprop = "cubeOLHCL" Then
                            hotspotSelected = ced.partNameprop
                            hotspotAreaSelected = pickedParameters.partAreaIDprop
                            hotspotCabinetSelected = pickedParameters.partCabParameterActive
                            If ced.partNameprop = "cubeOLVCL" Or ced.partNameprop = "cubeOLHCL" Then
                                RadialMenuHorizontal.Image = My.Resources.TC48_08
                                RadialMenuVertical.Image = My.Resources.TC48_07
                                RadialMenuMitre.Image = My.Resources.TC48_09
                                RadialMenuOverlapTopLeftRight.Image = My.Resources.TelteDex_Icons_80

                                If useYellow = True Then
                                    RadialMenuHorizontal.Image = My.Resources.Icon_12a
                                    RadialMenuVertical.Image = My.Resources.Icon_11a
                                    RadialMenuMitre.Image = My.Resources.Icon_13a
                                    RadialMenuOverlapTopLeftRight.Image = My.Resources.Icon_108a
                                End If
                            Else
                                RadialMenuHorizontal.Image = My.Resources.TC48_08or
                                RadialMenuVertical.Image = My.Resources.TC48_07or
                                RadialMenuMitre.Image = My.Resources.TC48_09or
                                RadialMenuOverlapTopLeftRight.Image = My.Resources.TelteDex_Icons_80or

                                If useYellow = True Then
                                    RadialMenuHorizontal.Image = My.Resources.Icon_86a
                                    RadialMenuVertical.Image = My.Resources.Icon_83a
                                    RadialMenuMitre.Image = My.Resources.Icon_87a
                                    RadialMenuOverlapTopLeftRight.Image = My.Resources.Icon_126a
                                End If
                            End If
                            RadialMenuCornerDetails.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                        Me.Model1.Top + e.Location.Y)
                            RadialMenuCornerDetails.IsOpen = True
                        ElseIf ced.partNameprop = "cubeURVCR" Or ced.partNameprop = "cubeURHCR" Or ced.partNameprop = "cubeULVCL" Or ced.partNameprop = "cubeULHCL" Then
                            hotspotSelected = ced.partNameprop
                            hotspotAreaSelected = pickedParameters.partAreaIDprop
                            hotspotCabinetSelected = pickedParameters.partCabParameterActive
                            If ced.partNameprop = "cubeULVCL" Or ced.partNameprop = "cubeULHCL" Then
                                RadialMenuHorizontal.Image = My.Resources.TC48_08ul
                                RadialMenuVertical.Image = My.Resources.TC48_07ul
                                RadialMenuMitre.Image = My.Resources.TC48_09ul
                                RadialMenuOverlapTopLeftRight.Image = My.Resources.TelteDex_Icons_80ul

                                If useYellow = True Then
                                    RadialMenuHorizontal.Image = My.Resources.Icon_84a
                                    RadialMenuVertical.Image = My.Resources.Icon_81a
                                    RadialMenuMitre.Image = My.Resources.Icon_88a
                                    RadialMenuOverlapTopLeftRight.Image = My.Resources.Icon_127a
                                End If
                            Else
                                RadialMenuHorizontal.Image = My.Resources.TC48_08ur
                                RadialMenuVertical.Image = My.Resources.TC48_07ur
                                RadialMenuMitre.Image = My.Resources.TC48_09ur
                                RadialMenuOverlapTopLeftRight.Image = My.Resources.TelteDex_Icons_80ur

                                If useYellow = True Then
                                    RadialMenuHorizontal.Image = My.Resources.Icon_85a
                                    RadialMenuVertical.Image = My.Resources.Icon_82a
                                    RadialMenuMitre.Image = My.Resources.Icon_89a
                                    RadialMenuOverlapTopLeftRight.Image = My.Resources.Icon_128a
                                End If
                            End If
                            RadialMenuCornerDetails.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                        Me.Model1.Top + e.Location.Y)
                            RadialMenuCornerDetails.IsOpen = True
                        ElseIf ced.partNameprop.StartsWith("cubeFront") Then
                            hotspotSelected = ced.partNameprop
                            hotspotAreaSelected = pickedParameters.partAreaIDprop
                            hotspotCabinetSelected = pickedParameters.partCabParameterActive
                            RadialMenuFrontOverlapRight.Image = My.Resources.Icon_181a
                            RadialMenuFrontOverlapRight.Tooltip = useLanguage.SettingsFrontText_UeberstandRechts
                            ' The details item is made visible for every front here; only the
                            ' interior layout can hide it again below.
                            RadialMenuFrontDetails.Visible = True
                            RadialMenuFrontOverlapTop.Tooltip = useLanguage.SettingsFrontText_UeberstandOben
                            RadialMenuFrontOverlapLeft.Tooltip = useLanguage.SettingsFrontText_UeberstandLinks
                            RadialMenuFrontOverlapBottom.Tooltip = useLanguage.SettingsFrontText_UeberstandUnten
                            RadialMenuFrontOverlapRight.Tooltip = useLanguage.SettingsFrontText_UeberstandRechts
                            RadialMenuFrontHeight.Tooltip = useLanguage.SettingsFrontText_Height
                            ' Names containing "i_i" get the interior layout: handle and left item
                            ' hidden, and the top, bottom and height items retitled for interior
                            ' distances and height. The right item is hidden here, but every theme
                            ' branch below makes it visible again with its own icon and the
                            ' literal tooltip set above.
                            If hotspotSelected.Contains("i_i") Then
                                RadialMenuFrontHandle.Visible = False
                                RadialMenuFrontOverlapLeft.Visible = False
                                RadialMenuFrontOverlapRight.Visible = False

                                RadialMenuFrontOverlapTop.Image = My.Resources.TelteDex_Icons_136
                                RadialMenuFrontOverlapLeft.Image = My.Resources.TelteDex_Icons_138
                                RadialMenuFrontOverlapBottom.Image = My.Resources.TelteDex_Icons_135
                                RadialMenuFrontOverlapRight.Tooltip = "Tiefe Innenausstattung"
                                RadialMenuFrontOverlapTop.Tooltip = useLanguage.SettingsCabinetText_RoHDistTop
                                RadialMenuFrontOverlapBottom.Tooltip = useLanguage.SettingsCabinetText_RoHDistBottom

                                RadialMenuFrontHeight.Tooltip = useLanguage.labelInteriorHeightLanguage

                                ' startPelraToCustomer hides the details item for this layout only.
                                If startPelraToCustomer = True Then
                                    RadialMenuFrontDetails.Visible = False
                                End If
                                ' The theme picks the icon set: useYellow and useBrown each have
                                ' their own images, and the plain set changes only the right item.
                                If useYellow = True Then
                                    RadialMenuFrontOverlapTop.Image = My.Resources.Icon_180a
                                    RadialMenuFrontOverlapLeft.Image = My.Resources.Icon_182a
                                    RadialMenuFrontOverlapBottom.Image = My.Resources.Icon_179a
                                    RadialMenuFrontOverlapRight.Visible = True
                                    RadialMenuFrontOverlapRight.Image = My.Resources.Icon_103a
                                ElseIf useBrown = True Then
                                    RadialMenuFrontOverlapTop.Image = My.Resources.B_Icon_180a
                                    RadialMenuFrontOverlapLeft.Image = My.Resources.B_Icon_182a
                                    RadialMenuFrontOverlapBottom.Image = My.Resources.B_Icon_179a
                                    RadialMenuFrontOverlapRight.Visible = True
                                    RadialMenuFrontOverlapRight.Image = My.Resources.B_Icon_103a
                                Else
                                    RadialMenuFrontOverlapRight.Visible = True
                                    RadialMenuFrontOverlapRight.Image = My.Resources.TelteDex_Icons_103a
                                End If

                                RadialMenuFront.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                         Me.Model1.Top + e.Location.Y)
                                RadialMenuFront.IsOpen = True
                            ElseIf hotspotSelected.Contains("_edge") Then
                                ' All five items are made visible first; the startPelraTo paths
                                ' below hide them again and show only as many as there are
                                ' matching profiles.
                                RadialMenuFrontHandle.Visible = False
                                RadialMenuFrontOverlapLeft.Visible = True
                                RadialMenuFrontOverlapRight.Visible = True
                                RadialMenuFrontHeight.Visible = True
                                RadialMenuFrontOverlapLeft.Visible = True
                                RadialMenuFrontOverlapBottom.Visible = True
                                Dim frontThicknessL As Boolean = cabParameterList(cabParameterActive).cabAreaList(hotspotAreaSelected).cabAreaParameters.fronts(0).useFrontThickness
                                ' The panel name of the area's first front is the key read from
                                ' the "Material" section through INI.Lesen, and the result is
                                ' split at semicolons into KZZ. hotspotAreaSelected must be a
                                ' valid index into the active cabinet's cabAreaList, and that area
                                ' must have at least one front.
                                Dim frontType As String = cabParameterList(cabParameterActive).cabAreaList(hotspotAreaSelected).cabAreaParameters.fronts(0).useFrontPanelName
                                Dim KZZ() As String = Split(INI.Lesen("Material", frontType, m3KantenINIsStr), ";")
                                ' For names containing "_edgeL" all five items are hidden, then
                                ' filled in the order top, left, bottom, right, height. Each
                                ' profile in m3KantenProfile whose KZZ is in the list and that has
                                ' a profilImageUnten takes the next slot. Profiles without that
                                ' image use no slot, and matches after the fifth are ignored.
                                ' Example: a list "A;B;C" with three matching profiles shows top,
                                ' left and bottom, while right and height stay hidden.
                                If startPelraTo = True And hotspotSelected.Contains("_edgeL") Then
                                    RadialMenuFrontOverlapTop.Visible = False
                                    RadialMenuFrontOverlapLeft.Visible = False
                                    RadialMenuFrontOverlapBottom.Visible = False
                                    RadialMenuFrontOverlapRight.Visible = False
                                    RadialMenuFrontHeight.Visible = False
                                    Dim countKZZ As Integer = 0
                                    For Each pelraToKantenProfil In m3KantenProfile
                                        ' KZZ.Contains is an exact element match on the split
                                        ' array. The slot order follows m3KantenProfile, not the
                                        ' order of the codes in the INI value.
                                        If KZZ.Contains(pelraToKantenProfil.KZZ) Then
                                            If countKZZ = 0 And pelraToKantenProfil.profilImageUnten IsNot Nothing Then
                                                RadialMenuFrontOverlapTop.Image = pelraToKantenProfil.profilImageUnten
                                                RadialMenuFrontOverlapTop.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontOverlapTop.Visible = True
                                                countKZZ = countKZZ + 1
                                            ElseIf countKZZ = 1 And pelraToKantenProfil.profilImageUnten IsNot Nothing Then
                                                RadialMenuFrontOverlapLeft.Image = pelraToKantenProfil.profilImageUnten
                                                RadialMenuFrontOverlapLeft.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontOverlapLeft.Visible = True
                                                countKZZ = countKZZ + 1
                                            ElseIf countKZZ = 2 And pelraToKantenProfil.profilImageUnten IsNot Nothing Then
                                                RadialMenuFrontOverlapBottom.Image = pelraToKantenProfil.profilImageUnten
                                                RadialMenuFrontOverlapBottom.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontOverlapBottom.Visible = True
                                                countKZZ = countKZZ + 1
                                            ElseIf countKZZ = 3 And pelraToKantenProfil.profilImageUnten IsNot Nothing Then
                                                RadialMenuFrontOverlapRight.Image = pelraToKantenProfil.profilImageUnten
                                                RadialMenuFrontOverlapRight.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontOverlapRight.Visible = True
                                                countKZZ = countKZZ + 1
                                            ElseIf countKZZ = 4 And pelraToKantenProfil.profilImageUnten IsNot Nothing Then
                                                RadialMenuFrontHeight.Image = pelraToKantenProfil.profilImageUnten
                                                RadialMenuFrontHeight.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontHeight.Visible = True
                                                countKZZ = countKZZ + 1
                                            End If
                                        End If
                                    Next
                                ElseIf startPelraTo = True Then
                                    RadialMenuFrontOverlapTop.Visible = False
                                    RadialMenuFrontOverlapLeft.Visible = False
                                    RadialMenuFrontOverlapBottom.Visible = False
                                    RadialMenuFrontOverlapRight.Visible = False
                                    RadialMenuFrontHeight.Visible = False
                                    Dim countKZZ As Integer = 0
                                    For Each pelraToKantenProfil In m3KantenProfile
                                        If KZZ.Contains(pelraToKantenProfil.KZZ) Then
                                            If countKZZ = 0 And pelraToKantenProfil.profilImageOben IsNot Nothing Then
                                                RadialMenuFrontOverlapTop.Image = pelraToKantenProfil.profilImageOben
                                                RadialMenuFrontOverlapTop.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontOverlapTop.Visible = True
                                                countKZZ = countKZZ + 1
                                            ElseIf countKZZ = 1 And pelraToKantenProfil.profilImageOben IsNot Nothing Then
                                                RadialMenuFrontOverlapLeft.Image = pelraToKantenProfil.profilImageOben
                                                RadialMenuFrontOverlapLeft.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontOverlapLeft.Visible = True
                                                countKZZ = countKZZ + 1
                                            ElseIf countKZZ = 2 And pelraToKantenProfil.profilImageOben IsNot Nothing Then
                                                RadialMenuFrontOverlapBottom.Image = pelraToKantenProfil.profilImageOben
                                                RadialMenuFrontOverlapBottom.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontOverlapBottom.Visible = True
                                                countKZZ = countKZZ + 1
                                            ElseIf countKZZ = 3 And pelraToKantenProfil.profilImageOben IsNot Nothing Then
                                                RadialMenuFrontOverlapRight.Image = pelraToKantenProfil.profilImageOben
                                                RadialMenuFrontOverlapRight.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontOverlapRight.Visible = True
                                                countKZZ = countKZZ + 1
                                            ElseIf countKZZ = 4 And pelraToKantenProfil.profilImageOben IsNot Nothing Then
                                                RadialMenuFrontHeight.Image = pelraToKantenProfil.profilImageOben
                                                RadialMenuFrontHeight.Tooltip = pelraToKantenProfil.Namelong
                                                RadialMenuFrontHeight.Visible = True
                                                countKZZ = countKZZ + 1
                                            End If
                                        End If
                                    Next

                                Else
                                    If useYellow = True Then
                                        RadialMenuFrontOverlapTop.Image = My.Resources.TelteDex_Icons_103b
                                        RadialMenuFrontOverlapLeft.Image = My.Resources.TelteDex_Icons_103c
                                        RadialMenuFrontOverlapBottom.Image = My.Resources.TelteDex_Icons_103a

                                    ElseIf useBrown = True Then
                                        RadialMenuFrontOverlapTop.Image = My.Resources.TelteDex_Icons_103b
                                        RadialMenuFrontOverlapLeft.Image = My.Resources.TelteDex_Icons_103c
                                        RadialMenuFrontOverlapBottom.Image = My.Resources.TelteDex_Icons_103a

                                    Else
                                        RadialMenuFrontOverlapTop.Image = My.Resources.TelteDex_Icons_103b
                                        RadialMenuFrontOverlapLeft.Image = My.Resources.TelteDex_Icons_103c
                                        RadialMenuFrontOverlapBottom.Image = My.Resources.TelteDex_Icons_103a

                                    End If
                                End If
                                ' The front menu opens at the click point in form coordinates,
                                ' like the corner menus.
                                RadialMenuFront.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                         Me.Model1.Top + e.Location.Y)
                                RadialMenuFront.IsOpen = True
                            Else
                                RadialMenuFrontHandle.Visible = False
                                RadialMenuFrontOverlapLeft.Visible = True
                                RadialMenuFrontOverlapRight.Visible = True
                                RadialMenuFrontHeight.Visible = True
                                RadialMenuFrontOverlapTop.Visible = True
                                RadialMenuFrontOverlapBottom.Visible = True

                                RadialMenuFrontOverlapTop.Image = My.Resources.TelteDex_Icons_136
                                RadialMenuFrontOverlapLeft.Image = My.Resources.TelteDex_Icons_138
                                RadialMenuFrontOverlapBottom.Image = My.Resources.TelteDex_Icons_135
                                RadialMenuFrontOverlapRight.Image = My.Resources.TelteDex_Icons_137
                                RadialMenuFrontHeight.Image = My.Resources.TelteDex_Icons_134

                                RadialMenuFrontOverlapTop.Tooltip = useLanguage.SettingsFrontText_UeberstandOben
                                RadialMenuFrontOverlapLeft.Tooltip = useLanguage.SettingsFrontText_UeberstandLinks
                                RadialMenuFrontOverlapBottom.Tooltip = useLanguage.SettingsFrontText_UeberstandUnten
                                RadialMenuFrontOverlapRight.Tooltip = useLanguage.SettingsFrontText_UeberstandRechts
                                RadialMenuFrontHeight.Tooltip = useLanguage.SettingsFrontText_Height

                                If useYellow = True Then
                                    RadialMenuFrontOverlapTop.Image = My.Resources.Icon_180a
                                    RadialMenuFrontOverlapRight.Image = My.Resources.Icon_181a
                                    RadialMenuFrontOverlapLeft.Image = My.Resources.Icon_182a
                                    RadialMenuFrontOverlapBottom.Image = My.Resources.Icon_179a
                                ElseIf useBrown = True Then
                                    RadialMenuFrontOverlapTop.Image = My.Resources.B_Icon_180a
                                    RadialMenuFrontOverlapRight.Image = My.Resources.B_Icon_181a
                                    RadialMenuFrontOverlapLeft.Image = My.Resources.B_Icon_182a
                                    RadialMenuFrontOverlapBottom.Image = My.Resources.B_Icon_179a
                                End If
                                RadialMenuFront.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                     Me.Model1.Top + e.Location.Y)
                                RadialMenuFront.IsOpen = True
                            End If
                        ElseIf ced.partNameprop = "cubeUMV" Or ced.partNameprop = "cubeOMV" Or Mid(ced.partNameprop, 1, Len("cubeMLV")) = "cubeMLV" And Len(ced.partNameprop) > Len("cubeMLV") Then
                            hotspotSelected = ced.partNameprop
                            ' cabDetailMS chooses which of the single and double items is offered:
                            ' 2 shows single, 1 shows double. Other values leave both items as
                            ' they were.
                            If cabParameterList(cabParameterActive).cabDetailMS = 2 Then
                                RadialMenuSingleMS.Visible = True
                                RadialMenuDoubleMS.Visible = False
                            ElseIf cabParameterList(cabParameterActive).cabDetailMS = 1 Then
                                RadialMenuSingleMS.Visible = False
                                RadialMenuDoubleMS.Visible = True
                            End If
                            ' In startPelraTo mode both items are hidden and the rest depends on the
                            ' name. The longer "cubeMLV…" names show the below, passing and plinth
                            ' items and the vertical details. "cubeUMV" and "cubeOMV" show only
                            ' the top rail item.
                            If startPelraTo = True Then
                                RadialMenuSingleMS.Visible = False
                                RadialMenuDoubleMS.Visible = False
                                RadialMenuOverlapTop.Tooltip = "Rücksprung"
                                If Len(ced.partNameprop) > Len("cubeMLV") Then
                                    RadialMenuCabAddCopyFront.Visible = False
                                    RadialMenuCabBibFront.Visible = False
                                    RadialMenuCabAddFront.Visible = False
                                    RadialMenuSingleMSBelow.Visible = True
                                    RadialMenuSingleMSPassing.Visible = True
                                    RadialMenuBottomMSOntop.Visible = True
                                    RadialMenuBottomMSPassing.Visible = True
                                    RadialMenuBottomThroughPlinth.Visible = True
                                    RadialMenuRailTop.Visible = False
                                    RadialMenuVerticalDetails.Visible = True
                                Else
                                    RadialMenuDoubleMS.Visible = False
                                    RadialMenuSingleMS.Visible = False
                                    RadialMenuCabAddCopyFront.Visible = False
                                    RadialMenuCabBibFront.Visible = False
                                    RadialMenuCabAddFront.Visible = False
                                    RadialMenuSingleMSBelow.Visible = False
                                    RadialMenuSingleMSPassing.Visible = False
                                    RadialMenuBottomMSOntop.Visible = False
                                    RadialMenuBottomMSPassing.Visible = False
                                    RadialMenuBottomThroughPlinth.Visible = False
                                    RadialMenuRailTop.Visible = True
                                    RadialMenuVerticalDetails.Visible = False
                                End If
                            End If
                            ' This menu is placed at the raw mouse coordinates, without the Model1
                            ' offset used by most other menus.
                            RadialMenuCabParts.Location = New System.Drawing.Point(e.Location.X,
                                                      e.Location.Y)
                            ' When the menu's Left equals hidePosRadialMenuLeft, it is closed
                            ' before being opened. The location is assigned again after IsOpen is
                            ' set to True.
                            If RadialMenuCabParts.Left = hidePosRadialMenuLeft Then
                                RadialMenuCabParts.IsOpen = False
                            End If
                            RadialMenuCabParts.IsOpen = True

                            RadialMenuCabParts.Location = New System.Drawing.Point(e.Location.X,
                                                      e.Location.Y)

                        ElseIf ced.partNameprop = "cubeMLV" Or ced.partNameprop = "cubeMRV" Then
                            ' The exact names "cubeMLV" and "cubeMRV" open the end-of-cabinet
                            ' menu.
                            hotspotSelected = ced.partNameprop
                            RadialMenuEndOfCabinet.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                   Me.Model1.Top + e.Location.Y)
                            RadialMenuEndOfCabinet.IsOpen = True
                        ElseIf ced.partNameprop = "cubeMLH" Or ced.partNameprop = "cubeMRH" Or ced.partNameprop = "cubeOMH" Or ced.partNameprop = "cubeUMH" Then
                            If ced.partNameprop = "cubeOMH" Then
                                RadialMenuAddCabBack.Visible = True
                                RadialMenuAddCabCopyBack.Visible = True
                                RadialMenuAddCabBibBack.Visible = True
                            Else
                                RadialMenuAddCabBack.Visible = False
                                RadialMenuAddCabCopyBack.Visible = False
                                RadialMenuAddCabBibBack.Visible = False
                            End If
                            If startPelraTo = True Then
                                RadialMenuAddCabBack.Visible = False
                                RadialMenuAddCabCopyBack.Visible = False
                                RadialMenuAddCabBibBack.Visible = False
                            End If
                            hotspotSelected = ced.partNameprop
                            RadialMenuBack.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                 Me.Model1.Top + e.Location.Y)
                            RadialMenuBack.IsOpen = True
                        ElseIf ced.partNameprop = "CA" Or ced.partNameprop = "cubeArea" Then
                            If ced.partNameprop = "CA" Then
                                hotspotSelected = "cubeArea" & ced.partIDprop
                            Else
                                hotspotSelected = ced.partNameprop & ced.partAreaIDprop
                            End If
                            Dim cabAreaSelected As Integer = ced.partAreaIDprop
                            ' Areas with an idCI above 0 get the reduced menu. It edits height
                            ' only, its add and remove items are titled with
                            ' nameFachBodenLanguage, and its delete-with-side item is hidden with
                            ' an empty tooltip.
                            If cabParameterList(cabParameterActive).cabAreaList(cabAreaSelected).idCI > 0 Then
                                RadialMenuAreaHeight.Visible = True
                                RadialMenuAreaWidth.Visible = False
                                RadialMenuAreaDepth.Visible = False
                                RadialMenuInteriorOffset.Visible = False
                                RadialMenuPartsOffset.Visible = False
                                RadialMenuAddVertical.Image = My.Resources.TelteDex_Icons_145
                                RadialMenuAddVertical.Tooltip = useLanguage.nameFachBodenLanguage & " +1"
                                RadialMenuRemoveV.Image = My.Resources.TelteDex_Icons_146
                                RadialMenuRemoveV.Tooltip = useLanguage.nameFachBodenLanguage & " -1"
                                RadialMenuDeleteWithMS.Image = My.Resources.TelteDex_Icons_98
                                If useYellow = True Then
                                    RadialMenuAddVertical.Image = My.Resources.Icon_189a
                                    RadialMenuRemoveV.Image = My.Resources.Icon_190a
                                    RadialMenuDeleteWithMS.Image = My.Resources.Icon_136a
                                ElseIf useBrown = True Then
                                    RadialMenuAddVertical.Image = My.Resources.B_Icon_189a
                                    RadialMenuRemoveV.Image = My.Resources.B_Icon_190a
                                    RadialMenuDeleteWithMS.Image = My.Resources.B_Icon_136a
                                End If
                                RadialMenuDeleteWithMS.Visible = False
                                RadialMenuDeleteWithMS.Tooltip = ""
                                RadialMenuAreaDetails.Visible = True
                                ' In startPelraTo mode copy, library and paste are all hidden for
                                ' this kind of area. Otherwise paste shows only when areaCopyLevel
                                ' is not -1.
                                If startPelraTo = True Then
                                    RadialMenuAreaCopy.Visible = False
                                    RadialMenuAreaBib.Visible = False
                                    If areaCopyLevel <> -1 Then
                                        RadialMenuAreaPaste.Visible = False
                                    Else
                                        RadialMenuAreaPaste.Visible = False
                                    End If
                                    If startPelraToCustomer = True Then
                                    End If
                                Else
                                    RadialMenuAreaCopy.Visible = True
                                    RadialMenuAreaBib.Visible = True
                                    If areaCopyLevel <> -1 Then
                                        RadialMenuAreaPaste.Visible = True
                                    Else
                                        RadialMenuAreaPaste.Visible = False
                                    End If
                                End If
                            Else
                                ' For other areas directionDividersprop decides the layout. Value
                                ' 0 with horizontal dividers (cabParaNoHDprop > 0) and no vertical
                                ' ones (cabParaNoVDprop = 0) edits height and adds or removes
                                ' nameZwischenBodenLanguage parts. Value 1 edits width and depth
                                ' with the same items. Value 2 edits height and depth and adds or
                                ' removes nameMittelSeiteLanguage parts.
                                If cabParameterList(cabParameterActive).cabAreaList(cabAreaSelected).directionDividersprop = 0 And cabParameterList(cabParameterActive).cabParaNoHDprop > 0 And cabParameterList(cabParameterActive).cabParaNoVDprop = 0 Then
                                    RadialMenuAreaHeight.Visible = True
                                    RadialMenuAreaWidth.Visible = False
                                    RadialMenuAreaDepth.Visible = False
                                    RadialMenuInteriorOffset.Visible = True
                                    RadialMenuPartsOffset.Visible = True
                                    RadialMenuAddVertical.Image = My.Resources.TelteDex_Icons_145
                                    RadialMenuAddVertical.Tooltip = useLanguage.nameZwischenBodenLanguage & " +1"
                                    RadialMenuRemoveV.Image = My.Resources.TelteDex_Icons_146
                                    RadialMenuRemoveV.Tooltip = useLanguage.nameZwischenBodenLanguage & " -1"
                                    RadialMenuDeleteWithMS.Image = My.Resources.TelteDex_Icons_98
                                    If useYellow = True Then
                                        RadialMenuAddVertical.Image = My.Resources.Icon_189a
                                        RadialMenuRemoveV.Image = My.Resources.Icon_190a
                                        RadialMenuDeleteWithMS.Image = My.Resources.Icon_136a
                                    ElseIf useBrown = True Then
                                        RadialMenuAddVertical.Image = My.Resources.B_Icon_189a
                                        RadialMenuRemoveV.Image = My.Resources.B_Icon_190a
                                        RadialMenuDeleteWithMS.Image = My.Resources.B_Icon_136a
                                    End If
                                    ' The delete item's tooltip joins SlidingDoorLoeschenLanguage
                                    ' with the name of the part type it refers to.
                                    RadialMenuDeleteWithMS.Visible = True
                                    RadialMenuDeleteWithMS.Tooltip = useLanguage.SlidingDoorLoeschenLanguage & " : " & nameMittelSeite
                                    RadialMenuAreaCopy.Visible = True
                                    RadialMenuAreaBib.Visible = True

                                    ' Paste is offered only when areaCopyLevel holds something
                                    ' other than -1.
                                    If areaCopyLevel <> -1 Then
                                        RadialMenuAreaPaste.Visible = True
                                    Else
                                        RadialMenuAreaPaste.Visible = False
                                    End If
                                ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreaSelected).directionDividersprop = 1 Then
                                    RadialMenuAreaHeight.Visible = False
                                    RadialMenuAreaWidth.Visible = True
                                    RadialMenuAreaDepth.Visible = True
                                    RadialMenuInteriorOffset.Visible = True
                                    RadialMenuPartsOffset.Visible = True
                                    RadialMenuAddVertical.Image = My.Resources.TelteDex_Icons_145
                                    RadialMenuAddVertical.Tooltip = useLanguage.nameZwischenBodenLanguage & " +1"
                                    RadialMenuRemoveV.Image = My.Resources.TelteDex_Icons_146
                                    RadialMenuRemoveV.Tooltip = useLanguage.nameZwischenBodenLanguage & " -1"
                                    RadialMenuDeleteWithMS.Image = My.Resources.TelteDex_Icons_98
                                    If useYellow = True Then
                                        RadialMenuAddVertical.Image = My.Resources.Icon_189a
                                        RadialMenuRemoveV.Image = My.Resources.Icon_190a
                                        RadialMenuDeleteWithMS.Image = My.Resources.Icon_136a
                                    ElseIf useBrown = True Then
                                        RadialMenuAddVertical.Image = My.Resources.B_Icon_189a
                                        RadialMenuRemoveV.Image = My.Resources.B_Icon_190a
                                        RadialMenuDeleteWithMS.Image = My.Resources.B_Icon_136a
                                    End If
                                    RadialMenuDeleteWithMS.Visible = True
                                    RadialMenuDeleteWithMS.Tooltip = useLanguage.SlidingDoorLoeschenLanguage & " : " & nameMittelSeite
                                    RadialMenuAreaCopy.Visible = True
                                    RadialMenuAreaBib.Visible = True
                                    If areaCopyLevel <> -1 Then
                                        RadialMenuAreaPaste.Visible = True
                                    Else
                                        RadialMenuAreaPaste.Visible = False
                                    End If
                                ElseIf cabParameterList(cabParameterActive).cabAreaList(cabAreaSelected).directionDividersprop = 2 Then
                                    RadialMenuAreaHeight.Visible = True
                                    RadialMenuAreaWidth.Visible = False
                                    RadialMenuAreaDepth.Visible = True
                                    RadialMenuInteriorOffset.Visible = True
                                    RadialMenuPartsOffset.Visible = True
                                    RadialMenuAddVertical.Image = My.Resources.TelteDex_Icons_143
                                    RadialMenuAddVertical.Tooltip = useLanguage.nameMittelSeiteLanguage & " +1"
                                    RadialMenuRemoveV.Image = My.Resources.TelteDex_Icons_144
                                    RadialMenuRemoveV.Tooltip = useLanguage.nameMittelSeiteLanguage & " -1"
                                    RadialMenuDeleteWithMS.Image = My.Resources.TelteDex_Icons_95
                                    If useYellow = True Then
                                        RadialMenuAddVertical.Image = My.Resources.Icon_187a
                                        RadialMenuRemoveV.Image = My.Resources.Icon_188a
                                        RadialMenuDeleteWithMS.Image = My.Resources.Icon_133a
                                    ElseIf useBrown = True Then
                                        RadialMenuAddVertical.Image = My.Resources.B_Icon_187a
                                        RadialMenuRemoveV.Image = My.Resources.B_Icon_188a
                                        RadialMenuDeleteWithMS.Image = My.Resources.B_Icon_133a
                                    End If
                                    RadialMenuDeleteWithMS.Visible = True
                                    RadialMenuDeleteWithMS.Tooltip = useLanguage.SlidingDoorLoeschenLanguage & " : " & nameZwischenBoden
                                    RadialMenuAreaCopy.Visible = True
                                    RadialMenuAreaBib.Visible = True
                                    If areaCopyLevel <> -1 Then
                                        RadialMenuAreaPaste.Visible = True
                                    Else
                                        RadialMenuAreaPaste.Visible = False
                                    End If
                                Else
                                    RadialMenuAreaDepth.Visible = True
                                    RadialMenuInteriorOffset.Visible = True
                                    RadialMenuPartsOffset.Visible = True
                                    RadialMenuAddVertical.Image = My.Resources.TelteDex_Icons_143
                                    RadialMenuAddVertical.Tooltip = useLanguage.nameMittelSeiteLanguage & " +1"
                                    RadialMenuRemoveV.Image = My.Resources.TelteDex_Icons_144
                                    RadialMenuRemoveV.Tooltip = useLanguage.nameMittelSeiteLanguage & " -1"
                                    RadialMenuDeleteWithMS.Image = My.Resources.TelteDex_Icons_95
                                    If useYellow = True Then
                                        RadialMenuAddVertical.Image = My.Resources.Icon_187a
                                        RadialMenuRemoveV.Image = My.Resources.Icon_188a
                                        RadialMenuDeleteWithMS.Image = My.Resources.Icon_133a
                                    ElseIf useBrown = True Then
                                        RadialMenuAddVertical.Image = My.Resources.B_Icon_187a
                                        RadialMenuRemoveV.Image = My.Resources.B_Icon_188a
                                        RadialMenuDeleteWithMS.Image = My.Resources.B_Icon_133a
                                    End If
                                    RadialMenuDeleteWithMS.Visible = True
                                    RadialMenuDeleteWithMS.Tooltip = useLanguage.SlidingDoorLoeschenLanguage & " : " & nameZwischenBoden
                                    RadialMenuAreaCopy.Visible = True
                                    RadialMenuAreaBib.Visible = True
                                    If areaCopyLevel <> -1 Then
                                        RadialMenuAreaPaste.Visible = True
                                    Else
                                        RadialMenuAreaPaste.Visible = False
                                    End If
                                    ' In startPelraTo mode the first area (index 0) hides height,
                                    ' depth, width and the delete item.
                                    If startPelraTo = True Then
                                        If cabAreaSelected = 0 Then
                                            RadialMenuAreaHeight.Visible = False
                                            RadialMenuAreaDepth.Visible = False
                                            RadialMenuAreaWidth.Visible = False
                                            RadialMenuDeleteWithMS.Visible = False
                                        End If
                                    End If
                                End If
                            End If
                            ' Like the parts menu, the area menu is placed at the raw mouse
                            ' coordinates.
                            RadialMenuArea.Location = New System.Drawing.Point(e.Location.X,
                                                                e.Location.Y)
                            RadialMenuArea.IsOpen = True
                        ElseIf ced.partNameprop = "ArrowCabWidth" Then

                            movePlane = Plane.XZ
                            moveDirection = "X"
                            ' Cabinets turned by 90 or 270 degrees about Z have their width along
                            ' world Y, so the drag uses the YZ plane and direction Y. Example: a
                            ' cabAngleZprop of 90 gives YZ and "Y"; 0 or 180 keep XZ and "X".
                            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                movePlane = Plane.YZ
                                moveDirection = "Y"
                            End If
                            drawingDepth = 0
                            ' ScreenToPlane fills moveFrom with the point where the mouse ray
                            ' meets movePlane, so the plane must be chosen before this call.
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            ' Val turns the stored width into a Double; text it cannot read as a
                            ' number gives 0.
                            cabWidthBackup = Val(cabParameterList(cabParameterActive).cabParaWidthprop)
                        ElseIf ced.partNameprop = "ArrowCabDepth" Then
                            ' Depth is dragged in the horizontal XY plane. Rotation only swaps the
                            ' direction to X; the plane stays XY.
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                movePlane = Plane.XY
                                moveDirection = "X"
                            End If
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabDepthBackup = Val(cabParameterList(cabParameterActive).cabParaDepthprop)
                        ElseIf ced.partNameprop = "ArrowCabDepth-" Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            If cabParameterList(cabParameterActive).cabAngleZprop = 270 Or cabParameterList(cabParameterActive).cabAngleZprop = 90 Then
                                movePlane = Plane.XY
                                moveDirection = "X"
                            End If
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabDepthBackup = Val(cabParameterList(cabParameterActive).cabParaDepthprop)
                        ElseIf ced.partNameprop = "ArrowCabWidth-" Then
                            movePlane = Plane.XZ
                            moveDirection = "X"
                            If cabParameterList(cabParameterActive).cabWall = 1 Then
                                movePlane = Plane.YZ
                                moveDirection = "Y"
                            End If
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabWidthBackup = Val(cabParameterList(cabParameterActive).cabParaWidthprop)
                        ElseIf ced.partNameprop = "ArrowCabHeight" Then
                            movePlane = Plane.XZ
                            If cabParameterList(cabParameterActive).cabWall > 0 Then
                                movePlane = Plane.YZ
                            End If
                            moveDirection = "Z"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabHeightBackup = Val(cabParameterList(cabParameterActive).cabParaHeightprop)
                        ElseIf ced.partNameprop = "ArrowCabHeight-" Then
                            movePlane = Plane.XZ
                            If cabParameterList(cabParameterActive).cabWall > 0 Then
                                movePlane = Plane.YZ
                            End If
                            moveDirection = "Z"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabHeightBackup = Val(cabParameterList(cabParameterActive).cabParaHeightprop)
                        ElseIf InStr(ced.partNameprop, "ArrowAreaHeight") > 0 Then
                            movePlane = Plane.XZ
                            moveDirection = "Z"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            ' The height handle saves the area's zDiffTop; the position handle
                            ' below saves zDiffBottom.
                            zDiffBackup = cabParameterList(cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.zDiffTop
                        ElseIf InStr(ced.partNameprop, "ArrowAreaPosZ") > 0 Then
                            movePlane = Plane.XZ
                            moveDirection = "Z"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            zDiffBottomBackup = cabParameterList(cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.zDiffBottom
                        ElseIf InStr(ced.partNameprop, "ArrowAreaTopDepth") > 0 Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            yDiffTopFrontBackup = cabParameterList(cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffTopFront
                        ElseIf InStr(ced.partNameprop, "ArrowAreaPosY") > 0 Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            yDiffBackup = cabParameterList(cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffFront
                        ElseIf InStr(ced.partNameprop, "ArrowAreaDepth") > 0 Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            yDiffBackBackup = cabParameterList(cabParameterActive).cabAreaList(Int(Val(cabChangeStr))).cabAreaParameters.yDiffBack
                        ElseIf ced.partNameprop = "ArrowCabEndLeft" Then
                            If cabParameterList(cabParameterActive).cabWall = 2 Then
                                movePlane = Plane.YZ
                                moveDirection = "Y"
                            Else
                                movePlane = Plane.XZ
                                moveDirection = "X"
                            End If
                            movePlane = Plane.XY
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabEndLeftLengthBackup = Val(cabParameterList(cabParameterActive).cabEndLeftLengthprop)
                            ' In startBox mode the left end handle also saves the cabinet depth.
                            If startBox = True Then
                                cabDepthBackup = Val(cabParameterList(cabParameterActive).cabParaDepthprop)
                            End If
                        ElseIf ced.partNameprop = "ArrowCabEndRight" Then
                            If cabParameterList(cabParameterActive).cabWall = 2 Then
                                movePlane = Plane.YZ
                                moveDirection = "Y"
                            Else
                                movePlane = Plane.XZ
                                moveDirection = "X"
                            End If
                            movePlane = Plane.XY
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabEndRightLengthBackup = Val(cabParameterList(cabParameterActive).cabEndRightLengthprop)
                        ElseIf ced.partNameprop = "ArrowCabEndLeftAngleDist" Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabEndLeftAngleDistDepthBackup = Val(cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthprop)

                        ElseIf ced.partNameprop = "ArrowCabEndRightAngleDist" Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabEndRightAngleDistDepthBackup = Val(cabParameterList(cabParameterActive).cabEndRightAngleDistDepthprop)
                        ElseIf ced.partNameprop = "ArrowCabEndLeftAngleDistBack" Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabEndLeftBackAngleDistDepthBackup = Val(cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthBackprop)

                        ElseIf ced.partNameprop = "ArrowCabEndRightAngleDistBack" Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabEndRightBackAngleDistDepthBackup = Val(cabParameterList(cabParameterActive).cabEndRightAngleDistDepthBackprop)
                        ElseIf ced.partNameprop = "ArrowCabEndLeftAngleDistLeft" Then
                            movePlane = Plane.XY
                            moveDirection = "X"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabEndLeftAngleDistDepthLeftBackup = Val(cabParameterList(cabParameterActive).cabEndLeftAngleDistDepthLeftprop)
                        ElseIf ced.partNameprop = "ArrowCabEndRightAngleDistRight" Then
                            movePlane = Plane.XY
                            moveDirection = "X"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            cabEndrightAngleDistDepthrightBackup = Val(cabParameterList(cabParameterActive).cabEndRightAngleDistDepthRightprop)
                        ElseIf ced.partNameprop = "ArrowPartYmin" Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            ' The first match wins. Top, bottom and outer sides use the
                            ' cabinet-level front overlap only when their area has an idLevelprop
                            ' of 0; otherwise top and bottom fall back to the area offsets.
                            ' Because And evaluates both sides,
                            ' cabAreaList(lastEntSelectedPD.partAreaIDprop) is read whenever these
                            ' tests run, so partAreaIDprop must be a valid area index.
                            If lastEntSelectedPD.partNameprop = nameBenchtop Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabTrimPanelTopOverlapFront
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenOben And cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabOverlapTopFront
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenUnten And cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabOverlapBottomFront
                            ElseIf lastEntSelectedPD.partNameprop = nameSeiteLinks And cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabOverlapLeftSideFront
                            ElseIf lastEntSelectedPD.partNameprop = nameSeiteRechts And cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idLevelprop = 0 Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabOverlapRightSideFront
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenOben Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.offsetTopFront
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenUnten Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.offsetBottomFront
                            ElseIf lastEntSelectedPD.partNameprop = nameZwischenBoden Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapHorizontalFront
                            ElseIf lastEntSelectedPD.partNameprop = nameSeiteInnenLinks Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop - 1).cabAreaParameters.overlapVerticalFront
                            ElseIf lastEntSelectedPD.partNameprop = nameMittelSeite Or lastEntSelectedPD.partNameprop = nameSeiteInnenRechts Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapVerticalFront
                            ElseIf lastEntSelectedPD.partNameprop = nameRW Then
                                partYMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.offsetBack
                            End If
                        ElseIf ced.partNameprop = "ArrowPartYmax" Then
                            movePlane = Plane.XY
                            moveDirection = "Y"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            If lastEntSelectedPD.partNameprop = nameBenchtop Then
                                partYMaxBackup = cabParameterList(cabParameterActive).cabTrimPanelTopOverlapBack
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenOben Then
                                partYMaxBackup = cabParameterList(cabParameterActive).cabOverlapTopBack
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenUnten Then
                                partYMaxBackup = cabParameterList(cabParameterActive).cabOverlapBottomBack
                            ElseIf (lastEntSelectedPD.partNameprop = nameZwischenBoden Or lastEntSelectedPD.partNameprop = nameFachBoden) And cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).idSubAreaprop >= 10 Then
                                partYMaxBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapHorizontalFront
                            End If
                        ElseIf ced.partNameprop = "ArrowPartXmin" Then
                            movePlane = Plane.XY
                            moveDirection = "X"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            If lastEntSelectedPD.partNameprop = nameBenchtop Then
                                partXMinBackup = cabParameterList(cabParameterActive).cabTrimPanelTopOverlapLeft
                            ElseIf lastEntSelectedPD.partNameprop = nameZwischenBoden Then
                                partXMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapHorizontalLeft
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenUnten Then
                                partXMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapHorizontalBottomLeft
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenOben Then
                                partXMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapHorizontalLeft
                            End If
                        ElseIf ced.partNameprop = "ArrowPartXmax" Then
                            movePlane = Plane.XY
                            moveDirection = "X"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            If lastEntSelectedPD.partNameprop = nameBenchtop Then
                                partXMaxBackup = cabParameterList(cabParameterActive).cabTrimPanelTopOverlapRight
                            ElseIf lastEntSelectedPD.partNameprop = nameZwischenBoden Then
                                partXMaxBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapHorizontalRight
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenOben Then
                                partXMaxBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapHorizontalRight
                            ElseIf lastEntSelectedPD.partNameprop = nameBodenUnten Then
                                partXMaxBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapHorizontalBottomRight
                            End If
                        ElseIf ced.partNameprop = "ArrowPartZmin" Then
                            movePlane = Plane.XZ
                            moveDirection = "Z"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            If lastEntSelectedPD.partNameprop = nameRW Then
                                partZMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.offsetBackBottom
                            ElseIf lastEntSelectedPD.partNameprop = nameSeiteInnenLinks Then
                                partZMinBackup = -cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop - 1).cabAreaParameters.overlapVerticalBottom
                            ElseIf lastEntSelectedPD.partNameprop = nameMittelSeite Or lastEntSelectedPD.partNameprop = nameSeiteInnenRechts Then
                                partZMinBackup = -cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapVerticalBottom
                            ElseIf lastEntSelectedPD.partNameprop.Contains(nameDoorLeft) Or lastEntSelectedPD.partNameprop.Contains(nameDoorRight) Then
                                partZMinBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapFrontBottom
                            ElseIf lastEntSelectedPD.partNameprop = nameSeiteLinks Then
                                partZMinBackup = cabParameterList(cabParameterActive).cabOverlapBottomLeft
                            ElseIf lastEntSelectedPD.partNameprop = nameSeiteRechts Then
                                partZMinBackup = cabParameterList(cabParameterActive).cabOverlapBottomRight
                            End If
                        ElseIf ced.partNameprop = "ArrowPartZmax" Then
                            movePlane = Plane.XZ
                            moveDirection = "Z"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            If lastEntSelectedPD.partNameprop = nameRW Then
                                partZMaxBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.offsetBackTop
                            ElseIf lastEntSelectedPD.partNameprop = nameSeiteInnenLinks Then
                                partZMaxBackup = -cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop - 1).cabAreaParameters.overlapVerticalTop
                            ElseIf lastEntSelectedPD.partNameprop = nameMittelSeite Or lastEntSelectedPD.partNameprop = nameSeiteInnenRechts Then
                                partZMaxBackup = -cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapVerticalTop
                            ElseIf lastEntSelectedPD.partNameprop.Contains(nameDoorLeft) Or lastEntSelectedPD.partNameprop.Contains(nameDoorRight) Then
                                partZMaxBackup = cabParameterList(cabParameterActive).cabAreaList(lastEntSelectedPD.partAreaIDprop).cabAreaParameters.overlapFrontTop
                            ElseIf lastEntSelectedPD.partNameprop = nameSeiteLinks Then
                                partZMaxBackup = -cabParameterList(cabParameterActive).cabOverlapTopLeft
                            ElseIf lastEntSelectedPD.partNameprop = nameSeiteRechts Then
                                partZMaxBackup = -cabParameterList(cabParameterActive).cabOverlapTopRight
                            End If
                        ElseIf ced.partNameprop = "ArrowSLWidth" Then
                            movePlane = Plane.XZ
                            moveDirection = "X"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            slWidthBackup = cabDimensions.slSX
                        ElseIf ced.partNameprop = "ArrowSLHeight" Then
                            movePlane = Plane.XZ
                            moveDirection = "Z"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            slHeightBackup = cabDimensions.slSZ
                        ElseIf ced.partNameprop = "ArrowSRWidth" Then
                            movePlane = Plane.XZ
                            moveDirection = "X"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            srWidthBackup = cabDimensions.srSX
                        ElseIf ced.partNameprop = "ArrowSRHeight" Then
                            movePlane = Plane.XZ
                            moveDirection = "Z"
                            drawingDepth = 0
                            Model1.ScreenToPlane(e.Location, movePlane, moveFrom)
                            cabChange = 1
                            cabChangeStr = ced.partNameprop
                            srHeightBackup = cabDimensions.srSZ
                        ElseIf ced.partNameprop = nameWall Then
                            hotspotSelected = ced.partNameprop
                            hotspotAreaSelected = pickedParameters.partAreaIDprop
                            hotspotCabinetSelected = -1
                            RadialMenuRoomElementDelete.Tooltip = useLanguage.detailsLoeschen
                            RadialMenuRoomElementDepth.Tooltip = useLanguage.detailsTiefe
                            RadialMenuRoomElementDistBottom.Tooltip = useLanguage.TextboxItem45_AbstandUnten
                            RadialMenuRoomElementDistLeft.Tooltip = useLanguage.TextboxItem43_AbstandLinks
                            RadialMenuRoomElementHeight.Tooltip = useLanguage.SettingsPlinth_Height
                            RadialMenuRoomElementsWidth.Tooltip = useLanguage.TextboxItem1_Breite
                            RadialMenuRoomElementHelp.Tooltip = useLanguage.ButtonItem102_Hilfe

                            ' The room element menu opens only for a partAreaIDprop of 1000 or
                            ' more. The ranges below 2000, below 3000 and from 3000 up all open it
                            ' the same way at the click point; lower ids open nothing.
                            If pickedParameters.partAreaIDprop >= 1000 Then
                                If pickedParameters.partAreaIDprop < 2000 Then
                                    RadialMenuRoomElements.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                         Me.Model1.Top + e.Location.Y)
                                    RadialMenuRoomElements.IsOpen = True
                                ElseIf pickedParameters.partAreaIDprop < 3000 Then
                                    RadialMenuRoomElements.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                      Me.Model1.Top + e.Location.Y)
                                    RadialMenuRoomElements.IsOpen = True
                                Else
                                    RadialMenuRoomElements.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                      Me.Model1.Top + e.Location.Y)
                                    RadialMenuRoomElements.IsOpen = True
                                End If
                            End If

                        ElseIf ced.partNameprop = "Pick" And Not cabVerticesSelected Then
                            moveFromPick = New Point3D(ced.partLengthprop, ced.partWidthprop, ced.partThickprop)
                            cabVerticesSelected = True
                            cabVerticesSelectedID = ced.partIDprop
                        ElseIf ced.partNameprop = "Pick" And cabVerticesSelected = True Then
                            ' Unlike the Ctrl measurement, these values are not rounded and
                            ' nothing goes to the clipboard. Example: first (100,0,0) and second
                            ' (100,300,400) show dx=0, dy=300, dz=400 and l=500.
                            Using ownerForm As New Form With {.TopMost = True}
                                MessageBox.Show(ownerForm, "dx=" & (ced.partLengthprop - moveFromPick.X) & "/ dy=" & (ced.partWidthprop - moveFromPick.Y) & "/ dz=" & (ced.partThickprop - moveFromPick.Z) & vbCrLf & "l=" & Math.Sqrt((ced.partLengthprop - moveFromPick.X) * (ced.partLengthprop - moveFromPick.X) + (ced.partWidthprop - moveFromPick.Y) * (ced.partWidthprop - moveFromPick.Y) + (ced.partThickprop - moveFromPick.Z) * (ced.partThickprop - moveFromPick.Z)))
                            End Using

                            ' All measuring state is cleared so the next Pick click starts over.
                            ' Then redrawActiveOnly is set to 1 before drawCabinetLocal(0) is
                            ' called.
                            CTRLDown = False
                            moveFromPick = Nothing
                            cabVerticesSelected = False
                            cabVerticesSelectedID = 0
                            entityIndexLast = 0
                            setCubesVisibility()
                            redrawActiveOnly = 1
                            drawCabinetLocal(0)
                        ElseIf ShiftDown = True Then
                            If cabArrowsTemp.Count > 0 Then
                                removeEntities(cabArrowsTemp.First, cabArrowsTemp.Last)
                                cabArrowsTemp.Clear()
                            End If
                            ' The panel is looked up by partID in the active cabinet's part list.
                            ' Only the first match is used, and at least one is required, because
                            ' index 0 of an empty list throws.
                            Dim cabPartList = cabParameterList(cabParameterActive).cabPartList.Where(Function(x) x.idPartprop = ced.partIDprop).ToList()
                            ' The panel's orientation decides which faces get arrows: XY/YX get X
                            ' and Y arrows, XZ/ZX get X and Z, and ZY/YZ get Y and Z. Arrows sit
                            ' at the centre of the other two axes and point outward; the handle
                            ' name each one carries is what a later click dispatches on.
                            If cabPartList(0).partOrientation = "XY" Or cabPartList(0).partOrientation = "YX" Then
                                ' drawArrowTC appends to Model1.Entities, so the current Count is
                                ' the index the first new arrow will get.
                                entArrowPartFirst = Model1.Entities.Count
                                If cabParameterList(cabPartList(0).partCabinetActive).cabAngleZprop = 0 Then

                                    ' Example: a BoxMin.X of 0 and a BoxMax.X of 600 put
                                    ' ArrowPartXmin at X = 30 pointing -X and ArrowPartXmax at X =
                                    ' 570 pointing +X. After each call, Count - 1 is the new
                                    ' arrow's index and is recorded in cabArrowsTemp.
                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(-1, 0, 0), "ArrowPartXmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMax.X - 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(1, 0, 0), "ArrowPartXmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMin.Y + 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, -1, 0), "ArrowPartYmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMax.Y - 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 1, 0), "ArrowPartYmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                ElseIf cabParameterList(cabPartList(0).partCabinetActive).cabAngleZprop = 270 Then
                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(-1, 0, 0), "ArrowPartYmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMax.X - 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(1, 0, 0), "ArrowPartYmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMin.Y + 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, -1, 0), "ArrowPartXmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMax.Y - 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 1, 0), "ArrowPartXmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                ElseIf cabParameterList(cabPartList(0).partCabinetActive).cabAngleZprop = 90 Then

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(-1, 0, 0), "ArrowPartYmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMax.X - 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(1, 0, 0), "ArrowPartYmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMin.Y + 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, -1, 0), "ArrowPartXmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMax.Y - 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 1, 0), "ArrowPartXmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                End If
                                ' entArrowPartCount is the offset of the last new entity from
                                ' entArrowPartFirst: with a first index of 100 and four arrows it
                                ' becomes 3. For an angle other than 0, 90 or 270 no arrows are
                                ' drawn and it becomes -1.
                                entArrowPartCount = Model1.Entities.Count - 1 - entArrowPartFirst
                            End If
                            ' Upright XZ panels get X and Z arrows. The Z pair always keeps its
                            ' Min/Max names; with rotation the X pair points along ±Y and swaps
                            ' names at 90 degrees.
                            If cabPartList(0).partOrientation = "XZ" Or cabPartList(0).partOrientation = "ZX" Then
                                entArrowPartFirst = Model1.Entities.Count
                                If cabParameterList(cabPartList(0).partCabinetActive).cabAngleZprop = 0 Then

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(-1, 0, 0), "ArrowPartXmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMax.X - 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(1, 0, 0), "ArrowPartXmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, -1), "ArrowPartZmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMax.Z - 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, 1), "ArrowPartZmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                ElseIf cabParameterList(cabPartList(0).partCabinetActive).cabAngleZprop = 270 Then
                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) - 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, -1, 0), "ArrowPartXmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMax.Y) + 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 1, 0), "ArrowPartXmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, -1), "ArrowPartZmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMax.Z - 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, 1), "ArrowPartZmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                ElseIf cabParameterList(cabPartList(0).partCabinetActive).cabAngleZprop = 90 Then

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) - 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, -1, 0), "ArrowPartXmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMax.Y) + 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 1, 0), "ArrowPartXmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, -1), "ArrowPartZmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMax.Z - 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, 1), "ArrowPartZmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                End If
                                entArrowPartCount = Model1.Entities.Count - 1 - entArrowPartFirst
                            End If
                            ' ZY/YZ side panels get Y and Z arrows. For rotated cabinets the Y
                            ' pair moves to 30 units outside the X faces and points along ±X, with
                            ' names swapped between 270 and 90.
                            If cabPartList(0).partOrientation = "ZY" Or cabPartList(0).partOrientation = "YZ" Then
                                entArrowPartFirst = Model1.Entities.Count
                                If cabParameterList(cabPartList(0).partCabinetActive).cabAngleZprop = 0 Then
                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMin.Y + 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, -1, 0), "ArrowPartYmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMax.Y - 30, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 1, 0), "ArrowPartYmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMin.Y + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, -1), "ArrowPartZmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, pickedEntity.BoxMin.Y + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMax.Z - 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, 1), "ArrowPartZmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                ElseIf cabParameterList(cabPartList(0).partCabinetActive).cabAngleZprop = 270 Then

                                    drawArrowTC(New Point3D(pickedEntity.BoxMax.X + 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(1, 0, 0), "ArrowPartYmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X - 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(-1, 0, 0), "ArrowPartYmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, -1), "ArrowPartZmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMax.Z - 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, 1), "ArrowPartZmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                ElseIf cabParameterList(cabPartList(0).partCabinetActive).cabAngleZprop = 90 Then

                                    drawArrowTC(New Point3D(pickedEntity.BoxMax.X + 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(1, 0, 0), "ArrowPartYmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X - 30, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + (pickedEntity.BoxMax.Z - pickedEntity.BoxMin.Z) / 2), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(-1, 0, 0), "ArrowPartYmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMin.Z + 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, -1), "ArrowPartZmin", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)

                                    drawArrowTC(New Point3D(pickedEntity.BoxMin.X + (pickedEntity.BoxMax.X - pickedEntity.BoxMin.X) / 2, (pickedEntity.BoxMin.Y) + (pickedEntity.BoxMax.Y - pickedEntity.BoxMin.Y) / 2, pickedEntity.BoxMax.Z - 30), arrowTCL1, arrowTCL2, arrowTCRad1, arrowTCRad2, New Vector3D(0, 0, 1), "ArrowPartZmax", 0)
                                    cabArrowsTemp.Add(Model1.Entities.Count - 1)
                                End If

                                entArrowPartCount = Model1.Entities.Count - 1 - entArrowPartFirst
                            End If
                            ' entSelectedPD keeps the part the arrows belong to. ShiftDown is
                            ' cleared so the next click is not treated as another Shift-click.
                            entSelectedPD = ced
                            ShiftDown = False

                        ElseIf CTRLDown = True And MetroTabItem6.Checked = True And isProVersion = True Then
                            Dim partCABNr = Split(pickedParameters.partIDPartlistStr, "_")
                            Dim cabNr As Integer = Val(partCABNr.First) - 1
                            Dim NrMS As Integer = Val(partCABNr.Last) - 1
                            If startPelraTo = True Then
                                ComboBoxEx6.Text = ""
                            End If
                            ' The row is used only when its index lies inside cabPartList;
                            ' otherwise the text boxes keep their contents.
                            If NrMS >= 0 And NrMS < cabParameterList(pickedParameters.partCabParameterActive).cabPartList.Count Then
                                ' Field 4 of the row passes through valFromString and has its
                                ' commas turned into dots; field 5 is copied unchanged.
                                TextBoxX1.Text = Strings.Replace(valFromString(cabParameterList(pickedParameters.partCabParameterActive).cabPartList(NrMS).partListArray(4)), ",", ".")
                                TextBoxX11.Text = cabParameterList(pickedParameters.partCabParameterActive).cabPartList(NrMS).partListArray(5)
                            End If
                        ElseIf startBox = True Then
                            If System.IO.File.Exists(Application.StartupPath & "\box\" & pickedParameters.partNameprop) Then
                                RadialMenuRoomElements.Location = New System.Drawing.Point(Me.Model1.Left + e.Location.X,
                                                                  Me.Model1.Top + e.Location.Y)
                                RadialMenuRoomElements.IsOpen = True
                                ' entityIndex is overwritten here with the part's area id rather
                                ' than an entity index, which is why the entity hit on press is
                                ' kept separately in entityIndexMouseDown.
                                entityIndex = pickedParameters.partAreaIDprop
                            End If

                        End If

                    End If
                End If
                drawingDepth = 100 ' Cabinets anzeigen
            End If
        End If
    End Sub
End Class
