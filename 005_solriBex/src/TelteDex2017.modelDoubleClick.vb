' Handles a double-click in the 3D model: it clears the previous fixed selection, finds the part
' under the mouse and acts on its kind. For a hole, it asks for an offset and stores it either in
' a door front's hinge offsets or as an entry in cabPartsBackupList keyed by an ID string, then
' redraws the cabinet. An arrow named ArrowCabWidth, ArrowCabEndLeft or ArrowCabEndRight stretches
' the active cabinet to the room bounds. Any other part is highlighted in red, becomes the active
' cabinet's selection and may be shown in partDisplay. The highlight is undone at the start of the
' next double-click, using entSelectedFix and entSelectedFixColorOri saved here.
Imports System.Math
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.CommandStyle
Imports devDept.Eyeshot.Entities

Imports UtilityFunctions

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private Sub model1_DoubleClick(sender As Object, e As EventArgs) Handles Model1.DoubleClick
        ' A value of 2 makes this double-click do nothing. Both paths reset lastMouseButtonPressed
        ' to 0, so only this one double-click is skipped.
        If lastMouseButtonPressed = 2 Then
            lastMouseButtonPressed = 0
            Return
        Else
            lastMouseButtonPressed = 0
        End If

        ' entSelectedFix is checked against the entity count because the entity list may have
        ' shrunk since the selection was made. The original colour is restored and the arrow
        ' entities in the range from entArrowPartFirst for entArrowPartCount items are removed.
        If entSelectedFix > -1 And Model1.Entities.Count > entSelectedFix Then
            Model1.Entities(CInt(entSelectedFix)).Color = entSelectedFixColorOri
            removeEntities(entArrowPartFirst, entArrowPartFirst + entArrowPartCount - 1)
            Model1.Entities.Regen()
            Model1.Invalidate()
            entSelectedFix = -1
        End If
        ' A negative entityIndex means no entity is under the mouse. The old selection has already
        ' been cleared at this point, so leaving here just deselects.
        entSelectedFix = entityIndex
        If entSelectedFix < 0 Then
            Exit Sub
        End If
        Dim ent As Entity
        ' The Try leaves quietly if the stored index no longer addresses an entity.
        Try
            ent = Model1.Entities(CInt(entSelectedFix))
        Catch ex As Exception
            Exit Sub
        End Try
        Dim clickedPart As partDetails = findPartDetailsUnderMouse()
        If clickedPart IsNot Nothing Then
            If clickedPart.partNameprop = "hole" Then
                ' The hole editing runs only when this version check passes. Otherwise the handler
                ' ends without any change.
                If checkVersionOK(202511) Then
                    Dim promptText As String = useLanguage.MoveConnectorLanguage
                    ' In startPelraTo mode a fixed prompt replaces the language text. For IDs
                    ' ending in "TB" the axis letter in the prompt is switched from y to z.
                    If startPelraTo Then promptText = "y-Versatz (-1 = löschen, Leer = Standard)"
                    If clickedPart.partIDStr.EndsWith("TB") Then
                        promptText = Replace(promptText, "y", "z")
                    End If
                    ' InputBox returns an empty string on Cancel as well as on empty input, so
                    ' cancelling also takes the reset or remove paths below.
                    Dim offsetInput As String = InputBox(promptText, "", "0")
                    Dim idFields() As String = Split(clickedPart.partIDStr, infoTrenner)
                    Dim offsetKey As String
                    offsetKey = ""
                    If clickedPart.partIDStr.EndsWith("TB") Then
                        ' The first ID field holds a 1-based cabinet number and part number
                        ' separated by "_", which is why both are reduced by 1 when hingeAreaID is
                        ' looked up.
                        Dim cabAndPartNumbers() As String = Split(idFields.First, "_")
                        ' The ID ends with three "/"-separated numbers. Val turns a missing or
                        ' non-numeric value into 0, so a hole number of 0 gives hingeSlot = -1, and no
                        ' single slot is written.
                        Dim hingeFields() As String = Split(Split(idFields.Last, "_").Last, "/")
                        Dim hingeNumber As Integer = CInt(Val(hingeFields(0)))
                        Dim hingeSlot As Integer = CInt(Val(hingeFields(0)) - 1)
                        Dim noOfHinge As Integer = CInt(Val(hingeFields(1)))
                        Dim hingeAreaID As Integer = (cabParameterList(CInt(Val(cabAndPartNumbers(0)) - 1)).cabPartList(CInt(Val(cabAndPartNumbers(1)) - 1))).idParentAreaprop
                        Dim frontIndex As Integer = CInt(Val(hingeFields(2)))
                        ' Empty input zeroes all ten entries of doorHingeDistMoveZ. The front is
                        ' taken from the cabinet in partCabParameterActive, while the area comes
                        ' from the cabinet number in the ID.
                        If offsetInput = "" Then
                            For i = 0 To 9
                                cabParameterList(clickedPart.partCabParameterActive).cabAreaList(hingeAreaID).cabAreaParameters.fronts(frontIndex).doorHingeDistMoveZ(i) = 0
                            Next
                        ElseIf hingeSlot = noOfHinge + 1 Then
                            cabParameterList(clickedPart.partCabParameterActive).cabAreaList(hingeAreaID).cabAreaParameters.fronts(frontIndex).doorHingeDistMoveZ(9) = valFromString(offsetInput)
                        ElseIf hingeSlot >= 0 Then
                            cabParameterList(clickedPart.partCabParameterActive).cabAreaList(hingeAreaID).cabAreaParameters.fronts(frontIndex).doorHingeDistMoveZ(hingeSlot) = valFromString(offsetInput)
                        End If
                    ElseIf clickedPart.partIDStr.EndsWith("RoH") And checkVersionOK(202619) Then
                        ' For "RoH" IDs the whole ID is the key. keyPath only decides whether
                        ' empty input may remove entries.
                        offsetKey = clickedPart.partIDStr
                        Dim keyPath() As String = Split(offsetKey, "\")
                        Dim existingEntries As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(b) b.partIDStr = offsetKey).ToList
                        If offsetInput = "" Then
                            If keyPath.Length > 2 Then
                                ' Empty input removes the key and every entry whose ID starts with
                                ' it, but only when the key has more than two "\" segments.
                                ' Entries with a Nothing ID are skipped explicitly.
                                cabPartsBackupList.RemoveAll(Function(b) b.partIDStr IsNot Nothing AndAlso b.partIDStr.StartsWith(offsetKey))
                            End If
                        ElseIf existingEntries.Count > 0 Then
                            ' An existing entry is updated in place: only the first match is
                            ' changed, and it is re-tagged with the current active cabinet.
                            existingEntries(0).offsetPosY = valFromString(offsetInput)
                            existingEntries(0).cabParameterActiveID = cabParameterActive
                        Else
                            cabPartsBackup(New cabPartsParameter(offsetKey, "", "", "", "", "", "", ""))
                            ' The offset is written to the last list element, so this step relies
                            ' on cabPartsBackup having appended the new entry to the end of
                            ' cabPartsBackupList.
                            cabPartsBackupList(cabPartsBackupList.Count - 1).offsetPosY = valFromString(offsetInput)
                            cabPartsBackupList(cabPartsBackupList.Count - 1).cabParameterActiveID = cabParameterActive
                        End If
                    Else
                        If idFields.Length > 1 Then
                            Dim connFields() As String = Split(idFields(1), "_")

                            If cabCNCFreePatternList.Where(Function(b) b.freePatternName = "idStrStr(1)").ToList.Count > 0 Then
                                If offsetInput = "" Then
                                End If
                            Else
                                ' At least three "_" fields are needed. The last field is read as
                                ' an index into cabConnectionAreas of the active cabinet, and that
                                ' area supplies the two connected part IDs.
                                If connFields.Length > 2 Then
                                    Dim connPartID1 As Integer = (cabParameterList(cabParameterActive).cabConnectionAreas(valFromString(connFields(connFields.Length - 1))).connectionAreaPartID1)
                                    Dim connPartID2 As Integer = (cabParameterList(cabParameterActive).cabConnectionAreas(valFromString(connFields(connFields.Length - 1))).connectionAreaPartID2)
                                    ' With more than four fields, the key is rebuilt from all
                                    ' fields except the last three. For example,
                                    ' {"a","b","c","d","e","7"} gives keyFieldCount = 2, so offsetKey = "a_b_c",
                                    ' then the separator, then "d". A leading empty field means
                                    ' the ID started with "_", and only fields 1 to 3 are kept.
                                    If connFields.Length > 4 Then
                                        If connFields(0) = "" Then
                                            offsetKey = "_" & connFields(1) & "_" & connFields(2) & "_" & connFields(3) & infoTrenner & connFields(4)
                                        Else
                                            offsetKey = connFields(0)
                                            Dim keyFieldCount As Integer = connFields.Length - 4
                                            For i = 1 To keyFieldCount
                                                offsetKey &= "_" & connFields(i)
                                            Next
                                            offsetKey &= infoTrenner & connFields(keyFieldCount + 1)
                                        End If
                                        ' Both connected parts' idPartStr values and parent area
                                        ' IDs are appended. The key then names one connection
                                        ' between two specific parts and is not shared by other
                                        ' connections with the same leading fields.
                                        offsetKey &= infoTrenner & cabParameterList(cabParameterActive).cabPartList(connPartID1).idPartStr & infoTrenner & cabParameterList(cabParameterActive).cabPartList(connPartID2).idPartStr
                                        offsetKey &= infoTrenner & cabParameterList(cabParameterActive).cabPartList(connPartID1).idParentAreaprop & infoTrenner & cabParameterList(cabParameterActive).cabPartList(connPartID2).idParentAreaprop
                                    Else
                                        ' With three or four fields, only the first two go into
                                        ' the key. For example, {"a","b","5"} gives "a", the
                                        ' separator, then "b", followed by the same part and area
                                        ' suffix.
                                        offsetKey = connFields(0) & infoTrenner & connFields(1)
                                        offsetKey &= infoTrenner & cabParameterList(cabParameterActive).cabPartList(connPartID1).idPartStr & infoTrenner & cabParameterList(cabParameterActive).cabPartList(connPartID2).idPartStr
                                        offsetKey &= infoTrenner & cabParameterList(cabParameterActive).cabPartList(connPartID1).idParentAreaprop & infoTrenner & cabParameterList(cabParameterActive).cabPartList(connPartID2).idParentAreaprop

                                    End If
                                End If
                            End If
                        End If

                        ' offsetKey stays empty when no key could be built, and in that case nothing is
                        ' stored or removed.
                        If offsetKey.Length > 2 Then
                            ' IDs that are Nothing are set to "" first, because the RemoveAll
                            ' below calls StartsWith on every entry's ID without a null check.
                            Dim entriesWithoutID As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(b) b.partIDStr Is Nothing).ToList
                            If entriesWithoutID.Count > 0 Then
                                For i = 0 To entriesWithoutID.Count - 1
                                    entriesWithoutID(i).partIDStr = ""
                                Next
                            End If
                            Dim existingEntries As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(b) b.partIDStr = offsetKey).ToList
                            If offsetInput = "" Then
                                ' Unlike the "RoH" path, empty input here removes the key and all
                                ' keys that begin with it, with no check on path depth.
                                cabPartsBackupList.RemoveAll(Function(b) b.partIDStr.StartsWith(offsetKey))
                            ElseIf existingEntries.Count > 0 Then
                                existingEntries(0).offsetPosY = valFromString(offsetInput)
                                existingEntries(0).cabParameterActiveID = cabParameterActive
                            Else
                                ' A missing key is added the same way as in the "RoH" path, and
                                ' the offset and cabinet are then set on the last list element.
                                cabPartsBackup(New cabPartsParameter(offsetKey, "", "", "", "", "", "", ""))
                                cabPartsBackupList(cabPartsBackupList.Count - 1).offsetPosY = valFromString(offsetInput)
                                cabPartsBackupList(cabPartsBackupList.Count - 1).cabParameterActiveID = cabParameterActive
                            End If
                        End If

                    End If
                    ' The cabinet is redrawn so the changed offsets show, and the handler ends
                    ' without highlighting the hole.
                    drawCabinetLocal(0)
                    Exit Sub
                End If
            ElseIf Mid(clickedPart.partNameprop, 1, 5) = "Arrow" Then
                If clickedPart.partNameprop = "ArrowCabWidth" Then
                    ' The width is changed only for a cabinet with Z angle 0, so that it reaches
                    ' roomWidth. For example, a room 3000 wide and cabPosX 2400 give a width of
                    ' 600. Both this branch and the two end branches set redrawActiveOnly to 3
                    ' before redrawing.
                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        cabParameterList_cabParaWidthprop(cabParameterActive, roomWidth - cabParameterList(cabParameterActive).cabPosXprop)
                    End If
                    redrawActiveOnly = 3
                    drawCabinetLocal(0)
                    Exit Sub
                ElseIf clickedPart.partNameprop = "ArrowCabEndLeft" Then
                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        ' The left end gets its length from roomDepth1 minus cabPosY, for example
                        ' 650 minus 50 gives 600. The right end does the same with roomDepth2.
                        cabParameterList_cabEndLeftprop(5)
                        cabParameterList_cabEndLeftLengthprop(roomDepth1 - cabParameterList(cabParameterActive).cabPosYprop)
                    End If
                    redrawActiveOnly = 3
                    drawCabinetLocal(0)
                    Exit Sub
                ElseIf clickedPart.partNameprop = "ArrowCabEndRight" Then
                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        cabParameterList_cabEndRightprop(5)
                        cabParameterList_cabEndRightLengthprop(roomDepth2 - cabParameterList(cabParameterActive).cabPosYprop)
                    End If
                    redrawActiveOnly = 3
                    drawCabinetLocal(0)
                    Exit Sub
                End If
            Else
                ' The colour before highlighting is kept in entSelectedFixColorOri so the restore
                ' step at the top of the next double-click can put it back.
                entSelectedFixColorOri = entityIndexLastColor
                ent.Color = Color.FromArgb(255, 0, 0)
                entSelectedPD = clickedPart
                ' The clicked part's cabinet becomes the active one, and every cabParameterList
                ' lookup below uses it.
                cabParameterActive = clickedPart.partCabParameterActive


                ' Vertex markers are removed as one range of entity indices from the first to the
                ' last stored index. The "from" markers stay while cabVerticesSelected is True.
                If cabVerticesSelectedTo.Count > 0 Then
                    removeEntities(cabVerticesSelectedTo.First, cabVerticesSelectedTo.Last)
                    cabVerticesSelectedTo.Clear()
                End If
                If cabVerticesSelectedFrom.Count > 0 And cabVerticesSelected = False Then
                    removeEntities(cabVerticesSelectedFrom.First, cabVerticesSelectedFrom.Last)
                    cabVerticesSelectedFrom.Clear()
                End If
                ' In startPelraTo customer mode the editing controls and both tabs of partDisplay
                ' are hidden before the window can be shown.
                If startPelraTo AndAlso startPelraToCustomer Then
                    partDisplay.SuperTabItem1.Visible = False
                    partDisplay.ComboBoxEx3.Visible = False
                    partDisplay.ComboBoxEx4.Visible = False
                    partDisplay.LabelX18.Visible = False
                    partDisplay.ComboBoxEx5.Visible = False
                    partDisplay.ComboBoxEx6.Visible = False
                    partDisplay.LabelX19.Visible = False
                    partDisplay.ButtonX1.Visible = False
                    partDisplay.ButtonX2.Visible = False
                    partDisplay.ButtonX9.Visible = False
                    partDisplay.ButtonX6.Visible = False
                    partDisplay.ButtonX7.Visible = False
                    partDisplay.ButtonX8.Visible = False
                    partDisplay.ButtonX11.Visible = False
                    partDisplay.TextBoxX22.Visible = False
                    partDisplay.SuperTabItem2.Visible = False
                End If
                If clickedPart.partIDprop > -1 Then
                    partDisplay.SuperTabItem1.Visible = False
                    entityIndexInPartlist = clickedPart.partIDprop
                    ' Only part-list entries whose idPartCAD matches the clicked part ID and whose
                    ' partType is below 998 are passed to partDisplay.
                    Dim clickedParts As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.idPartCAD = entityIndexInPartlist And a.partType < 998).ToList
                    If clickedParts.Count > 0 Then
                        partDisplay.useRotateToX = True
                        ' TopMost is set before Show and drawPart and cleared afterwards, so the
                        ' window opens in front without staying above other windows.
                        partDisplay.TopMost = True
                        partDisplay.SuperTabControl1.SelectedTab = partDisplay.SuperTabItem2
                        partDisplay.Show()
                        partDisplay.TopMost = True

                        partDisplay.drawPart(clickedParts, 0)
                        partDisplay.TopMost = False

                    End If
                End If

                ' Regen and Invalidate make the red highlight and the removed markers visible.
                Model1.Entities.Regen()
                Model1.Invalidate()
            End If
        End If
    End Sub

End Class
