Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Issue 12: the main form's ribbon and radial-menu items reach their jobs. Each test clicks the
''' item (its Click event, as the user's click raises it), not the form's code: file menu,
''' undo and redo, settings, hardware windows, part list.
''' </summary>
<Collection("solriBex")>
Public Class MainFormItemTests

    Private Shared answerTimer As Timer

    ''' <summary>A click on a ribbon or radial-menu item, as its view raises it.</summary>
    Friend Shared Sub Click(item As DevComponents.DotNetBar.BaseItem)
        GetType(DevComponents.DotNetBar.BaseItem).GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(item, Nothing)
        Application.DoEvents()
    End Sub

    ''' <summary>A click on a plain button of the main form.</summary>
    Private Shared Sub Click(button As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(button, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>One cabinet of 800 x 720 x 560 with one vertical and two horizontal dividers, drawn.</summary>
    Private Shared Sub StartWithDrawnCabinet()
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "2", False, 0)
        MainForm.drawCabinetLocal(0)
    End Sub

    ''' <summary>A folder of its own for a test's files, empty.</summary>
    Private Shared Function EmptyFolder(name As String) As String
        Dim dir As String = Path.Combine(Application.StartupPath, name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Answers the file dialogs that open from now on as a user does (types fileName, presses
    ''' Save/Open); message boxes get their last button. The timer returns from Tick before it
    ''' presses, since Mono's file dialog may open a message box of its own.
    ''' </summary>
    Private Shared Sub AnswerDialogsWith(fileName As String)
        If answerTimer IsNot Nothing Then answerTimer.Stop()
        answerTimer = New Timer With {.Interval = 200}
        AddHandler answerTimer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.GetType().Name = "DialogForm" Then
                        Dim all As List(Of Control) = Descendants(f)
                        all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = fileName
                        Dim press As Button = all.OfType(Of Button).First(Function(b) b.Text.Contains("Save") Or b.Text.Contains("Open"))
                        f.BeginInvoke(New Action(Sub() press.PerformClick()))
                    ElseIf f.GetType().Name = "MessageBoxForm" Then
                        Dim press As Button = CType(f.GetType().GetField("buttons", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Button()).Last(Function(b) b IsNot Nothing)
                        f.BeginInvoke(New Action(Sub() press.PerformClick()))
                    End If
                Next
            End Sub
        answerTimer.Start()
    End Sub

    Private Shared Function Descendants(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each child As Control In c.Controls
            l.Add(child)
            l.AddRange(Descendants(child))
        Next
        Return l
    End Function

    ''' <summary>The open window of the given type, or Nothing.</summary>
    Private Shared Function OpenWindow(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
    End Function

    <Fact>
    Public Sub FileMenuSavesANewAndOpensAProjectAndLoadsACabinet()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)
        cabDrawing.addCabinetParameters("450", "900", "400", "0", "0", False, 0)
        globalVars.cabParameterList(0).cabName = "Left"
        globalVars.cabParameterList(1).cabName = "Right"
        Dim file As String = Path.Combine(EmptyFolder("filemenu"), "kitchen.tc3d")
        AnswerDialogsWith(file)

        Click(MainForm.ButtonItem47)
        Assert.True(IO.File.Exists(file), "the project was not saved")

        ' New: one cabinet of the ribbon's sizes; nothing changed since saving, so it asks nothing.
        MainForm.TextBoxItem1.Text = "640"
        Click(MainForm.ButtonNew)
        Assert.Equal(640.0, globalVars.cabParameterList.Single().cabParaWidthprop)

        Click(MainForm.ButtonItem9)
        Assert.Equal({"Left", "Right"}, globalVars.cabParameterList.Select(Function(c) c.cabName))
        Assert.Equal(450.0, globalVars.cabParameterList(1).cabParaWidthprop)

        ' A cabinet from a file joins the project: the file's first cabinet, drawn.
        Click(MainForm.ButtonItem157)
        Assert.Equal({"Left", "Right", "Left"}, globalVars.cabParameterList.Select(Function(c) c.cabName))
        Assert.True(globalVars.cabParameterList(2).cabLastPartID > globalVars.cabParameterList(2).cabFirstPartID, "the loaded cabinet was not drawn")
    End Sub

    <Fact>
    Public Sub UndoAndRedoItemsStepThroughTheDrawnStates()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        MainForm.session = New Session(New DataModel(False))
        MainForm.stopUndoRedo = False
        MainForm.ButtonItem48.Enabled = False
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "700", "500", "0", "0", False, 0)
        ' drawCabinetLocal records a state when the last one is older than a few seconds.
        globalVars.lastUndoWritten = Date.MinValue
        MainForm.drawCabinetLocal(0)
        globalVars.cabParameterList(0).cabParaWidthprop = 900
        globalVars.lastUndoWritten = Date.MinValue
        MainForm.drawCabinetLocal(0)

        ' Nothing was undone yet: redo is off and its click does nothing.
        Click(MainForm.ButtonItem48)
        Assert.Equal(900.0, globalVars.cabParameterList(0).cabParaWidthprop)

        Click(MainForm.ButtonItem116)
        Assert.Equal(800.0, globalVars.cabParameterList(0).cabParaWidthprop)
        Assert.True(MainForm.ButtonItem48.Enabled)
        Click(MainForm.ButtonItem48)
        Assert.Equal(900.0, globalVars.cabParameterList(0).cabParaWidthprop)
    End Sub

    <Fact>
    Public Sub SettingsItemsOpenTheirDialogsFilledAndTheSavedValueIsDrawn()
        If TestRun.RunInOwnProcess(Me) Then Return
        StartWithDrawnCabinet()
        Dim width As Double = globalVars.cabParameterList(0).cabAreaList(0).widthprop

        Click(MainForm.ButtonItem84)
        Dim dialog As SettingsCabinet = OpenWindow(Of SettingsCabinet)()
        Assert.NotNull(dialog)
        Dim row As DataGridViewRow = dialog.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = cabConstants.SettingsCabinetText_BreiteConst)
        Assert.Equal("800", CStr(row.Cells(1).Value))
        row.Cells(1).Value = "950"
        dialog.ButtonX1.PerformClick()
        Assert.Equal(950.0, globalVars.cabParameterList(0).cabParaWidthprop)
        Assert.Equal(width + 150, globalVars.cabParameterList(0).cabAreaList(0).widthprop, 3)

        ' The other groups' buttons and the radial menus' details items, each to its own dialog.
        Dim items As New List(Of Tuple(Of DevComponents.DotNetBar.BaseItem, Type)) From {
            Tuple.Create(CType(MainForm.RadialMenuCabDetails, DevComponents.DotNetBar.BaseItem), GetType(SettingsCabinet)),
            Tuple.Create(CType(MainForm.ButtonItem114, DevComponents.DotNetBar.BaseItem), GetType(SettingsPlinth)),
            Tuple.Create(CType(MainForm.ButtonItem96, DevComponents.DotNetBar.BaseItem), GetType(SettingsRoH)),
            Tuple.Create(CType(MainForm.ButtonItem97, DevComponents.DotNetBar.BaseItem), GetType(settingsWoodenDrawer)),
            Tuple.Create(CType(MainForm.RadialMenuEndDetails, DevComponents.DotNetBar.BaseItem), GetType(SettingsEndOfCabinet))}
        For Each item In items
            Click(item.Item1)
            Dim opened As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Visible And f.GetType() Is item.Item2)
            Assert.True(CType(opened.Controls.Find("DataGridView1", True).Single(), DataGridView).Rows.Count > 0, item.Item2.Name & " is empty")
            ' The wooden drawer settings of the interior group are those of the interior drawer.
            If TypeOf opened Is settingsWoodenDrawer Then Assert.True(CType(opened, settingsWoodenDrawer).drawerTypeInterior)
            opened.Close()
        Next
    End Sub

    <Fact>
    Public Sub HardwareButtonsOpenTheirWindowsFilledFromTheLibrary()
        If TestRun.RunInOwnProcess(Me) Then Return
        StartWithDrawnCabinet()
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Tandem 500", .drawerFamilyName = "Tandem", .drawerType = 1})
        globalVars.cabCNCClothRailList.Add(New cncClothRail With {.clothRailName = "Rail oval"})
        globalVars.cabCNCLidList.Add(New cncLid With {.lidName = "Lift up"})
        globalVars.cabCNCSlidingDoorsList.Add(New cncSlidingDoor With {.slidingDoorName = "Slide 2"})
        globalVars.cabCNCPlinthLegList.Add(New cncPlinthLeg With {.legFamilyName = "Legs", .legName = "Leg 100"})
        globalVars.cabCNCFreePatternList.Add(New cncFreePattern With {.freePatternName = "Hanger"})

        Dim items As New List(Of Tuple(Of DevComponents.DotNetBar.BaseItem, Type, String)) From {
            Tuple.Create(CType(MainForm.ButtonItem133, DevComponents.DotNetBar.BaseItem), GetType(DrawerDetails), "Tandem"),
            Tuple.Create(CType(MainForm.ButtonItem129, DevComponents.DotNetBar.BaseItem), GetType(DrawerDetails), "Tandem 500"),
            Tuple.Create(CType(MainForm.ButtonItem130, DevComponents.DotNetBar.BaseItem), GetType(clothRailDetails), "Rail oval"),
            Tuple.Create(CType(MainForm.ButtonItem201, DevComponents.DotNetBar.BaseItem), GetType(LidDetails), "Lift up"),
            Tuple.Create(CType(MainForm.ButtonItem175, DevComponents.DotNetBar.BaseItem), GetType(SlidingDoorDetails), "Slide 2"),
            Tuple.Create(CType(MainForm.ButtonItem231, DevComponents.DotNetBar.BaseItem), GetType(PlinthLegDetails), "Legs"),
            Tuple.Create(CType(MainForm.ButtonItem243, DevComponents.DotNetBar.BaseItem), GetType(FreePattern), "Hanger")}
        For Each item In items
            Click(item.Item1)
            Dim opened As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Visible And f.GetType() Is item.Item2)
            Dim lists As IEnumerable(Of ComboBox) = Descendants(opened).OfType(Of ComboBox)
            Assert.True(lists.Any(Function(c) c.Items.Cast(Of Object).Any(Function(o) o.ToString() = item.Item3)), item.Item2.Name & " does not list " & item.Item3)
            opened.Close()
        Next

        ' The corner item opens the construction details on the cabinet's corners.
        Click(MainForm.RadialMenuCornerDetails1)
        Dim details As VerticalDetails = OpenWindow(Of VerticalDetails)()
        Assert.NotNull(details)
        Assert.NotEmpty(details.ViewportLayout1.Entities)
    End Sub

    ''' <summary>Drops the dragged value on the grid at a point of its client area, as the grid raises the drop: at the screen point.</summary>
    Private Shared Sub Drop(grid As DataGridView, at As Drawing.Point)
        Dim screen As Drawing.Point = grid.PointToScreen(at)
        GetType(TelteDex2017).GetMethod("DataGridView1_DragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(MainForm, {grid, New DragEventArgs(Nothing, 0, screen.X, screen.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    ''' <summary>Material dropped on the part list below its last row, on no cell, is ignored.</summary>
    <Fact>
    Public Sub MaterialDroppedBelowThePartListRowsIsIgnored()
        If TestRun.RunInOwnProcess(Me) Then Return
        ' The INI first, as the main form asks for a colour scheme without one.
        TestRun.StartBehindLicenceCheck()
        MainForm.Panel3.Width = 0
        StartWithDrawnCabinet()
        Click(MainForm.ButtonX2)
        ' A licence of version 2022: the drop onto the part list is open to it.
        globalVars.valSVVersion = 202200
        MainForm.DragStr = "Mat"
        MainForm.DragVal = "Oak 19;$P1$"
        Dim grid As DataGridView = MainForm.DataGridView1
        ' The grid as large as the opened panel shows it, with room below its rows.
        grid.Size = New Drawing.Size(1000, 600)
        Dim below As New Drawing.Point(5, grid.GetRowDisplayRectangle(grid.Rows.Count - 1, False).Bottom + 20)
        Assert.Equal(DataGridViewHitTestType.None, grid.HitTest(below.X, below.Y).Type)

        ' The drop as the grid raises it, at the screen point; it must end without an error.
        Drop(grid, below)
    End Sub

    ''' <summary>Material dropped on a row of the part list is taken there, wherever the grid lies on the screen.</summary>
    <Fact>
    Public Sub MaterialDroppedOnARowNearTheScreenTopIsTaken()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        MainForm.Panel3.Width = 0
        StartWithDrawnCabinet()
        Click(MainForm.ButtonX2)
        globalVars.valSVVersion = 202200
        MainForm.DragStr = "Mat"
        MainForm.DragVal = "Oak 19;$P1$"
        Dim grid As DataGridView = MainForm.DataGridView1
        grid.Size = New Drawing.Size(1000, 600)
        Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(1, 2, False)
        Dim onRow As New Drawing.Point(cell.X + 5, cell.Y + 5)
        ' The grid moved up until that point of the third row lies 5 pixels below the screen's top edge.
        grid.Top -= grid.PointToScreen(onRow).Y - 5

        Drop(grid, onRow)
        Assert.Equal(2, grid.CurrentCell.RowIndex)
    End Sub

    ''' <summary>
    ''' A veneer dropped with "same material" checked goes to the part types whose outside veneer is
    ''' the dropped cell's, and to no other.
    ''' </summary>
    <Fact>
    Public Sub VeneerDroppedWithSameMaterialChangesOnlyThePartTypesOfThatVeneer()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        MainForm.Panel3.Width = 0
        StartWithDrawnCabinet()
        Click(MainForm.ButtonX2)
        ' Every part type has an oak veneer outside but the left side, which has none, as the dropped cell shows.
        ' A licence of that version splits boards longer than their raw board; each type has a board.
        For Each type As PartTypes In globalVars.cabParameterList(0).partType
            type.partTypeVeneerOutside = New Veneers("Oak", 0.6, "", 0)
            type.partTypePanel = New Panels() With {.panelName = "19-Box-2800-2070", .panelRawLength = 2800, .panelRawWidth = 2070}
        Next
        globalVars.cabParameterList(0).partType(5).partTypeVeneerOutside = New Veneers("", 0, "", 0)
        globalVars.valSVVersion = 202952
        globalVars.isProVersion = True
        MainForm.CheckBoxItem30.Checked = True
        MainForm.DragStr = "Mat"
        MainForm.DragVal = "7;$F1$"
        Dim grid As DataGridView = MainForm.DataGridView1
        grid.Size = New Drawing.Size(1200, 600)
        Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(8, 2, False)
        Assert.Equal("", CStr(grid(8, 2).Value))

        Drop(grid, New Drawing.Point(cell.X + 5, cell.Y + 5))
        Assert.Equal("$F1$", globalVars.cabParameterList(0).partType(5).partTypeVeneerOutside.veneerName)
        Assert.Equal("Oak", globalVars.cabParameterList(0).partType(1).partTypeVeneerOutside.veneerName)
    End Sub

    ''' <summary>A board dropped on the row of a single part, with no materialset of its id, leaves the single part as it was.</summary>
    <Fact>
    Public Sub MaterialWithoutAMaterialsetDroppedOnASinglePartRowLeavesThePart()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        MainForm.Panel3.Width = 0
        ' A single part of 600 x 400 of the board "Shelf", its edges from the library.
        globalVars.cabPanelList.Add(New Panels("Shelf", 19, "", 1))
        For Each edge As String In {"ABS 1", "ABS 2", "ABS 3"}
            globalVars.cabEdgeList.Add(New Edges(edge, 1, "", 0))
        Next
        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "2", False, 0)
        Dim record As String = "1;600;400;Shelf;;;;;ABS 1;ABS 1;ABS 1;ABS 1;;;;;1"
        globalVars.cabParameterList(0).cabIndividualPartsList.Add(record)
        MainForm.drawCabinetLocal(0)
        Click(MainForm.ButtonX2)
        globalVars.valSVVersion = 202200
        globalVars.isProVersion = True
        MainForm.DragStr = "Mat"
        MainForm.DragVal = "Oak 19;$P1$"
        Dim grid As DataGridView = MainForm.DataGridView1
        grid.Size = New Drawing.Size(1000, 600)
        Dim row As Integer = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) CStr(c.Value).StartsWith(globalVars.strEinzelteilMarker))).Index
        Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(1, row, False)

        Drop(grid, New Drawing.Point(cell.X + 5, cell.Y + 5))
        Assert.Equal(record, globalVars.cabParameterList(0).cabIndividualPartsList.Single())
    End Sub

    ''' <summary>Material dropped on the part list's empty row for a new part, below the parts, changes no part.</summary>
    <Fact>
    Public Sub MaterialDroppedOnTheEmptyNewRowChangesNothing()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        MainForm.Panel3.Width = 0
        StartWithDrawnCabinet()
        Click(MainForm.ButtonX2)
        globalVars.valSVVersion = 202200
        MainForm.DragStr = "Mat"
        MainForm.DragVal = "Oak 19;$P1$"
        Dim grid As DataGridView = MainForm.DataGridView1
        grid.Size = New Drawing.Size(1000, 600)
        Dim panels As List(Of Panels) = globalVars.cabParameterList(0).partType.Select(Function(t) t.partTypePanel).ToList()
        Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(1, grid.NewRowIndex, False)

        Drop(grid, New Drawing.Point(cell.X + 5, cell.Y + 5))
        Assert.Equal(grid.NewRowIndex, grid.CurrentCell.RowIndex)
        Assert.Equal(panels, globalVars.cabParameterList(0).partType.Select(Function(t) t.partTypePanel))
    End Sub

    ''' <summary>
    ''' A materialset dropped on a part of the larger of two cabinets, with all cabinets checked, goes to
    ''' that part's type in both cabinets.
    ''' </summary>
    <Fact>
    Public Sub MaterialsetDroppedForAllCabinetsGoesToThePartTypeOfTheDroppedRowInEach()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        MainForm.Panel3.Width = 0
        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("800", "720", "560", "0", "0", False, 0)
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "2", False, 0)
        MainForm.drawCabinetLocal(0)
        Click(MainForm.ButtonX2)
        Dim oak As New Materialsets("Oak set", New Panels("Oak 19", 19, "", 1), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) With {.materialID = 7}
        globalVars.cabMaterialsetList.Add(oak)
        globalVars.valSVVersion = 202200
        globalVars.isProVersion = True
        MainForm.CheckBoxItem27.Checked = True
        MainForm.DragStr = "Mat"
        MainForm.DragVal = "7;Oak set"
        Dim grid As DataGridView = MainForm.DataGridView1
        grid.Size = New Drawing.Size(1000, 600)
        ' The last row: the tenth part of the second cabinet; the first has five.
        Dim row As Integer = grid.NewRowIndex - 1
        Dim type As Integer = globalVars.cabParameterList(1).cabPartList(9).partType
        Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(1, row, False)

        Drop(grid, New Drawing.Point(cell.X + 5, cell.Y + 5))
        For Each cabinet As cabParameter In globalVars.cabParameterList
            Assert.Same(oak.materialPanel, cabinet.partType.Find(Function(t) t.partTypeID = type).partTypePanel)
        Next
    End Sub

    <Fact>
    Public Sub PartListButtonOpensThePanelAndTheExportListsTheDrawnBoards()
        If TestRun.RunInOwnProcess(Me) Then Return
        ' OnLoad closes the part-list panel; a drawing then leaves the grid empty.
        ' The INI first, as the main form asks for a colour scheme without one.
        TestRun.StartBehindLicenceCheck()
        MainForm.Panel3.Width = 0
        StartWithDrawnCabinet()
        Assert.Equal(0, MainForm.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))

        Click(MainForm.ButtonX2)
        Dim boards As List(Of String) = globalVars.cabParameterList(0).cabPartList.Where(Function(p) p.partName <> "CA" And p.partName <> "CI").Select(Function(p) p.partName).ToList()
        Assert.Equal(boards.Count, MainForm.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))

        Dim file As String = Path.Combine(EmptyFolder("partlistpanel"), "kitchen.csv")
        AnswerDialogsWith(file)
        Click(MainForm.Button3)
        Dim rows As String() = IO.File.ReadAllLines(file).Skip(1).ToArray()
        Assert.Equal(boards.Count, rows.Length)
        Assert.Contains(rows, Function(r) r.Contains(";" & cabConstants.nameSeiteLinks & ";"))
    End Sub

End Class
