Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Rules of the hardware wizard and of opening a cabinet file (issues 16, 25, 30).
''' </summary>
<Collection("solriBex")>
Public Class ImportRuleTests

    ''' <summary>The state behind the licence check with one cabinet, as the start leaves it.</summary>
    Private Shared Sub Start()
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)
    End Sub

    <Fact>
    Public Sub RunnerWizardOfThePartnerModeSavesTheChosenRunner()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ' The stand-in partner catalogue (stubs/PartnerCatalogue); the type's defaults are taken, down to the
        ' system height (a nominal length has no default).
        globalVars.m3BaugruppenPfad = Application.StartupPath & "\PartnerCatalogue"
        globalVars.startPelraTo = True

        Dim wizard As wizzardAuszug = Global.solriBex.My.MyProject.Forms.wizzardAuszug
        wizard.useCase = 0
        wizard.Show()
        wizard.ComboBoxEx1.Text = "Zargen"
        Application.DoEvents()

        Assert.True(wizard.Button1.Enabled)
        wizard.Button1.PerformClick()
        Assert.Contains("$Zargen;1/0/1;1/0/1;10/1/101;11/10/25;12/11/1;13/12/125;14/13/35;", globalVars.cabParameterList(0).cabDrawerName)
    End Sub

    <Fact>
    Public Sub RunnerWizardFromTheFrontSettingsListsThePartnerCatalogue()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        SettingsDialogTests.DrawCabinetWithFront()
        ' Partner mode, as the licence sets it, with the stand-in catalogue (stubs/PartnerCatalogue).
        globalVars.startPelraTo = True
        globalVars.m3BaugruppenPfad = Application.StartupPath & "\PartnerCatalogue"
        Dim front As SettingsFront = Global.solriBex.My.MyProject.Forms.SettingsFront
        globalVars.hotspotSelected = "x_2_0"
        ' The front's settings saved once (Sichern), so the redraws keep the front.
        front.Show()
        front.ButtonX1.PerformClick()

        ' In the wizard: the runners of the type "Zargen", one of them picked down to a nominal length, the
        ' result grid read for each length, then Speichern.
        Dim systems, lengths As String()
        Dim grids As New List(Of String())
        Dim saved As IAsyncResult = Nothing
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick,
            Sub()
                Dim w As wizzardAuszug = Global.solriBex.My.MyProject.Forms.wizzardAuszug
                If Not w.Visible Then Return
                t.Stop()
                w.ComboBoxEx1.Text = "Zargen"
                systems = w.ComboBoxEx4.Items.Cast(Of String).Where(Function(s) s <> "").ToArray()
                w.ComboBoxEx4.SelectedItem = systems.Single(Function(s) s.Contains("/Kugelauszug/"))
                lengths = w.ComboBoxEx9.Items.Cast(Of String).Where(Function(s) s <> "").Select(Function(s) Split(s, "/")(1)).ToArray()
                For Each length As String In {"500", "550"}
                    w.ComboBoxEx9.SelectedItem = w.ComboBoxEx9.Items.Cast(Of String).Single(Function(s) s.Contains("/" & length & "/"))
                    grids.Add(w.DataGridViewX1.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))).ToArray())
                Next
                If w.Button1.Enabled Then saved = w.BeginInvoke(New Action(AddressOf w.Button1.PerformClick))
            End Sub
        t.Start()
        ' Row 45 of the front settings opens the wizard.
        front = Global.solriBex.My.MyProject.Forms.SettingsFront
        front.Show()
        Dim row As DataGridViewRow = DesignJobTests.GridRow(front.DataGridView1, front.listSettings(46).nameSetting)
        front.DataGridView1.CurrentCell = row.Cells(1)

        Assert.Equal({"Rollenauszug", "Kugelauszug"}, systems.Select(Function(s) Split(s, "/")(1)))
        Assert.Equal({"500", "550"}, lengths)
        ' One row for each length: the chosen path to the width, the length found and its runner.
        Assert.Equal({"ZARGEN|ZARGEN|ZARGEN|Kugelauszug|45 kg|Vollauszug|13|500|KA-500|"}, grids(0))
        Assert.Equal({"ZARGEN|ZARGEN|ZARGEN|Kugelauszug|45 kg|Vollauszug|13|550|KA-550|"}, grids(1))
        front.EndInvoke(saved)
        Assert.Equal("Zargen - ZARGEN - ZARGEN - Kugelauszug - 45 kg - Vollauszug - 13 - 45 - 550", CStr(row.Cells(1).Value))
        Assert.StartsWith(CStr(row.Cells(1).Value) & "$Zargen;1/0/1;1/0/1;20/1/102;21/20/45;22/21/2;23/22/130;24/23/45;26/24/550;", globalVars.cabParameterList(0).cabAreaList(2).cabAreaParameters.fronts(0).drawerName)
    End Sub

    ''' <summary>
    ''' A copy of the stand-in partner catalogue (stubs/PartnerCatalogue) in its own folder beside the program, with
    ''' rows put into its chain file before the row of node beforeNode; gives the folder as m3BaugruppenPfad takes it.
    ''' </summary>
    Private Shared Function PartnerCatalogueWith(folder As String, beforeNode As Integer, ParamArray rows() As String) As String
        Dim source As String = Path.Combine(Application.StartupPath, "PartnerCatalogue")
        Dim target As String = Path.Combine(Application.StartupPath, folder)
        Directory.CreateDirectory(target)
        For Each f As String In Directory.GetFiles(source, "*.csv")
            File.Copy(f, Path.Combine(target, Path.GetFileName(f)), True)
        Next
        Dim chain As New List(Of String)(File.ReadAllLines(Path.Combine(source, "BGRObjektKetten.csv")))
        chain.InsertRange(chain.FindIndex(Function(l) l.StartsWith("N;" & beforeNode & ";")), rows)
        File.WriteAllLines(Path.Combine(target, "BGRObjektKetten.csv"), chain)
        Return Application.StartupPath & "\" & folder
    End Function

    <Fact>
    Public Sub RunnerWizardTakesTheDefaultSystemHeightWhenARowItDoesNotListComesFirst()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ' Under the width 12,5: a row of the type "Systemhöhe" itself, which the wizard lists only where the
        ' condition file matches (it never does here), a listed 40 and the default 35.
        globalVars.m3BaugruppenPfad = PartnerCatalogueWith("PartnerCatalogueHeights", 14,
                                                           "N;17;Zargen;13;30;Systemhöhe;30;N;N",
                                                           "N;18;Zargen;13;40;Systemhöhe mm;40;N;N")
        globalVars.startPelraTo = True

        Dim wizard As wizzardAuszug = Global.solriBex.My.MyProject.Forms.wizzardAuszug
        wizard.useCase = 0
        wizard.Show()
        wizard.ComboBoxEx1.Text = "Zargen"
        Application.DoEvents()

        Assert.Equal({"", "18/40/13/40/Systemhöhe mm", "14/35/13/35/Systemhöhe mm"}, wizard.ComboBoxEx8.Items.Cast(Of String))
        Assert.Equal("14/35/13/35/Systemhöhe mm", wizard.ComboBoxEx8.Text)
        Assert.Equal("35", wizard.ComboBoxEx18.Text)
    End Sub

    <Fact>
    Public Sub RunnerWizardPicksTheLastLevelByItsWholeName()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ' Two drives under the nominal length 450, the one name the start of the other.
        globalVars.m3BaugruppenPfad = PartnerCatalogueWith("PartnerCatalogueDrives", 16,
                                                           "N;31;Zargen;15;1;Antrieb;Tip-On;N;N",
                                                           "N;32;Zargen;15;2;Antrieb;Tip-On Blumotion;N;N")
        globalVars.startPelraTo = True

        Dim wizard As wizzardAuszug = Global.solriBex.My.MyProject.Forms.wizzardAuszug
        wizard.useCase = 0
        wizard.Show()
        wizard.ComboBoxEx1.Text = "Zargen"
        wizard.ComboBoxEx9.SelectedItem = wizard.ComboBoxEx9.Items.Cast(Of String).Single(Function(s) s.Contains("/450/"))
        ' The name list beside the last level (customer view).
        wizard.ComboBoxEx20.SelectedItem = "Tip-On"
        Application.DoEvents()

        Assert.Equal("31/Tip-On/15/1/Antrieb", wizard.ComboBoxEx10.Text)
        Assert.True(wizard.Button1.Enabled)
        wizard.Button1.PerformClick()
        Assert.EndsWith(" - Tip-On$Zargen;1/0/1;1/0/1;10/1/101;11/10/25;12/11/1;13/12/125;14/13/35;15/14/450;31/15/1", globalVars.cabParameterList(0).cabDrawerName)
    End Sub

    <Fact>
    Public Sub RunnerWizardOpenedAgainKeepsItsColumns()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        globalVars.cabCNCDrawersList.Clear()
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Box 450", .drawerFamilyName = "Box", .drawerWizzardString = ";$Bauart=Box;"})

        ' Each opening starts with initGrid.
        Dim wizard As wizzardAuszug = Global.solriBex.My.MyProject.Forms.wizzardAuszug
        wizard.initGrid()
        wizard.Show()
        wizard.Hide()
        wizard.initGrid()
        wizard.Show()

        Assert.Equal(7, wizard.DataGridViewX1.Columns.Count)
    End Sub

    <Fact>
    Public Sub OpeningAMissingFileAsACabinetAddsNoCabinet()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        Dim missing As String = Path.Combine(Application.StartupPath, "missing.tc3d")
        If File.Exists(missing) Then File.Delete(missing)

        changeVarsUI.loadTC3Dcabinet(missing)

        Assert.Single(globalVars.cabParameterList)
    End Sub

    <Fact>
    Public Sub T3dgImportKeepsTheGlassShelfCount()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        globalVars.lastCabCheckStr = MainForm.createCheckStr()
        ' One undivided cabinet with three glass shelves.
        Dim file As String = Path.Combine(Application.StartupPath, "glass.t3dg")
        IO.File.WriteAllLines(file, {"field:Root", "bottomLeftX:0", "bottomLeftY:0", "topRightX:1000", "topRightY:2000", "depth:600", "mainCount:1",
                                     "item:InnerDivider", "id:1", "position:1", "name:ShelfItem::Glas", "quantity:3", "end"})

        allImports.importT3DG(file)

        Assert.Equal(3, globalVars.cabAreaParameterBackupList.Single(Function(a) a.areaIDString = "1").noHDividerInterior)
    End Sub

    <Fact>
    Public Sub T3dgImportKeepsTheSecondCabinetsPositions()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        globalVars.lastCabCheckStr = MainForm.createCheckStr()
        ' An undivided cabinet, then one of two compartments whose second compartment has two shelves.
        Dim file As String = Path.Combine(Application.StartupPath, "two.t3dg")
        IO.File.WriteAllLines(file, {"field:Root", "bottomLeftX:0", "bottomLeftY:0", "topRightX:1000", "topRightY:2000", "depth:600", "mainCount:1", "item:Front",
                                     "field:Root", "bottomLeftX:1000", "bottomLeftY:0", "topRightX:2000", "topRightY:2000", "depth:600", "mainCount:2", "item:Front",
                                     "field:Inner", "bottomLeftX:1500", "bottomLeftY:0", "topRightX:2000", "topRightY:2000", "position:1_2", "dividerCount:2",
                                     "dividerOrientation:Horizontal", "dividerDivision:Structural", "item:Front", "end"})

        allImports.importT3DG(file)

        Assert.Equal({"1_1_2"}, globalVars.cabAreaParameterBackupList.Where(Function(a) a.noHDivider = 2).Select(Function(a) a.areaIDString))
    End Sub

End Class
