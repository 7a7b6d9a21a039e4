Imports DevComponents.DotNetBar
Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies every row of DataGridView1 to the section held in useNTCA. Column 0 of each row
    ''' holds a setting's display name and column 1 its edited value. A row is applied only when the
    ''' tree's selected node names an existing area of the active cabinet. A backup of the section
    ''' is then stored and the cabinet is redrawn, even when nothing matched.
    ''' </summary>
    Private Sub fillParameter()


        ' The selected tree node's Name is used as the area key and must equal an areaIDString. If
        ' no node is selected, SelectedNode is Nothing and reading Name throws a
        ' NullReferenceException before anything is changed.
        Dim idName As String = solriBex.TelteDex2017.TreeView1.SelectedNode.Name
        Dim parameter = Split(idName, "_")

        ' Searches the active cabinet's area list for areas whose areaIDString equals the node
        ' name. Only the count of matches is used to decide whether to apply the grid. The values
        ' themselves are written to useNTCA, not to the matched element.
        Dim matchingAreas = cabParameterList(cabParameterActive).cabAreaList.Where(Function(p) p.cabAreaParameters.areaIDString = idName).ToList
        ' With no matching area, no row is applied and no backup is written. Execution falls
        ' through to the redraw below.
        If matchingAreas.Count > 0 Then


            ' Rows are handled strictly in grid order, top to bottom. When two rows write the same
            ' field, the later row wins. This matters for depth, overlapVerticalBack and
            ' areaNameString, which several settings can set.
            For iii As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Clearing the selection before selecting each row keeps exactly one row
                ' highlighted. After the loop, the last row stays selected.
                DataGridView1.ClearSelection()
                DataGridView1.Rows(iii).Selected = True
                ' Each row is matched by comparing its label with the names in listSettings, so
                ' the grid labels must equal those names exactly. Select Case runs only the first
                ' matching branch, so a label that appears twice in listSettings only ever reaches
                ' the first one. A label that matches no case leaves the row without effect.
                Select Case DataGridView1.Item(0, iii).Value
                    Case listSettings(0).nameSetting
                        useNTCA.cabAreaParameters.yDiffFront = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(1).nameSetting
                        useNTCA.cabAreaParameters.yDiffBack = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(2).nameSetting
                        useNTCA.cabAreaParameters.yDiffTopFront = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(3).nameSetting
                        useNTCA.cabAreaParameters.zDiffBottom = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(4).nameSetting
                        useNTCA.cabAreaParameters.zDiffTop = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(5).nameSetting
                        useNTCA.cabAreaParameters.areaWidth = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(6).nameSetting
                        useNTCA.cabAreaParameters.depth = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(7).nameSetting
                        useNTCA.cabAreaParameters.overlapVerticalFront = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(8).nameSetting
                        useNTCA.cabAreaParameters.overlapVerticalBack = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(9).nameSetting
                        useNTCA.cabAreaParameters.areaHeight = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(10).nameSetting
                        ' This branch writes the same depth field as the setting at index 6.
                        ' Whichever of the two rows comes later in the grid decides the stored
                        ' depth.
                        useNTCA.cabAreaParameters.depth = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(11).nameSetting
                        useNTCA.cabAreaParameters.overlapHorizontalFront = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(12).nameSetting
                        useNTCA.cabAreaParameters.overlapHorizontalBack = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(13).nameSetting
                        useNTCA.cabAreaParameters.offsetBack = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(14).nameSetting
                        useNTCA.cabAreaParameters.offsetParts = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(15).nameSetting
                        useNTCA.cabAreaParameters.offsetInterior = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                        ' The interior offset and the drawer interior offset start out equal, both
                        ' converted from the whole cell text. The next lines may then override the
                        ' drawer value.
                        useNTCA.cabAreaParameters.offsetInteriorDrawer = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                        ' When the cell holds two values joined by a slash and the 202438 version
                        ' check passes, the part after the slash becomes the drawer offset through
                        ' Val. For example, "18/20" gives offsetInteriorDrawer = Val("20") = 20.
                        ' Because the condition uses And, checkVersionOK is called even when there
                        ' is no slash.
                        Dim parametersDent = Split(DataGridView1.Item(1, iii).Value, "/")
                        If (parametersDent.Length > 1 And cabMath.checkVersionOK(202438)) Then
                            useNTCA.cabAreaParameters.offsetInteriorDrawer = Val(parametersDent(1))
                        End If

                    Case listSettings(16).nameSetting
                        ' On level 0 the vertical divider count is stored on the cabinet's
                        ' parameter entry instead of the section. Level 0 therefore controls the
                        ' cabinet-wide count.
                        If useNTCA.idLevelprop = 0 Then
                            cabParameterList(cabParameterActive).cabParaNoVDprop = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                        Else
                            useNTCA.cabAreaParameters.noVDivider = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                        End If
                    Case listSettings(17).nameSetting
                        ' Same split as for vertical dividers: level 0 writes the cabinet-wide
                        ' horizontal divider count, and any other level writes the section's own
                        ' count.
                        If useNTCA.idLevelprop = 0 Then
                            cabParameterList(cabParameterActive).cabParaNoHDprop = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                        Else
                            useNTCA.cabAreaParameters.noHDivider = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                        End If
                    Case listSettings(18).nameSetting
                        useNTCA.cabAreaParameters.noHDividerInterior = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(19).nameSetting
                        useNTCA.cabAreaParameters.typeOfBottom = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(20).nameSetting
                        ' When a level-1 section is last in its row and its dividers run in
                        ' direction 2, the top type is also copied to the parent area, and the
                        ' parent is backed up at once. The parent is looked up with idParentCAprop
                        ' as a position in cabAreaList, so that id must equal the parent's index
                        ' in the list.
                        If useNTCA.idLevelprop = 1 And useNTCA.lastInRowprop And useNTCA.directionDividersprop = 2 Then
                            useNTCA.cabAreaParameters.typeOfTop = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                            cabParameterList(cabParameterActive).cabAreaList(useNTCA.idParentCAprop).cabAreaParameters.typeOfTop = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                            ' The parent's backup takes the parent's own column, row, CI,
                            ' sub-area, level and id string, so the copied top type is stored for
                            ' the parent as well as for the current section.
                            cabDrawing.cabParameterBackup(useNTCA.idParentCAprop, cabParameterList(cabParameterActive).cabAreaList(useNTCA.idParentCAprop).idColumnprop, cabParameterList(cabParameterActive).cabAreaList(useNTCA.idParentCAprop).idRowprop, cabParameterList(cabParameterActive).cabAreaList(useNTCA.idParentCAprop).idCI, cabParameterList(cabParameterActive).cabAreaList(useNTCA.idParentCAprop).idSubAreaprop, cabParameterList(cabParameterActive).cabAreaList(useNTCA.idParentCAprop).idLevelprop, cabParameterList(cabParameterActive).cabAreaList(useNTCA.idParentCAprop).cabAreaParameters.areaIDString)
                        Else
                            useNTCA.cabAreaParameters.typeOfTop = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                        End If

                    Case listSettings(21).nameSetting
                        useNTCA.cabAreaParameters.railFrontType = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(22).nameSetting
                        useNTCA.cabAreaParameters.railFrontWidth = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(23).nameSetting
                        useNTCA.cabAreaParameters.railBackType = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(24).nameSetting
                        useNTCA.cabAreaParameters.railBackWidth = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(25).nameSetting
                        useNTCA.cabAreaParameters.Fronttype = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(26).nameSetting
                        useNTCA.cabAreaParameters.overlapFrontTop = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(27).nameSetting
                        useNTCA.cabAreaParameters.overlapFrontBottom = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(28).nameSetting
                        useNTCA.cabAreaParameters.overlapFrontRight = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(29).nameSetting
                        useNTCA.cabAreaParameters.overlapFrontLeft = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(30).nameSetting
                        useNTCA.cabAreaParameters.areaDrawerType = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(31).nameSetting
                        ' The drawer name is passed through valFromString here, while the setting
                        ' at index 68 stores the raw cell text. The two rows treat the same field
                        ' differently.
                        useNTCA.cabAreaParameters.areaDrawerName = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(32).nameSetting
                        useNTCA.cabAreaParameters.areaDrawerMaxHeight = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(33).nameSetting
                        ' areaNameString is set here by conversion, and by the settings at 61 and
                        ' 63 as raw text. The last of these rows in grid order decides the name.
                        useNTCA.cabAreaParameters.areaNameString = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(34).nameSetting
                        ' Flag cells of this kind count as true only when the value converts to
                        ' exactly 1. Any other value, including 0 or an empty cell, gives False.
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.backDelete = True
                        Else
                            useNTCA.cabAreaParameters.backDelete = False
                        End If
                    Case listSettings(35).nameSetting
                        useNTCA.cabAreaParameters.offsetBackTop = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(36).nameSetting
                        useNTCA.cabAreaParameters.offsetBackBottom = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(37).nameSetting
                        useNTCA.cabAreaParameters.offsetBackLeft = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(38).nameSetting
                        useNTCA.cabAreaParameters.offsetBackRight = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(39).nameSetting
                        ' This flag is stored as a number, not a Boolean: 1 gives backDetail 4,
                        ' and any other value gives 0.
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.backDetail = 4
                        Else
                            useNTCA.cabAreaParameters.backDetail = 0
                        End If
                    Case listSettings(40).nameSetting
                        useNTCA.cabAreaParameters.idAddBackLevel = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(41).nameSetting
                        ' Open-area codes: 1 only opens the area, while 2 and 3 also open it and
                        ' overwrite overlapVerticalBack with 8888 or 9999. Any other value closes
                        ' it. Whether this overwrite or the overlapVerticalBack row survives
                        ' depends on which row comes later in the grid.
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.openArea = True
                        ElseIf cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 2 Then
                            useNTCA.cabAreaParameters.openArea = True
                            useNTCA.cabAreaParameters.overlapVerticalBack = 8888
                        ElseIf cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 3 Then
                            useNTCA.cabAreaParameters.openArea = True
                            useNTCA.cabAreaParameters.overlapVerticalBack = 9999
                        Else
                            useNTCA.cabAreaParameters.openArea = False
                        End If
                    Case listSettings(42).nameSetting
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.noHoles = True
                        Else
                            useNTCA.cabAreaParameters.noHoles = False
                        End If
                    Case listSettings(43).nameSetting
                        useNTCA.cabAreaParameters.areaRowOfHolesDistFront = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(44).nameSetting
                        useNTCA.cabAreaParameters.areaRowOfHolesDistBack = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(45).nameSetting
                        useNTCA.cabAreaParameters.areaRowOfHolesDistTop = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(46).nameSetting
                        useNTCA.cabAreaParameters.areaRowOfHolesDistBottom = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(47).nameSetting
                        useNTCA.cabAreaParameters.areaRowOfHolesDepth = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(48).nameSetting
                        useNTCA.cabAreaParameters.areaRowOfHolesDiameter = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(49).nameSetting
                        useNTCA.cabAreaParameters.areaRowOfHolesMaxDepth = cabMath.valFromString(DataGridView1.Item(1, iii).Value)

                    ' Only the third row position of the hole pattern is taken from this row. The
                    ' distance and shelf spacing come from the next two settings.
                    Case listSettings(50).nameSetting
                        useNTCA.cabAreaParameters.areaRowOfHolesPosRow3 = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(51).nameSetting
                        useNTCA.cabAreaParameters.areaRowOfHolesDist = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(52).nameSetting
                        useNTCA.cabAreaParameters.areaShelfDist = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(53).nameSetting
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.noConnectors = True
                        Else
                            useNTCA.cabAreaParameters.noConnectors = False
                        End If
                    Case listSettings(54).nameSetting
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.areaEqualFrontHeight = True
                        Else
                            useNTCA.cabAreaParameters.areaEqualFrontHeight = False
                        End If
                    Case listSettings(55).nameSetting
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.areaDrawerSameHeight = True
                        Else
                            useNTCA.cabAreaParameters.areaDrawerSameHeight = False
                        End If
                    Case listSettings(56).nameSetting
                        useNTCA.cabAreaParameters.overlapHorizontalTopFront = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(57).nameSetting
                        useNTCA.cabAreaParameters.overlapHorizontalTopBack = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(58).nameSetting
                        useNTCA.cabAreaParameters.overlapHorizontalBottomFront = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(59).nameSetting
                        useNTCA.cabAreaParameters.overlapHorizontalBottomBack = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(60).nameSetting
                        useNTCA.cabAreaParameters.offsetInlayFront = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(61).nameSetting
                        ' The same row means two things depending on the version check. If 202316
                        ' passes, the value is a horizontal angle; otherwise the raw cell text
                        ' becomes the area name.
                        If cabMath.checkVersionOK(202316) Then
                            useNTCA.cabAreaParameters.angleHorizontal = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                        Else
                            useNTCA.cabAreaParameters.areaNameString = DataGridView1.Item(1, iii).Value
                        End If
                    Case listSettings(62).nameSetting
                        useNTCA.cabAreaParameters.widthStopper = cabMath.valFromString(DataGridView1.Item(1, iii).Value)
                    Case listSettings(63).nameSetting
                        ' This name is stored as raw text without conversion, so non-numeric names
                        ' are kept as typed.
                        useNTCA.cabAreaParameters.areaNameString = DataGridView1.Item(1, iii).Value
                    Case listSettings(64).nameSetting
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.noConnectorsMSL = True
                        Else
                            useNTCA.cabAreaParameters.noConnectorsMSL = False
                        End If
                    Case listSettings(65).nameSetting
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.noConnectorsMSR = True
                        Else
                            useNTCA.cabAreaParameters.noConnectorsMSR = False
                        End If
                    Case listSettings(66).nameSetting
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.msThroughTop = True
                        Else
                            useNTCA.cabAreaParameters.msThroughTop = False
                        End If
                    Case listSettings(67).nameSetting
                        If cabMath.valFromString(DataGridView1.Item(1, iii).Value) = 1 Then
                            useNTCA.cabAreaParameters.msThroughBottom = True
                        Else
                            useNTCA.cabAreaParameters.msThroughBottom = False
                        End If
                    Case listSettings(68).nameSetting
                        If startPelraTo Then
                            useNTCA.cabAreaParameters.areaDrawerName = useNTCA.cabAreaParameters.areaDrawerName
                        Else
                            ' For an area with idCI 0, the typed drawer name goes to every area
                            ' whose idCI is 1 and whose parent is this area. The section itself is
                            ' renamed only inside that loop, so with no such child its own name
                            ' stays unchanged.
                            If useNTCA.idCI = 0 Then
                                For Each caLoop In cabParameterList(cabParameterActive).cabAreaList
                                    If caLoop.idCI = 1 And caLoop.idParentCAprop = useNTCA.idCAprop Then
                                        caLoop.cabAreaParameters.areaDrawerName = DataGridView1.Item(1, iii).Value
                                        useNTCA.cabAreaParameters.areaDrawerName = DataGridView1.Item(1, iii).Value
                                    End If
                                Next
                            Else
                                useNTCA.cabAreaParameters.areaDrawerName = DataGridView1.Item(1, iii).Value
                            End If
                        End If
                    Case listSettings(69).nameSetting
                        ' A suffix is applied only when the cell is not empty, a drawer name
                        ' already exists, the 202047 version check passes and startPelraTo is off.
                        ' The And operators evaluate every part, and only the last test
                        ' short-circuits. The existing name is normally set by the row at index
                        ' 68, so that row has to come earlier in the grid.
                        If DataGridView1.Item(1, iii).Value <> "" And useNTCA.cabAreaParameters.areaDrawerName <> "" And cabMath.checkVersionOK(202047) AndAlso Not startPelraTo Then

                            ' With idCI 0, the children with idCI 1 get the suffix alone as their
                            ' drawer name, while the section keeps its name plus the suffix. For
                            ' example, name "A" and cell "B" give children "B" and the section "A
                            ' >> B".
                            If useNTCA.idCI = 0 Then
                                For Each caLoop In cabParameterList(cabParameterActive).cabAreaList
                                    If caLoop.idCI = 1 And caLoop.idParentCAprop = useNTCA.idCAprop Then
                                        caLoop.cabAreaParameters.areaDrawerName = DataGridView1.Item(1, iii).Value
                                    End If
                                Next
                                useNTCA.cabAreaParameters.areaDrawerName = useNTCA.cabAreaParameters.areaDrawerName & " >> " & DataGridView1.Item(1, iii).Value
                            Else
                                ' For any other idCI, only the section's own name is extended,
                                ' giving the form "name >> suffix".
                                useNTCA.cabAreaParameters.areaDrawerName = useNTCA.cabAreaParameters.areaDrawerName & " >> " & DataGridView1.Item(1, iii).Value
                            End If
                        End If
                    Case listSettings(70).nameSetting
                        ' When idCI equals 111110, the shelf connector value is pushed to every
                        ' child with idCI of at least 1 whose parent is this area, and the
                        ' section's own value is left unchanged. For any other idCI, only the
                        ' section is updated.
                        If useNTCA.idCI = 111110 Then
                            For Each caLoop In cabParameterList(cabParameterActive).cabAreaList
                                If caLoop.idCI >= 1 And caLoop.idParentCAprop = useNTCA.idCAprop Then
                                    caLoop.cabAreaParameters.areaShelfconn = DataGridView1.Item(1, iii).Value
                                End If
                            Next
                        Else
                            useNTCA.cabAreaParameters.areaShelfconn = DataGridView1.Item(1, iii).Value
                        End If
                    Case listSettings(71).nameSetting
                        ' The free pattern list is rebuilt from the checks in CheckedListBox1, and
                        ' the row's cell value is ignored. Clearing first means unchecked patterns
                        ' are removed and nothing is added twice across calls.
                        useNTCA.cabAreaParameters.freePatterns.Clear()
                        For checkedIndex As Integer = 0 To CheckedListBox1.CheckedItems.Count - 1
                            Dim selCNCFP = CheckedListBox1.CheckedItems(checkedIndex).ToString
                            ' Patterns are matched by freePatternName and only the first match is
                            ' added. A checked name with no pattern in cabCNCFreePatternList is
                            ' skipped without error.
                            Dim lisCNCtemp = cabCNCFreePatternList.Where(Function(p) p.freePatternName = selCNCFP).ToList
                            If lisCNCtemp.Count > 0 Then
                                useNTCA.cabAreaParameters.freePatterns.Add(lisCNCtemp(0))
                            End If
                        Next

                End Select
            Next
            ' The section is backed up once, after every row has been applied, using its own ids
            ' and id string. This runs only when the selected node matched an area.
            cabDrawing.cabParameterBackup(useNTCA.idCAprop, useNTCA.idColumnprop, useNTCA.idRowprop, useNTCA.idCI, useNTCA.idSubAreaprop, useNTCA.idLevelprop, useNTCA.cabAreaParameters.areaIDString)
        End If
        ' The redraw runs on every call, including when no area matched and nothing was changed.
        TelteDex2017.drawCabinetLocal(0)

    End Sub

End Class
