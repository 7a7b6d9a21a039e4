Imports Xunit
Imports solriBex

''' <summary>
''' Jobs 6 and 8 of issue 5, behind the licence check: the hardware library (tcHardware.tcHW through
''' changeVarsUI.saveHardware / loadHardware) and the material library (tcMaterial.tcMAT through
''' saveMaterial / loadMaterial) keep what was saved.
''' </summary>
<Collection("solriBex")>
Public Class LibraryTests

    <Fact>
    Public Sub HardwareLibraryKeepsASavedConnection()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)

        Dim dowel As New cncConnections()
        dowel.connectionName = "Testdowel 8x35"
        dowel.connectionDescription = "test"
        dowel.connectionValidFrom = 20
        globalVars.cabCNCConnectionList.Clear()
        globalVars.cabCNCConnectionList.Add(dowel)
        changeVarsUI.saveHardware()
        Assert.True(IO.File.Exists(globalVars.hardwarePathName & "\" & globalVars.hardwareFileName))

        globalVars.cabCNCConnectionList.Clear()
        changeVarsUI.loadHardware()

        Assert.Single(globalVars.cabCNCConnectionList)
        Assert.Equal("Testdowel 8x35", globalVars.cabCNCConnectionList(0).connectionName)
        Assert.Equal(20.0, globalVars.cabCNCConnectionList(0).connectionValidFrom)
        ' The ribbon's connection drop-downs list it (fillComboHardware).
        Assert.Contains("Testdowel 8x35", MainForm.ComboBoxItem1.Items.Cast(Of Object).Select(Function(o) o.ToString()))
    End Sub

    ''' <summary>
    ''' Issue 47: the library shipped beside the program, read as OnLoad reads it (fillMaterial), gives the connection
    ''' drop-downs the second item OnLoad selects. ShippedLibrary holds a copy no test writes.
    ''' </summary>
    <Fact>
    Public Sub ShippedHardwareLibraryFillsTheConnectionDropDowns()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' OnLoad adds its first cabinet before it reads the library.
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("1000", "2000", "500", "0", "0", False, 0)
        globalVars.hardwarePathName = System.Windows.Forms.Application.StartupPath & "\ShippedLibrary"

        MainForm.fillMaterial()

        For Each combo As DevComponents.DotNetBar.ComboBoxItem In {MainForm.ComboBoxItem1, MainForm.ComboBoxItem2, MainForm.ComboBoxItem8}
            Assert.Equal({"", "ClamexP14", "Dowel", "Minifix"}, combo.Items.Cast(Of Object).Select(Function(o) o.ToString()))
        Next
    End Sub

    <Fact>
    Public Sub MaterialLibraryKeepsASavedPanel()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)

        globalVars.cabPanelList.Clear()
        globalVars.cabPanelList.Add(New Panels("Oak 19", 19, "", 7))
        changeVarsUI.saveMaterial()
        Assert.True(IO.File.Exists(globalVars.materialPathName & "\" & globalVars.materialFileName))

        globalVars.cabPanelList.Clear()
        changeVarsUI.loadMaterial()

        Assert.Contains(globalVars.cabPanelList, Function(p) p.panelName = "Oak 19")
    End Sub

End Class
