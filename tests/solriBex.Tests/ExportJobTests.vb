Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Jobs 11 to 18 of issue 5 (JOBS.md), behind the licence check: part-list export, CNC for all
''' parts, render, outside CAM (NCAD), language switch.
''' </summary>
<Collection("solriBex")>
Public Class ExportJobTests

    ''' <summary>Texts of the message boxes the dialog answerer confirmed.</summary>
    Friend Shared Messages As New List(Of String)
    Private Shared answerTimer As Timer

    ''' <summary>One cabinet as the start adds it, drawn, so its boards are in the part list.</summary>
    Friend Shared Sub StartWithDrawnCabinet()
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "1", False, 0)
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
    End Sub

    ''' <summary>Names of the boards of the drawn cabinet (its part list without the area boxes).</summary>
    Private Shared Function Boards() As List(Of String)
        Return globalVars.cabParameterList(0).cabPartList.Where(Function(p) p.partName <> "CA" And p.partName <> "CI").Select(Function(p) p.partName).ToList()
    End Function

    ''' <summary>A folder of its own for a test's files, empty.</summary>
    Friend Shared Function EmptyFolder(name As String) As String
        Dim dir As String = Path.Combine(Application.StartupPath, name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>Calls a handler of the main form as its button does.</summary>
    Friend Shared Sub Click(handler As String)
        GetType(TelteDex2017).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(MainForm, {MainForm, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Answers the file dialogs that open from now on as a user does (types fileName, presses
    ''' Save/Open); message boxes are answered with their last button (OK, or No).
    ''' </summary>
    Friend Shared Sub AnswerDialogsWith(fileName As String)
        If answerTimer IsNot Nothing Then answerTimer.Stop()
        answerTimer = New Timer With {.Interval = 200}
        AddHandler answerTimer.Tick,
            Sub()
                Dim forms As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
                For Each f As Form In forms
                    If f.GetType().Name = "DialogForm" AndAlso Not forms.Any(Function(o) o.GetType().Name = "MessageBoxForm") Then
                        Dim all As List(Of Control) = Descendants(f)
                        all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = fileName
                        ' Pressed after Tick returns, so a box the dialog opens is answered by the next Tick.
                        Dim save As Button = all.OfType(Of Button).First(Function(b) b.Text.Contains("Save") Or b.Text.Contains("Open"))
                        f.BeginInvoke(New Action(AddressOf save.PerformClick))
                    ElseIf f.GetType().Name = "MessageBoxForm" Then
                        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                        Messages.Add(CStr(f.GetType().GetField("msgbox_text", flags).GetValue(f)))
                        Dim ok As Button = CType(f.GetType().GetField("buttons", flags).GetValue(f), Button()).Last(Function(b) b IsNot Nothing)
                        f.BeginInvoke(New Action(AddressOf ok.PerformClick))
                    End If
                Next
            End Sub
        answerTimer.Start()
    End Sub

    Private Shared Function Descendants(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each child As Control In c.Controls
            l.Add(child)
            l.AddRange(Descendants(child))
        Next
        Return l
    End Function

    ''' <summary>Ids of the processes whose command line holds all the given parts.</summary>
    Private Shared Function ProcessesWith(ParamArray parts As String()) As List(Of Integer)
        Dim ids As New List(Of Integer)
        For Each d As String In Directory.GetDirectories("/proc")
            Dim id As Integer
            If Not Integer.TryParse(Path.GetFileName(d), id) Then Continue For
            Try
                Dim cmd As String = File.ReadAllText(Path.Combine(d, "cmdline")).Replace(ChrW(0), " ")
                If parts.All(Function(p) cmd.Contains(p)) Then ids.Add(id)
            Catch
            End Try
        Next
        Return ids
    End Function

    ''' <summary>Waits up to 20 s for a process the program started; ends it (by id) once seen.</summary>
    Friend Shared Function SawAndEndedProcess(ParamArray parts As String()) As Boolean
        Dim ids As List(Of Integer) = ProcessesWith(parts)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While ids.Count = 0 And watch.ElapsedMilliseconds < 20000
            Threading.Thread.Sleep(200)
            ids = ProcessesWith(parts)
        End While
        For Each id As Integer In ids
            Try
                Process.GetProcessById(id).Kill()
            Catch
            End Try
        Next
        Return ids.Count > 0
    End Function

    <Fact>
    Public Sub PartListExportWritesTheDrawnBoards()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        StartWithDrawnCabinet()
        Dim file As String = Path.Combine(EmptyFolder("partlist"), "kitchen.csv")

        AnswerDialogsWith(file)
        Click("Button3_Click")

        Dim lines As String() = IO.File.ReadAllLines(file)
        Assert.StartsWith(cabConstants.partListHeader(0) & ";", lines(0))
        Dim rows As String() = lines.Skip(1).ToArray()
        Assert.Contains(rows, Function(r) r.Contains(";" & cabConstants.nameSeiteLinks & ";620;560;19;"))
        Assert.Contains(rows, Function(r) r.Contains(";" & cabConstants.nameMittelSeite & ";"))
        ' Area boxes are drawn but are no boards.
        Assert.DoesNotContain(rows, Function(r) r.Contains(";CA;"))
        Assert.Equal(Boards().Count, rows.Length)
    End Sub

    <Fact>
    Public Sub PartListExportPicksTheWriterByTheChosenFilter()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        StartWithDrawnCabinet()
        Dim dir As String = EmptyFolder("partlist")

        ' OSD shares ".stk" with ARDIS: the filter's ".stkOSD" picks OSD and becomes ".stk".
        AnswerDialogsWith(Path.Combine(dir, "osd.stkOSD"))
        Click("Button3_Click")
        Assert.True(File.Exists(Path.Combine(dir, "osd.stk")), "no osd.stk")
        Assert.False(File.Exists(Path.Combine(dir, "osd.stkOSD")))

        ' Triviso: "x.TRIVISOXML" writes x.xml, and the screenshot it embeds into the folder x.
        AnswerDialogsWith(Path.Combine(dir, "triviso.TRIVISOXML"))
        Click("Button3_Click")
        Assert.Contains(cabConstants.nameSeiteLinks, File.ReadAllText(Path.Combine(dir, "triviso.xml")))
        Assert.Single(Directory.GetFiles(Path.Combine(dir, "triviso"), "*.jpg"))
    End Sub

    <Fact>
    Public Sub CncForAllPartsWritesOneProgramPerBoard()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Boards are formatted on the CNC, so each gets a program even without drillings.
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        StartWithDrawnCabinet()
        Dim dir As String = EmptyFolder("cnc")
        Dim template As String = Path.Combine(dir, "test.tccnc")
        File.WriteAllLines(template, {"CNC test layout", "Ext=txt", "</Para>", "<Header>", "PART $NAME$ $PL$ $PB$ $PD$", "</Header>"})
        INI.Schreiben("CNC", "Export", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Path", dir, globalVars.iniTelteDex)
        AnswerDialogsWith("")

        MainForm.writeCNC()

        Dim programs As String() = Directory.GetFiles(dir, "*.txt", SearchOption.AllDirectories)
        Assert.Equal(Boards().Count, programs.Length)
        Dim side As String = programs.Single(Function(p) p.EndsWith("_SeiteLinks.txt"))
        Assert.Contains("PART " & cabConstants.nameSeiteLinks & " 620 560 19", File.ReadAllText(side))
        ' Last the program offers to show the folder (answered No).
        Assert.Contains(Messages, Function(m) m.Contains(Path.GetDirectoryName(side).Replace("/", "\").Split("\"c).Last()))
    End Sub

    <Fact>
    Public Sub CncLayoutWithAnIfButNoElseEndsTheProgram()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        StartWithDrawnCabinet()
        Dim dir As String = EmptyFolder("cncif")
        Dim template As String = Path.Combine(dir, "test.tccnc")
        ' The IF of the last section has no ELSE before the end of the layout.
        File.WriteAllLines(template, {"CNC test layout", "Ext=txt", "</Para>", "<Header>", "PART $NAME$ $PL$ $PB$ $PD$", "IF $PD$>100", "THICK", "</Header>"})
        INI.Schreiben("CNC", "Export", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Path", dir, globalVars.iniTelteDex)
        AnswerDialogsWith("")

        MainForm.writeCNC()

        Dim side As String = Directory.GetFiles(dir, "*_SeiteLinks.txt", SearchOption.AllDirectories).Single()
        Assert.Contains("PART " & cabConstants.nameSeiteLinks & " 620 560 19", File.ReadAllText(side))
        Assert.DoesNotContain("THICK", File.ReadAllText(side))
    End Sub

    <Fact>
    Public Sub RenderWritesTheSceneAndStartsTheViewer()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        StartWithDrawnCabinet()
        Dim scene As String = Path.Combine(Application.StartupPath, "PelvaTor", "OGL.xml")

        exportPelvaTor.renderScene()

        Dim xml As String = File.ReadAllText(scene)
        Assert.StartsWith("<Session>", xml)
        Assert.Contains(cabConstants.nameSeiteLinks, xml)
        Assert.True(SawAndEndedProcess("PelvaTor.exe", "-o", scene), "PelvaTor was not started in observer mode on " & scene)
    End Sub

    <Fact>
    Public Sub NcadOpensAndSavesTheFileItIsGiven()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim dir As String = EmptyFolder("ncad")
        INI.Schreiben("nCAD", "Pfad1", Application.StartupPath, globalVars.iniTelteDex)
        INI.Schreiben("nCAD", "Pfad2", dir, globalVars.iniTelteDex)
        Dim part As String = Path.Combine(dir, "part.fmc")
        File.WriteAllText(part, "part")
        Dim before As New DateTime(2000, 1, 1)
        File.SetLastWriteTime(part, before)

        exportNCAD.callRemote(part)

        ' NCAD stays open after saving (callRemote leaves it so); it was started with the main folder dir.
        Assert.True(SawAndEndedProcess("NCAD.exe", dir), "NCAD was not started")
        Assert.True(File.GetLastWriteTime(part) > before, "NCAD did not save " & part)
        Assert.Equal("part", File.ReadAllText(part))
    End Sub

    <Fact>
    Public Sub LanguageFileChangesTheTextsOfTheRunningProgram()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim german As String = MainForm.CheckBoxX10.Text
        ' A language file whose move text differs.
        Dim file As String = Path.Combine(Application.StartupPath, "xx-XX.tcLang")
        Dim lang As New language()
        lang.Save(file)
        Dim json As String = IO.File.ReadAllText(file)
        IO.File.WriteAllText(file, json.Replace("""menuVerschieben"": """ & german & """", """menuVerschieben"": ""Move it"""))

        MainForm.languageUsed.Load(file)

        Assert.Equal("Move it", MainForm.CheckBoxX10.Text)
        Assert.Equal("Move it", globalVars.useLanguage.menuVerschieben)
    End Sub

    <Fact>
    Public Sub CuttingOptimiserGetsTheListOfBoards()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        StartWithDrawnCabinet()
        Dim list As String = Path.Combine(Application.StartupPath, "Zuschnittliste.txt")
        If File.Exists(list) Then File.Delete(list)

        Click("Button4_Click")

        Dim lines As String() = File.ReadAllLines(list)
        Assert.StartsWith("Nummer;Korpus;Name;", lines(0))
        Assert.Equal(Boards().Count, lines.Length - 1)
        Assert.Contains(lines, Function(l) l.StartsWith("1_1;Korpus1;" & cabConstants.nameSeiteLinks & ";620;560;19;"))
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "ZuschnittKdatas.txt")))
    End Sub

    <Fact>
    Public Sub DxfDrawingsOfFrontViewsAndPlanHoldTheBoards()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        StartWithDrawnCabinet()
        Dim front As String = Path.Combine(Application.StartupPath, "front.dxf")
        Dim views As String = Path.Combine(Application.StartupPath, "ansichten.dxf")
        Dim plan As String = Path.Combine(Application.StartupPath, "2DPlan_1.dxf")

        Click("ButtonItem228_Click")
        Assert.Contains(vbLf & "LINE", File.ReadAllText(front).Replace(vbCrLf, vbLf))
        Click("ButtonItem149_Click")
        Assert.Contains(vbLf & "LINE", File.ReadAllText(views).Replace(vbCrLf, vbLf))
        ' The plan reads each board's part-list row from its entity ("cab_row").
        Click("ButtonItem288_Click")
        Assert.Contains(vbLf & "LINE", File.ReadAllText(plan).Replace(vbCrLf, vbLf))
        ' The left side, the first board drawn, is in the plan too: its top face from x 0 to 19.
        Assert.Contains(String.Join(vbLf, {"", "10", "0", "20", "-560", "30", "720", "11", "19", ""}), File.ReadAllText(plan).Replace(vbCrLf, vbLf))
    End Sub

    ''' <summary>The flat front DXF (INI 2DFlat=2) holds the flat outlines only, no solid of the scene.</summary>
    <Fact>
    Public Sub FlatFrontDxfHoldsNoSolidOfTheScene()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        INI.Schreiben("DXF", "2DFlat", "2", globalVars.iniTelteDex)
        StartWithDrawnCabinet()
        ' A licence of that version draws boards longer than their raw board split; each type has a board.
        globalVars.valSVVersion = 202619
        For Each type As PartTypes In globalVars.cabParameterList(0).partType.Where(Function(t) t.partTypePanel Is Nothing)
            type.partTypePanel = New Panels() With {.panelName = "19-Box-2800-2070", .panelRawLength = 2800, .panelRawWidth = 2070}
        Next

        Click("ButtonItem228_Click")

        Dim text As String = File.ReadAllText(Path.Combine(Application.StartupPath, "front.dxf")).Replace(vbCrLf, vbLf)
        Assert.Contains(vbLf & "LINE", text)
        Assert.DoesNotContain(vbLf & "3DFACE", text)
    End Sub

    ''' <summary>The text of a DXF line from (x1, y1) to (x2, y2) in the drawing's plane, as the writer puts it.</summary>
    Private Shared Function DxfLine(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As String
        Return String.Join(vbLf, New Object() {"", "10", x1, "20", y1, "30", "0", "11", x2, "21", y2, "31", "0", ""}.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>The flat front DXF of part outlines (INI 2DFlat=1) draws a board standing in the front plane, the plinth, by its outline.</summary>
    <Fact>
    Public Sub FlatFrontDxfOfPartOutlinesDrawsThePlinthByItsOutline()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        INI.Schreiben("DXF", "2DFlat", "1", globalVars.iniTelteDex)
        StartWithDrawnCabinet()

        Click("ButtonItem228_Click")

        ' The plinth is 800 wide and 100 high at the cabinet's foot.
        Dim text As String = File.ReadAllText(Path.Combine(Application.StartupPath, "front.dxf")).Replace(vbCrLf, vbLf)
        Assert.Contains(DxfLine(0, 0, 800, 0), text)
        Assert.Contains(DxfLine(800, 100, 0, 100), text)
    End Sub

    ''' <summary>The front DXF holds the first board drawn, the left side, as it holds the others.</summary>
    <Fact>
    Public Sub FrontDxfHoldsTheFirstBoardOfTheScene()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        INI.Schreiben("DXF", "2DFlat", "1", globalVars.iniTelteDex)
        StartWithDrawnCabinet()

        Click("ButtonItem228_Click")

        ' The sides stand 100 over the floor, the left one at x 0 to 19, the right one at 781 to 800.
        Dim text As String = File.ReadAllText(Path.Combine(Application.StartupPath, "front.dxf")).Replace(vbCrLf, vbLf)
        Assert.Contains(DxfLine(781, 100, 800, 100), text)
        Assert.Contains(DxfLine(0, 100, 19, 100), text)
    End Sub

    <Fact>
    Public Sub OutsideCadGetsALoftedSolidPerBoard()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        StartWithDrawnCabinet()

        ExportIBSCAD.exportIBSCAD()

        ' The CAD program it found by its ProgId (CreateObject "Gcad.Application") holds one solid a
        ' board, on a layer named after the board.
        Dim doc As GcadVbaLib.GcadDocument = GetType(ExportIBSCAD).GetField("CADDoc", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim solids As List(Of GcadVbaLib.Gcad3DSolid) = doc.ModelSpace.OfType(Of GcadVbaLib.Gcad3DSolid).ToList()
        Assert.Contains(solids, Function(e) e.Layer = cabMath.removeSpecialCharacters(cabConstants.nameSeiteLinks))
        Assert.True(solids.Count >= Boards().Count, solids.Count & " solids for " & Boards().Count & " boards")
    End Sub

    <Fact>
    Public Sub PlanOfTheSecondCabinetHoldsOnlyItsOwnDrawing()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Two cabinets of the same size, drawn; no 2D viewer is installed.
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "1", False, 0)
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "1", False, 0)
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)

        Click("ButtonItem288_Click")

        ' Each plan holds the model and its own cabinet's flat views, so both hold as many entities.
        Dim entities = Function(name As String) File.ReadAllLines(Path.Combine(Application.StartupPath, name)).Count(Function(l) l.Trim = "0")
        Assert.Equal(entities("2DPlan_1.dxf"), entities("2DPlan_2.dxf"))
    End Sub

    ''' <summary>
    ''' Writes the CNC programs of the drawn cabinet, top and bottom (name "_B"), with a layout of
    ''' the given parameter lines and sections; gives the lines of each program by its file name.
    ''' </summary>
    Private Shared Function CncPrograms(folder As String, paras As String(), sections As String()) As Dictionary(Of String, String())
        Dim dir As String = EmptyFolder(folder)
        Dim template As String = Path.Combine(dir, "test.tccnc")
        File.WriteAllLines(template, {"CNC test layout", "Ext=txt"}.Concat(paras).Concat({"</Para>", "<Header>", "PART $NAME$", "</Header>"}).Concat(sections))
        INI.Schreiben("CNC", "Export", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout_Bottom", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Path", dir, globalVars.iniTelteDex)
        AnswerDialogsWith("")
        MainForm.writeCNC()
        Return Directory.GetFiles(dir, "*.txt", SearchOption.AllDirectories).ToDictionary(Function(f) Path.GetFileName(f), Function(f) File.ReadAllLines(f))
    End Function

    <Fact>
    Public Sub CncWithNoHoleTwiceWritesARepeatedHoleOnceOnEveryBoard()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "noHoleTwice", "1", globalVars.iniTelteDex)
        StartWithDrawnCabinet()
        ' Top and bottom board each get the same 5 mm hole twice, 200/100 from their corner.
        For Each board In globalVars.cabParameterList(0).cabPartList.Where(Function(p) p.partName = cabConstants.nameBodenOben Or p.partName = cabConstants.nameBodenUnten)
            Dim corner As vec3DTC = board.partPolygonTop(0)
            For i As Integer = 1 To 2
                board.partDrillings.Add(New cabParts.Drilling(corner.x + 200, corner.y + 100, corner.z, corner.x + 200, corner.y + 100, corner.z - 12, 5, 12, "hole", 1000))
            Next
        Next

        ' Plain layout, and the TLF layout (Sort=3), which writes each hole again in its Works section.
        For Each sort As String In {"Sort=0", "Sort=3"}
            Dim programs = CncPrograms("cncholes", {sort}, {"<HoleV>", "HOLE $X$ $Y$ $T$", "</HoleV>", "<HoleVWorks>", "WORKHOLE $X$ $Y$ $T$", "</HoleVWorks>"})
            For Each board As String In {"_BodenOben.txt", "_BodenUnten.txt"}
                Dim lines As String() = programs.Single(Function(p) p.Key.EndsWith(board)).Value
                Assert.Equal(1, lines.Count(Function(l) l = "HOLE 200 100 12"))
                If sort = "Sort=3" Then Assert.Equal(1, lines.Count(Function(l) l = "WORKHOLE 200 100 12"))
            Next
        Next
    End Sub

    <Fact>
    Public Sub CncWritesACutoutThroughFromBelowIntoTheProgramForThroughWork()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        StartWithDrawnCabinet()
        ' A round cutout through the 19 mm top board, given from its other face (depth -19), as the
        ' part window stores it. The board has no other work, so through work goes to the top program.
        Dim cutout As New cabParts.Cutout With {.cutoutType = 1, .cutoutDepth = -19, .cutoutCornerRadius = 30, .cutoutString = "Kreis - 200 / 150 / 30 / 0 / -19"}
        cutout.cutoutVertices.Add(New vec3DTC(200, 150, 0))
        globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameBodenOben).partCutouts.Add(cutout)

        ' Plain layout, and the TLF layout (Sort=3).
        For Each sort As String In {"Sort=0", "Sort=3"}
            Dim programs = CncPrograms("cnccutout", {sort}, {"<PocketCircle>", "CIRCLE $X$ $Y$ $T$", "</PocketCircle>"})
            Assert.Contains("CIRCLE 200 150 19", programs.Single(Function(p) p.Key.EndsWith("_BodenOben.txt")).Value)
        Next
    End Sub

    <Fact>
    Public Sub CncWritesAHoleOfFullDepthFractionAsThroughHole()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        StartWithDrawnCabinet()
        ' Depth 1 is the whole thickness of the board.
        Dim board As cabParts = globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameBodenOben)
        Dim corner As vec3DTC = board.partPolygonTop(0)
        board.partDrillings.Add(New cabParts.Drilling(corner.x + 100, corner.y + 100, corner.z, corner.x + 100, corner.y + 100, corner.z - 1, 8, 1, "hole", 1000))

        Dim programs = CncPrograms("cncthrough", {"Sort=0"}, {"<HoleV>", "HOLE $X$ $Y$ $T$", "</HoleV>", "<HoleVThrough>", "THROUGH $X$ $Y$ $T$", "</HoleVThrough>"})

        Assert.Contains("THROUGH 100 100 19", programs.Single(Function(p) p.Key.EndsWith("_BodenOben.txt")).Value)
    End Sub

End Class
