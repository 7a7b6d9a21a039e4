' Builds the "changed size" rows for the CNC part shown on this form and turns them back into the
' four edge values that drive its arrows. findChangedSize picks overlap or offset figures from the
' active cabinet parameter set, choosing them by the part's orientation, its name and, for some
' panels, the level of its parent area. Each non-zero figure becomes one ListViewEx1 row, and the
' row's label comes from ComboBoxEx1 slots 2 to 5, shifted by addIDComboTasche when the combo
' holds more than six items. findChangesForArrow then reads those rows back into changeSizeFront,
' changeSizeBack, changeSizeRight and changeSizeLeft, so the list text is the only link between
' the two methods. A button handler also asks the user for a DXF file and passes its path to
' importDXF.
Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends rows to ListViewEx1 and never clears it, so any rows already in the list stay and
    ''' the caller must clear it first if a fresh list is wanted. Every row has the same form: the
    ''' ComboBoxEx1 label for one slot, then trennerDescription, then the value, then four " / "
    ''' pieces. For example, with six combo items, addID stays 0, and cabTrimPanelTopOverlapFront =
    ''' 20 on a benchtop adds a row made of Items(2), the separator and "20 /  /  /  / ". A value of
    ''' zero adds no row, and findChangesForArrow then leaves that edge at 0.
    ''' </summary>
    Private Sub findChangedSize()
        ' Runs only in the pro version and only with at least three combo items. Otherwise nothing
        ' is added and findChangesForArrow is not called, so the changeSize fields keep whatever
        ' values they held before.
        If globalVars.isProVersion = True And ComboBoxEx1.Items.Count >= 3 Then
            Dim addID As Integer = 0
            ' A combo with seven or more items moves every label lookup up by addIDComboTasche.
            ' With six items or fewer, slots 2 to 5 are read directly.
            If ComboBoxEx1.Items.Count > 6 Then addID = addIDComboTasche
            ' Horizontal parts (XY/YX) take figures from three blocks in turn: benchtop or top
            ' panel at level 0, bottom panel at level 0, then shelves and top or bottom panels in
            ' nested areas.
            If partCNC.partOrientation = "XY" Or partCNC.partOrientation = "YX" Then
                ' This guard keeps cabAreaList.Item(partCNC.idParentAreaprop) in range before the
                ' level check in the ElseIf reads it. The benchtop branch sits under the same
                ' guard.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > partCNC.idParentAreaprop Then
                    ' The benchtop reads the cabinet-wide trim-panel overlaps. Unlike the top and
                    ' bottom panels, its right and left rows do not depend on a cabDetail setting.
                    If partCNC.partName = cabConstants.nameBenchtop Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront <> 0 Then
                            ' Slot 2 is the row that findChangesForArrow reads into
                            ' changeSizeFront. Slot 3 goes to changeSizeBack, slot 4 to
                            ' changeSizeRight and slot 5 to changeSizeLeft.
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapFront & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapBack & " / " & " / " & " / " & " / ")
                        End If
                        ' Slots 4 and 5 are only used when the combo is long enough to hold them
                        ' (Count > 4 and Count > 5). Slots 2 and 3 have no guard beyond the outer
                        ' Count >= 3.
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight <> 0 And ComboBoxEx1.Items.Count > 4 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapRight & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft <> 0 And ComboBoxEx1.Items.Count > 5 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimPanelTopOverlapLeft & " / " & " / " & " / " & " / ")
                        End If
                    ElseIf (partCNC.partName = cabConstants.nameBodenOben) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0) Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopFront <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopFront & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopBack <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopBack & " / " & " / " & " / " & " / ")
                        End If
                        ' A corner overlap is shown on the top panel only when its cabDetail value
                        ' is 2. The ZY/YZ branch shows the same cabOverlapTopRight on the right
                        ' side when the value is 1, so a given overlap lands on at most one of the
                        ' two panels.
                        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopRight <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 2) And (ComboBoxEx1.Items.Count > 4) Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopRight & " / " & " / " & " / " & " / ")
                        End If
                        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 2) And (ComboBoxEx1.Items.Count > 5) Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft & " / " & " / " & " / " & " / ")
                        End If
                    End If
                End If
                ' This block is separate from the top-panel block above, so a bottom panel is
                ' tested even after that block finished, using the same area-index guard.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > partCNC.idParentAreaprop Then
                    ' The bottom panel mirrors the top panel. Level 0 uses the cabinet-level
                    ' bottom overlaps, and the right and left corners appear only when
                    ' cabDetailBottomRightprop or cabDetailBottomLeftprop is 2.
                    If (partCNC.partName = cabConstants.nameBodenUnten) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0) Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomBack <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomBack & " / " & " / " & " / " & " / ")
                        End If
                        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 2) And (ComboBoxEx1.Items.Count > 4) Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight & " / " & " / " & " / " & " / ")
                        End If
                        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 2) And (ComboBoxEx1.Items.Count > 5) Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft & " / " & " / " & " / " & " / ")
                        End If
                    End If
                End If
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > partCNC.idParentAreaprop Then
                    ' This condition covers intermediate and fixed shelves at any level, plus top
                    ' and bottom panels whose area level is not 0. All of them take the
                    ' overlapHorizontal values of their parent area's cabAreaParameters.
                    If (partCNC.partName = cabConstants.nameZwischenBoden) Or (partCNC.partName = cabConstants.nameFachBoden) Or ((partCNC.partName = cabConstants.nameBodenOben) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop <> 0)) Or ((partCNC.partName = cabConstants.nameBodenUnten) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop <> 0)) Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapHorizontalFront <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapHorizontalFront & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapHorizontalBack <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapHorizontalBack & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapHorizontalRight <> 0 And ComboBoxEx1.Items.Count > 4 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapHorizontalRight & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapHorizontalLeft <> 0 And ComboBoxEx1.Items.Count > 5 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapHorizontalLeft & " / " & " / " & " / " & " / ")
                        End If
                    End If
                End If
            ElseIf partCNC.partOrientation = "XZ" Or partCNC.partOrientation = "ZX" Then
                ' In the XZ/ZX orientation the slot labels stay the same, but the figures come
                ' from area parameters: back-panel offsets or door front overlaps.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > partCNC.idParentAreaprop Then
                    ' For the back panel, slots 2 to 5 receive offsetBackLeft, offsetBackRight,
                    ' offsetBackTop and offsetBackBottom in that order. findChangesForArrow still
                    ' reads these slots as front, back, right and left.
                    If partCNC.partName = cabConstants.nameRW Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.offsetBackLeft <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.offsetBackLeft & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.offsetBackRight <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.offsetBackRight & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.offsetBackTop <> 0 And ComboBoxEx1.Items.Count > 4 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.offsetBackTop & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.offsetBackBottom <> 0 And ComboBoxEx1.Items.Count > 5 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.offsetBackBottom & " / " & " / " & " / " & " / ")
                        End If
                    ElseIf partCNC.partName.Contains(cabConstants.nameDoorLeft) Or partCNC.partName.Contains(cabConstants.nameDoorRight) Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapFrontLeft <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapFrontLeft & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapFrontRight <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapFrontRight & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapFrontTop <> 0 And ComboBoxEx1.Items.Count > 4 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapFrontTop & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapFrontBottom <> 0 And ComboBoxEx1.Items.Count > 5 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapFrontBottom & " / " & " / " & " / " & " / ")
                        End If
                    End If
                End If
            ElseIf partCNC.partOrientation = "ZY" Or partCNC.partOrientation = "YZ" Then
                ' Side panels at level 0 use the cabinet-level side overlaps. Their top and bottom
                ' corners share the same overlap fields as the top and bottom panels, but here
                ' they are chosen when cabDetail is 1.
                If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > partCNC.idParentAreaprop Then
                    If (partCNC.partName = cabConstants.nameSeiteLinks) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0) Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideFront <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideFront & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideBack <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideBack & " / " & " / " & " / " & " / ")
                        End If
                        ' The left side places the top-left corner overlap in slot 4 and the
                        ' bottom-left overlap in slot 5. Each appears only if its cabDetail value
                        ' is 1 and the combo has room for the slot.
                        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop = 1) And (ComboBoxEx1.Items.Count > 4) Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft & " / " & " / " & " / " & " / ")
                        End If
                        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop = 1) And (ComboBoxEx1.Items.Count > 5) Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft & " / " & " / " & " / " & " / ")
                        End If
                    ElseIf (partCNC.partName = cabConstants.nameSeiteRechts) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Item(partCNC.idParentAreaprop).idLevelprop = 0) Then
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapRightSideFront <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapRightSideFront & " / " & " / " & " / " & " / ")
                        End If
                        If globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapRightSideBack <> 0 Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapRightSideBack & " / " & " / " & " / " & " / ")
                        End If
                        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopRight <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop = 1) And (ComboBoxEx1.Items.Count > 4) Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopRight & " / " & " / " & " / " & " / ")
                        End If
                        If (globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight <> 0) And (globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop = 1) And (ComboBoxEx1.Items.Count > 5) Then
                            ListViewEx1.Items.Add(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight & " / " & " / " & " / " & " / ")
                        End If
                    End If
                End If
                ' The middle side is checked after the left/right block and does not depend on the
                ' area level. It shows the parent area's overlapVertical values in slots 2 to 5.
                If partCNC.partName = cabConstants.nameMittelSeite And globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList.Count > partCNC.idParentAreaprop Then
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapVerticalFront <> 0 Then
                        ListViewEx1.Items.Add(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapVerticalFront & " / " & " / " & " / " & " / ")
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapVerticalBack <> 0 Then
                        ListViewEx1.Items.Add(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapVerticalBack & " / " & " / " & " / " & " / ")
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapVerticalTop <> 0 And ComboBoxEx1.Items.Count > 4 Then
                        ListViewEx1.Items.Add(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapVerticalTop & " / " & " / " & " / " & " / ")
                    End If
                    If globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapVerticalBottom <> 0 And ComboBoxEx1.Items.Count > 5 Then
                        ListViewEx1.Items.Add(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription & globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(partCNC.idParentAreaprop).cabAreaParameters.overlapVerticalBottom & " / " & " / " & " / " & " / ")
                    End If
                End If
            End If
            ' Called only after all rows are added, so the arrow values reflect the finished list.
            ' Any orientation other than the three pairs adds no rows but still reaches this call.
            findChangesForArrow()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the four changeSize fields from the text of every ListViewEx1 row. It works out the
    ''' same addID shift as findChangedSize, so it matches the same labels.
    ''' </summary>
    Private Sub findChangesForArrow()
        ' All four fields are reset first. An edge with no matching row therefore ends at 0 rather
        ' than keeping a value from an earlier pass.
        changeSizeFront = 0
        changeSizeBack = 0
        changeSizeRight = 0
        changeSizeLeft = 0
        Dim addID As Integer = 0
        If ComboBoxEx1.Items.Count > 6 Then addID = addIDComboTasche
        ' Every row is scanned, including rows added before findChangedSize ran. If two rows start
        ' with the same label, the later one overwrites the earlier value.
        For i As Integer = 0 To ListViewEx1.Items.Count - 1
            Dim mys As String = ListViewEx1.Items(i).Text
            ' Rows are parsed only when the combo has more than five items. With three to five
            ' items all four fields stay at 0, even though findChangedSize may have added rows for
            ' slots 2 and 3.
            If ComboBoxEx1.Items.Count > 5 Then
                ' A row is matched by the exact prefix of label plus trennerDescription. Replace
                ' then removes that prefix so the number comes first. For the example row with 20,
                ' the remaining text is "20 /  /  /  / " and changeSizeFront becomes 20.
                If mys.StartsWith(ComboBoxEx1.Items(2 + addID).ToString & trennerDescription) Then
                    ' valFromString reads a comma as the decimal point and stops at the first "/". So " 2,5 /  /  /  /
                    ' " gives 2.5, and text with no leading number gives 0.
                    changeSizeFront = valFromString(Replace(ListViewEx1.Items(i).Text, ComboBoxEx1.Items(2 + addID).ToString & trennerDescription, ""))
                End If
                ' The same prefix match is used for slot 3, which gives changeSizeBack.
                If mys.StartsWith(ComboBoxEx1.Items(3 + addID).ToString & trennerDescription) Then
                    changeSizeBack = valFromString(Replace(ListViewEx1.Items(i).Text, ComboBoxEx1.Items(3 + addID).ToString & trennerDescription, ""))
                End If
                ' The prefix for slot 4 gives changeSizeRight. This holds even when the row held a
                ' back-panel top offset, a door top overlap or a side's top corner.
                If mys.StartsWith(ComboBoxEx1.Items(4 + addID).ToString & trennerDescription) Then
                    changeSizeRight = valFromString(Replace(ListViewEx1.Items(i).Text, ComboBoxEx1.Items(4 + addID).ToString & trennerDescription, ""))
                End If
                ' The prefix for slot 5 gives changeSizeLeft, whichever figure findChangedSize put
                ' in that slot.
                If mys.StartsWith(ComboBoxEx1.Items(5 + addID).ToString & trennerDescription) Then
                    changeSizeLeft = valFromString(Replace(ListViewEx1.Items(i).Text, ComboBoxEx1.Items(5 + addID).ToString & trennerDescription, ""))
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Asks the user for a DXF file and passes the chosen path on to importDXF.
    ''' </summary>
    Private Sub ButtonX5_Click(sender As Object, e As EventArgs) Handles ButtonX5.Click
        Dim fileToImport As String = ""
        Dim fd As OpenFileDialog = New OpenFileDialog
        ' The filter shows only files ending in .dxf in the dialog.
        fd.Filter = "DXF Files (*.dxf)|*.dxf"
        ' fileToImport is set only when the user confirms the dialog.
        If fd.ShowDialog() = DialogResult.OK Then
            fileToImport = fd.FileName
        End If
        ' importDXF is called whether or not a file was chosen. When the dialog is cancelled, it
        ' receives the initial value of fileToImport.
        importDXF(fileToImport)
    End Sub
End Class
