Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Issue 13, behind the licence check: the drawing rules of the middle section checked on the part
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

    ''' <summary>Types a value into one row of SettingsArea for the area the tree names and presses OK.</summary>
    Private Shared Sub SetArea(idString As String, row As Integer, value As String)
        MainForm.TreeView1.SelectedNode = MainForm.TreeView1.Nodes.Find(idString, True)(0)
        globalVars.hotspotAreaSelected = globalVars.cabParameterList(0).cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = idString).idCAprop
        Dim dialog As SettingsArea = Global.solriBex.My.MyProject.Forms.SettingsArea
        dialog.Show()
        Application.DoEvents()
        dialog.DataGridView1.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = dialog.listSettings(row).nameSetting).Cells(1).Value = value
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
    Public Sub AClickOnTheMiddleTopInTheDetailsWindowDividesTheTop()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Draw("800", "1", "0", False)
        GetType(DevComponents.DotNetBar.BaseItem).GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(MainForm.ButtonItem106, Nothing)
        Application.DoEvents()
        Dim details As VerticalDetails = Application.OpenForms.OfType(Of VerticalDetails)().Single()
        Dim view As devDept.Eyeshot.ViewportLayout = details.ViewportLayout1
        ' A left click on the middle of the pick box over the divider's top, as the mouse sends it.
        Dim mt As devDept.Eyeshot.Entities.Entity = view.Entities.First(Function(en) TryCast(en.EntityData, partDetails)?.partNameprop = "detailMT")
        Dim at As devDept.Geometry.Point3D = view.WorldToScreen(devDept.Geometry.Point3D.MidPoint(mt.BoxMin, mt.BoxMax))
        Dim lParam As New IntPtr((CInt(at.Y) << 16) Or CInt(at.X))
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        wndProc.Invoke(view, New Object() {Message.Create(view.Handle, &H201, New IntPtr(1), lParam)})
        wndProc.Invoke(view, New Object() {Message.Create(view.Handle, &H202, IntPtr.Zero, lParam)})
        Application.DoEvents()
        Assert.Equal(2, view.Entities.Where(Function(en) TryCast(en.EntityData, partDetails)?.partNameprop = "top").Count())
        details.Close()
        Assert.Equal(2, Parts(globalVars.cabParameterList(0), cabConstants.nameBodenOben).Count)
    End Sub

End Class
