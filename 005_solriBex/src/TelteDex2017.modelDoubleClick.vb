Imports System.Math
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.CommandStyle
Imports devDept.Eyeshot.Entities

Imports UtilityFunctions

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private Sub model1_DoubleClick(sender As Object, e As EventArgs) Handles Model1.DoubleClick
        ' A double-click with the right button is ignored. The flag is reset either way, so only a
        ' new press can set it again.
        If lastMouseButtonPressed = 2 Then
            lastMouseButtonPressed = 0
            Return
        Else
            lastMouseButtonPressed = 0
        End If

        ' The previous highlight gets its color back, and its arrow entities are removed before a
        ' new entity is taken.
        If entSelectedFix > -1 And Model1.Entities.Count > entSelectedFix Then
            Model1.Entities(CInt(entSelectedFix)).Color = entSelectedFixColorOri
            removeEntities(entArrowPartFirst, entArrowPartFirst + entArrowPartCount - 1)
            Model1.Entities.Regen()
            Model1.Invalidate()
            entSelectedFix = -1
        End If
        entSelectedFix = entityIndex
        If entSelectedFix < 0 Then
            Exit Sub
        End If
        Dim ent As Entity
        ' The index may no longer match the entity list, so a failed lookup simply ends the
        ' handler.
        Try
            ent = Model1.Entities(CInt(entSelectedFix))
        Catch ex As Exception
            Exit Sub
        End Try
        Dim cdu As partDetails = findPartDetailsUnderMouse()
        If cdu IsNot Nothing Then
            If cdu.partNameprop = "hole" Then
                If checkVersionOK(202511) Then
                    Dim cdm As String = useLanguage.MoveConnectorLanguage
                    If startPelraTo Then cdm = "y-Versatz (-1 = löschen, Leer = Standard)"
                    ' Parts ending in "TB" are moved along z, so the axis letter in the prompt is
                    ' swapped.
                    If cdu.partIDStr.EndsWith("TB") Then
                        cdm = Replace(cdm, "y", "z")
                    End If
                    ' InputBox returns an empty string on Cancel as well, so cancelling is handled
                    ' like an empty entry and resets the offset to the standard value.
                    Dim cdm2 As String = InputBox(cdm, "", "0")
                    Dim cdm1() As String = Split(cdu.partIDStr, infoTrenner)
                    Dim cdn As String
                    cdn = ""
                    If cdu.partIDStr.EndsWith("TB") Then
                        Dim cdm0 As String = cdm1.Last
                        ' The first field holds 1-based cabinet and part numbers, so 1 is
                        ' subtracted to get list indexes.
                        Dim cdm5() As String = Split(cdm1.First, "_")
                        ' The ID ends with three "/"-separated numbers. Val turns a missing or
                        ' non-numeric value into 0, so a hole number of 0 gives cdm9 = -1, and no
                        ' single slot is written.
                        Dim cdm3() As String = Split(Split(cdm1.Last, "_").Last, "/")
                        Dim cdm4 As Integer = CInt(Val(cdm3(0)))
                        Dim cdm9 As Integer = CInt(Val(cdm3(0)) - 1)
                        Dim cdm7 As Integer = CInt(Val(cdm3(1)))
                        Dim cdm6 As Integer = (cabParameterList(CInt(Val(cdm5(0)) - 1)).cabPartList(CInt(Val(cdm5(1)) - 1))).idParentAreaprop
                        Dim cdm8 As Integer = CInt(Val(cdm3(2)))
                        If cdm2 = "" Then
                            ' An empty entry clears all ten slots, 0 to 9, of doorHingeDistMoveZ.
                            For i = 0 To 9
                                cabParameterList(cdu.partCabParameterActive).cabAreaList(cdm6).cabAreaParameters.fronts(cdm8).doorHingeDistMoveZ(i) = 0
                            Next
                        ElseIf cdm9 = cdm7 + 1 Then
                            cabParameterList(cdu.partCabParameterActive).cabAreaList(cdm6).cabAreaParameters.fronts(cdm8).doorHingeDistMoveZ(9) = valFromString(cdm2)
                        ElseIf cdm9 >= 0 Then
                            cabParameterList(cdu.partCabParameterActive).cabAreaList(cdm6).cabAreaParameters.fronts(cdm8).doorHingeDistMoveZ(cdm9) = valFromString(cdm2)
                        End If
                    ElseIf cdu.partIDStr.EndsWith("RoH") And checkVersionOK(202619) Then
                        cdn = cdu.partIDStr
                        Dim cdp() As String = Split(cdn, "\")
                        Dim cdq As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(b) b.partIDStr = cdn).ToList
                        If cdm2 = "" Then
                            If cdp.Length > 2 Then
                                cabPartsBackupList.RemoveAll(Function(b) b.partIDStr IsNot Nothing AndAlso b.partIDStr.StartsWith(cdn))
                            End If
                        ElseIf cdq.Count > 0 Then
                            cdq(0).offsetPosY = valFromString(cdm2)
                            cdq(0).cabParameterActiveID = cabParameterActive
                        Else
                            ' The next two lines set values on the last list entry, so this call
                            ' must append the new entry at the end of cabPartsBackupList.
                            cabPartsBackup(New cabPartsParameter(cdn, "", "", "", "", "", "", ""))
                            cabPartsBackupList(cabPartsBackupList.Count - 1).offsetPosY = valFromString(cdm2)
                            cabPartsBackupList(cabPartsBackupList.Count - 1).cabParameterActiveID = cabParameterActive
                        End If
                    Else
                        If cdm1.Length > 1 Then
                            Dim cdm4() As String = Split(cdm1(1), "_")

                            If cabCNCFreePatternList.Where(Function(b) b.freePatternName = "idStrStr(1)").ToList.Count > 0 Then
                                If cdm2 = "" Then
                                End If
                            Else
                                If cdm4.Length > 2 Then
                                    ' The last "_" field is the index of the connection area. That
                                    ' area's two part IDs become part of the stored key, so the
                                    ' offset stays tied to this pair of parts.
                                    Dim cdm6 As Integer = (cabParameterList(cabParameterActive).cabConnectionAreas(valFromString(cdm4(cdm4.Length - 1))).connectionAreaPartID1)
                                    Dim cdm7 As Integer = (cabParameterList(cabParameterActive).cabConnectionAreas(valFromString(cdm4(cdm4.Length - 1))).connectionAreaPartID2)
                                    ' With more than four fields, the key is rebuilt from all
                                    ' fields except the last three. For example,
                                    ' {"a","b","c","d","e","7"} gives cdm8 = 2, so cdn = "a_b_c",
                                    ' then the separator, then "d". A leading empty field means
                                    ' the ID started with "_", and only fields 1 to 3 are kept.
                                    If cdm4.Length > 4 Then
                                        If cdm4(0) = "" Then
                                            cdn = "_" & cdm4(1) & "_" & cdm4(2) & "_" & cdm4(3) & infoTrenner & cdm4(4)
                                        Else
                                            cdn = cdm4(0)
                                            Dim cdm8 As Integer = cdm4.Length - 4
                                            For i = 1 To cdm8
                                                cdn &= "_" & cdm4(i)
                                            Next
                                            cdn &= infoTrenner & cdm4(cdm8 + 1)
                                        End If
                                        cdn &= infoTrenner & cabParameterList(cabParameterActive).cabPartList(cdm6).idPartStr & infoTrenner & cabParameterList(cabParameterActive).cabPartList(cdm7).idPartStr
                                        cdn &= infoTrenner & cabParameterList(cabParameterActive).cabPartList(cdm6).idParentAreaprop & infoTrenner & cabParameterList(cabParameterActive).cabPartList(cdm7).idParentAreaprop
                                    Else
                                        cdn = cdm4(0) & infoTrenner & cdm4(1)
                                        cdn &= infoTrenner & cabParameterList(cabParameterActive).cabPartList(cdm6).idPartStr & infoTrenner & cabParameterList(cabParameterActive).cabPartList(cdm7).idPartStr
                                        cdn &= infoTrenner & cabParameterList(cabParameterActive).cabPartList(cdm6).idParentAreaprop & infoTrenner & cabParameterList(cabParameterActive).cabPartList(cdm7).idParentAreaprop

                                    End If
                                End If
                            End If
                        End If

                        ' cdn stays empty when no key could be built, and in that case nothing is
                        ' stored or removed.
                        If cdn.Length > 2 Then
                            ' Entries with a Nothing ID get an empty string so that the StartsWith
                            ' calls below do not throw on them.
                            Dim cds As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(b) b.partIDStr Is Nothing).ToList
                            If cds.Count > 0 Then
                                For i = 0 To cds.Count - 1
                                    cds(i).partIDStr = ""
                                Next
                            End If
                            Dim cdr As List(Of cabPartsParameter) = cabPartsBackupList.Where(Function(b) b.partIDStr = cdn).ToList
                            If cdm2 = "" Then
                                cabPartsBackupList.RemoveAll(Function(b) b.partIDStr.StartsWith(cdn))
                            ElseIf cdr.Count > 0 Then
                                cdr(0).offsetPosY = valFromString(cdm2)
                                cdr(0).cabParameterActiveID = cabParameterActive
                            Else
                                cabPartsBackup(New cabPartsParameter(cdn, "", "", "", "", "", "", ""))
                                cabPartsBackupList(cabPartsBackupList.Count - 1).offsetPosY = valFromString(cdm2)
                                cabPartsBackupList(cabPartsBackupList.Count - 1).cabParameterActiveID = cabParameterActive
                            End If
                        End If

                    End If
                    ' Holes are redrawn with the new offset and are never highlighted or opened in
                    ' the part window.
                    drawCabinetLocal(0)
                    Exit Sub
                End If
            ElseIf Mid(cdu.partNameprop, 1, 5) = "Arrow" Then
                If cdu.partNameprop = "ArrowCabWidth" Then
                    ' Only unrotated cabinets are stretched. For example, roomWidth 3000 and
                    ' cabPosX 600 give a width of 2400. Rotated cabinets are only redrawn.
                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        cabParameterList_cabParaWidthprop(cabParameterActive, roomWidth - cabParameterList(cabParameterActive).cabPosXprop)
                    End If
                    redrawActiveOnly = 3
                    drawCabinetLocal(0)
                    Exit Sub
                ElseIf cdu.partNameprop = "ArrowCabEndLeft" Then
                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        cabParameterList_cabEndLeftprop(5)
                        ' The end length runs from the cabinet's Y position to the room depth on
                        ' that side.
                        cabParameterList_cabEndLeftLengthprop(roomDepth1 - cabParameterList(cabParameterActive).cabPosYprop)
                    End If
                    redrawActiveOnly = 3
                    drawCabinetLocal(0)
                    Exit Sub
                ElseIf cdu.partNameprop = "ArrowCabEndRight" Then
                    If cabParameterList(cabParameterActive).cabAngleZprop = 0 Then
                        cabParameterList_cabEndRightprop(5)
                        cabParameterList_cabEndRightLengthprop(roomDepth2 - cabParameterList(cabParameterActive).cabPosYprop)
                    End If
                    redrawActiveOnly = 3
                    drawCabinetLocal(0)
                    Exit Sub
                End If
            Else
                ' The color is kept so that the next double-click can restore it.
                entSelectedFixColorOri = entityIndexLastColor
                ent.Color = Color.FromArgb(255, 0, 0)
                entSelectedPD = cdu
                ' The clicked part's cabinet becomes the active one, and the lookups below depend
                ' on that.
                cabParameterActive = cdu.partCabParameterActive


                If cabVerticesSelectedTo.Count > 0 Then
                    removeEntities(cabVerticesSelectedTo.First, cabVerticesSelectedTo.Last)
                    cabVerticesSelectedTo.Clear()
                End If
                ' Source vertices are kept while a vertex selection is still in progress.
                If cabVerticesSelectedFrom.Count > 0 And cabVerticesSelected = False Then
                    removeEntities(cabVerticesSelectedFrom.First, cabVerticesSelectedFrom.Last)
                    cabVerticesSelectedFrom.Clear()
                End If
                ' In customer mode the editing controls of the part window are hidden.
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
                If cdu.partIDprop > -1 Then
                    partDisplay.SuperTabItem1.Visible = False
                    entityIndexInPartlist = cdu.partIDprop
                    Dim cdq As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.idPartCAD = entityIndexInPartlist And a.partType < 998).ToList
                    If cdq.Count > 0 Then
                        partDisplay.useRotateToX = True
                        ' TopMost stays on while the window opens and draws, and is turned off
                        ' afterwards so the window does not stay above other windows.
                        partDisplay.TopMost = True
                        partDisplay.SuperTabControl1.SelectedTab = partDisplay.SuperTabItem2
                        partDisplay.Show()
                        partDisplay.TopMost = True

                        partDisplay.drawPart(cdq, 0)
                        partDisplay.TopMost = False

                    Else
                        Dim cdl As List(Of cabParts) = cabParameterList(cabParameterActive).cabPartList.Where(Function(a) a.idPartCAD = entityIndexInPartlist).ToList
                    End If
                End If

                ' Regen is needed so the new red color shows in the view.
                Model1.Entities.Regen()
                Model1.Invalidate()
            End If
        End If
    End Sub

End Class
