' Copies hardware entries picked in a grid from a loaded catalogue (DataNew) into the program's
' global CNC hardware lists. It then saves and reloads the hardware. One click handler walks every
' grid row and keeps the rows whose first cell is ticked. The first ticked category checkbox
' decides which catalogue list is searched, using the name in the row's third cell. When both of
' the first two category checkboxes are visible, only three categories are handled, and each row
' index is passed to a per-category helper instead of being copied inline. After the loop a
' confirmation message is shown and changeVarsUI saves and then loads the hardware.
Imports DevComponents.DotNetBar

Partial Public Class ImportHardware
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the import rows. Column 0 is read as the tick that selects a row, and column 2 as the
    ''' name looked up in the catalogue. Column 1 is not read by this handler.
    ''' </summary>
    Friend WithEvents DataGridView1 As DataGridView
    ''' <summary>
    ''' CheckBoxX1 to CheckBoxX10 pick the hardware category. They are tested in numeric order, so
    ''' if several are ticked the lowest-numbered one wins for every row. With none ticked, ticked
    ''' rows are ignored. In order they lead to hinges, drawers, plinth legs, covers, lids,
    ''' patterns, connections, free patterns, sliding doors and cloth rails.
    ''' </summary>
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX3 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX4 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX5 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX6 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX7 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX8 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX9 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX10 As DevComponents.DotNetBar.Controls.CheckBoxX

    ''' <summary>
    ''' Source catalogue for the inline branch. It must be set before the button is clicked, because
    ''' a Nothing here fails as soon as a ticked row reaches a category lookup.
    ''' </summary>
    Public Property DataNew As DataModel
    ''' <summary>
    ''' Appends to the global lists rather than replacing them, so entries already there are kept.
    ''' The message, save and load at the end run even when no row was ticked or nothing matched.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        ' Or (not OrElse) evaluates both visibility tests. The inline branch runs when either of
        ' the first two category checkboxes is hidden. For example, X1 visible and X2 hidden takes
        ' this branch and supports all ten categories, while both visible goes to the Else branch,
        ' which supports only three.
        If CheckBoxX1.Visible = False Or CheckBoxX2.Visible = False Then
            ' Rows are visited top to bottom, so imported entries land at the end of the target
            ' list in grid order.
            For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
                ' The cell value is compared loosely with True. A cell holding Nothing converts to
                ' False, so an untouched row is not imported.
                If DataGridView1(0, i).Value = True Then
                    ' Exactly one category branch runs per ticked row, chosen by the first checked
                    ' box in this chain.
                    If CheckBoxX1.Checked = True Then
                        ' Rows are matched by the name in grid column 2. Only the first catalogue
                        ' entry with that name is copied, and a row with no match is skipped
                        ' without notice. There is no check against names already in the local
                        ' list, so importing the same row twice adds a second entry.
                        Dim detailsToCopy = DataNew.cabHingesListDM.Where(Function(x) x.hingeName = DataGridView1(2, i).Value).ToList
                        ' Count > 0 guards the (0) index below, which would throw on an empty
                        ' list.
                        If detailsToCopy.Count > 0 Then
                            ' The empty object is added first and then filled through Last. This
                            ' works only because nothing else appends to this list between the Add
                            ' and the assignments. Fields not assigned here keep whatever the
                            ' cncHinges constructor gives them.
                            globalVars.cabCNCHingesList.Add(New cncHinges)
                            globalVars.cabCNCHingesList.Last.hinge3DG = detailsToCopy(0).hinge3DG
                            globalVars.cabCNCHingesList.Last.hingeDistForInternalDrawer = detailsToCopy(0).hingeDistForInternalDrawer
                            globalVars.cabCNCHingesList.Last.hingeFamilyName = detailsToCopy(0).hingeFamilyName
                            globalVars.cabCNCHingesList.Last.hingeHoles = detailsToCopy(0).hingeHoles
                            globalVars.cabCNCHingesList.Last.hingeName = detailsToCopy(0).hingeName
                            globalVars.cabCNCHingesList.Last.hingePrice = detailsToCopy(0).hingePrice
                            globalVars.cabCNCHingesList.Last.hingeType = detailsToCopy(0).hingeType
                            globalVars.cabCNCHingesList.Last.hingeMinOverlap = detailsToCopy(0).hingeMinOverlap
                        End If
                    ElseIf CheckBoxX2.Checked = True Then   'SE BISOGNA IMPORTARE I CASSETTI
                        ' Drawers follow the same rule as hinges: the first catalogue entry whose
                        ' drawerName equals the row's column 2 value, nothing added when none
                        ' matches, and no duplicate check.
                        Dim detailsToCopy = DataNew.cabDrawersListDM.Where(Function(x) x.drawerName = DataGridView1(2, i).Value).ToList
                        If detailsToCopy.Count > 0 Then
                            globalVars.cabCNCDrawersList.Add(New cncDrawers)
                            globalVars.cabCNCDrawersList.Last.drawerDistToElementBelow = detailsToCopy(0).drawerDistToElementBelow
                            globalVars.cabCNCDrawersList.Last.drawerDistToSideBackSystemDrawer = detailsToCopy(0).drawerDistToSideBackSystemDrawer
                            globalVars.cabCNCDrawersList.Last.drawerDistToSideBottomSystemDrawer = detailsToCopy(0).drawerDistToSideBottomSystemDrawer
                            globalVars.cabCNCDrawersList.Last.drawerDistToSideWoodenDrawer = detailsToCopy(0).drawerDistToSideWoodenDrawer
                            globalVars.cabCNCDrawersList.Last.drawerFamilyName = detailsToCopy(0).drawerFamilyName
                            globalVars.cabCNCDrawersList.Last.drawerHoles = detailsToCopy(0).drawerHoles
                            globalVars.cabCNCDrawersList.Last.drawerGrooves = detailsToCopy(0).drawerGrooves
                            globalVars.cabCNCDrawersList.Last.drawerName = detailsToCopy(0).drawerName
                            globalVars.cabCNCDrawersList.Last.drawerPrice = detailsToCopy(0).drawerPrice
                            globalVars.cabCNCDrawersList.Last.drawerType = detailsToCopy(0).drawerType

                            ' The back-system, bottom-system and wooden-drawer measures are all
                            ' copied together, so the new entry carries every one of them whatever
                            ' its drawerType.
                            globalVars.cabCNCDrawersList.Last.drawerHeightBackSystemDrawer = detailsToCopy(0).drawerHeightBackSystemDrawer
                            globalVars.cabCNCDrawersList.Last.drawerLengthBottomSystemDrawer = detailsToCopy(0).drawerLengthBottomSystemDrawer
                            globalVars.cabCNCDrawersList.Last.drawerLengthWoodenDrawer = detailsToCopy(0).drawerLengthWoodenDrawer

                            globalVars.cabCNCDrawersList.Last.drawerMake = detailsToCopy(0).drawerMake

                            globalVars.cabCNCDrawersList.Last.drawerMaxWidth = detailsToCopy(0).drawerMaxWidth
                            globalVars.cabCNCDrawersList.Last.drawerMinDepth = detailsToCopy(0).drawerMinDepth
                            globalVars.cabCNCDrawersList.Last.drawerMinHeight = detailsToCopy(0).drawerMinHeight

                            globalVars.cabCNCDrawersList.Last.drawerDistToBottomBottomSystemDrawer = detailsToCopy(0).drawerDistToBottomBottomSystemDrawer

                        End If
                    ElseIf CheckBoxX3.Checked = True Then  'IMPORTO I PIEDI
                        ' Legs are matched on legName. Besides the diameter and heights, the
                        ' grooves and holes pattern values are carried across too.
                        Dim detailsToCopy = DataNew.cabPlinthLegListDM.Where(Function(x) x.legName = DataGridView1(2, i).Value).ToList
                        If detailsToCopy.Count > 0 Then
                            globalVars.cabCNCPlinthLegList.Add(New cncPlinthLeg)

                            globalVars.cabCNCPlinthLegList.Last.legDiameter = detailsToCopy(0).legDiameter
                            globalVars.cabCNCPlinthLegList.Last.legFamilyName = detailsToCopy(0).legFamilyName
                            globalVars.cabCNCPlinthLegList.Last.legHeight = detailsToCopy(0).legHeight
                            globalVars.cabCNCPlinthLegList.Last.legHeightMin = detailsToCopy(0).legHeightMin
                            globalVars.cabCNCPlinthLegList.Last.legName = detailsToCopy(0).legName
                            globalVars.cabCNCPlinthLegList.Last.legPrice = detailsToCopy(0).legPrice
                            globalVars.cabCNCPlinthLegList.Last.patternGrooves = detailsToCopy(0).patternGrooves
                            globalVars.cabCNCPlinthLegList.Last.patternHoles = detailsToCopy(0).patternHoles

                        End If
                    ElseIf CheckBoxX4.Checked = True Then  'IMPORTO LA COVER
                        ' Covers copy only four values. Anything else on a cncCover stays as the
                        ' constructor leaves it.
                        Dim detailsToCopy = DataNew.cabCoverListDM.Where(Function(x) x.coverName = DataGridView1(2, i).Value).ToList
                        If detailsToCopy.Count > 0 Then
                            globalVars.cabCNCCoverList.Add(New cncCover)
                            globalVars.cabCNCCoverList.Last.coverMinHeight = detailsToCopy(0).coverMinHeight
                            globalVars.cabCNCCoverList.Last.coverName = detailsToCopy(0).coverName
                            globalVars.cabCNCCoverList.Last.coverPrice = detailsToCopy(0).coverPrice
                            globalVars.cabCNCCoverList.Last.coverHoles = detailsToCopy(0).coverHoles
                        End If
                    ElseIf CheckBoxX5.Checked = True Then  'IMPORTO LA LID
                        ' Lids keep lidHingeName as a value only. This branch does not bring in
                        ' the hinge it names, so that hinge would have to be imported through the
                        ' hinge category.
                        Dim detailsToCopy = DataNew.cabLidListDM.Where(Function(x) x.lidName = DataGridView1(2, i).Value).ToList
                        If detailsToCopy.Count > 0 Then
                            globalVars.cabCNCLidList.Add(New cncLid)

                            globalVars.cabCNCLidList.Last.lidHingeName = detailsToCopy(0).lidHingeName
                            globalVars.cabCNCLidList.Last.lidName = detailsToCopy(0).lidName
                            globalVars.cabCNCLidList.Last.lidPrice = detailsToCopy(0).lidPrice
                            globalVars.cabCNCLidList.Last.patternGrooves = detailsToCopy(0).patternGrooves
                            globalVars.cabCNCLidList.Last.patternHoles = detailsToCopy(0).patternHoles
                        End If
                    ElseIf CheckBoxX6.Checked = True Then  'IMPORTO i PATTERN
                        ' Patterns are matched on patternName and copied on their own. Nothing
                        ' else that names them is brought in with them.
                        Dim detailsToCopy = DataNew.cabPatternListDM.Where(Function(x) x.patternName = DataGridView1(2, i).Value).ToList
                        If detailsToCopy.Count > 0 Then
                            globalVars.cabCNCPatternList.Add(New cncPatterns)

                            globalVars.cabCNCPatternList.Last.patternName = detailsToCopy(0).patternName
                            globalVars.cabCNCPatternList.Last.patternPrice = detailsToCopy(0).patternPrice
                            globalVars.cabCNCPatternList.Last.patternMinDepth = detailsToCopy(0).patternMinDepth
                            globalVars.cabCNCPatternList.Last.patternMinHeight = detailsToCopy(0).patternMinHeight
                            globalVars.cabCNCPatternList.Last.patternPrice = detailsToCopy(0).patternPrice
                            globalVars.cabCNCPatternList.Last.patternGrooves = detailsToCopy(0).patternGrooves
                            globalVars.cabCNCPatternList.Last.patternHoles = detailsToCopy(0).patternHoles
                            globalVars.cabCNCPatternList.Last.patternType = detailsToCopy(0).patternType
                        End If
                    ElseIf CheckBoxX7.Checked = True Then  'IMPORTO I CONNECTIONS
                        ' Connections copy connectionPatterns as it stands. This branch does not
                        ' import the patterns it refers to.
                        Dim detailsToCopy = DataNew.cabConnectionsListDM.Where(Function(x) x.connectionName = DataGridView1(2, i).Value).ToList
                        If detailsToCopy.Count > 0 Then
                            globalVars.cabCNCConnectionList.Add(New cncConnections)

                            globalVars.cabCNCConnectionList.Last.connectionName = detailsToCopy(0).connectionName
                            globalVars.cabCNCConnectionList.Last.connectionInsertPY = detailsToCopy(0).connectionInsertPY
                            globalVars.cabCNCConnectionList.Last.connectionPatterns = detailsToCopy(0).connectionPatterns
                            globalVars.cabCNCConnectionList.Last.connectionReplaceAngular = detailsToCopy(0).connectionReplaceAngular
                            globalVars.cabCNCConnectionList.Last.connectionReplaceIDAngular = detailsToCopy(0).connectionReplaceIDAngular
                            globalVars.cabCNCConnectionList.Last.connectionValidFrom = detailsToCopy(0).connectionValidFrom
                        End If
                    ElseIf CheckBoxX8.Checked = True Then  'IMPORTO I FREE PATTERN
                        ' Free patterns bring their part list and its amount across together, so
                        ' both stay paired in the copied entry.
                        Dim detailsToCopy = DataNew.cabFreePatternListDM.Where(Function(x) x.freePatternName = DataGridView1(2, i).Value).ToList
                        If detailsToCopy.Count > 0 Then
                            globalVars.cabCNCFreePatternList.Add(New cncFreePattern)

                            globalVars.cabCNCFreePatternList.Last.freePatternName = detailsToCopy(0).freePatternName
                            globalVars.cabCNCFreePatternList.Last.freePatternAmountInPartList = detailsToCopy(0).freePatternAmountInPartList
                            globalVars.cabCNCFreePatternList.Last.freePatternHoles = detailsToCopy(0).freePatternHoles
                            globalVars.cabCNCFreePatternList.Last.freePatternPartList = detailsToCopy(0).freePatternPartList
                            globalVars.cabCNCFreePatternList.Last.freePatternPrice = detailsToCopy(0).freePatternPrice
                            globalVars.cabCNCFreePatternList.Last.freePatternType = detailsToCopy(0).freePatternType
                        End If
                    ElseIf CheckBoxX9.Checked = True Then  'IMPORTO I SLIDING DOOR
                        ' Sliding doors have the longest field set. Groove sizes, the three lane
                        ' offsets, the overlaps, frame width and the mirror flag are all taken
                        ' from the first name match.
                        Dim detailsToCopy = DataNew.cabSlidingDoorsListDM.Where(Function(x) x.slidingDoorName = DataGridView1(2, i).Value).ToList
                        If detailsToCopy.Count > 0 Then
                            globalVars.cabCNCSlidingDoorsList.Add(New cncSlidingDoor)

                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorName = detailsToCopy(0).slidingDoorName
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorDepthOfGroove = detailsToCopy(0).slidingDoorDepthOfGroove
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorFillingOverlap = detailsToCopy(0).slidingDoorFillingOverlap
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorFrameWidth = detailsToCopy(0).slidingDoorFrameWidth
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorGrooveForLanes = detailsToCopy(0).slidingDoorGrooveForLanes
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorHoles = detailsToCopy(0).slidingDoorHoles
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorMirrorInX = detailsToCopy(0).slidingDoorMirrorInX
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorName = detailsToCopy(0).slidingDoorName
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane1 = detailsToCopy(0).slidingDoorOffsetLane1
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane2 = detailsToCopy(0).slidingDoorOffsetLane2
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane3 = detailsToCopy(0).slidingDoorOffsetLane3
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorOverlapBottom = detailsToCopy(0).slidingDoorOverlapBottom
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorOverlapDoors = detailsToCopy(0).slidingDoorOverlapDoors
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorOverlapTop = detailsToCopy(0).slidingDoorOverlapTop
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorPrice = detailsToCopy(0).slidingDoorPrice
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorType = detailsToCopy(0).slidingDoorType
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorWidthOfGroove = detailsToCopy(0).slidingDoorWidthOfGroove
                            globalVars.cabCNCSlidingDoorsList.Last.slidingDoorWidthOfGrooveBottom = detailsToCopy(0).slidingDoorWidthOfGrooveBottom
                        End If
                    ElseIf CheckBoxX10.Checked = True Then  'IMPORTO IL RAIL
                        ' Cloth rails match on clothRailName and copy the side and top distances
                        ' with their grooves and holes patterns.
                        Dim detailsToCopy = DataNew.cabClothRailListDM.Where(Function(x) x.clothRailName = DataGridView1(2, i).Value).ToList
                        If detailsToCopy.Count > 0 Then
                            globalVars.cabCNCClothRailList.Add(New cncClothRail)

                            globalVars.cabCNCClothRailList.Last.clothRailName = detailsToCopy(0).clothRailName
                            globalVars.cabCNCClothRailList.Last.clothRailDistSide = detailsToCopy(0).clothRailDistSide
                            globalVars.cabCNCClothRailList.Last.clothRailDistTop = detailsToCopy(0).clothRailDistTop
                            globalVars.cabCNCClothRailList.Last.clothRailPrice = detailsToCopy(0).clothRailPrice
                            globalVars.cabCNCClothRailList.Last.patternGrooves = detailsToCopy(0).patternGrooves
                            globalVars.cabCNCClothRailList.Last.patternHoles = detailsToCopy(0).patternHoles

                        End If
                    End If
                End If
            Next
        Else
            ' Reached only when both CheckBoxX1 and CheckBoxX2 are visible. Here only the row
            ' index i is passed on, and no catalogue lookup happens in this handler.
            For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
                ' Picks ticked rows with the same loose comparison with True as the inline branch.
                If DataGridView1(0, i).Value = True Then
                    If CheckBoxX1.Checked = True Then
                        ' Categories four to ten have no case in this branch. With one of those
                        ' ticked, the loop imports nothing, but the success message, save and load
                        ' still run.
                        addHingeFromImport(i)
                    ElseIf CheckBoxX2.Checked = True Then
                        addDrawerFromImport(i)
                    ElseIf CheckBoxX3.Checked = True Then
                        addPlinthLegFromImport(i)

                    End If
                End If
            Next
        End If

        ' The message text is detailsImport followed by OK. It is shown after the loop whatever
        ' the number of rows actually added.
        TelteDex2017.showMsgTelteDex(useLanguage.detailsImport & " " & "OK", useLanguage.detailsImport, True)

        ' Called once after all rows, so a whole batch is stored by a single save rather than one
        ' save per row.
        changeVarsUI.saveHardware()

        ' Runs after the save, once per click, as the last step of the handler.
        changeVarsUI.loadHardware()
    End Sub


End Class
