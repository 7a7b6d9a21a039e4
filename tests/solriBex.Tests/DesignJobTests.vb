Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Jobs 4 to 6 of issue 5 (JOBS.md), behind the licence check: design in 3D (drawCabinetLocal
''' rebuilding a cabinet), editing parameters in the Settings dialogs and keeping a pattern in the
''' hardware library through its dialog.
''' </summary>
<Collection("solriBex")>
Public Class DesignJobTests

    ''' <summary>One drawn cabinet of 800 x 720 x 560 with one vertical and two horizontal dividers.</summary>
    Private Shared Function DrawDividedCabinet() As cabParameter
        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "2", False, 0)
        MainForm.drawCabinetLocal(0)
        Return globalVars.cabParameterList(0)
    End Function

    ''' <summary>The grid row of a Settings dialog whose description is name.</summary>
    Friend Shared Function GridRow(grid As DataGridView, name As String) As DataGridViewRow
        Return grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = name)
    End Function

    <Fact>
    Public Sub RedrawBuildsTheAreasOfAResizedCabinetAnew()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()

        Dim cab As cabParameter = DrawDividedCabinet()
        Dim areas As Integer = cab.cabAreaList.Count
        Dim width As Double = cab.cabAreaList(0).widthprop

        cab.cabParaWidthprop = 1000
        MainForm.drawCabinetLocal(0)

        Assert.Equal(areas, cab.cabAreaList.Count)
        Assert.Equal(width + 200, cab.cabAreaList(0).widthprop, 3)
        Assert.True(MainForm.Model1.Entities.Count > 0)
        ' The area tree is filled again by the rebuild (drawCabinetLocal empties it).
        Assert.NotEmpty(MainForm.TreeView1.Nodes.Find("1_1", True))
    End Sub

    <Fact>
    Public Sub CabinetSettingsSaveTheEditedWidthAndRedraw()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawDividedCabinet()
        Dim width As Double = cab.cabAreaList(0).widthprop

        Dim dialog As SettingsCabinet = Global.solriBex.My.MyProject.Forms.SettingsCabinet
        dialog.Show()
        Application.DoEvents()
        GridRow(dialog.DataGridView1, cabConstants.SettingsCabinetText_BreiteConst).Cells(1).Value = "950"
        dialog.ButtonX1.PerformClick()

        Assert.False(dialog.Visible)
        Assert.Equal(950.0, globalVars.cabParameterList(0).cabParaWidthprop)
        Assert.Equal(width + 150, globalVars.cabParameterList(0).cabAreaList(0).widthprop, 3)
    End Sub

    <Fact>
    Public Sub AreaSettingsSurviveTheRebuildOfTheCabinet()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawDividedCabinet()
        Dim before As cabArea = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_1")

        ' The area the user picked: its tree node and hotspot.
        MainForm.TreeView1.SelectedNode = MainForm.TreeView1.Nodes.Find("1_1", True)(0)
        globalVars.hotspotAreaSelected = 1
        globalVars.hotspotSelected = "cubeArea1"
        Dim dialog As SettingsArea = Global.solriBex.My.MyProject.Forms.SettingsArea
        dialog.Show()
        Application.DoEvents()
        GridRow(dialog.DataGridView1, cabConstants.SettingsAreaText_AnzahlZBConst).Cells(1).Value = "1"
        dialog.ButtonX1.PerformClick()

        ' The areas were built anew; the shelf divider of area 1_1 came back from the backup.
        Dim area As cabArea = globalVars.cabParameterList(0).cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_1")
        Assert.NotSame(before, area)
        Assert.Equal(1, area.cabAreaParameters.noHDivider)
    End Sub

    <Fact>
    Public Sub AreaNameIsSavedAsTyped()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        DrawDividedCabinet()
        MainForm.TreeView1.SelectedNode = MainForm.TreeView1.Nodes.Find("1_1", True)(0)
        globalVars.hotspotAreaSelected = 1
        globalVars.hotspotSelected = "cubeArea1"
        Dim dialog As SettingsArea = Global.solriBex.My.MyProject.Forms.SettingsArea
        dialog.Show()
        Application.DoEvents()
        GridRow(dialog.DataGridView1, cabConstants.SettingsAreaText_NameBereichConst).Cells(1).Value = "Links"
        dialog.ButtonX1.PerformClick()

        Dim area As cabArea = globalVars.cabParameterList(0).cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_1")
        Assert.Equal("Links", area.cabAreaParameters.areaNameString)
    End Sub

    <Fact>
    Public Sub FreePatternDialogKeepsANewPatternInTheHardwareLibrary()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        DrawDividedCabinet()
        Dim library As String = Path.Combine(Application.StartupPath, "tcHardware.tcHW")
        If File.Exists(library) Then File.Delete(library)
        globalVars.cabCNCFreePatternList.Clear()

        ' A new pattern on an empty library: one hole 5 deep, 8 wide.
        Dim dialog As FreePattern = Global.solriBex.My.MyProject.Forms.FreePattern
        dialog.fillFreePatterns()
        dialog.Show()
        Application.DoEvents()
        dialog.ComboBoxEx3.Text = "Test pattern"
        dialog.ComboBoxEx2.Text = globalVars.useLanguage.SettingsFreePattern_UntenRechts
        dialog.TextBoxX2.Text = "37"
        dialog.TextBoxX3.Text = "450"
        dialog.TextBoxX4.Text = "100"
        dialog.TextBoxX5.Text = "5"
        dialog.TextBoxX6.Text = "8"
        dialog.ButtonX3.PerformClick()
        dialog.TextBoxX3.Text = "300" : dialog.TextBoxX4.Text = "150" : dialog.TextBoxX5.Text = "10" : dialog.TextBoxX6.Text = "6"
        dialog.ButtonX3.PerformClick()
        ' The redraw after the adds shows row 0 picked. A list pick of the second row fills the boxes
        ' and colours its hole; a press on the first hole in the view then fills them from that hole,
        ' picks its row and colours it, and a press on empty space changes nothing.
        Dim boxes = Function() {dialog.TextBoxX2.Text, dialog.TextBoxX3.Text, dialog.TextBoxX4.Text, dialog.TextBoxX5.Text, dialog.TextBoxX6.Text}
        Dim yellow = Function() dialog.ViewportLayout1.Entities.Where(Function(en) en.Color = Drawing.Color.Yellow).Select(Function(en) CType(en.EntityData, partDetails).partIDprop)
        dialog.ListBox1.SelectedIndex = 1
        Assert.Equal({"37", "300", "150", "10", "6"}, boxes())
        Assert.Equal({1}, yellow())
        TestRun.PressOnHole(dialog.ViewportLayout1, 0)
        TestRun.PressOnView(dialog.ViewportLayout1, New Drawing.Point(1, 1))
        Assert.Equal({"37", "450", "100", "5", "8"}, boxes())
        Assert.Equal({0, 0}, {dialog.ListBox1.SelectedIndex, yellow().Single()})
        dialog.ButtonX5.PerformClick()
        dialog.Close()

        Assert.True(File.Exists(library))
        globalVars.cabCNCFreePatternList.Clear()
        changeVarsUI.loadHardware()
        Dim pattern As cncFreePattern = Assert.Single(globalVars.cabCNCFreePatternList)
        Assert.Equal("Test pattern", pattern.freePatternName)
        Assert.Equal({5.0, 8.0, 10.0, 6.0}, pattern.freePatternHoles.SelectMany(Function(hole) {hole.holeDepth, hole.holeDiameter}))
    End Sub

    <Fact>
    Public Sub EachMaterialSetOnAPartKeepsTheEdgesTheSetsBeforeItChanged()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim side As cabParts = DrawDividedCabinet().cabPartList.First(Function(p) p.partName = cabConstants.nameSeiteLinks)
        Dim sets As Materialsets() = {"A", "B", "C"}.Select(Function(n) New Materialsets(n, New Panels With {.panelName = n}, New Veneers, New Veneers, New Surfaces, New Surfaces,
            New Edges With {.edgeName = n & " front"}, New Edges With {.edgeName = n & " back"}, New Edges With {.edgeName = n & " left"}, New Edges With {.edgeName = n & " right"})).ToArray()
        ' Set A on the whole part, then B on its back edge only, then C on its left edge only.
        MainForm.ComboBoxEx2.Text = ""
        cabDrawing.addMaterialSetToPart(side.idPartStr, sets(0), 0, "")
        cabDrawing.addMaterialSetToPart(side.idPartStr, sets(1), 0, "edgeB")
        cabDrawing.addMaterialSetToPart(side.idPartStr, sets(2), 0, "edgeL")

        Dim last As cabPartsParameter = globalVars.cabPartsBackupList.Last
        Assert.Equal({"A front", "B back", "C left", "A right"}, {last.partMaterialEdgeFront, last.partMaterialEdgeBack, last.partMaterialEdgeLeft, last.partMaterialEdgeRight}.Select(Function(e) e.edgeName))
    End Sub

    <Fact>
    Public Sub AMaterialSetOnOneEdgeKeepsThePanelOfThePartsRecord()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim side As cabParts = DrawDividedCabinet().cabPartList.First(Function(p) p.partName = cabConstants.nameSeiteLinks)
        Dim sets As Materialsets() = {"A", "B"}.Select(Function(n) New Materialsets(n, New Panels With {.panelName = n}, New Veneers, New Veneers, New Surfaces, New Surfaces,
            New Edges With {.edgeName = n & " front"}, New Edges With {.edgeName = n & " back"}, New Edges With {.edgeName = n & " left"}, New Edges With {.edgeName = n & " right"})).ToArray()
        ' Set A on the whole part, then B with the main form's list on its fourth entry, the front edge only.
        MainForm.ComboBoxEx2.Text = ""
        cabDrawing.addMaterialSetToPart(side.idPartStr, sets(0), 0, "")
        MainForm.ComboBoxEx2.Text = MainForm.ComboBoxEx2.Items(3).ToString
        cabDrawing.addMaterialSetToPart(side.idPartStr, sets(1), 0, "")

        Dim last As cabPartsParameter = globalVars.cabPartsBackupList.Last
        Assert.Equal({"A", "B front"}, {last.partMaterialPanel.panelName, last.partMaterialEdgeFront.edgeName})
    End Sub

    <Fact>
    Public Sub AMaterialSetOnThePanelOnlyGivesANewPartTheEdgesItsArticleNames()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim side As cabParts = DrawDividedCabinet().cabPartList.First(Function(p) p.partName = cabConstants.nameSeiteLinks)
        side.edgeInfoFrontprop = "ABS 1"
        side.edgeInfoBackprop = "ABS 2"
        side.edgeInfoLeftprop = "ABS 1"
        side.edgeInfoRightprop = "ABS 1"
        globalVars.cabEdgeList.AddRange({New Edges With {.edgeName = "ABS 1"}, New Edges With {.edgeName = "ABS 2"}})
        ' The main form's list on its second entry, the panel only.
        MainForm.ComboBoxEx2.Text = MainForm.ComboBoxEx2.Items(1).ToString
        cabDrawing.addMaterialSetToPart(side.idPartStr, New Materialsets("A", New Panels With {.panelName = "A"}, New Veneers, New Veneers, New Surfaces, New Surfaces, New Edges, New Edges, New Edges, New Edges), 0, "")

        Dim last As cabPartsParameter = globalVars.cabPartsBackupList.Last
        Assert.Equal({"A", "ABS 1", "ABS 2"}, {last.partMaterialPanel.panelName, last.partMaterialEdgeFront.edgeName, last.partMaterialEdgeBack.edgeName})
    End Sub

End Class
