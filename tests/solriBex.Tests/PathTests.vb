Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Issue 15 (and 16, items 16 and 17), behind the licence check: paths built with "\" under Mono,
''' where System.Drawing takes a path as it stands, and paths split at "\".
''' </summary>
<Collection("solriBex")>
Public Class PathTests

    ''' <summary>Texts of the message boxes answered (OK) since AnswerMessages.</summary>
    Private Shared Messages As New List(Of String)

    Private Shared Sub AnswerMessages()
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.GetType().Name = "MessageBoxForm" Then
                        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                        Messages.Add(CStr(f.GetType().GetField("msgbox_text", flags).GetValue(f)))
                        CType(f.GetType().GetField("buttons", flags).GetValue(f), Button()).Last(Function(b) b IsNot Nothing).PerformClick()
                    End If
                Next
            End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub MaterialListHoldsEverySetWithNoMessage()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        AnswerMessages()
        ' A set with a texture of the texture folder, one with a relative ".\" texture, one with a colour.
        globalVars.cabMaterialsetList.Clear()
        For Each p As Panels In {New Panels("Red board", 19, "rot.jpg", 1), New Panels("Creme board", 19, ".\creme.jpg", 2), New Panels("Blue board", 19, "", 3, Drawing.Color.Blue)}
            globalVars.cabMaterialsetList.Add(New Materialsets(p.panelName, p, New Veneers, New Veneers, New Surfaces, New Surfaces, New Edges, New Edges, New Edges, New Edges))
        Next
        Dim names As String() = {"Blue board", "Creme board", "Red board"}

        ' As the start has it (valSVVersion of no licence), then as a licence of version 2022 has it.
        For Each version As Double In {globalVars.valSVVersion, 202200}
            globalVars.valSVVersion = version
            MainForm.ListView1.Items.Clear()
            MainForm.fillViewportMaterial(MainForm.Model1, True, True)

            Assert.Equal(names, MainForm.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
            For Each fixed As String In {"MatRot", "MatCA", "MatWall", "MatOfen", "MatMikrowelle", "MatSpuehlmaschine", "MatKuehlschrank", "MatHerd", "MatSpuele", "rot.jpg"}
                Assert.True(MainForm.getMatByName(MainForm.Model1, fixed).Count = 1, fixed & " missing at version " & version)
            Next
        Next
        Application.DoEvents()
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ModelSavedIntoTheCheckFilesFolderChecksAsUnchanged()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        AnswerMessages()
        Dim folder As String = Path.Combine(Application.StartupPath, "checkFiles")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "1", False, 0)
        ' The libraries the check copies beside the model.
        changeVarsUI.saveHardware()
        changeVarsUI.saveMaterial()
        MainForm.drawCabinetLocal(0)
        MainForm.drawCabinetLocal(0)

        ' Save (no dialog) to the model's own file, as the dialog returns it here.
        Dim model As String = Path.Combine(folder, "kitchen.tc3d")
        globalVars.lastFileFileNametc3D = model
        changeVarsUI.saveTC3D(-1, 2)

        ' The project is named after the file, the next open dialog starts in its folder.
        Assert.Equal("kitchen", globalVars.nameProjectStr)
        Assert.Equal(folder, INI.Lesen("lastProjects", "lastDir", globalVars.iniTelteDex))
        ' A model saved into the checkFiles folder gets its reference log and joins the list.
        Assert.True(File.Exists(Path.Combine(folder, "kitchen.tcLOG")), "no check log")
        Assert.Contains("kitchen.tc3d", File.ReadAllLines(Path.Combine(folder, "checkFiles.tc3d")))

        ' The self-test reloads it: nothing differs.
        changeVarsUI.checkFiles()
        Application.DoEvents()
        Assert.Equal("", File.ReadAllText(Path.Combine(folder, "checkFiles_tcDIFF.txt")))
        Assert.Equal({"Alles ok!"}, Messages.ToArray())
    End Sub

    <Fact>
    Public Sub MaterialSetWithoutPanelGetsTheDefaultColour()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        AnswerMessages()
        ' A red board, then a set with no panel and no colour of its own (any layer may be Nothing).
        globalVars.cabMaterialsetList.Clear()
        globalVars.cabMaterialsetList.Add(New Materialsets("A red board", New Panels("Red board", 19, "", 1, Drawing.Color.Red), New Veneers, New Veneers, New Surfaces, New Surfaces, New Edges, New Edges, New Edges, New Edges))
        globalVars.cabMaterialsetList.Add(New Materialsets("B no panel", Nothing, New Veneers, New Veneers, New Surfaces, New Surfaces, New Edges, New Edges, New Edges, New Edges))
        globalVars.valSVVersion = 202200
        MainForm.ListView1.Items.Clear()

        MainForm.fillViewportMaterial(MainForm.Model1, True, True)

        Assert.Equal({"A red board", "B no panel"}, MainForm.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        ' The second set takes the default dark grey, not the red of the set before it.
        Assert.Equal(1, MainForm.getMatByName(MainForm.Model1, "ARGB_255_55_55_55").Count)
    End Sub

End Class
