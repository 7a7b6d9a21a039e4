Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Issues 13, 22, 28, 33 and 52, behind the licence check: the drawing rules of the middle section checked on the part
''' list drawCabinetLocal builds (sizes and positions in mm; carcass and fronts 19 thick, the
''' carcass from z 100 to 720 over a 100 high plinth, its front face at y -560).
''' </summary>
<Collection("solriBex")>
Public Class DrawingRuleTests

    Private Shared Function Draw(width As String, noVD As String, noHD As String, hFirst As Boolean, Optional divideTop As Boolean = False) As cabParameter
        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters(width, "720", "560", noVD, noHD, hFirst, 0)
        globalVars.cabParameterList(0).cabDivideTop = divideTop
        MainForm.drawCabinetLocal(0)
        Return globalVars.cabParameterList(0)
    End Function

    Private Shared Function Parts(cab As cabParameter, name As String) As List(Of cabParts)
        Return cab.cabPartList.Where(Function(p) p.partName = name).OrderBy(Function(p) p.posZprop).ThenBy(Function(p) p.posXprop).ToList()
    End Function

    <Fact>
    Public Sub MiddleAreasGetTheirFrontsAndPlinthInFrontOfTheCarcass()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = Draw("800", "1", "0", False)
        ' A left-hinged door on the left column, a right-hinged one on the right column.
        For Each setting In {("1_1", 1), ("1_2", 2)}
            Dim area As cabArea = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = setting.Item1)
            changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_fronts_Add(area.idCAprop, New cabAreaParameter.front(setting.Item2), area.idCAprop, area.idCAprop, 0)
        Next
        MainForm.drawCabinetLocal(0)
        cab = globalVars.cabParameterList(0)

        Dim left As cabParts = cab.cabPartList.Single(Function(p) p.partName = "frontDOL\1_1_f1")
        Dim right As cabParts = cab.cabPartList.Single(Function(p) p.partName = "frontDOR\1_2_f1")
        For Each door In {left, right}
            ' A door stands in the XZ plane before the carcass front, not as a side panel.
            Assert.Equal(-579.0, door.posYprop, 3)
            Assert.Equal(19.0, door.lengthYprop, 3)
            Assert.True(door.lengthXprop > 380 And door.lengthZprop > 580, door.partName & ": " & door.lengthXprop & " x " & door.lengthZprop)
        Next
        ' Over the outer sides, up to the middle of the divider (390.5 to 409.5) less the gaps.
        Assert.True(left.posXprop < 19 And left.posXprop + left.lengthXprop < 400, "left door " & left.posXprop & " + " & left.lengthXprop)
        Assert.True(right.posXprop > 400 And right.posXprop + right.lengthXprop > 781, "right door " & right.posXprop & " + " & right.lengthXprop)
        ' The plinth board under the carcass.
        Dim plinth As cabParts = Assert.Single(Parts(cab, cabConstants.nameSockel))
        Assert.Equal(0.0, plinth.posZprop, 3)
        Assert.Equal(100.0, plinth.lengthZprop, 3)
        Assert.Equal(800.0, plinth.lengthXprop, 3)
    End Sub

    <Fact>
    Public Sub SingleAreasAndDividedTopsGetATop()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim top As cabParts = Assert.Single(Parts(Draw("600", "0", "0", False), cabConstants.nameBodenOben))
        Assert.Equal(19.0, top.posXprop, 3)
        Assert.Equal(701.0, top.posZprop, 3)
        Assert.Equal(562.0, top.lengthXprop, 3)

        ' Divided top: one top over each column, beside the divider.
        Dim tops As List(Of cabParts) = Parts(Draw("800", "1", "0", False, True), cabConstants.nameBodenOben)
        Assert.Equal(2, tops.Count)
        Assert.Equal({19.0, 409.5}, tops.Select(Function(p) Math.Round(p.posXprop, 3)))
        Assert.All(tops, Sub(p) Assert.Equal(371.5, p.lengthXprop, 3))
    End Sub

    <Fact>
    Public Sub ShelvesAreBuiltInsideTheColumnsOrAcrossForHorizontalsFirst()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Verticals first: each of the two columns holds two shelves of its own width.
        Dim shelves As List(Of cabParts) = Parts(Draw("800", "1", "2", False), cabConstants.nameZwischenBoden)
        Assert.Equal(4, shelves.Count)
        Assert.All(shelves, Sub(p) Assert.Equal(371.5, p.lengthXprop, 3))
        Assert.Equal({19.0, 409.5, 19.0, 409.5}, shelves.Select(Function(p) Math.Round(p.posXprop, 3)))

        ' Horizontals first: two shelves across the whole width, a divider in each of the three rows.
        Dim cab As cabParameter = Draw("800", "1", "2", True)
        shelves = Parts(cab, cabConstants.nameZwischenBoden)
        Assert.Equal(2, shelves.Count)
        Assert.All(shelves, Sub(p) Assert.Equal(762.0, p.lengthXprop, 3))
        Dim dividers As List(Of cabParts) = Parts(cab, cabConstants.nameMittelSeite)
        Assert.Equal(3, dividers.Count)
        Assert.All(dividers, Sub(p) Assert.Equal(390.5, p.posXprop, 3))
        Assert.Single(Parts(cab, cabConstants.nameSeiteLinks))
    End Sub

    <Fact>
    Public Sub DividerOnTheLastAreaWithTheTopBehindTheBackLooksAtNoAreaAfterIt()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Horizontals first: the top row 1_3 is last in its row and in the area list.
        Dim cab As cabParameter = Draw("800", "0", "2", True)
        cab.topBehindBack = True
        Dim count As Integer = cab.cabPartList.Count
        cabDrawingMiddle.drawcabHorizontalDividerMiddle(cab.cabAreaList.Last())
        Assert.Equal(count + 1, cab.cabPartList.Count)
    End Sub

    ''' <summary>Horizontals first, two rows; the top row ends 200 before the back, so the rear area behind it is the last area.</summary>
    Private Shared Function DrawTopRowSetBack() As cabParameter
        Dim cab As cabParameter = Draw("800", "0", "1", True)
        Dim id As Integer = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_2").idCAprop
        changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBack(id, -200, id, id)
        MainForm.drawCabinetLocal(0)
        Return globalVars.cabParameterList(0)
    End Function

    <Fact>
    Public Sub ATopRowSetBackFromTheBackIsDrawnWithItsTop()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawTopRowSetBack()
        Assert.Equal({"1_2", "10"}, {cab.cabAreaList.Last().cabAreaParameters.areaIDString, cab.cabAreaList.Last().idSubAreaprop.ToString()})
        Assert.Single(Parts(cab, cabConstants.nameBodenOben))
    End Sub

    <Fact>
    Public Sub ADividerOnARowWithOnlyItsRearAreaAfterItLinksNoAreaPastTheList()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawTopRowSetBack()
        Dim count As Integer = cab.cabPartList.Count
        cabDrawingMiddle.drawcabHorizontalDividerMiddle(cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_2" And a.idSubAreaprop = 0))
        Assert.Equal(count + 1, cab.cabPartList.Count)
        ' The rear area stands behind the row, not above it: the divider is not its bottom.
        Assert.DoesNotContain(count, cab.cabAreaList.Last().idBottomprop)
    End Sub

    ''' <summary>Three columns, the right one ends 200 before the back: the interior of the rear area behind it is a sub-area and the last area in the list.</summary>
    Private Shared Function DrawRightColumnSetBack() As cabParameter
        Dim cab As cabParameter = Draw("1200", "2", "0", False)
        Dim id As Integer = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_3").idCAprop
        changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBack(id, -200, id, id)
        MainForm.drawCabinetLocal(0)
        Return globalVars.cabParameterList(0)
    End Function

    <Fact>
    Public Sub ADividerOnTheRearAreaLastInTheListLooksAtNoAreaAfterIt()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawRightColumnSetBack()
        Dim last As cabArea = cab.cabAreaList.Last()
        Assert.True(last.idSubAreaprop >= 10 And cab.cabAreaList(last.idParentCAprop).idSubAreaprop >= 10, last.cabAreaParameters.areaIDString)
        Dim count As Integer = cab.cabPartList.Count
        cabDrawingMiddle.drawcabHorizontalDividerMiddle(last)
        Assert.Equal(count + 1, cab.cabPartList.Count)
        Assert.Contains(count, last.idTopprop)
    End Sub

    <Fact>
    Public Sub AShelfInARearAreaIsSetBackAtTheFrontAndReachesItsBack()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawRightColumnSetBack()
        Dim last As cabArea = cab.cabAreaList.Last()
        Dim count As Integer = cab.cabPartList.Count
        cabDrawingMiddle.drawcabHorizontalDividerMiddle(last)
        Dim shelf As cabParts = cab.cabPartList(count)
        ' The cabinet's interior offset (15) sets the shelf back at the front, not at the back.
        Assert.Equal(cabConstants.nameFachBoden, shelf.partName)
        Assert.Equal(last.posYprop + cab.cabOffsetInterior, shelf.posYprop, 3)
        Assert.Equal(last.posYprop + last.depthprop, shelf.posYprop + shelf.lengthYprop, 3)
    End Sub

    <Fact>
    Public Sub ADividerInARearAreaIsShortenedAtTheSideItsOverlapNames()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawRightColumnSetBack()
        Dim last As cabArea = cab.cabAreaList.Last()
        ' typeOfTop 1 makes the shelf a divider (from version 202103); its left overlap of 10
        ' takes 10 off its left end.
        globalVars.valSVVersion = 202103
        last.cabAreaParameters.typeOfTop = 1
        last.cabAreaParameters.overlapHorizontalLeft = 10
        Dim count As Integer = cab.cabPartList.Count
        cabDrawingMiddle.drawcabHorizontalDividerMiddle(last)
        Dim divider As cabParts = cab.cabPartList(count)
        Assert.Equal(cabConstants.nameZwischenBoden, divider.partName)
        Assert.Equal(last.posXprop + 10, divider.posXprop, 3)
        Assert.Equal(last.posXprop + last.widthprop, divider.posXprop + divider.lengthXprop, 3)
    End Sub

    <Fact>
    Public Sub ARearAreaBehindAColumnTakesTheColumnsIds()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Horizontals first: two rows of two columns; the bottom row ends 200 before the back,
        ' so its columns get a rear area behind them.
        Dim cab As cabParameter = Draw("800", "1", "1", True)
        Dim id As Integer = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_1").idCAprop
        changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_offsetBack(id, -200, id, id)
        MainForm.drawCabinetLocal(0)
        cab = globalVars.cabParameterList(0)
        ' Each rear area, right after its column, has the column's column and row ids.
        For Each name In {"1_1_1", "1_1_2"}
            Dim column As cabArea = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = name)
            Dim rear As cabArea = cab.cabAreaList(column.idCAprop + 1)
            Assert.Equal({name & "10", "10"}, {rear.cabAreaParameters.areaIDString, rear.idSubAreaprop.ToString()})
            Assert.Equal({column.idColumnprop, column.idRowprop}, {rear.idColumnprop, rear.idRowprop})
        Next
    End Sub

    ''' <summary>Types a value into one row of SettingsArea for the area the tree names and presses OK.</summary>
    Private Shared Sub SetArea(idString As String, row As Integer, value As String)
        MainForm.TreeView1.SelectedNode = MainForm.TreeView1.Nodes.Find(idString, True)(0)
        globalVars.hotspotAreaSelected = globalVars.cabParameterList(0).cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = idString).idCAprop
        Dim dialog As SettingsArea = Global.solriBex.My.MyProject.Forms.SettingsArea
        dialog.Show()
        Application.DoEvents()
        DesignJobTests.GridRow(dialog.DataGridView1, dialog.listSettings(row).nameSetting).Cells(1).Value = value
        dialog.ButtonX1.PerformClick()
    End Sub

    <Fact>
    Public Sub RowsOfShelvesTakeTheirOwnDividers()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Draw("800", "0", "0", False)
        ' Two shelves on the cabinet's area, then one divider on each of the three rows they make.
        SetArea("1", 17, "2")
        For Each id In {"1_1", "1_2", "1_3"}
            SetArea(id, 16, "1")
        Next
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        Assert.Equal(2, Parts(cab, cabConstants.nameZwischenBoden).Count)
        Dim dividers As List(Of cabParts) = Parts(cab, cabConstants.nameMittelSeite)
        Assert.Equal({119.0, 319.333, 519.667}, dividers.Select(Function(p) Math.Round(p.posZprop, 3)))
        Assert.All(dividers, Sub(p) Assert.Equal(390.5, p.posXprop, 3))
        Assert.All(dividers, Sub(p) Assert.Equal(181.333, p.lengthZprop, 3))
    End Sub

    <Fact>
    Public Sub AColumnAndACompartmentKeepTheSizeSavedForThem()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Two shelves make three rows; the bottom row gets a divider, its left column 200 wide.
        Draw("800", "0", "0", False)
        SetArea("1", 17, "2")
        SetArea("1_1", 16, "1")
        SetArea("1_1_1", 5, "200")
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        Dim columns As IEnumerable(Of cabArea) = {"1_1_1", "1_1_2"}.Select(Function(id) cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = id))
        ' The other column takes the rest, 762 - 19 - 200, beside the divider at 219; not both 543 wide.
        Assert.Equal({19.0, 200.0, 238.0, 543.0}, columns.SelectMany(Function(a) {a.posXprop, Math.Round(a.widthprop, 3)}))
        Assert.Equal(219.0, Assert.Single(Parts(cab, cabConstants.nameMittelSeite)).posXprop, 3)

        ' Three compartments on fixed shelves, the bottom one 200 high: the other two share the
        ' rest, (582 - 38 - 200) / 2 = 172, not a third each.
        Draw("600", "0", "0", False)
        SetArea("1", 18, "2")
        SetArea("1_1i", 9, "200")
        Assert.Equal({319.0, 510.0}, Parts(globalVars.cabParameterList(0), cabConstants.nameFachBoden).Select(Function(p) Math.Round(p.posZprop, 3)))
    End Sub

    ''' <summary>A left click on the middle of the front of the details window's pick box (in front of the parts), as the mouse sends it.</summary>
    Private Shared Sub ClickPickBox(view As devDept.Eyeshot.ViewportLayout, name As String)
        Dim box As devDept.Eyeshot.Entities.Entity = Preview(view, name).First()
        Dim at As devDept.Geometry.Point3D = view.WorldToScreen(New devDept.Geometry.Point3D((box.BoxMin.X + box.BoxMax.X) / 2, box.BoxMin.Y, (box.BoxMin.Z + box.BoxMax.Z) / 2))
        Dim lParam As New IntPtr((CInt(at.Y) << 16) Or CInt(at.X))
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        wndProc.Invoke(view, New Object() {Message.Create(view.Handle, &H201, New IntPtr(1), lParam)})
        wndProc.Invoke(view, New Object() {Message.Create(view.Handle, &H202, IntPtr.Zero, lParam)})
        Application.DoEvents()
    End Sub

    ''' <summary>The details window's preview parts of the name given.</summary>
    Private Shared Function Preview(view As devDept.Eyeshot.ViewportLayout, name As String) As List(Of devDept.Eyeshot.Entities.Entity)
        Return view.Entities.Where(Function(en) TryCast(en.EntityData, partDetails)?.partNameprop = name).ToList()
    End Function

    <Fact>
    Public Sub AClickOnTheMiddleTopOrBottomInTheDetailsWindowDividesItAndItReopensDivided()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Draw("800", "1", "0", False)
        MainFormItemTests.Click(MainForm.ButtonItem106)
        Dim details As VerticalDetails = Application.OpenForms.OfType(Of VerticalDetails)().Single()
        ClickPickBox(details.ViewportLayout1, "detailMT")
        Assert.Equal(2, Preview(details.ViewportLayout1, "top").Count)
        details.Close()
        Assert.Equal(2, Parts(globalVars.cabParameterList(0), cabConstants.nameBodenOben).Count)

        ' Opened again, the window shows the top divided: both tops and the middle side.
        MainFormItemTests.Click(MainForm.ButtonItem106)
        details = Application.OpenForms.OfType(Of VerticalDetails)().Single()
        Assert.Equal({2, 1}, {Preview(details.ViewportLayout1, "top").Count, Preview(details.ViewportLayout1, "ms").Count})

        ' The bottom likewise: divided by a click, it reopens divided with the middle side down
        ' through it (from z 0), and the next click counts on from 1 to 2 (9.5 off each half).
        ClickPickBox(details.ViewportLayout1, "detailMB")
        details.Close()
        Assert.Equal(2, Parts(globalVars.cabParameterList(0), cabConstants.nameBodenUnten).Count)
        MainFormItemTests.Click(MainForm.ButtonItem106)
        Dim view As devDept.Eyeshot.ViewportLayout = Application.OpenForms.OfType(Of VerticalDetails)().Single().ViewportLayout1
        Assert.Equal({2, 1}, {Preview(view, "bottom").Count, Preview(view, "ms").Count})
        Assert.Equal(0.0, Preview(view, "ms").Single().Vertices.Min(Function(p) p.Z), 3)
        ClickPickBox(view, "detailMB")
        Assert.Equal({212.0, 212.0}, Preview(view, "bottom").Select(Function(en) Math.Round(en.Vertices.Max(Function(p) p.X) - en.Vertices.Min(Function(p) p.X), 3)))
    End Sub

    ''' <summary>The hardware library in an empty folder of the test's own, which it returns.</summary>
    Private Shared Function OwnHardwareLibrary(name As String) As String
        Dim folder As String = IO.Path.Combine(Windows.Forms.Application.StartupPath, name)
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        IO.Directory.CreateDirectory(folder)
        globalVars.hardwarePathName = folder
        Return folder
    End Function

    ''' <summary>Gives the area a front, as the front settings do, and redraws.</summary>
    Private Shared Sub AddFront(cab As cabParameter, areaIDString As String, front As cabAreaParameter.front)
        Dim area As cabArea = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = areaIDString)
        changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_fronts_Add(area.idCAprop, front, area.idCAprop, area.idCAprop, 0)
        MainForm.drawCabinetLocal(0)
    End Sub

    <Fact>
    Public Sub SlidingDoorsAreDrawnWithTheHolesOfTheirFitting()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim folder As String = OwnHardwareLibrary("issue22sliding")
        Dim cab As cabParameter = Draw("800", "1", "0", False)
        ' "Slide 16": a panel door whose fitting has one hole 10 deep up into the top, saved in its window.
        MainFormItemTests.Click(MainForm.ButtonItem175)
        Dim form As SlidingDoorDetails = Global.solriBex.My.MyProject.Forms.SlidingDoorDetails
        form.ComboBoxEx3.Text = "Slide 16"
        form.ComboBoxEx1.Text = "z+"
        form.ComboBoxEx2.Text = cabConstants.nameBodenOben
        form.TextBoxX2.Text = "50" : form.TextBoxX3.Text = "20" : form.TextBoxX4.Text = "0" : form.TextBoxX5.Text = "10" : form.TextBoxX6.Text = "5"
        form.ButtonX3.PerformClick()
        form.ButtonX5.PerformClick()
        form.Close()

        ' On the left column (19 to 390.5): one door, half the column and the 25 overlap wide.
        AddFront(cab, "1_1", New cabAreaParameter.front(100))
        cab = globalVars.cabParameterList(0)
        Dim door As cabParts = Assert.Single(cab.cabPartList, Function(p) p.partName = "frontSLD\1_1")
        Assert.Equal({19.0, 210.75, 582.0}, {door.posXprop, Math.Round(door.lengthXprop, 3), door.lengthZprop})
        Dim hole As cabParts.Drilling = Assert.Single(Assert.Single(Parts(cab, cabConstants.nameBodenOben)).partDrillings)
        Assert.Equal({69.0, 701.0, 711.0}, {hole.drillPosX, hole.drillPosZ, hole.drillPosZ1})

        ' The same on the only area of a cabinet without a divider.
        AddFront(Draw("600", "0", "0", False), "1", New cabAreaParameter.front(100))
        Assert.Single(globalVars.cabParameterList(0).cabPartList, Function(p) p.partName = "frontSLD\1")
        Assert.Single(Assert.Single(Parts(globalVars.cabParameterList(0), cabConstants.nameBodenOben)).partDrillings)
        IO.Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub SystemDrawersGetTheirBoxAndRunnerHoles()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim folder As String = OwnHardwareLibrary("issue22drawer")
        Dim cab As cabParameter = Draw("800", "1", "0", False)
        ' "Tandem 500", a system drawer (500 long, from 500 deep and 150 high) with one runner hole
        ' 13 deep into the side, 37 behind the front and 32 above the drawer, saved in its window.
        MainFormItemTests.Click(MainForm.ButtonItem133)
        Dim form As DrawerDetails = Global.solriBex.My.MyProject.Forms.DrawerDetails
        form.ComboBoxEx3.Text = "Tandem"
        form.ComboBoxEx5.Text = "Tandem 500"
        form.ComboBoxEx4.Text = form.ComboBoxEx4.Items(1).ToString()
        form.TextBoxX8.Text = "500" : form.TextBoxX7.Text = "150" : form.TextBoxX11.Text = "500"
        form.ComboBoxEx1.Text = "x-"
        form.ComboBoxEx2.Text = cabConstants.nameSeite
        form.TextBoxX2.Text = "0" : form.TextBoxX3.Text = "37" : form.TextBoxX4.Text = "32" : form.TextBoxX5.Text = "13" : form.TextBoxX6.Text = "5"
        form.ButtonX3.PerformClick()
        form.ButtonX5.PerformClick()
        form.Close()

        ' A drawer front on the right column (409.5 to 781): the box bottom fills the column, 500
        ' long from the front's back face, and the runner hole goes into the divider on its left.
        AddFront(cab, "1_2", New cabAreaParameter.front(5) With {.drawerName = "Tandem 500"})
        cab = globalVars.cabParameterList(0)
        Dim bottom As cabParts = Assert.Single(Parts(cab, cabConstants.nameSystemDrawerboxBottom))
        Assert.Equal({409.5, -560.0, 371.5, 500.0}, {bottom.posXprop, bottom.posYprop, bottom.lengthXprop, bottom.lengthYprop})
        Dim hole As cabParts.Drilling = Assert.Single(Assert.Single(Parts(cab, cabConstants.nameMittelSeite)).partDrillings)
        Assert.Equal({409.5, 396.5, -523.0}, {hole.drillPosX, hole.drillPosX1, hole.drillPosY})
        Assert.Single(cab.cabPartList, Function(p) p.partName = "Tandem 500")
        IO.Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub PatternHolesAtAFractionOfTheHeightAreDrilledThatFarUpTheArea()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A door on the area (x 19, z 119); a pattern with two holes of reference 3 at half the
        ' height of their part: one into the door (part type 16), one into the right side (12).
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        AddFront(cab, "1", New cabAreaParameter.front(1))
        cab = globalVars.cabParameterList(0)
        Dim pattern As New cncFreePattern("Half")
        pattern.freePatternHoles.Add(New cncHoles(50, 0, 0.5, 10, 5, New vec3DTC(0, 1, 0), 0, 16, 3))
        pattern.freePatternHoles.Add(New cncHoles(562, 37, 0.5, 10, 5, New vec3DTC(1, 0, 0), 0, 12, 3))
        Dim area As cabArea = cab.cabAreaList(0)
        cabDrawingMiddle.drawFreePatternHoles(area, pattern)
        ' Each is drilled half its part's height above the area's bottom, not above its x.
        For Each part In {cab.cabPartList.Single(Function(p) p.partName = "frontDOL\1_f1"), Assert.Single(Parts(cab, cabConstants.nameSeiteRechts))}
            Dim hole As cabParts.Drilling = Assert.Single(part.partDrillings, Function(d) d.drillPatternName.StartsWith("Half"))
            Assert.Equal(area.posZprop + part.lengthZprop / 2, hole.drillPosZ, 3)
        Next
    End Sub

    <Fact>
    Public Sub FrontHolesInASubAreaAreDrilledFromEachLeafsRearFace()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A double door on an area taken as a sub-area (tower or oven); a pattern with a +y hole of
        ' reference 3 into each leaf (x 50 and 450).
        AddFront(Draw("600", "0", "0", False), "1", New cabAreaParameter.front(3))
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        Dim area As cabArea = cab.cabAreaList(0)
        area.idSubAreaprop = 10
        Dim pattern As New cncFreePattern("Sub")
        pattern.freePatternHoles.Add(New cncHoles(50, 0, 0.5, 10, 5, New vec3DTC(0, 1, 0), 0, 16, 3))
        pattern.freePatternHoles.Add(New cncHoles(450, 0, 0.5, 10, 5, New vec3DTC(0, 1, 0), 0, 16, 3))
        cabDrawingMiddle.drawFreePatternHoles(area, pattern)
        ' Each is drilled 10 deep from its leaf's rear face (y -560), the right one too, not from
        ' its visible face (-579) with the direction the left leaf had flipped.
        For Each part In {"frontDOL", "frontDOR"}.Select(Function(n) cab.cabPartList.Single(Function(p) p.partName = n & "\1_f1"))
            Dim hole As cabParts.Drilling = Assert.Single(part.partDrillings, Function(d) d.drillPatternName.StartsWith("Sub"))
            Assert.Equal({-560.0, -570.0}, {hole.drillPosY, hole.drillPosY1})
        Next
    End Sub

    <Fact>
    Public Sub SideSectionDrawersTakeWoodenAndSystemModelsThatFitTheDepth()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A model 400 long, from 400 deep and 100 high, once wooden (make 1), once a system drawer
        ' (make 2), for the side sections' drawer 300 high in a 600 cabinet's area (x 19 to 581).
        For Each make In {1, 2}
            globalVars.cabCNCDrawersList.Clear()
            globalVars.cabCNCDrawersList.Add(New cncDrawers("Box 400") With {.drawerMake = make, .drawerMinDepth = 400, .drawerMinHeight = 100, .drawerLengthWoodenDrawer = 400, .drawerLengthBottomSystemDrawer = If(make = 2, 400, 0)})
            Dim cab As cabParameter = Draw("600", "0", "0", False)
            ' With a back, as the drawer's holes look for one.
            cab.cabDetailBack = 1
            AddFront(cab, "1", New cabAreaParameter.front(5))
            cab = globalVars.cabParameterList(0)
            Dim count As Integer = cab.cabPartList.Count
            cabDrawingLeft.drawDrawerLeft(cab.cabAreaList(0), 300, 119, 1, "0", 0)
            ' The box runs 400 back from the area's front edge.
            Dim sides As List(Of cabParts) = cab.cabPartList.Skip(count).Where(Function(p) p.lengthXprop = 400).ToList()
            Assert.True(sides.Count >= 2, "make " & make & ": " & sides.Count)
            Assert.All(sides, Sub(p) Assert.Equal(181.0, p.posXprop, 3))
        Next
    End Sub

    <Fact>
    Public Sub ASideSectionDrawersBottomLiesBetweenItsBackAndFront()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' The wooden "Box 400" as a front drawer of construction 1 (sides full length, front and
        ' back between them), its bottom reaching 8 into the back and the front.
        globalVars.cabCNCDrawersList.Clear()
        globalVars.cabCNCDrawersList.Add(New cncDrawers("Box 400") With {.drawerMake = 1, .drawerMinDepth = 400, .drawerMinHeight = 100, .drawerLengthWoodenDrawer = 400})
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        cab.cabDetailBack = 1
        AddFront(cab, "1", New cabAreaParameter.front(5))
        cab = globalVars.cabParameterList(0)
        cab.cabWoodenDrawerType = 1
        cab.cabDrawerOverlapBottom = 8
        Dim count As Integer = cab.cabPartList.Count
        cabDrawingLeft.drawDrawerLeft(cab.cabAreaList(0), 300, 119, 1, "0", 0)
        Dim box As List(Of cabParts) = cab.cabPartList.Skip(count).ToList()
        Dim back As cabParts = box.Single(Function(p) p.partName = cabConstants.nameDrawerboxBack)
        Dim front As cabParts = box.Single(Function(p) p.partName = cabConstants.nameDrawerboxFront)
        Dim bottom As cabParts = box.Single(Function(p) p.partName = cabConstants.nameDrawerboxBottom)
        ' From 8 inside the back's inner face to 8 inside the front's, not out behind the box.
        Assert.Equal({Math.Round(back.posXprop + back.lengthXprop - 8, 3), Math.Round(front.posXprop + 8, 3)}, {Math.Round(bottom.posXprop, 3), Math.Round(bottom.posXprop + bottom.lengthXprop, 3)})
    End Sub

    <Fact>
    Public Sub ARightHingedDoorLeavesItsHingesCupHoleAsDefined()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A hinge whose cup hole (diameter 35, 13 deep) is drilled in +y, on the right column of
        ' the right section with two front parts, into the right side.
        Dim cab As cabParameter = Draw("800", "1", "0", False)
        Dim area As cabArea = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_2")
        Dim side As Integer = cab.cabPartList.FindIndex(Function(p) p.partName = cabConstants.nameSeiteRechts)
        area.idFrontprop.Clear()
        area.idFrontprop.AddRange({side, side})
        Dim hinge As New cncHinges("Cup 35", "Cup", 1)
        hinge.hingeHoles.Add(New cncHoles(22.5, 0, 0, 13, 35, New vec3DTC(0, 1, 0), 0, 0, 1))
        ' A right-hinged door drills it in -y, as on that side; a left-hinged one after it still in +y.
        cabDrawingRight.drawDoorHolesRight(area, hinge, 409.5, 781, 409.5, 781, -560, 300, 2, side)
        cabDrawingRight.drawDoorHolesRight(area, hinge, 409.5, 781, 409.5, 781, -560, 400, 1, side)
        Dim holes As List(Of cabParts.Drilling) = cab.cabPartList(side).partDrillings.Where(Function(d) d.drillPatternName = "Cup 35_0").ToList()
        Assert.Equal({-13.0, 13.0}, holes.Select(Function(d) Math.Round(d.drillPosX1 - d.drillPosX, 3)))
    End Sub

    <Fact>
    Public Sub ALidHoleAt10Point5AboveTheFrontTopIsDrilledThere()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' "Lift 1", the cabinet's lid fitting: one hole 10 deep into the lid front, its Z the
        ' formula "=10.5" from the front top (reference 1), as the lid window stores it.
        Dim lid As New cncLid("Lift 1") With {.lidDescription = "0", .lidPrice = "0"}
        lid.patternHoles.Add(New cncHoles(50, 0, 0, 10, 5, New vec3DTC(0, 1, 0), 0, 0, 1) With {.holePosZEval = "=10.5"})
        globalVars.cabCNCLidList.Add(lid)
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        cab.cabHingeOnlayNameLid = "Lift 1"
        AddFront(cab, "1", New cabAreaParameter.front(30))
        cab = globalVars.cabParameterList(0)
        Dim front As cabParts = Assert.Single(cab.cabPartList, Function(p) p.partName = "frontLIDo\1_f1")
        Dim hole As cabParts.Drilling = Assert.Single(front.partDrillings, Function(d) d.drillPatternName = "Lift 1_0")
        ' The lift lid (front 108 to 714) drills it 10.5 above its top, not "=1" & half its height.
        Assert.Equal({714.0, 724.5}, {front.posZprop + front.lengthZprop, hole.drillPosZ})
    End Sub

    <Fact>
    Public Sub ALidNamedWithAHeightRangeDrillsTheLidWhoseRangeHoldsTheFront()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Two lids "Lift_(h1/h2)", each with one hole into the lid front; the cabinet names the
        ' lower one, as a licence of version 2022 reads it.
        globalVars.valSVVersion = 202212
        For Each name In {"Lift_(0/500)", "Lift_(500/1000)"}
            Dim lid As New cncLid(name) With {.lidDescription = "0", .lidPrice = "0"}
            lid.patternHoles.Add(New cncHoles(50, 0, 0, 10, 5, New vec3DTC(0, 1, 0), 0, 0, 1) With {.holePosZEval = "=10.5"})
            globalVars.cabCNCLidList.Add(lid)
        Next
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        cab.cabHingeOnlayNameLid = "Lift_(0/500)"
        AddFront(cab, "1", New cabAreaParameter.front(30))
        ' The lid front is 606 high (108 to 714), so the lid over 500 and up to 1000 drills it.
        Dim front As cabParts = Assert.Single(globalVars.cabParameterList(0).cabPartList, Function(p) p.partName = "frontLIDo\1_f1")
        Assert.Equal({"Lift_(500/1000)_0"}, front.partDrillings.Select(Function(d) d.drillPatternName).Where(Function(n) n.StartsWith("Lift")))
    End Sub

    <Fact>
    Public Sub TheBottomRailOfAFramedDoorIsNamedLikeTheOtherRails()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A left-hinged door in a type-1 frame: stiles over the full height, rails between them.
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        cab.cabFrontFrame = True
        cab.cabFrontFrameType = 1
        AddFront(cab, "1", New cabAreaParameter.front(1))
        Dim frame As List(Of cabParts) = globalVars.cabParameterList(0).cabPartList.Where(Function(p) p.partName.StartsWith(cabConstants.nameFrame)).ToList()
        ' The bottom rail is "U", not the "5U" of a type-5 panel; it is the last, on the door's bottom edge.
        Assert.Equal({"L", "R", "O", "U"}.Select(Function(side) cabConstants.nameFrame & side & "DOL\1_f1"), frame.Select(Function(p) p.partName))
        Assert.Equal({108.0, 50.0, 494.0}, {frame(3).posZprop, frame(3).lengthZprop, frame(3).lengthXprop})
    End Sub

    <Fact>
    Public Sub ThreeInteriorsOfRatio1EachTakeAThirdOfTheArea()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' 838 high, so the area is 700 high (from z 119); three clothes-rail frames of ratio 1 in it.
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        cab.cabParaHeightprop = 838
        Dim area As cabArea = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1")
        For i = 1 To 3
            changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_interiors(area.idCAprop, 4, area.idCAprop, area.idCAprop)
        Next
        MainForm.drawCabinetLocal(0)
        ' Each frame is 233.333 high, one above the other from the area's bottom; its posts end 50
        ' below its top. Not 233.333, 466.667 and 700 high, the last from z 819 over the area.
        Dim frames As List(Of List(Of cabParts)) = {1, 2, 3}.Select(Function(n) Parts(globalVars.cabParameterList(0), "interiorCL\1_i" & n)).ToList()
        Assert.Equal({119.0, 352.333, 585.667}, frames.Select(Function(f) Math.Round(f(0).posZprop, 3)))
        Assert.Equal({183.333, 183.333, 183.333}, frames.Select(Function(f) Math.Round(f.Max(Function(p) p.lengthZprop), 3)))
    End Sub

    <Fact>
    Public Sub AClothesRailListsItsFittingOnce()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A clothes rail (interior type 3) of the cabinet's fitting "Rail 1", no per-unit price.
        globalVars.cabCNCClothRailList.Add(New cncClothRail("Rail 1") With {.clothRailPrice = "10", .clothRailDescription = "Rail"})
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        cab.cabClothRailName = "Rail 1"
        cab.partType(18).partTypePanel = New Panels()
        changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_interiors(0, 3, 0, 0)
        MainForm.drawCabinetLocal(0)
        ' The rail by its length and the fitting, each once on the part list.
        Dim hardware As List(Of cabParts) = globalVars.cabParameterList(0).cabPartList.Where(Function(p) p.partType = 990).ToList()
        Assert.Equal({cabConstants.nameClothRail, "Rail 1"}, hardware.Select(Function(p) p.partName).OrderBy(Function(n) n <> cabConstants.nameClothRail))
    End Sub

    <Fact>
    Public Sub TheDoorBesideABlindPanelEndsAtTheFrontsEdge()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Type 51 over the front (2 to 596, inside gap 10): a blind on the left half, a door on the
        ' right; each x/2 - gap/2 = 292 long, so the door ends at 596, not 10 past it.
        AddFront(Draw("600", "0", "0", False), "1", New cabAreaParameter.front(51))
        Dim pieces As IEnumerable(Of cabParts) = {"blind", "frontDOL"}.Select(Function(n) globalVars.cabParameterList(0).cabPartList.Single(Function(p) p.partName = n & "\1_f1"))
        Assert.Equal({2.0, 292.0, 304.0, 292.0}, pieces.SelectMany(Function(p) {p.posXprop, p.lengthXprop}))

        ' Type 83: two quarter doors and the blind, one gap between each, the blind ending at 596.
        AddFront(Draw("600", "0", "0", False), "1", New cabAreaParameter.front(83))
        pieces = {"frontDOL", "frontDOR", "blind"}.Select(Function(n) globalVars.cabParameterList(0).cabPartList.Single(Function(p) p.partName = n & "\1_f1"))
        Assert.Equal({2.0, 143.5, 155.5, 138.5, 304.0, 292.0}, pieces.SelectMany(Function(p) {p.posXprop, p.lengthXprop}))
    End Sub

    <Fact>
    Public Sub PartnerModeInteriorStandsOnThePlinthWithoutABottom()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Partner mode, as the licence sets it; the bottom deleted, then the bottom restored.
        globalVars.startPelraTo = True
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        cab.bottomDeleted = True
        MainForm.drawCabinetLocal(0)
        ' Without the bottom the interior runs from the plinth (100) to the top's underside (701).
        Dim area As cabArea = globalVars.cabParameterList(0).cabAreaList(0)
        Assert.Equal({100.0, 601.0}, {Math.Round(area.posZprop, 3), Math.Round(area.heightprop, 3)})
        globalVars.cabParameterList(0).bottomDeleted = False
        MainForm.drawCabinetLocal(0)
        area = globalVars.cabParameterList(0).cabAreaList(0)
        Assert.Equal({119.0, 582.0}, {Math.Round(area.posZprop, 3), Math.Round(area.heightprop, 3)})
    End Sub

    <Fact>
    Public Sub ARightHingesHoleInMinusXRunsTheMirroredWayOfItsOffsetInTheMainArea()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A hinge with one hole 20 along and 10 deep in -x, hung on the right (2) in the main area
        ' of a cabinet that is not turned, with two front parts: the right side, twice.
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        Dim area As cabArea = cab.cabAreaList(0)
        Dim side As Integer = cab.cabPartList.FindIndex(Function(p) p.partName = cabConstants.nameSeiteRechts)
        area.idFrontprop.Clear()
        area.idFrontprop.AddRange({side, side})
        Dim hinge As New cncHinges("Pin", "Pin", 1)
        hinge.hingeHoles.Add(New cncHoles(20, 0, 0, 10, 5, New vec3DTC(-1, 0, 0), 0, 0, 1))
        cabDrawingRight.drawDoorHolesRight(area, hinge, 19, 581, 19, 581, -560, 300, 2, side)
        ' The hole's offset is mirrored (20 before the side's y), so its depth runs mirrored too.
        Dim hole As cabParts.Drilling = Assert.Single(cab.cabPartList(side).partDrillings, Function(d) d.drillPatternName = "Pin_0")
        Assert.Equal({cab.cabPartList(side).posYprop - 20, 10.0}, {Math.Round(hole.drillPosY, 3), Math.Round(hole.drillPosY1 - hole.drillPosY, 3)})
        ' The left section's twin measures it from the area's left part the same way.
        hinge.hingeName = "PinL"
        cabDrawingLeft.drawDoorHolesLeft(area, hinge, 19, 581, 19, 581, -560, 300, 2, side)
        hole = Assert.Single(cab.cabPartList(side).partDrillings, Function(d) d.drillPatternName = "PinL_0")
        Assert.Equal({cab.cabPartList(area.idLeftprop(0)).posYprop - 20, 10.0}, {Math.Round(hole.drillPosY, 3), Math.Round(hole.drillPosY1 - hole.drillPosY, 3)})
    End Sub

    <Fact>
    Public Sub ARightLidTakesTheOnlayHingeItsAreaNames()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Two onlay hinges (type 1), each with one hole into the lid; the area names the second.
        globalVars.cabCNCHingesList.Clear()
        For Each name In {"Plain", "Chosen"}
            Dim hinge As New cncHinges(name, name, 1)
            hinge.hingeHoles.Add(New cncHoles(20, 0, 0, 10, 5, New vec3DTC(0, 1, 0), 0, 0, 1))
            globalVars.cabCNCHingesList.Add(hinge)
        Next
        Dim cab As cabParameter = Draw("600", "0", "0", False)
        Dim area As cabArea = cab.cabAreaList(0)
        area.cabAreaParameters.areaHingeOnlayName = "Chosen"
        Dim side As Integer = cab.cabPartList.FindIndex(Function(p) p.partName = cabConstants.nameSeiteRechts)
        area.idFrontprop.Clear()
        area.idFrontprop.Add(side)
        ' A lid 500 wide whose lower edge lies 16 below the area: onlay, hinged at the bottom (1).
        Dim lid As cabParts = cab.cabPartList.Last()
        cabDrawingRight.drawLidRight(area, 500, 50, -560, area.posZprop - 16, area.posZprop + area.heightprop, 1)
        Assert.NotEmpty(lid.partDrillings)
        Assert.All(lid.partDrillings, Sub(d) Assert.StartsWith("Chosen_", d.drillPatternName))
    End Sub

    <Fact>
    Public Sub ARightSectionHingesSideHolesRunStraight()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A hinge with two holes 37 from its reference, 10 deep, one in +x and one in -x, on the
        ' right column of a cabinet with a divider, with two front parts: the right side, twice.
        Dim cab As cabParameter = Draw("800", "1", "0", False)
        Dim area As cabArea = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_2")
        Dim side As Integer = cab.cabPartList.FindIndex(Function(p) p.partName = cabConstants.nameSeiteRechts)
        area.idFrontprop.Clear()
        area.idFrontprop.AddRange({side, side})
        Dim hinge As New cncHinges("Pin", "Pin", 1)
        hinge.hingeHoles.Add(New cncHoles(20, 37, 0, 10, 5, New vec3DTC(1, 0, 0), 0, 0, 1))
        hinge.hingeHoles.Add(New cncHoles(20, 37, 0, 10, 5, New vec3DTC(-1, 0, 0), 0, 0, 1))
        ' Hung on the left (1) and on the right (2), then on the right in sub-area 2, as the right
        ' section's areas are.
        cabDrawingRight.drawDoorHolesRight(area, hinge, 409.5, 781, 409.5, 781, -560, 300, 1, side)
        cabDrawingRight.drawDoorHolesRight(area, hinge, 409.5, 781, 409.5, 781, -560, 400, 2, side)
        area.idSubAreaprop = 2
        cabDrawingRight.drawDoorHolesRight(area, hinge, 409.5, 781, 409.5, 781, -560, 500, 2, side)
        Dim holes As List(Of cabParts.Drilling) = cab.cabPartList.SelectMany(Function(p) p.partDrillings).Where(Function(d) d.drillPatternName.StartsWith("Pin_")).ToList()
        Assert.Equal(6, holes.Count)
        ' Each runs only along its depth: it ends at the x it starts at.
        Assert.All(holes, Sub(d) Assert.Equal(d.drillPosX, d.drillPosX1, 3))
    End Sub

End Class
