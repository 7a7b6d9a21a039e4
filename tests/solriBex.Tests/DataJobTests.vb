Imports System.Data.Odbc
Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Jobs 7 to 10 of issue 5 (JOBS.md), behind the licence check: hardware import, material
''' library, production database (HHPDE), prices.
''' </summary>
<Collection("solriBex")>
Public Class DataJobTests

    ''' <summary>The production database the tests use: PostgreSQL on this machine (HHPDE.sql, .ci/run).</summary>
    Private Const HHPDEConnection As String = "Driver={PostgreSQL Unicode};Server=localhost;Port=5432;Database=hhpde;UID=hhpde;PWD=hhpde"

    ''' <summary>The state behind the licence check, with the texture folder OnLoad sets.</summary>
    Private Shared Sub Start()
        TestRun.StartBehindLicenceCheck()
        globalVars.texturePathName = Application.StartupPath & "\Textur"
        Directory.CreateDirectory(globalVars.texturePathName)
        ' The start adds one cabinet; the library code reads the active one.
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)
    End Sub

    ''' <summary>Confirms each message window of the program (MsgForm) as it opens; its texts are kept.</summary>
    Private Shared Messages As New List(Of String)
    Friend Shared Sub ConfirmMessages()
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If TypeOf f Is MsgForm AndAlso f.Visible Then
                                       Messages.Add(CType(f, MsgForm).Label1.Text)
                                       CType(f, MsgForm).Button1.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Runs SQL on the test database; throws (the test fails) when the server is not there.</summary>
    Private Shared Sub Sql(ParamArray statements() As String)
        Using c As New OdbcConnection(HHPDEConnection)
            c.Open()
            For Each s In statements
                Using cmd As New OdbcCommand(s, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LoadingTheMaterialLibraryImportsThePanelsOfTheProductionDatabase()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ConfirmMessages()
        Sql("DELETE FROM materialoptions", "DELETE FROM materialformats",
            "INSERT INTO materialoptions VALUES ('Oak 19', 19, 42.5, true, '')",
            "INSERT INTO materialformats VALUES ('Oak 19', 2800, 2070)")
        INI.Schreiben("HHPDE", "Connection", HHPDEConnection, globalVars.iniTelteDex)
        INI.Schreiben("HHPDE", "Import", "1", globalVars.iniTelteDex)
        globalVars.cabPanelList.RemoveAll(Function(p) p.panelName = "Oak 19")
        changeVarsUI.saveMaterial()

        changeVarsUI.loadMaterial()

        Assert.Empty(Messages)
        Dim oak = globalVars.cabPanelList.Single(Function(p) p.panelName = "Oak 19")
        Assert.Equal("HHPDE - Oak 19", oak.panelDescription)
        Assert.Equal(19.0, oak.panelThickness)
        Assert.Equal(42.5, oak.panelPriceSQM)
        Assert.Equal(1, oak.panelRotateable)
        Assert.Equal(2800.0, oak.panelRawLength)
        Assert.Equal(2070.0, oak.panelRawWidth)
    End Sub

    <Fact>
    Public Sub PartsWrittenToTheProductionDatabaseJoinTheirJob()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ConfirmMessages()
        Sql("DELETE FROM job", "DELETE FROM parts", "DELETE FROM jobdetail")
        INI.Schreiben("HHPDE", "Connection", HHPDEConnection, globalVars.iniTelteDex)
        MainForm.drawCabinetLocal(0)
        Dim part As cabParts = globalVars.cabParameterList(0).cabPartList(0)

        ' A job number is entered once, however often it is checked.
        exportHHPDE.checkCreateJob("J-17")
        exportHHPDE.checkCreateJob("J-17")
        ' Each part gets the next number; the job detail links the last part to the last job.
        exportHHPDE.writeHHPDEPart(part)
        exportHHPDE.writeHHPDEPart(part)
        exportHHPDE.writeHHPDEJobDetail("J-17", part)

        Assert.Empty(Messages)
        Using c As New OdbcConnection(HHPDEConnection)
            c.Open()
            Assert.Equal(1L, CLng(New OdbcCommand("SELECT count(*) FROM job WHERE strnumber='J-17'", c).ExecuteScalar()))
            Assert.Equal("1,2", CStr(New OdbcCommand("SELECT string_agg(strnumber, ',' ORDER BY idpart) FROM parts", c).ExecuteScalar()))
            Assert.Equal(CStr(part.partListArray(5)), CStr(New OdbcCommand("SELECT strmat FROM parts LIMIT 1", c).ExecuteScalar()))
            Dim r = New OdbcCommand("SELECT (SELECT max(idpart) FROM parts) = idpart AND (SELECT idjob FROM job) = idjob FROM jobdetail", c).ExecuteScalar()
            Assert.Equal("1", CStr(r))
        End Using
    End Sub

    <Fact>
    Public Sub LoadingTheMaterialLibraryReadsTheHhmFilesOfTheOptimiser()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ' The optimiser's material folder: one .hhm file per panel, named after it.
        Dim folder As String = Path.Combine(Application.StartupPath, "hhos")
        Directory.CreateDirectory(Path.Combine(folder, "optmat"))
        File.WriteAllLines(Path.Combine(folder, "optmat", "Oak 19.hhm"),
                           {"OO 1 2 3 4 5 6 7 8 9 10 11 12 13 14 15 16 19,0 18 38,5", "M ""Oak"" 2800 2070"})
        File.WriteAllLines(Path.Combine(folder, "optmat", "White 16.hhm"),
                           {"OO 1 2 3 4 5 6 7 8 9 10 11 12 13 14 15 16 16 18 12", "M ""White gloss"" 2440 1220"})
        INI.Schreiben("HHOS", "Import", "1", globalVars.iniTelteDex)
        INI.Schreiben("HHOS", "HolzHerMat", folder & "\", globalVars.iniTelteDex)
        ' A panel of the library with the name of one file is updated, not added again.
        globalVars.cabPanelList.RemoveAll(Function(p) p.panelName = "Oak 19" Or p.panelName = "White 16")
        globalVars.cabPanelList.Add(New Panels With {.panelName = "White 16", .panelDescription = "Own white", .panelThickness = 15})
        changeVarsUI.saveMaterial()

        changeVarsUI.loadMaterial()

        Dim oak = globalVars.cabPanelList.Single(Function(p) p.panelName = "Oak 19")
        Assert.Equal("HHOS Import", oak.panelDescription)
        Assert.Equal(19.0, oak.panelThickness)
        Assert.Equal(38.5, oak.panelPriceSQM)
        Assert.Equal(2800.0, oak.panelRawLength)
        Assert.Equal(2070.0, oak.panelRawWidth)
        ' A name of several words in quotes: the size follows its closing quote.
        Dim white = globalVars.cabPanelList.Single(Function(p) p.panelName = "White 16")
        Assert.Equal("Own white", white.panelDescription)
        Assert.Equal(16.0, white.panelThickness)
        Assert.Equal(2440.0, white.panelRawLength)
        Assert.Equal(1220.0, white.panelRawWidth)
    End Sub

    <Fact>
    Public Sub ImportingADrawerFromATcHWFileAddsTheTickedDrawerToTheLibrary()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ConfirmMessages()
        ' A catalogue file with drawers of two families, written as the library is written; the
        ' import window lists them by family.
        globalVars.cabCNCDrawersList.Clear()
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Tandem 500", .drawerFamilyName = "Tandem", .drawerType = 1})
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Box 450", .drawerFamilyName = "Box", .drawerType = 2})
        changeVarsUI.saveHardware()
        Dim catalogue As String = Path.Combine(Application.StartupPath, "catalogue.tcHW")
        File.Copy(Path.Combine(Application.StartupPath, "tcHardware.tcHW"), catalogue, True)
        globalVars.cabCNCDrawersList.Clear()
        changeVarsUI.saveHardware()

        ' The drawer window's import button with the catalogue file named in its path box.
        Dim details As DrawerDetails = Global.solriBex.My.MyProject.Forms.DrawerDetails
        details.Show()
        details.TextBoxX1.Text = catalogue
        details.ButtonX9.PerformClick()
        Dim form As ImportHardware = Global.solriBex.My.MyProject.Forms.ImportHardware
        Assert.True(form.Visible)
        Assert.Equal({"Box 450", "Tandem 500"}, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(2).Value)))
        form.DataGridView1(0, 1).Value = True
        form.ButtonX1.PerformClick()

        ' Only the ticked drawer is added, and it is kept in the hardware library.
        Assert.Equal("Tandem 500", globalVars.cabCNCDrawersList.Single().drawerName)
        globalVars.cabCNCDrawersList.Clear()
        changeVarsUI.loadHardware()
        Assert.Equal("Tandem 500", globalVars.cabCNCDrawersList.Single().drawerName)
    End Sub

    <Fact>
    Public Sub TheDrawerWizardListsTheRunnersOfTheChosenValue()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ' Runners whose wizard strings hold "$parameter=value" pairs.
        globalVars.cabCNCDrawersList.Clear()
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Tandem 500", .drawerFamilyName = "Tandem", .drawerWizzardString = ";$Bauart=Tandem;$Farbe=grau;"})
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Box 450", .drawerFamilyName = "Box", .drawerWizzardString = ";$Bauart=Box;$Farbe=weiss;"})

        Dim wizard As wizzardAuszug = Global.solriBex.My.MyProject.Forms.wizzardAuszug
        wizard.initGrid()
        wizard.Show()
        Assert.Equal("$Bauart", wizard.LabelX1.Text)
        Assert.Equal({"", "Tandem", "Box"}, wizard.ComboBoxEx1.Items.Cast(Of Object).Select(Function(o) CStr(o)))
        wizard.ComboBoxEx1.Text = "Box"
        Application.DoEvents()

        Assert.Equal("Box", CStr(wizard.DataGridViewX1.Rows.Cast(Of DataGridViewRow).Single(Function(r) Not r.IsNewRow).Cells(0).Value))
    End Sub

    <Fact>
    Public Sub Material3dbImportIsKeptInTheMaterialLibrary()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ' The export of the material program: a panel priced per m2 (P) and one per m3 (M), an edge (K).
        Dim export As String = Path.Combine(Application.StartupPath, "material.3db")
        File.WriteAllLines(export, {"P;Birch 18;Birch plywood;18;;;35,5;;;;680;2500;1250;1",
                                    "M;Beech 20;Beech solid;20;;;800;;;;720",
                                    "K;ABS 2;ABS edge;2;;;1,2;;;;0"})

        allImports.importMaterial3db(export)
        changeVarsUI.saveMaterial()
        globalVars.cabPanelList.Clear()
        globalVars.cabEdgeList.Clear()
        changeVarsUI.loadMaterial()

        Dim birch = globalVars.cabPanelList.Single(Function(p) p.panelName = "Birch 18")
        Assert.Equal(18.0, birch.panelThickness)
        Assert.Equal(35.5, birch.panelPriceSQM)
        Assert.Equal(2500.0, birch.panelRawLength)
        Assert.Equal(1, birch.panelRotateable)
        ' An M row is priced per m3: per m2 that is the price times the thickness in metres.
        Dim beech = globalVars.cabPanelList.Single(Function(p) p.panelName = "Beech 20")
        Assert.Equal(800.0, beech.panelPriceM3)
        Assert.Equal(16.0, beech.panelPriceSQM, 6)
        Assert.Equal(1.2, globalVars.cabEdgeList.Single(Function(k) k.edgeName = "ABS 2").edgePricePM)
    End Sub

    <Fact>
    Public Sub ANewCabinetIsAsThickAsThePanelAndVeneersOfTheMaterialLibrary()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ' A library of a 19 panel and a 0.6 veneer, with no surface and no edge.
        globalVars.cabPanelList.Add(New Panels("Oak 19", 19, "", 1))
        globalVars.cabVeneerList.Add(New Veneers("Oak veneer", 0.6, "", 1))
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)
        MainForm.drawCabinetLocal(0)

        ' Veneered on both faces: 19 + 0.6 + 0.6.
        Dim side As cabParts = globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameSeiteLinks)
        Assert.Equal(20.2, side.partThickness, 6)
    End Sub

    <Fact>
    Public Sub PricesEnteredInTheEstimatingFormAreKeptInTheMaterialLibrary()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ConfirmMessages()
        globalVars.cabPricingList.Clear()
        MainForm.fillPricing()
        changeVarsUI.saveMaterial()

        Dim form As Estimating = Global.solriBex.My.MyProject.Forms.Estimating
        form.Show()
        form.TextBoxX1.Text = "CHF"
        form.CheckBoxX1.Checked = True
        form.DataGridView1.Item(2, 0).Value = "12,5"
        form.DataGridView1.Item(2, 10).Value = "1.5"
        form.ButtonX1.PerformClick()

        Assert.Equal(12.5, globalVars.cabPricingList(0).pricePrice)
        Assert.Equal(1.5, globalVars.cabPricingList(10).pricePrice)
        Assert.Equal("CHF", globalVars.cabPricingList(5).priceCurrency)
    End Sub

    <Fact>
    Public Sub ADrawerPriceEnteredInTheFamilySortedViewGoesToThatDrawer()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ConfirmMessages()
        globalVars.cabPricingList.Clear()
        MainForm.fillPricing()
        ' The library holds the drawers out of family order; the price view lists them by family.
        globalVars.cabCNCDrawersList.Clear()
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Tandem 500", .drawerFamilyName = "Tandem", .drawerPrice = "30"})
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Box 450", .drawerFamilyName = "Box", .drawerPrice = "20"})

        Dim form As Estimating = Global.solriBex.My.MyProject.Forms.Estimating
        form.Show()
        form.CheckBoxX2.Checked = True
        Assert.Equal("Box 450", CStr(form.DataGridView1.Item(0, 0).Value))
        form.DataGridView1.Item(2, 0).Value = "22,5"
        form.ButtonX1.PerformClick()

        Assert.Equal("22.5", globalVars.cabCNCDrawersList.Single(Function(d) d.drawerName = "Box 450").drawerPrice.Replace(",", "."))
        Assert.Equal("30", globalVars.cabCNCDrawersList.Single(Function(d) d.drawerName = "Tandem 500").drawerPrice)
    End Sub

    <Fact>
    Public Sub SwitchingTheSurchargeViewInTheDrawerCategoryKeepsTheDrawerPrices()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ConfirmMessages()
        globalVars.cabPricingList.Clear()
        MainForm.fillPricing()
        globalVars.cabCNCDrawersList.Clear()
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Tandem 500", .drawerFamilyName = "Tandem", .drawerPrice = "30"})
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Box 450", .drawerFamilyName = "Box", .drawerPrice = "20"})

        Dim form As Estimating = Global.solriBex.My.MyProject.Forms.Estimating
        form.Show()
        form.CheckBoxX2.Checked = True
        form.CheckBox1.Checked = Not form.CheckBox1.Checked
        Assert.Equal("Box 450", CStr(form.DataGridView1.Item(0, 0).Value))
        form.ButtonX1.PerformClick()

        Assert.Equal("20", globalVars.cabCNCDrawersList.Single(Function(d) d.drawerName = "Box 450").drawerPrice)
        Assert.Equal("30", globalVars.cabCNCDrawersList.Single(Function(d) d.drawerName = "Tandem 500").drawerPrice)
    End Sub

End Class
