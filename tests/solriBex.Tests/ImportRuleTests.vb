Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Rules of the hardware wizard and of opening a cabinet file (issue 16).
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
        ' The partner catalogue: one chain node whose levels lead back to itself, of the type that
        ' ends the required levels (the nominal length).
        Dim dir As String = ExportJobTests.EmptyFolder("partnercatalogue")
        File.WriteAllText(Path.Combine(dir, "BGRObjektKetten.csv"), "S;10;H;0;1;Nennlänge;ZARGEN;J;N", Encoding.Default)
        For Each name As String In {"BGRObjektBedingungen", "BGRObjektMatReferenzen", "BGRObjektMatDaten", "BGRMaterialBedingungen", "BGRMaterialBearbeitungen"}
            File.WriteAllText(Path.Combine(dir, name & ".csv"), "")
        Next
        globalVars.m3BaugruppenPfad = dir
        globalVars.startPelraTo = True

        Dim wizard As wizzardAuszug = Global.solriBex.My.MyProject.Forms.wizzardAuszug
        wizard.useCase = 0
        wizard.Show()
        wizard.ComboBoxEx1.Text = "Zargen"
        Application.DoEvents()

        Assert.True(wizard.Button1.Enabled)
        wizard.Button1.PerformClick()
        Assert.Contains("$Zargen;10/0/1;", globalVars.cabParameterList(0).cabDrawerName)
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

End Class
