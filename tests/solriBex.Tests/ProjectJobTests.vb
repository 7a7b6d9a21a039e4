Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Jobs 1 to 3 of issue 5 (JOBS.md), behind the licence check: open a cabinet into a project
''' (LoadCabinet), save readable (SaveFormatted), new project, undo and redo.
''' </summary>
<Collection("solriBex")>
Public Class ProjectJobTests

    ''' <summary>One cabinet as the start adds it, with the given name and sizes.</summary>
    Private Shared Function StartWithCabinet(name As String, width As String, height As String, depth As String) As cabParameter
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters(width, height, depth, "0", "0", False, 0)
        globalVars.cabParameterList(0).cabName = name
        Return globalVars.cabParameterList(0)
    End Function

    <Fact>
    Public Sub ReadableSaveWritesIndentedJsonThatOpensAgain()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' [License] SaveReadable=1 makes Session.Save write through SaveFormatted.
        INI.Schreiben("License", "SaveReadable", "1", globalVars.iniTelteDex)

        StartWithCabinet("Readable", "700", "900", "400")
        Dim file As String = Application.StartupPath & "\temp.tc3d"
        If IO.File.Exists(file) Then IO.File.Delete(file)
        changeVarsUI.saveTC3D(-1, 3)

        Dim text As String = IO.File.ReadAllText(file)
        Assert.Contains(vbLf & "  ""cabParameterListDM"": [", text.Replace(vbCrLf, vbLf))

        globalVars.cabParameterList(0).cabParaWidthprop = 1
        globalVars.lastCabCheckStr = ""
        changeVarsUI.loadTC3D(file)
        Assert.Equal("Readable", globalVars.cabParameterList(0).cabName)
        Assert.Equal(700.0, globalVars.cabParameterList(0).cabParaWidthprop)
    End Sub

    <Fact>
    Public Sub OpeningACabinetAddsTheFilesFirstCabinetToTheProject()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()

        ' A file holding one cabinet ...
        StartWithCabinet("From file", "450", "720", "580")
        Dim file As String = Application.StartupPath & "\temp.tc3d"
        changeVarsUI.saveTC3D(-1, 3)

        ' ... opened as a cabinet into a project that has another one.
        StartWithCabinet("Already there", "1000", "2000", "500")
        changeVarsUI.loadTC3Dcabinet(file)

        Assert.Equal(2, globalVars.cabParameterList.Count)
        Assert.Equal("Already there", globalVars.cabParameterList(0).cabName)
        Assert.Equal("From file", globalVars.cabParameterList(1).cabName)
        Assert.Equal(450.0, globalVars.cabParameterList(1).cabParaWidthprop)
        Assert.Equal(720.0, globalVars.cabParameterList(1).cabParaHeightprop)
        Assert.Equal(580.0, globalVars.cabParameterList(1).cabParaDepthprop)
    End Sub

    <Fact>
    Public Sub NewProjectStartsWithOneCabinetOfTheRibbonSizes()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()

        StartWithCabinet("Old 1", "1000", "2000", "500")
        cabDrawing.addCabinetParameters("600", "700", "300", "0", "0", False, 0)
        Assert.Equal(2, globalVars.cabParameterList.Count)
        ' Nothing changed since the last check string: newProject asks nothing.
        globalVars.lastCabCheckStr = MainForm.createCheckStr()
        MainForm.TextBoxItem1.Text = "640"
        MainForm.TextBoxItem2.Text = "1280"
        MainForm.TextBoxItem3.Text = "320"

        allImports.newProject()

        Assert.Equal(1, globalVars.cabParameterList.Count)
        Assert.Equal(0, globalVars.cabParameterActive)
        Assert.Equal(640.0, globalVars.cabParameterList(0).cabParaWidthprop)
        Assert.Equal(1280.0, globalVars.cabParameterList(0).cabParaHeightprop)
        Assert.Equal(320.0, globalVars.cabParameterList(0).cabParaDepthprop)
        Assert.Equal(MainForm.createCheckStr(), globalVars.lastCabCheckStr)
    End Sub

    <Fact>
    Public Sub UndoAndRedoStepThroughTheDrawnStates()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()

        MainForm.session = New Session(New DataModel(False))
        MainForm.stopUndoRedo = False
        StartWithCabinet("Undo", "800", "700", "500")
        ' drawCabinetLocal records a state when the last one is older than a few seconds.
        globalVars.lastUndoWritten = Date.MinValue
        MainForm.drawCabinetLocal(0)
        globalVars.cabParameterList(0).cabParaWidthprop = 900
        globalVars.lastUndoWritten = Date.MinValue
        MainForm.drawCabinetLocal(0)
        MainForm.stopUndoRedo = True

        Assert.True(MainForm.session.Undo())
        Assert.Equal(800.0, globalVars.cabParameterList(0).cabParaWidthprop)
        Assert.True(MainForm.session.Redo())
        Assert.Equal(900.0, globalVars.cabParameterList(0).cabParaWidthprop)
    End Sub

    <Fact>
    Public Sub TwoRedosAfterTwoUndosReachTheLastState()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()

        MainForm.session = New Session(New DataModel(False))
        MainForm.stopUndoRedo = False
        StartWithCabinet("Redo", "800", "700", "500")
        For Each width As Double In {800.0, 900.0, 1000.0}
            globalVars.cabParameterList(0).cabParaWidthprop = width
            globalVars.lastUndoWritten = Date.MinValue
            MainForm.drawCabinetLocal(0)
        Next

        Assert.True(MainForm.session.Undo())
        Assert.True(MainForm.session.Undo())
        Assert.Equal(800.0, globalVars.cabParameterList(0).cabParaWidthprop)
        ' The redraw after a redo comes later than the undo interval.
        globalVars.lastUndoWritten = Date.MinValue
        Assert.True(MainForm.session.Redo())
        Assert.Equal(900.0, globalVars.cabParameterList(0).cabParaWidthprop)
        Assert.True(MainForm.session.Redo())
        Assert.Equal(1000.0, globalVars.cabParameterList(0).cabParaWidthprop)
    End Sub

End Class
