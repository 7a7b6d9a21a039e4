Imports TelteDex
Imports TelteDex.Entity
Imports TelteDex.Net2000

Partial Public Class ImportHardware
    Inherits System.Windows.Forms.Form

    '######## ParameterConstruct #########################################################################################        
    Private Sub addDrawerFromImport(dataC As Integer)
        ' Reads one row of DataGridView1, chosen by dataC, and writes it into the shared
        ' globalVars.cabCNCDrawersList, either by appending a new drawer or by rewriting the
        ' drawer at the index found below. myDrawerIsFound holds that index, and -1 means no
        ' match. It stays -1 when the list is empty, so an empty catalogue always leads to the
        ' create branch when column 1 has text.
        Dim myDrawerIsFound As Integer = -1
        ' Advances for every drawer in the scan, matched or not, so at any point it equals the
        ' list position of the drawer being tested and can be stored as an index for the
        ' update branch.
        Dim drawerCounter As Integer = 0
        ' Defaults to 1. Only an exact "1" in column 39 switches it to 2, so an empty or other
        ' cell keeps the default.
        Dim drawerType As Integer = 1
        ' Empty by default, so the family comparison below uses the text of column 1 unchanged
        ' unless column 39 is "1".
        Dim drawerSuffix As String = ""
        ' Reused for two '/' splits, first of column 30 and later of column 34. Each split
        ' replaces the previous array, so the column 30 result is no longer available once
        ' column 34 has been split.
        Dim splitResult As String()

        ' Column 39 sets the drawer type and the family suffix together. A row with "1"
        ' therefore only matches catalogue families whose name is column 1 followed by
        ' "_Innen".
        If DataGridView1.Item(39, dataC).Value = "1" Then
            drawerType = 2 ' Innensystemschublade
            drawerSuffix = "_Innen"
        End If

        ' Linear scan with no early exit. If several drawers share both name and family, the
        ' index of the last one wins and only that drawer is updated.
        For Each drawer As cncDrawers In globalVars.cabCNCDrawersList
            ' A match needs both parts: the drawer name must equal column 2 and the family
            ' must equal column 1 plus the suffix. For example, column 1 "K1" with column 39
            ' "1" looks for family "K1_Innen".
            If (drawer.drawerName = DataGridView1.Item(2, dataC).Value) And (drawer.drawerFamilyName = DataGridView1.Item(1, dataC).Value & drawerSuffix) Then
                myDrawerIsFound = drawerCounter
            End If
            ' Incremented after the test, so the first drawer is recorded as index 0, matching
            ' the indexer used in the update branch.
            drawerCounter += 1
        Next

        ' Creating also needs text in column 1. A row that has no match and an empty column 1
        ' falls into the Else branch, whose own test then skips it, so nothing is written for
        ' that row.
        If (myDrawerIsFound = -1) And (DataGridView1.Item(1, dataC).Value <> "") Then ' Drawer can't be found warning will be set later
            ' The new drawer is appended, and every following line in this branch reaches it
            ' through Last. Nothing else may be added to the list before this branch ends, or
            ' the writes would land on another drawer.
            globalVars.cabCNCDrawersList.Add(New cncDrawers(DataGridView1.Item(2, dataC).Value))
            ' The family gets "_Import" appended after the suffix. A later import of the same
            ' row compares against column 1 plus the suffix only, so it does not match this
            ' drawer.
            globalVars.cabCNCDrawersList.Last.drawerFamilyName = DataGridView1.Item(1, dataC).Value & drawerSuffix & "_Import"
            globalVars.cabCNCDrawersList.Last.drawerType = drawerType
            ' Val reads the leading number of the cell text, so "450 mm" gives 450 and a cell
            ' with no leading number gives 0.
            globalVars.cabCNCDrawersList.Last.drawerMinDepth = Val(DataGridView1.Item(5, dataC).Value)
            ' Starts at 0 and is replaced by column 37 only when column 40 marks the row as a
            ' system drawer.
            globalVars.cabCNCDrawersList.Last.drawerMinHeight = 0
            globalVars.cabCNCDrawersList.Last.drawerMake = 1 ' Standard Holzschublade - immer fuer die erste Schublade
            ' Column 6 feeds the wooden drawer length here and, for system drawers, the bottom
            ' length as well.
            globalVars.cabCNCDrawersList.Last.drawerLengthWoodenDrawer = Val(DataGridView1.Item(6, dataC).Value)
            ' Val stops at the slash, so a column 30 value of "37/5" gives 37 here. The part
            ' after the slash feeds drawerDistToElementBelow further down, and the same column
            ' also sets a system hole offset at the end of this branch.
            globalVars.cabCNCDrawersList.Last.drawerDistToSideWoodenDrawer = Val(DataGridView1.Item(30, dataC).Value)
            ' Only an exact "1" in column 40 makes a system drawer. This one flag decides both
            ' the extra dimensions set here and whether the system hole block at the end of
            ' the branch runs.
            If DataGridView1.Item(40, dataC).Value = "1" Then
                ' Replaces the 0 set above, so wooden drawers keep a minimum height of 0.
                globalVars.cabCNCDrawersList.Last.drawerMinHeight = Val(DataGridView1.Item(37, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerMake = 2 ' Systemschublade

                ' The back and bottom side distances come from columns 38 and 35.
                globalVars.cabCNCDrawersList.Last.drawerDistToSideBackSystemDrawer = Val(DataGridView1.Item(38, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerDistToSideBottomSystemDrawer = Val(DataGridView1.Item(35, dataC).Value)

                ' Back height is read from column 36.
                globalVars.cabCNCDrawersList.Last.drawerHeightBackSystemDrawer = Val(DataGridView1.Item(36, dataC).Value)
                ' Reuses column 6, so the bottom length of a system drawer always equals the
                ' wooden length written above.
                globalVars.cabCNCDrawersList.Last.drawerLengthBottomSystemDrawer = Val(DataGridView1.Item(6, dataC).Value)

            End If
            ' Fallback value of 1 that stays in place when column 30 has no part after a
            ' slash.
            globalVars.cabCNCDrawersList.Last.drawerDistToElementBelow = 1
            ' For example, "37/5" splits into {"37","5"} and sets 5, while "37" gives a single
            ' element and leaves the 1.
            splitResult = Split(DataGridView1.Item(30, dataC).Value, "/")
            If splitResult.Length > 1 Then
                globalVars.cabCNCDrawersList.Last.drawerDistToElementBelow = Val(splitResult(1))
            End If
            ' Clearing first means the hole list holds only this row's holes. They are then
            ' appended in a fixed order: side hole pairs by Y offset first, system holes last.
            globalVars.cabCNCDrawersList.Last.drawerHoles.Clear()
            globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)  ' Holzschublade wird immer eine neue
            ' Every hole gets the same drilled part, reference ID and type. Only direction,
            ' position, depth and diameter differ from hole to hole.
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
            ' Side holes point along negative X and keep X at 0, so they are placed by Y and Z
            ' alone.
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
            ' First pair: Y from column 7 and Z from column 14. All side holes share their
            ' depth from column 13 and their diameter from column 8.
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value)
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(14, dataC).Value)
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)

            ' A second hole at the same Y is added only when column 15 is positive. An empty
            ' cell gives 0 and skips it.
            If Val(DataGridView1.Item(15, dataC).Value) > 0 Then
                globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(15, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
            End If

            ' Unlike the later offset pairs, this hole is added without testing column 9. An
            ' empty column 9 therefore puts it at the Y of column 7 alone, with Z from column
            ' 16.
            globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)  ' Systemschublade
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
            ' Y is column 7 plus column 9. For example, 37 + 32 = 69.
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(9, dataC).Value)
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(16, dataC).Value)
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
            globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)

            ' Partner hole at the same Y with Z from column 17, added only when column 17 is
            ' positive.
            If Val(DataGridView1.Item(17, dataC).Value) > 0 Then
                globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)  ' Systemschublade
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(9, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(17, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
            End If


            ' Columns 10, 11 and 12 are optional Y offsets from column 7. Each positive one
            ' adds a hole with Z from column 18, 20 or 22, and can add a partner with Z from
            ' column 19, 21 or 23.
            If Val(DataGridView1.Item(10, dataC).Value) > 0 Then
                globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
                ' For example, column 7 = 37 and column 10 = 64 give Y = 101.
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(10, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(18, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                ' Nested inside the column 10 test, so a Z in column 19 is ignored whenever
                ' column 10 is not positive.
                If Val(DataGridView1.Item(19, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(10, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(19, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                End If
            End If

            ' Same pattern as the column 10 block: offset from column 11, Z from column 20,
            ' partner Z from column 21.
            If Val(DataGridView1.Item(11, dataC).Value) > 0 Then
                globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(11, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(20, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                ' This partner exists only inside the column 11 block, so it needs both column
                ' 11 and column 21 to be positive.
                If Val(DataGridView1.Item(21, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(11, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(21, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                End If
            End If


            ' The last optional offset, column 12, with Z from column 22 and partner Z from
            ' column 23.
            If Val(DataGridView1.Item(12, dataC).Value) > 0 Then
                globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(12, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(22, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                ' Partner hole for column 23, added only when both column 12 and column 23 are
                ' positive.
                If Val(DataGridView1.Item(23, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = 0
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(12, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(23, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                End If
            End If


            ' drawerMake is 2 only if column 40 was "1" above, so wooden drawers get no holes
            ' from this block.
            If globalVars.cabCNCDrawersList.Last.drawerMake = 2 Then
                globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                ' These holes point along negative Y with Y at 0, so they are placed by X and
                ' Z instead.
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                ' X comes from column 28 and the first Z from column 29. Depth is read from
                ' column 32 and diameter from column 33 for every hole in this block.
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = Val(DataGridView1.Item(28, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = 0
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(29, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(32, dataC).Value)
                globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(33, dataC).Value)

                ' Z values build on each other: column 29, then plus column 30, then plus
                ' column 31. For example, 20, 32 and 64 give Z = 20, 52 and 116. Val reads
                ' "32/5" as 32.
                If Val(DataGridView1.Item(30, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = Val(DataGridView1.Item(28, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = 0
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(29, dataC).Value) + Val(DataGridView1.Item(30, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(32, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(33, dataC).Value)
                End If

                ' The third hole depends only on column 31 being positive, not on column 30.
                ' When column 30 is 0, its Z is simply column 29 plus column 31.
                If Val(DataGridView1.Item(31, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = Val(DataGridView1.Item(28, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = 0
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(29, dataC).Value) + Val(DataGridView1.Item(30, dataC).Value) + Val(DataGridView1.Item(31, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(32, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(33, dataC).Value)
                End If

                ' A slash in column 34 adds one more hole whose Z adds the part after the
                ' slash to the running sum. For example, "0/16" after the sum of 116 gives
                ' 132.
                splitResult = Split(DataGridView1.Item(34, dataC).Value, "/")
                If splitResult.Length > 1 Then
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeType = 2

                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosX = Val(DataGridView1.Item(28, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosY = 0
                    ' Only the segment after the first slash counts. With "a/b/c",
                    ' splitResult(1) is "b" and the rest is dropped.
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = Val(DataGridView1.Item(29, dataC).Value) + Val(DataGridView1.Item(30, dataC).Value) +
                        Val(DataGridView1.Item(31, dataC).Value) + Val(splitResult(1))

                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = Val(DataGridView1.Item(32, dataC).Value)
                    globalVars.cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(33, dataC).Value)
                End If

            End If
        Else ' Drawer can be found
            ' Reached only when a match exists, or when column 1 is empty and no drawer
            ' matched. This test lets the second case pass through without any change.
            If myDrawerIsFound <> -1 Then
                ' The found drawer is rewritten in place through its index. Its family becomes
                ' column 1 plus the suffix and "_Import", as in the create branch, so
                ' the same row no longer matches it on a second import.
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerFamilyName = DataGridView1.Item(1, dataC).Value & drawerSuffix & "_Import"
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerType = drawerType
                ' All the listed fields are overwritten from the row. Only fields not set here
                ' keep their earlier catalogue values.
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerMinDepth = Val(DataGridView1.Item(5, dataC).Value)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerMinHeight = 0
                ' Reset to wooden first, so a drawer that was a system drawer becomes wooden
                ' again unless this row has "1" in column 40.
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerMake = 1 ' Standard Holzschublade - immer fuer die erste Schublade
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerLengthWoodenDrawer = Val(DataGridView1.Item(6, dataC).Value)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerDistToSideWoodenDrawer = Val(DataGridView1.Item(30, dataC).Value)
                ' Same column 40 test as in the create branch, and it also decides whether the
                ' system hole block at the end runs.
                If DataGridView1.Item(40, dataC).Value = "1" Then
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerMinHeight = Val(DataGridView1.Item(37, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerMake = 2 ' Systemschublade

                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerDistToSideBackSystemDrawer = Val(DataGridView1.Item(38, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerDistToSideBottomSystemDrawer = Val(DataGridView1.Item(35, dataC).Value)

                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHeightBackSystemDrawer = Val(DataGridView1.Item(36, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerLengthBottomSystemDrawer = Val(DataGridView1.Item(6, dataC).Value)

                End If
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerDistToElementBelow = 1
                ' Same column 30 split as in the create branch: any part after the slash
                ' replaces the default of 1.
                splitResult = Split(DataGridView1.Item(30, dataC).Value, "/")
                If splitResult.Length > 1 Then
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerDistToElementBelow = Val(splitResult(1))
                End If
                ' Clearing drops every hole the catalogue drawer had before, so its hole list
                ' comes only from this row.
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Clear()
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)  ' Holzschublade wird immer eine neue
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                ' Side holes here use the same columns as in the create branch: Y base from
                ' column 7, Z from column 14, depth from column 13 and diameter from column 8.
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(14, dataC).Value)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)

                ' Optional second hole at the same Y, with Z from column 15.
                If Val(DataGridView1.Item(15, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(15, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                End If

                ' Added without any test: Y is column 7 plus column 9, and Z comes from column
                ' 16.
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)  ' Systemschublade
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(9, dataC).Value)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(16, dataC).Value)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)

                ' Partner at the same Y with Z from column 17, added only when that value is
                ' positive.
                If Val(DataGridView1.Item(17, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)  ' Systemschublade
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(9, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(17, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                End If


                ' The offset blocks for columns 10, 11 and 12 follow the create branch, each
                ' adding at most two holes. Together with the base pair and the column 9 pair,
                ' one row gives between two and ten side holes.
                If Val(DataGridView1.Item(10, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(10, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(18, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                    ' Partner with Z from column 19, added only inside the column 10 block.
                    If Val(DataGridView1.Item(19, dataC).Value) > 0 Then
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(10, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(19, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                    End If
                End If

                ' Offset from column 11 with Z from column 20.
                If Val(DataGridView1.Item(11, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(11, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(20, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                    ' Partner with Z from column 21, added only when column 11 is also
                    ' positive.
                    If Val(DataGridView1.Item(21, dataC).Value) > 0 Then
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(11, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(21, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                    End If
                End If


                ' Offset from column 12 with Z from column 22.
                If Val(DataGridView1.Item(12, dataC).Value) > 0 Then
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(12, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(22, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                    ' Partner with Z from column 23, added only when column 12 is also
                    ' positive.
                    If Val(DataGridView1.Item(23, dataC).Value) > 0 Then
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = 0
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = Val(DataGridView1.Item(7, dataC).Value) + Val(DataGridView1.Item(12, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(23, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(13, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(8, dataC).Value)
                    End If
                End If


                ' Runs only when column 40 was "1". In this branch the system holes take X
                ' from column 28, Z from column 29, depth from column 32 and diameter from
                ' column 33.
                If globalVars.cabCNCDrawersList(myDrawerIsFound).drawerMake = 2 Then
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = Val(DataGridView1.Item(28, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = 0
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(29, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(32, dataC).Value)
                    globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(33, dataC).Value)

                    ' Z values build on each other: column 29, then plus 30, then plus 31. For
                    ' example, 20, 32 and 16 give Z = 20, 52 and 68.
                    If Val(DataGridView1.Item(30, dataC).Value) > 0 Then
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = Val(DataGridView1.Item(28, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = 0
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(29, dataC).Value) + Val(DataGridView1.Item(30, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(32, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(33, dataC).Value)
                    End If

                    ' The third hole depends only on column 31 being positive, not on
                    ' column 30.
                    If Val(DataGridView1.Item(31, dataC).Value) > 0 Then
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = Val(DataGridView1.Item(28, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = 0
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(29, dataC).Value) + Val(DataGridView1.Item(30, dataC).Value) + Val(DataGridView1.Item(31, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(32, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(33, dataC).Value)
                    End If

                    ' A slash in column 34 adds a fourth hole, so "0/8" gives 68 + 8 = 76
                    ' in the example above.
                    splitResult = Split(DataGridView1.Item(34, dataC).Value, "/")
                    If splitResult.Length > 1 Then
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Add(New cncHoles)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePartDrilled = 1
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeReferenceID = 20
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeType = 2

                        ' X is the same column 28 value used by the other holes in this block.
                        ' Only Z moves between them.
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosX = Val(DataGridView1.Item(28, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosY = 0
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holePosZ = Val(DataGridView1.Item(29, dataC).Value) + Val(DataGridView1.Item(30, dataC).Value) +
                                    Val(DataGridView1.Item(31, dataC).Value) + Val(splitResult(1))

                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDepth = Val(DataGridView1.Item(32, dataC).Value)
                        globalVars.cabCNCDrawersList(myDrawerIsFound).drawerHoles.Last.holeDiameter = Val(DataGridView1.Item(33, dataC).Value)
                    End If

                End If

            End If
        End If
    End Sub

    '######## ParameterConstruct #########################################################################################


End Class
