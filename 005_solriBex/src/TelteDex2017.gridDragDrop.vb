' Applies a material dropped onto the parts grid to one or more parameter sets in
' cabParameterList. It finds the cell under the cursor and splits DragVal on ';' into an ID and a
' tag. The ID is looked up in the material set, panel and edge lists. There are three paths. A
' $...$ value in the linked cell writes the variable material arrays. A $-wrapped drag tag
' (onlyActive) edits part types directly or through changeVarsUI. Anything else applies material
' sets through changeMatsetPartType, addMaterialSetToPart or addMaterialSetToIndividualPart.
' CheckBoxItem27 widens the work to every parameter set, and CheckBoxItem26, CheckBoxItem30 and
' CheckBoxItem29 choose group, same-value or single-part scope. The shared field
' cabParameterActive is pointed at each set being edited, then set back to its saved value before
' drawCabinetLocal(0) redraws.
Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ' stores the search text for dragging

    '----------------- stores column ID's of datagrid -------------------
    '--------------------------------------------------------------------


    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        ' partID and partType are shared by all branches below. partID always ends up as an index
        ' into cabParameterList, and partType as an index into that set's cabPartList.
        Dim partID As Integer
        Dim partType As Integer
        ' Only drags started with DragStr set to "Mat" are handled; any other drag dropped on the
        ' grid does nothing.
        If DragStr = "Mat" Then
            With Me
                ' The whole drop is gated on checkVersionOK(202140); when it returns False nothing
                ' changes and nothing is redrawn.
                If checkVersionOK(202140) Then
                    ' Drops at or above the column header height are ignored. Only drops on data
                    ' rows assign material. e.X and e.Y are screen coordinates.
                    If DataGridView1.PointToClient(New Point(e.X, e.Y)).Y > DataGridView1.ColumnHeadersHeight Then
                        ' The handler is wired only to DataGridView1, so dgv and DataGridView1
                        ' name the same grid, and both are used below for cell access.
                        Dim dgv As DataGridView = CType(sender, DataGridView)

                        ' Select the cell.
                        Dim pt As Point = DataGridView1.PointToClient(
                            New Point(e.X, e.Y))
                        ' HitTest expects client coordinates, so the screen point from the event
                        ' is converted again before the test.
                        Dim hti As DataGridView.HitTestInfo =
                            DataGridView1.HitTest(pt.X, pt.Y)
                        ' A drop that misses every cell, such as one below the last row, changes
                        ' nothing.
                        If hti.Type = DataGridViewHitTestType.Cell Then
                            Dim cell As DataGridViewCell =
                                dgv(hti.ColumnIndex, hti.RowIndex)
                            ' Making the drop cell current matters because later code reads
                            ' DataGridView1.CurrentCell for its row index and value. Every branch
                            ' therefore works on the row that was dropped on, not on the
                            ' previously selected one.
                            DataGridView1.CurrentCell = cell
                        Else
                            Exit Sub
                        End If

                        '-------------------------------------------------------------------

                        partDisplay.partActiveIDs = ""
                        ' parStart..parEnd is the inclusive range of parameter set indices that
                        ' the loops below visit; by default it holds only the active set.
                        Dim parStart = cabParameterActive ' first parameterset
                        Dim parEnd = cabParameterActive ' last parameterset
                        ' parOrg keeps the active set so it can be restored after the loops have
                        ' pointed cabParameterActive at other sets.
                        Dim parOrg = cabParameterActive ' stores the current parameterset

                        If CheckBoxItem27.Checked Then
                            ' apply changes to all parameter sets
                            parStart = 0
                            ' With an empty cabParameterList, parEnd becomes -1 and the For loops
                            ' below do not run.
                            parEnd = cabParameterList.Count - 1
                        End If

                        Dim cell3 As DataGridViewCell
                        ' In the Materialschema view the linked value sits ten columns to the
                        ' right of the dropped column; in every other view it is the dropped cell
                        ' itself.
                        If ComboBox2.Text = useLanguage.Materialschema Then
                            cell3 = CType(dgv(hti.ColumnIndex + 10, hti.RowIndex), DataGridViewCell)
                        Else
                            cell3 = CType(dgv(hti.ColumnIndex, hti.RowIndex), DataGridViewCell)
                        End If

                        ' currentCellValue starts as the dropped cell's text and may be replaced
                        ' by the row scan below.
                        Dim currentCellValue = CStr(DataGridView1.CurrentCell.Value)
                        ' linkedCellValue decides the first branch: a value wrapped in $ marks a
                        ' variable material slot.
                        Dim linkedCellValue = CStr(cell3.Value)

                        ' Get the Materialset ID
                        Dim dragValFields = Split(DragVal, ";")

                        ' Field 0 of DragVal is the ID looked up in the material set, panel and
                        ' edge lists. Field 1 is the tag whose prefix ($P, $K, $F, $O) selects the
                        ' kind of material. Every material set whose materialID equals field 0 is
                        ' kept, and later code uses either the last or the first of them.
                        Dim availableMatsets As List(Of Materialsets) = (From s In cabMaterialsetList Where s.materialID = dragValFields(0)).ToList

                        '--------------------------------------
                        ' apply material changes only to active persitent variable
                        Dim onlyActive = False
                        ' onlyActive needs a second field; without one it stays False.
                        If dragValFields.Length > 1 Then
                            ' The tag must both start and end with $, for example "$P2$". And
                            ' evaluates all three operands, so checkVersionOK(202952) is called
                            ' even when the tag does not match.
                            If dragValFields(1).StartsWith("$") And dragValFields(1).EndsWith("$") And checkVersionOK(202952) Then onlyActive = True

                        End If


                        '--------------------------------------

                        For arr = 0 To DataGridView1.Columns.Count - 1
                            ' Empty cells are skipped so ToString is never called on Nothing.
                            If Not dgv(arr, hti.RowIndex).Value Is Nothing Then
                                ' Every column of the dropped row is scanned, and a value starting
                                ' with strEinzelteilMarker becomes currentCellValue. When several
                                ' columns match, the rightmost one wins. This marker later routes
                                ' the default drop to addMaterialSetToIndividualPart.
                                If dgv(arr, hti.RowIndex).Value.ToString.StartsWith(strEinzelteilMarker) Then currentCellValue = dgv(arr, hti.RowIndex).Value.ToString
                            End If
                        Next

                        ' exit if current cell value is not set
                        If currentCellValue IsNot Nothing Then

                            ' Variable material path: it runs when the linked cell carries a $...$
                            ' tag and the drag tag did not request onlyActive. The linked tag, not
                            ' the drag tag, chooses the slot that is written.
                            If linkedCellValue.StartsWith("$") And linkedCellValue.EndsWith("$") And Not onlyActive Then
                                ' apply material changes "Material" column header
                                For part = parStart To parEnd ' if user holds down CTRL key while dragging (drop on), all datasets are changed
                                    ' Pointing cabParameterActive at each set makes the
                                    ' cabParameterList(cabParameterActive) writes below land in
                                    ' that set.
                                    cabParameterActive = part
                                    ' A set gets no change when no material set matched the
                                    ' dropped ID.
                                    If availableMatsets.Count > 0 Then
                                        ' The last matching material set is the one applied.
                                        Dim matset = availableMatsets.Last
                                        If linkedCellValue.StartsWith("$P") And linkedCellValue.EndsWith("$") Then
                                            ' The slot number is read after the two-character
                                            ' prefix. For "$P3$", Mid from position 3 gives "3$",
                                            ' Val stops at the $ and returns 3, and the -1 + 1
                                            ' leaves dropID = 3.
                                            Dim dropID = CInt(Val(Mid(linkedCellValue, 3)) - 1 + 1)
                                            ' A panel slot receives the panel's name, thickness
                                            ' and texture in three parallel arrays, all at the
                                            ' same index.
                                            cabParameterList(cabParameterActive).varMatValue(dropID) = matset.materialPanel.panelName
                                            cabParameterList(cabParameterActive).varMatThickness(dropID) = matset.materialPanel.panelThickness
                                            cabParameterList(cabParameterActive).varMatTexture(dropID) = matset.materialPanel.panelTexture
                                        ElseIf linkedCellValue.StartsWith("$K") And linkedCellValue.EndsWith("$") Then
                                            ' Edge slots use the same arrays, placed after the
                                            ' panel slots. "$K2$" gives 2 + maxVarMat, so if
                                            ' maxVarMat were 10 the write would go to index 12.
                                            Dim dropID = CInt(Val(Mid(linkedCellValue, 3)) - 1 + 1 + maxVarMat)
                                            ' Only the front edge of the material set is written
                                            ' into an edge slot.
                                            cabParameterList(cabParameterActive).varMatValue(dropID) = matset.materialEdgeFront.edgeName
                                            cabParameterList(cabParameterActive).varMatThickness(dropID) = matset.materialEdgeFront.edgeThickness
                                            cabParameterList(cabParameterActive).varMatTexture(dropID) = matset.materialEdgeFront.edgeTexture
                                        End If
                                    End If
                                Next
                                ' In this path the active set is restored once after the loop, and
                                ' the cabinet is redrawn once.
                                cabParameterActive = parOrg ' reset to current parameterset
                                drawCabinetLocal(0)

                            ElseIf onlyActive Then
                                ' PRO only: apply only material changes "ActiveObject" column header

                                If idsInGrid.Count > DataGridView1.CurrentCell.RowIndex And isProVersion Then

                                    ' get a list of available parts matching the material parts
                                    Dim availableParts As List(Of Panels) = (From s In cabPanelList Where s.PanelID = dragValFields(0)).ToList

                                    ' The dropped ID is also looked up as a panel ID, and only the
                                    ' first panel with that ID can be used.
                                    Dim portPart As Panels = Nothing
                                    ' portPart is set only for a panel-column drop with a $P tag
                                    ' and a panel whose PanelID equals dragValFields(0). When it stays
                                    ' Nothing, the panel cases below change nothing.
                                    If hti.ColumnIndex = idColPanel And dragValFields(1).StartsWith("$P") And availableParts.Count > 0 Then portPart = availableParts(0)

                                    ' get a list of available edges matching the material edges
                                    Dim availableEdges As List(Of Edges) = (From s In cabEdgeList Where s.EdgeID = dragValFields(0)).ToList

                                    ' portEdge is the first edge whose EdgeID equals field 0. It
                                    ' is set only when the drop is on one of the four edge columns
                                    ' with a $K tag; otherwise it stays Nothing and every edge
                                    ' case below is skipped.
                                    Dim portEdge As Edges = Nothing
                                    If (hti.ColumnIndex = idColEdgeFront Or hti.ColumnIndex = idColEdgeRight Or hti.ColumnIndex = idColEdgeBack Or hti.ColumnIndex = idColEdgeLeft) And dragValFields(1).StartsWith("$K") And availableEdges.Count > 0 Then portEdge = availableEdges(0)

                                    '------------------------
                                    For part2 = parStart To parEnd ' if user holds down CTRL key while dragging (drop on), all datasets are changed
                                        ' cabParameterActive names the set edited in this pass;
                                        ' partID and the cabParameterList(cabParameterActive)
                                        ' writes below read it.
                                        cabParameterActive = part2

                                        ' Three scopes follow. CheckBoxItem26 changes every part
                                        ' type in the dropped row's group, CheckBoxItem30 changes
                                        ' every part type whose current material equals the cell's
                                        ' text, and neither changes only the row's own part type.
                                        ' If both boxes are checked, the group scope wins.
                                        If CheckBoxItem26.Checked Then

                                            '--------------------------------
                                            ' loop through active cell and all other cells with same partType that are rows below
                                            Dim activeCellRow = DataGridView1.CurrentCell.RowIndex
                                            Dim activeCellColumn = DataGridView1.CurrentCell.ColumnIndex
                                            If activeCellRow >= 0 Then
                                                ' skip if clicked on field selection or only one project is active
                                                If Not ListView2.Visible And Not LabelX12.Visible And DataGridView1.Rows.Count > 2 Then
                                                    '-------------------------------------

                                                    ' find all parts with same partTypeID and apply material
                                                    partID = cabParameterActive
                                                    ' Each part type of the set is compared with the
                                                    ' group ID shown in the dropped row's idColGroupID
                                                    ' cell.
                                                    For Each cpt In cabParameterList(partID).partType

                                                        ' Val turns the cell text into a number, and
                                                        ' non-numeric text gives 0, which then matches only
                                                        ' part types with group ID 0.
                                                        If Val(dgv(idColGroupID, hti.RowIndex).Value) = cpt.partTypeGroupID Then

                                                            ' The column and the tag prefix must agree. Edge
                                                            ' columns need $K and a found edge, the panel column
                                                            ' needs $P and a found panel, veneer columns need
                                                            ' $F, and surface columns need $O. Any other pairing
                                                            ' leaves that part type unchanged.
                                                            If hti.ColumnIndex = idColEdgeFront And dragValFields(1).StartsWith("$K") And portEdge IsNot Nothing Then
                                                                cpt.partTypeEdgeFront = portEdge
                                                            ElseIf hti.ColumnIndex = idColEdgeRight And dragValFields(1).StartsWith("$K") And portEdge IsNot Nothing Then
                                                                cpt.partTypeEdgeRight = portEdge
                                                            ElseIf hti.ColumnIndex = idColEdgeBack And dragValFields(1).StartsWith("$K") And portEdge IsNot Nothing Then
                                                                cpt.partTypeEdgeBack = portEdge
                                                            ElseIf hti.ColumnIndex = idColEdgeLeft And dragValFields(1).StartsWith("$K") And portEdge IsNot Nothing Then
                                                                cpt.partTypeEdgeLeft = portEdge

                                                            ElseIf hti.ColumnIndex = idColPanel And dragValFields(1).StartsWith("$P") And portPart IsNot Nothing Then

                                                                cpt.partTypePanel = portPart

                                                            ElseIf hti.ColumnIndex = idColVeneerO And dragValFields(1).StartsWith("$F") Then

                                                                ' Veneer and surface are not assigned here: the part
                                                                ' type's ID and the full drag tag are passed to
                                                                ' changeVarsUI instead.
                                                                changeVarsUI.cabParameterList_partType_VeneerOutsideName(cpt.partTypeID, dragValFields(1))

                                                            ElseIf hti.ColumnIndex = idColVeneerI And dragValFields(1).StartsWith("$F") Then

                                                                changeVarsUI.cabParameterList_partType_VeneerInsideName(cpt.partTypeID, dragValFields(1))

                                                            ElseIf hti.ColumnIndex = idColSurfaceO And dragValFields(1).StartsWith("$O") Then

                                                                changeVarsUI.cabParameterList_partType_surfaceOutsideName(cpt.partTypeID, dragValFields(1))

                                                            ElseIf hti.ColumnIndex = idColSurfaceI And dragValFields(1).StartsWith("$O") Then

                                                                changeVarsUI.cabParameterList_partType_surfaceInsideName(cpt.partTypeID, dragValFields(1))
                                                            End If
                                                        End If
                                                    Next
                                                    '--------------------------------
                                                End If
                                            End If

                                        ElseIf CheckBoxItem30.Checked Then

                                            ' loop through active cell and all other cells with same partType that are rows below
                                            Dim activeCellRow = DataGridView1.CurrentCell.RowIndex
                                            Dim activeCellColumn = DataGridView1.CurrentCell.ColumnIndex
                                            If activeCellRow >= 0 Then
                                                ' skip if clicked on field selection or only one project is active
                                                If Not ListView2.Visible And Not LabelX12.Visible And DataGridView1.Rows.Count > 2 Then
                                                    '-------------------------------------
                                                    ' find all parts with same current material name and change it
                                                    partID = cabParameterActive
                                                    ' In the same-value scope, each part type of the
                                                    ' active set is compared with the text of the
                                                    ' dropped cell.
                                                    For Each cpt In cabParameterList(partID).partType

                                                        ' get the current Matarial value of cell
                                                        Dim curCell As DataGridViewCell = dgv(hti.ColumnIndex, hti.RowIndex)

                                                        If Val(curCell.Value) = Val(curCell.Value) Then

                                                            ' Each of the four edge sides is compared with the
                                                            ' cell's text separately. A part type that carries
                                                            ' the old edge on several sides therefore gets the
                                                            ' new edge on each of them.
                                                            If (hti.ColumnIndex = idColEdgeFront Or hti.ColumnIndex = idColEdgeRight Or hti.ColumnIndex = idColEdgeBack Or hti.ColumnIndex = idColEdgeLeft) And dragValFields(1).StartsWith("$K") Then

                                                                ' replace the selected edges matching cell value with new edge dropped
                                                                If cpt.partTypeEdgeFront.edgeName = curCell.Value And portEdge IsNot Nothing Then cpt.partTypeEdgeFront = portEdge
                                                                If cpt.partTypeEdgeRight.edgeName = curCell.Value And portEdge IsNot Nothing Then cpt.partTypeEdgeRight = portEdge
                                                                If cpt.partTypeEdgeBack.edgeName = curCell.Value And portEdge IsNot Nothing Then cpt.partTypeEdgeBack = portEdge
                                                                If cpt.partTypeEdgeLeft.edgeName = curCell.Value And portEdge IsNot Nothing Then cpt.partTypeEdgeLeft = portEdge

                                                            ElseIf hti.ColumnIndex = idColPanel And dragValFields(1).StartsWith("$P") And portPart IsNot Nothing Then

                                                                ' replace the selected part in tables / Stuecklisten with new part dropped
                                                                If cpt.partTypePanel.panelName = curCell.Value Then cpt.partTypePanel = portPart

                                                            ElseIf hti.ColumnIndex = idColVeneerO And dragValFields(1).StartsWith("$F") Then

                                                                ' Only part types whose current outside veneer name
                                                                ' equals the cell text are passed to changeVarsUI;
                                                                ' the inside veneer and both surfaces below follow
                                                                ' the same rule.
                                                                If cpt.partTypeVeneerOutside.veneerName = curCell.Value Then changeVarsUI.cabParameterList_partType_VeneerOutsideName(cpt.partTypeID, dragValFields(1))

                                                            ElseIf hti.ColumnIndex = idColVeneerI And dragValFields(1).StartsWith("$F") Then

                                                                If cpt.partTypeVeneerInside.veneerName = curCell.Value Then changeVarsUI.cabParameterList_partType_VeneerInsideName(cpt.partTypeID, dragValFields(1))

                                                            ElseIf hti.ColumnIndex = idColSurfaceO And dragValFields(1).StartsWith("$O") Then

                                                                If cpt.partTypeSurfaceOutside.surfaceName = curCell.Value Then changeVarsUI.cabParameterList_partType_surfaceOutsideName(cpt.partTypeID, dragValFields(1))

                                                            ElseIf hti.ColumnIndex = idColSurfaceI And dragValFields(1).StartsWith("$O") Then

                                                                If cpt.partTypeSurfaceInside.surfaceName = curCell.Value Then changeVarsUI.cabParameterList_partType_surfaceInsideName(cpt.partTypeID, dragValFields(1))
                                                            End If
                                                        End If

                                                    Next
                                                End If
                                            End If

                                        Else

                                            ' default change of a single cell
                                            If DataGridView1.CurrentCell.RowIndex >= 0 Then
                                                ' skip if clicked on field selection or only one project is active
                                                If Not ListView2.Visible And Not LabelX12.Visible And DataGridView1.Rows.Count > 2 Then
                                                    '---------------------------------

                                                    partID = cabParameterActive

                                                    ' The part type cell is split on '_', and the third
                                                    ' field is the index into the active set's partType
                                                    ' list. For example, "x_y_7" edits partType(7).
                                                    Dim ptx = Split(dgv(idColPartType, hti.RowIndex).Value, "_")
                                                    ' With fewer than three fields the row has no part
                                                    ' type index, and nothing changes.
                                                    If ptx.Count >= 3 Then
                                                        '-------------------------------------

                                                        If hti.ColumnIndex = idColEdgeFront And dragValFields(1).StartsWith("$K") And portEdge IsNot Nothing Then
                                                            ' The edge or panel object found above is assigned
                                                            ' directly to the part type at that index.
                                                            cabParameterList(cabParameterActive).partType(CInt(Val(ptx(2)))).partTypeEdgeFront = portEdge
                                                        ElseIf hti.ColumnIndex = idColEdgeRight And dragValFields(1).StartsWith("$K") And portEdge IsNot Nothing Then
                                                            cabParameterList(cabParameterActive).partType(CInt(Val(ptx(2)))).partTypeEdgeRight = portEdge
                                                        ElseIf hti.ColumnIndex = idColEdgeBack And dragValFields(1).StartsWith("$K") And portEdge IsNot Nothing Then
                                                            cabParameterList(cabParameterActive).partType(CInt(Val(ptx(2)))).partTypeEdgeBack = portEdge
                                                        ElseIf hti.ColumnIndex = idColEdgeLeft And dragValFields(1).StartsWith("$K") And portEdge IsNot Nothing Then
                                                            cabParameterList(cabParameterActive).partType(CInt(Val(ptx(2)))).partTypeEdgeLeft = portEdge

                                                        ElseIf hti.ColumnIndex = idColPanel And dragValFields(1).StartsWith("$P") And portPart IsNot Nothing Then

                                                            cabParameterList(cabParameterActive).partType(CInt(Val(ptx(2)))).partTypePanel = portPart

                                                        ElseIf hti.ColumnIndex = idColVeneerO And dragValFields(1).StartsWith("$F") Then

                                                            ' For veneer and surface, the same third field is
                                                            ' passed to changeVarsUI as the part type ID.
                                                            changeVarsUI.cabParameterList_partType_VeneerOutsideName(CInt(Val(ptx(2))), dragValFields(1))

                                                        ElseIf hti.ColumnIndex = idColVeneerI And dragValFields(1).StartsWith("$F") Then

                                                            changeVarsUI.cabParameterList_partType_VeneerInsideName(CInt(Val(ptx(2))), dragValFields(1))

                                                        ElseIf hti.ColumnIndex = idColSurfaceO And dragValFields(1).StartsWith("$O") Then

                                                            changeVarsUI.cabParameterList_partType_surfaceOutsideName(CInt(Val(ptx(2))), dragValFields(1))

                                                        ElseIf hti.ColumnIndex = idColSurfaceI And dragValFields(1).StartsWith("$O") Then

                                                            changeVarsUI.cabParameterList_partType_surfaceInsideName(CInt(Val(ptx(2))), dragValFields(1))
                                                        End If
                                                        '-------------------------------------
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' The reset and redraw run inside the loop, once per set;
                                        ' the next pass sets cabParameterActive again at its
                                        ' start.
                                        cabParameterActive = parOrg ' reset to current parameterset
                                        drawCabinetLocal(0)
                                    Next
                                    '-------------------------

                                End If

                            Else

                                ' Material set path: it needs an idsInGrid entry for the current
                                ' row and isProVersion; otherwise nothing is changed or redrawn.
                                If idsInGrid.Count > DataGridView1.CurrentCell.RowIndex And isProVersion Then
                                    ' apply to changes  "Parts" column header
                                    If CheckBoxItem26.Checked Or hti.ColumnIndex = idColGroupID And ComboBox2.Text = useLanguage.Materialschema Then
                                        ' apply Change to all parts or only to row if column matches partType number
                                        Dim activeCellRow = DataGridView1.CurrentCell.RowIndex
                                        ' And binds tighter than Or in the condition above. This
                                        ' branch therefore runs when CheckBoxItem26 is checked, or
                                        ' when the drop is on the group ID column in the
                                        ' Materialschema view.
                                        If activeCellRow >= 0 Then
                                            ' idsInGrid holds one string per row. Its text before
                                            ' the first ';' is split on '_', so "3_5;..." gives
                                            ' the fields 3 and 5.
                                            Dim actCellIDs = Split(Split(idsInGrid(activeCellRow), ";")(0), "_")
                                            ' skip if clicked on field selection or only one project is active
                                            If actCellIDs.Length > 1 And Not ListView2.Visible And Not LabelX12.Visible And DataGridView1.Rows.Count > 2 Then
                                                '-------------------------------------

                                                partID = CInt(Val(actCellIDs(0)) - 1)
                                                ' Continuing the example, partID = 3 - 1 = 2 and
                                                ' partType = 5. Outside the Materialschema view, the
                                                ' next line lowers partType to 4.
                                                partType = CInt(Val(actCellIDs(1)) - 1 + 1)
                                                If ComboBox2.Text <> useLanguage.Materialschema Then partType -= 1

                                                ' When the range holds a single set, that set is
                                                ' replaced by the one named in the row's ID, so the
                                                ' change goes to the row's set rather than the
                                                ' active one. When all sets are selected and there
                                                ' is more than one, the range is kept.
                                                If parEnd = parStart Then
                                                    parStart = partID
                                                    parEnd = partID
                                                End If

                                                ' cabParameterActive is set to each visited set
                                                ' before changeMatsetPartType is called for it.
                                                For part = parStart To parEnd ' if user holds down CTRL key while dragging (drop on), all datasets are changed
                                                    cabParameterActive = part
                                                    For Each cpt In cabParameterList(part).partType
                                                        ' A partType index past the end of partID's
                                                        ' cabPartList skips the group comparison for that
                                                        ' part type.
                                                        If cabParameterList(partID).cabPartList.Count > partType Then
                                                            ' The part type of the row's part is found in
                                                            ' partID's cabPartList, and its group is read from
                                                            ' set part. Each part type in that set sharing the
                                                            ' group receives the drag tag through
                                                            ' changeMatsetPartType.
                                                            If cabParameterList(part).partType(cabParameterList(partID).cabPartList(partType).partType).partTypeGroupID = cpt.partTypeGroupID Then
                                                                cabParameterActive = part
                                                                changeMatsetPartType(dragValFields(1), cpt.partTypeID)
                                                            End If
                                                        End If
                                                    Next
                                                Next
                                            End If
                                        End If

                                    ElseIf CheckBoxItem30.Checked Then ' color equal cell value in column

                                        ' loop through active cell and all other cells with same partType that are rows below
                                        Dim activeCellRow = DataGridView1.CurrentCell.RowIndex
                                        Dim activeCellColumn = DataGridView1.CurrentCell.ColumnIndex
                                        If activeCellRow >= 0 Then
                                            ' skip if clicked on field selection or only one project is active
                                            If Not ListView2.Visible And Not LabelX12.Visible And DataGridView1.Rows.Count > 2 Then
                                                '-------------------------------------
                                                partID = cabParameterActive

                                                ' The text of dropCell is the current material name
                                                ' that is searched for in every part type.
                                                Dim dropCell As DataGridViewCell = CType(dgv(hti.ColumnIndex, hti.RowIndex), DataGridViewCell)
                                                '--------------- drop a materialset ------------------------------
                                                If availableMatsets.Count > 0 Then

                                                    ' partID here is the active set, so this narrowing
                                                    ' leaves the range as just the active set.
                                                    If parEnd = parStart Then
                                                        parStart = partID
                                                        parEnd = partID
                                                    End If

                                                    ' Unlike the onlyActive path, cabParameterActive is
                                                    ' not changed here; each set is reached directly
                                                    ' through cabParameterList(part2).
                                                    For part2 = parStart To parEnd ' if user holds down CTRL key while dragging (drop on), all datasets are changed

                                                        ' find the materialset  with same ID in cell
                                                        '---------------------------------
                                                        For Each cpt In cabParameterList(part2).partType
                                                            '-------------------------------

                                                            ' replace the selected edges matching the active materialset ID
                                                            If hti.ColumnIndex = idColEdgeFront Or hti.ColumnIndex = idColEdgeRight Or hti.ColumnIndex = idColEdgeBack Or hti.ColumnIndex = idColEdgeLeft Then

                                                                ' Edges are replaced side by side from the first
                                                                ' matching material set: front with front, right
                                                                ' with right, back with back and left with left.
                                                                If cpt.partTypeEdgeFront.edgeName = dropCell.Value Then cpt.partTypeEdgeFront = availableMatsets(0).materialEdgeFront
                                                                If cpt.partTypeEdgeRight.edgeName = dropCell.Value Then cpt.partTypeEdgeRight = availableMatsets(0).materialEdgeRight
                                                                If cpt.partTypeEdgeBack.edgeName = dropCell.Value Then cpt.partTypeEdgeBack = availableMatsets(0).materialEdgeBack
                                                                If cpt.partTypeEdgeLeft.edgeName = dropCell.Value Then cpt.partTypeEdgeLeft = availableMatsets(0).materialEdgeLeft

                                                            ElseIf hti.ColumnIndex = idColPanel And cpt.partTypePanel.panelName = dropCell.Value Then

                                                                ' replace the selected part in tables / Stuecklisten with new part dropped
                                                                cpt.partTypePanel = availableMatsets(0).materialPanel
                                                                ' A panel replacement also sets the part type's
                                                                ' material name from the material set's panel
                                                                ' texture.
                                                                cpt.partTypeMaterialName = availableMatsets(0).materialPanelTexture
                                                            End If
                                                        Next
                                                    Next
                                                End If
                                            End If
                                        End If

                                    ElseIf CheckBoxItem29.Checked Then
                                        ' apply Change only to selected cell
                                        If availableMatsets.Count > 0 Then
                                            ' Single-part scope: the row's IDs are read as above,
                                            ' and the last matching material set is attached to
                                            ' the row's part through its idPartStr.
                                            Dim activeCellRow2 = DataGridView1.CurrentCell.RowIndex
                                            Dim actCellIDs = Split(Split(idsInGrid(activeCellRow2), ";")(0), "_")
                                            ' skip if clicked on field selection or only one project is active
                                            If actCellIDs.Length > 1 And Not ListView2.Visible And Not LabelX12.Visible And DataGridView1.Rows.Count > 2 Then
                                                '-------------------------------------

                                                partID = CInt(Val(actCellIDs(0)) - 1)

                                                partType = CInt(Val(actCellIDs(1)) - 1 + 1)
                                                If ComboBox2.Text <> useLanguage.Materialschema Then partType -= 1

                                                ' Only set partID is changed; the parStart..parEnd
                                                ' range is not used in this scope.
                                                addMaterialSetToPart(cabParameterList(partID).cabPartList(partType).idPartStr, availableMatsets.Last, partID, "")
                                            End If
                                        End If

                                    Else ' default change of a single cell
                                        ' Default scope: either the row's part type gets the drag
                                        ' tag, or an individual part gets the material set.
                                        Dim activeCellRow = DataGridView1.CurrentCell.RowIndex
                                        If activeCellRow >= 0 Then
                                            Dim actCellIDs = Split(Split(idsInGrid(activeCellRow), ";")(0), "_")
                                            ' skip if clicked on field selection or only one project is active
                                            If actCellIDs.Length > 1 And Not ListView2.Visible And Not LabelX12.Visible And DataGridView1.Rows.Count > 2 Then
                                                '-------------------------------------

                                                partID = CInt(Val(actCellIDs(0)) - 1)
                                                partType = CInt(Val(actCellIDs(1)) - 1 + 1)

                                                ' A row carrying the individual-part marker goes to
                                                ' addMaterialSetToIndividualPart on the active set.
                                                ' LastOrDefault passes Nothing when no material set
                                                ' matched.
                                                If currentCellValue.StartsWith(strEinzelteilMarker) Then
                                                    addMaterialSetToIndividualPart(currentCellValue, availableMatsets.LastOrDefault, cabParameterActive, "")
                                                Else
                                                    ' Outside the Materialschema view the cabPartList
                                                    ' index is field 1 minus one; in Materialschema it
                                                    ' is field 1 itself.
                                                    If ComboBox2.Text <> useLanguage.Materialschema Then partType -= 1

                                                    ' This narrows the range to the row's set, the same
                                                    ' way as in the group scope.
                                                    If parEnd = parStart Then
                                                        parStart = partID
                                                        parEnd = partID
                                                    End If

                                                    ' Each set in range gets the part type that the
                                                    ' row's part has in set partID. With all sets
                                                    ' selected, the same part type number is therefore
                                                    ' changed in every set.
                                                    For part2 = parStart To parEnd
                                                        cabParameterActive = part2
                                                        ' changeMatsetPartType receives the tag and the part
                                                        ' type of the dropped row's part, for each set.
                                                        ' cabParameterActive is set to that set just before
                                                        ' the call.
                                                        changeMatsetPartType(dragValFields(1), cabParameterList(partID).cabPartList(partType).partType)
                                                    Next

                                                End If
                                            End If
                                        End If
                                    End If
                                    ' The active set is restored once, and the cabinet is redrawn
                                    ' once, for the whole material set path.
                                    cabParameterActive = parOrg
                                    drawCabinetLocal(0)

                                End If
                            End If
                        End If
                    End If
                End If
            End With
        End If
    End Sub

End Class
