Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Issue 13, the settings dialogs behind the licence check: the grid dialogs fill on their first show under Mono and
''' draw the chosen row, SettingsBack fills and saves, SettingsFront's numeric cells refuse letters.
''' </summary>
<Collection("solriBex")>
Public Class SettingsDialogTests

    ''' <summary>A drawn cabinet of two columns (areas 1, 1_1, 1_2) with a drawer front in area 1_2, picked in the tree.</summary>
    Friend Shared Function DrawCabinetWithFront() As cabParameter
        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "0", False, 0)
        MainForm.drawCabinetLocal(0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        cab.cabAreaList(2).cabAreaParameters.fronts.Add(New cabAreaParameter.front(5))
        MainForm.TreeView1.SelectedNode = MainForm.TreeView1.Nodes.Find("1_1", True)(0)
        globalVars.hotspotAreaSelected = 1
        Return cab
    End Function

    Private Shared Function Grid(dialog As Form) As DataGridView
        Return CType(dialog.Controls.Find("DataGridView1", True)(0), DataGridView)
    End Function

    Private Shared Function Row(dialog As Form, name As String) As DataGridViewRow
        Return Grid(dialog).Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = name)
    End Function

    ''' <summary>Shows a dialog as the main form does, for the part the hotspot names.</summary>
    Private Shared Function Open(Of T As Form)(dialog As T, hotspot As String) As T
        globalVars.hotspotSelected = hotspot
        dialog.Show()
        Application.DoEvents()
        Return dialog
    End Function

    <Fact>
    Public Sub GridDialogsFillOnFirstShowAndDrawTheChosenRow()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        DrawCabinetWithFront()
        Dim errors As New List(Of String)
        AddHandler Application.ThreadException, Sub(s, e) errors.Add(e.Exception.Message)
        Dim forms = Global.solriBex.My.MyProject.Forms

        Dim check = Sub(dialog As Form)
                        Dim settings As List(Of dataSettings) = CallByName(dialog, "listSettings", CallType.Get)
                        Assert.True(errors.Count = 0, dialog.Name & ": " & String.Join("; ", errors))
                        Assert.Equal(settings.Where(Function(s) s.nameSetting <> "").Count(), Grid(dialog).Rows.Count)
                        Dim viewport As devDept.Eyeshot.ViewportLayout = dialog.Controls.Find("ViewportLayout1", True)(0)
                        Assert.True(viewport.Entities.Count > 0, dialog.Name & " draws nothing for its first row")
                        dialog.Close()
                    End Sub
        check(Open(forms.SettingsCabinet, ""))
        check(Open(forms.SettingsArea, "cubeArea1"))
        check(Open(forms.SettingsBack, "x_2_0"))
        check(Open(forms.SettingsEndOfCabinet, "cubeMLV"))
        check(Open(forms.SettingsPlinth, ""))
        check(Open(forms.SettingsTrim, ""))
        check(Open(forms.settingsWoodenDrawer, "x_2_0"))

        ' SettingsBack draws the row the user picks: the drawer type's preview holds a drawer bottom, the height's not.
        Dim back As SettingsBack = Open(forms.SettingsBack, "x_2_0")
        Dim names = Function() back.ViewportLayout1.Entities.Select(Function(en) TryCast(en.EntityData, partDetails)?.partNameprop).ToList()
        Assert.DoesNotContain("drawerbottom", names())
        back.DataGridView1.CurrentCell = Row(back, back.listSettings(10).nameSetting).Cells(1)
        Assert.Contains("drawerbottom", names())
        Assert.Equal(back.listSettings(10).textSetting, back.RichTextBox1.Text)
        Assert.Empty(errors)
    End Sub

    <Fact>
    Public Sub InteriorDrawerSettingsWithoutTheTypeRowDrawTheCabinetsDrawerType()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawCabinetWithFront()
        ' A customer's grid hides the type row: its first row is the bottom distance, 12.
        globalVars.startPelraToCustomer = True
        cab.cabWoodenDrawerTypeInterior = 2
        cab.cabDrawerDistBottomInterior = 12
        Dim errors As New List(Of String)
        AddHandler Application.ThreadException, Sub(s, e) errors.Add(e.Exception.Message)
        Dim drawer As SettingsWoodenDrawer = Global.solriBex.My.MyProject.Forms.settingsWoodenDrawer
        drawer.drawerTypeInterior = True
        Open(drawer, "x_2_0")
        Assert.Empty(errors)
        Assert.Equal(cabConstants.SettingsDrawerDistBottomConst, CStr(drawer.DataGridView1.Item(0, 0).Value))
        ' Type 2's five boards and the arrow, the bottom red.
        Assert.Equal(6, drawer.ViewportLayout1.Entities.Count)
        Dim bottom = drawer.ViewportLayout1.Entities.Single(Function(en) TryCast(en.EntityData, partDetails)?.partNameprop = "bottom")
        Assert.Equal(Drawing.Color.Red.ToArgb(), bottom.Color.ToArgb())
    End Sub

    <Fact>
    Public Sub InteriorDrawerSettingsOfTypeZeroDrawTheFrontDistanceRow()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawCabinetWithFront()
        globalVars.valSVVersion = 202428
        cab.cabWoodenDrawerTypeInterior = 0
        Dim drawer As SettingsWoodenDrawer = Global.solriBex.My.MyProject.Forms.settingsWoodenDrawer
        drawer.drawerTypeInterior = True
        Open(drawer, "x_2_0")
        drawer.DataGridView1.CurrentCell = Row(drawer, drawer.listSettings(9).nameSetting).Cells(1)
        ' The single block, halved in height, and the arrow.
        Assert.Equal(2, drawer.ViewportLayout1.Entities.Count)
        Assert.Equal(drawer.listSettings(9).textSetting, drawer.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub InteriorDrawerPresetWithoutTheTypeRowPutsEachValueInItsOwnSettingsRow()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = DrawCabinetWithFront()
        globalVars.valSVVersion = 202428
        globalVars.startPelraToCustomer = True
        globalVars.drawerINI = IO.Path.Combine(Application.StartupPath, "DrawersWood.ini")
        IO.File.WriteAllText(globalVars.drawerINI, "[DrawerNameInterior]" & vbCrLf & "Name1=Low" & vbCrLf &
                             "[Interior_Low]" & vbCrLf & "cabWoodenDrawerTypeInterior=2" & vbCrLf & "cabDrawerDistBottomInterior=12" & vbCrLf &
                             "cabDrawerOverlapBottomInterior=5" & vbCrLf & "cabDrawerDistInteriorOffsetBottom=30" & vbCrLf)
        cab.cabDrawerDistInteriorOnePart = False
        Dim drawer As SettingsWoodenDrawer = Global.solriBex.My.MyProject.Forms.settingsWoodenDrawer
        drawer.drawerTypeInterior = True
        Open(drawer, "x_2_0")
        drawer.ComboBox1.SelectedIndex = 0

        ' Save reads each row by its name: each value stands in its own setting's row, one-part stays off.
        Assert.Equal("12", CStr(Row(drawer, cabConstants.SettingsDrawerDistBottomConst).Cells(1).Value))
        Assert.Equal("5", CStr(Row(drawer, cabConstants.SettingsDrawerOverlapBottomConst).Cells(1).Value))
        Assert.Equal("30", CStr(Row(drawer, drawer.listSettings(23).nameSetting).Cells(1).Value))
        Assert.Equal("0", CStr(Row(drawer, drawer.listSettings(24).nameSetting).Cells(1).Value))
    End Sub

    <Fact>
    Public Sub InteriorDrawerSettingsWithoutTheTypeRowTakeATwoDigitBottomDistance()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        DrawCabinetWithFront()
        globalVars.startPelraToCustomer = True
        Dim drawer As SettingsWoodenDrawer = Global.solriBex.My.MyProject.Forms.settingsWoodenDrawer
        drawer.drawerTypeInterior = True
        Open(drawer, "x_2_0")
        Type(drawer, cabConstants.SettingsDrawerDistBottomConst, "15")
        Assert.Equal("15", CStr(Row(drawer, cabConstants.SettingsDrawerDistBottomConst).Cells(1).Value))
    End Sub

    <Fact>
    Public Sub BackSettingsSaveIntoTheNextDrawing()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        DrawCabinetWithFront()
        Dim back As SettingsBack = Open(Global.solriBex.My.MyProject.Forms.SettingsBack, "x_2_0")
        Assert.Equal(11, back.DataGridView1.Rows.Count)
        Row(back, cabConstants.SettingsFrontText_HeightConst).Cells(1).Value = "250"
        Row(back, cabConstants.SettingsFrontText_InOnlayConst).Cells(1).Value = "1"
        Row(back, cabConstants.SettingsFrontText_HingeDistBottomConst).Cells(1).Value = "70"
        back.ButtonX1.PerformClick()

        ' The redraw built the areas anew; the front's height and the area's front type came back with them.
        Dim area As cabArea = globalVars.cabParameterList(0).cabAreaList(2)
        Assert.Equal(1, area.cabAreaParameters.Fronttype)
        Assert.Equal(250.0, area.cabAreaParameters.fronts(0).heightFix)
        Assert.Equal(70.0, globalVars.cabParameterList(0).cabHingeDistBottom)
        ' Opened again, the dialog shows what was saved.
        back = Open(Global.solriBex.My.MyProject.Forms.SettingsBack, "x_2_0")
        Assert.Equal("250", CStr(Row(back, cabConstants.SettingsFrontText_HeightConst).Cells(1).Value))
    End Sub

    <Fact>
    Public Sub RowOfHolesSaveKeepsTheSettingsItDoesNotShow()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        DrawCabinetWithFront()
        ' A licence older than version 202316 shows neither the in-back width nor the stay-in-distance row.
        globalVars.valSVVersion = 202030
        globalVars.cabParameterList(0).cabRowOfHolesInBackWidth = 37
        globalVars.cabParameterList(0).cabRowOfHolesStayInDist = True
        Dim roh As SettingsRoH = Open(Global.solriBex.My.MyProject.Forms.SettingsRoH, "")
        Assert.Equal(11, roh.DataGridView1.Rows.Count)
        roh.ButtonX1.PerformClick()

        Assert.Equal(37.0, globalVars.cabParameterList(0).cabRowOfHolesInBackWidth)
        Assert.True(globalVars.cabParameterList(0).cabRowOfHolesStayInDist)
        ' From version 202316 on the rows are shown, and what is typed there is saved.
        globalVars.valSVVersion = 202316
        roh = Open(Global.solriBex.My.MyProject.Forms.SettingsRoH, "")
        Assert.Equal(13, roh.DataGridView1.Rows.Count)
        roh.DataGridView1.Item(1, 11).Value = "12"
        roh.DataGridView1.Item(1, 12).Value = "0"
        roh.ButtonX1.PerformClick()
        Assert.Equal(12.0, globalVars.cabParameterList(0).cabRowOfHolesInBackWidth)
        Assert.False(globalVars.cabParameterList(0).cabRowOfHolesStayInDist)
    End Sub

    ''' <summary>Types text into the value cell of a row as the keyboard does (WM_CHAR to the grid's editing box).</summary>
    Private Shared Function Type(dialog As Form, name As String, text As String) As String
        Grid(dialog).CurrentCell = Row(dialog, name).Cells(1)
        Grid(dialog).BeginEdit(True)
        Dim box As Control = Grid(dialog).EditingControl
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each c As Char In text
            wndProc.Invoke(box, New Object() {Message.Create(box.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
        Next
        Type = box.Text
        Grid(dialog).EndEdit()
    End Function

    <Fact>
    Public Sub FrontSettingsNumericCellsRefuseLetters()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        DrawCabinetWithFront()
        Dim front As SettingsFront = Open(Global.solriBex.My.MyProject.Forms.SettingsFront, "x_2_0")

        Assert.Equal("7", Type(front, cabConstants.SettingsFrontText_HandleSizeConst, "a7b"))
        Assert.Equal("-1/2,5", Type(front, cabConstants.SettingsFrontText_GapBottomConst, "-1/2,5x"))
        ' The hinge's name takes text.
        Assert.Equal("Hinge", Type(front, front.listSettings(48).nameSetting, "Hinge"))
    End Sub

End Class
