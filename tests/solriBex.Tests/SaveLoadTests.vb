Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Job 1 of issue 5, behind the licence check: a project saved through changeVarsUI.saveTC3D opens
''' again through changeVarsUI.loadTC3D with its cabinet's values.
''' </summary>
<Collection("solriBex")>
Public Class SaveLoadTests

    <Fact>
    Public Sub SavedProjectOpensAgainWithItsCabinetValues()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()

        ' One cabinet, added the way the start adds its first one (TelteDex2017.OnLoad.vb OnLoad:
        ' addCabinetParameters(1000, 2000, 500, 0, 0, False, ...)), here with other sizes.
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "1800", "560", "1", "2", True, 0)
        Assert.True(globalVars.cabParameterList.Count = 1, "cabinets after adding one: " & globalVars.cabParameterList.Count)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        Dim partTypes As Integer = cab.partType.Count
        cab.cabName = "Test cabinet"
        cab.cabGapLeftprop = 3

        ' saveStandard 3 writes the project to temp.tc3d in the program folder, no dialog.
        Dim file As String = Application.StartupPath & "\temp.tc3d"
        If IO.File.Exists(file) Then IO.File.Delete(file)
        changeVarsUI.saveTC3D(-1, 3)
        Assert.True(IO.File.Exists(file), "saveTC3D wrote no " & file)
        Assert.Contains("Test cabinet", IO.File.ReadAllText(file))

        ' The cabinet in memory changes after saving; opening the file must bring back the saved one.
        cab.cabParaWidthprop = 1234
        cab.cabName = "changed"
        globalVars.cabParameterList.Add(New cabParameter(400, 400, 400, 0, 0, False, 0))
        ' With no check string recorded the load asks nothing (as right after the start).
        globalVars.lastCabCheckStr = ""

        changeVarsUI.loadTC3D(file)

        Assert.True(globalVars.cabParameterList.Count = 1, "cabinets after loading: " & globalVars.cabParameterList.Count)
        Dim loaded As cabParameter = globalVars.cabParameterList(0)
        Assert.NotSame(cab, loaded)
        Assert.Equal("Test cabinet", loaded.cabName)
        Assert.Equal(800.0, loaded.cabParaWidthprop)
        Assert.Equal(1800.0, loaded.cabParaHeightprop)
        Assert.Equal(560.0, loaded.cabParaDepthprop)
        Assert.Equal(3.0, loaded.cabGapLeftprop)
        Assert.Equal(1, loaded.cabParaNoVDprop)
        Assert.Equal(2, loaded.cabParaNoHDprop)
        Assert.True(loaded.cabParaHFirstprop)
        Assert.Equal(partTypes, loaded.partType.Count)
        Assert.Equal(file, globalVars.lastFileFileNametc3D)
    End Sub

    <Fact>
    Public Sub CheckFilesComparesAModelNamedTc3DWithItsReferenceLog()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        changeVarsUI.saveMaterial()
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "720", "560", "0", "0", False, 0)
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
        ' Saved into the checkFiles folder as model.tc3D, it gets its reference log, hardware and
        ' material copies and its line in the list checkFiles.tc3d.
        Dim dir As String = ExportJobTests.EmptyFolder("checkFiles")
        globalVars.lastFileFileNametc3D = Application.StartupPath & "\checkFiles\model.tc3D"
        changeVarsUI.saveTC3D(-1, 2)
        ' The reference log has one line more than the model gives.
        Dim log As String = IO.Path.Combine(dir, "model.tcLOG")
        Dim lines As Integer = IO.File.ReadAllLines(log).Length
        IO.File.AppendAllText(log, "one line more" & vbCrLf)
        ExportJobTests.AnswerDialogsWith("")

        ' The differences found are listed in checkFiles_tcDIFF.txt, which is then opened.
        Try
            changeVarsUI.checkFiles()
        Catch ex As System.ComponentModel.Win32Exception
            ' No program here opens the list.
        End Try

        Assert.EndsWith("model.tc3D;" & (lines + 1), IO.File.ReadAllText(IO.Path.Combine(dir, "checkFiles_tcDIFF.txt")).Trim())
    End Sub

    <Fact>
    Public Sub AutoSaveKeepsAProjectWhoseExtensionIsTypedInUpperCase()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()

        ' With AutoSave the part list (.txt) and a picture (.jpg) go beside the project, also when
        ' its name was typed as PLAN.TC3D; the project file itself stays the project.
        INI.Schreiben("Partlist", "AutoSave", "1", globalVars.iniTelteDex)
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "720", "560", "0", "0", False, 0)
        globalVars.cabParameterList(0).cabName = "Test cabinet"
        Dim file As String = Application.StartupPath & "\PLAN.TC3D"
        If IO.File.Exists(file) Then IO.File.Delete(file)
        globalVars.lastFileFileNametc3D = file

        ' saveStandard 2 saves to the last file, no dialog.
        changeVarsUI.saveTC3D(-1, 2)

        Assert.True(IO.File.Exists(file), "saveTC3D left no " & file)
        Assert.Contains("Test cabinet", IO.File.ReadAllText(file))
    End Sub

End Class
