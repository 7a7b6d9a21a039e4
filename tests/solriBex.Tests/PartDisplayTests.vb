Imports System.Diagnostics
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Issue 14, behind the licence check: the single-part window (partDisplay) opened by a
''' double-click on a board, its single-part CNC export and print (issue 23), and the main form's print (Button10).
''' </summary>
<Collection("solriBex")>
Public Class PartDisplayTests

    Private Shared answerTimer As Timer
    Private Shared fileAnswer As String = ""

    ''' <summary>Two cabinets: 800 x 720 x 560 with a divider, 600 x 900 x 350 with shelves.</summary>
    Private Shared Sub DrawTwoCabinets()
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "0", False, 0)
        cabDrawing.addCabinetParameters("600", "900", "350", "0", "2", False, 0)
        globalVars.cabParameterList(1).cabPosXprop = 1000
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
    End Sub

    Private Shared Function Board(cab As Integer, name As String) As cabParts
        Return globalVars.cabParameterList(cab).cabPartList.First(Function(p) p.partName = name)
    End Function

    Private Shared ReadOnly Property PartWindow As partDisplay
        Get
            Return Global.solriBex.My.MyProject.Forms.partDisplay
        End Get
    End Property

    ''' <summary>A double-click on the board's entity in the 3D view (model1_DoubleClick).</summary>
    Private Shared Sub DoubleClick(board As cabParts)
        globalVars.entityIndex = Enumerable.Range(0, MainForm.Model1.Entities.Count).First(
            Function(i) MainForm.findPartDetailsOfEntity(MainForm.Model1.Entities(i)) IsNot Nothing AndAlso
                        MainForm.findPartDetailsOfEntity(MainForm.Model1.Entities(i)).partIDprop = board.idPartCAD)
        GetType(TelteDex2017).GetMethod("model1_DoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(MainForm, {MainForm, EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Calls a handler of a form as its button does.</summary>
    Private Shared Sub Click(form As Form, handler As String)
        form.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
    End Sub

    Private Shared Function EmptyFolder(name As String) As String
        Dim dir As String = Path.Combine(Application.StartupPath, name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Answers dialogs as a user does: a file dialog gets fileAnswer and Save, the print dialog OK
    ''' (its printer as chosen), a message box its last button.
    ''' </summary>
    Private Shared Sub AnswerDialogs()
        Dim answered As New HashSet(Of Form)
        answerTimer = New Timer With {.Interval = 200}
        AddHandler answerTimer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If answered.Contains(f) Then Continue For
                    Dim button As Button = Nothing
                    If f.GetType().Name = "DialogForm" Then
                        Dim all As List(Of Control) = Descendants(f)
                        button = all.OfType(Of Button).First(Function(b) b.Text.Contains("Save") Or b.Text.Contains("Open") Or b.Text = "OK")
                        If button.Text <> "OK" Then all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = fileAnswer
                    ElseIf f.GetType().Name = "MessageBoxForm" Then
                        button = CType(f.GetType().GetField("buttons", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Button()).Last(Function(b) b IsNot Nothing)
                    End If
                    If button IsNot Nothing Then
                        answered.Add(f)
                        Dim press As Button = button
                        f.BeginInvoke(New Action(Sub() press.PerformClick()))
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

    <Fact>
    Public Sub DoubleClickOpensTheBoardInThePartWindow()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        AnswerDialogs()
        DrawTwoCabinets()

        ' A board of each cabinet, one after the other, in the same window.
        For Each b As cabParts In {Board(0, cabConstants.nameSeiteLinks), Board(1, cabConstants.nameZwischenBoden)}
            DoubleClick(b)

            Assert.True(PartWindow.Visible)
            Assert.Equal(b.partName, PartWindow.partCNC.partName)
            Assert.StartsWith(b.partName & " : 1/1 ", PartWindow.Text)
            ' Laid flat: length x width x thickness of its part-list row.
            Assert.Equal({Val(b.partListArray(2)), Val(b.partListArray(3)), Val(b.partListArray(4))},
                         {PartWindow.partCNC.lengthXprop, PartWindow.partCNC.lengthYprop, PartWindow.partCNC.lengthZprop})
            Assert.NotEmpty(PartWindow.ViewportLayout1Detail.Entities)
        Next
        Assert.Equal({562.0, 350.0, 19.0}, {PartWindow.partCNC.lengthXprop, PartWindow.partCNC.lengthYprop, PartWindow.partCNC.lengthZprop})
    End Sub

    ''' <summary>Issue 46: the part window, made as the start makes it, writes none of its designer values over the CNC settings.</summary>
    <Fact>
    Public Sub MakingThePartWindowKeepsTheCNCSettingsInTheINI()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        INI.Schreiben("CNC", "RotateToXUpToMM", "600", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Nesting", "True", globalVars.iniTelteDex)

        Dim window As New partDisplay()

        Assert.Equal("600", INI.Lesen("CNC", "RotateToXUpToMM", globalVars.iniTelteDex))
        Assert.Equal("True", INI.Lesen("CNC", "Nesting", globalVars.iniTelteDex))
    End Sub

    ''' <summary>Issue 54: the horizontal-drilling boxes of the part window's CNC tab are stored as they show.</summary>
    <Fact>
    Public Sub HorizontalDrillingChoiceIsStoredAsTheBoxesShowIt()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        AnswerDialogs()
        DrawTwoCabinets()
        DoubleClick(Board(0, cabConstants.nameSeiteLinks))
        Dim keys As String() = {"Nesting", "HDrillInOwnFile", "HDrillInTop", "HDrillInBottom"}

        ' Nesting is stored with the bottom key, as the window reads it back.
        PartWindow.CheckBoxX17.Checked = True
        Assert.Equal({"True", "False", "False", "True"}, keys.Select(Function(k) INI.Lesen("CNC", k, globalVars.iniTelteDex)).ToArray())
        ' Nesting off: the bottom box takes over.
        PartWindow.CheckBoxX17.Checked = False
        Assert.True(PartWindow.CheckBoxX8.Checked)
        Assert.Equal({"False", "False", "False", "True"}, keys.Select(Function(k) INI.Lesen("CNC", k, globalVars.iniTelteDex)).ToArray())
    End Sub

    <Fact>
    Public Sub SinglePartTopProgramIsWrittenAsHopAndAsTccnc()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        AnswerDialogs()
        Dim dir As String = EmptyFolder("partcnc")
        ' The CNC export folder, as set in the part window's CNC tab.
        INI.Schreiben("CNC", "Export_Path", Path.Combine(dir, "export"), globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export", "HOP", globalVars.iniTelteDex)
        DrawTwoCabinets()
        Dim side As cabParts = Board(0, cabConstants.nameSeiteLinks)
        DoubleClick(side)

        ' "Oben" with HOP: the save dialog opens in the export folder (created for it).
        fileAnswer = Path.Combine(dir, "side.hop")
        Click(PartWindow, "ButtonItem1_Click_1")
        Assert.True(Directory.Exists(Path.Combine(dir, "export")))
        Dim hop As String = File.ReadAllText(fileAnswer)
        Assert.Contains("DX := 620;", hop)
        Assert.Contains("DY := 560;", hop)
        Assert.Contains("DZ := 19;", hop)

        ' "Oben" with a tccnc layout: the program is written, recorded in the part list's CNC
        ' column, and copied from there to the chosen name.
        Dim layout As String = Path.Combine(dir, "test.tccnc")
        File.WriteAllLines(layout, {"CNC test layout", "Ext=txt", "</Para>", "<Header>", "PART $NAME$ $PL$ $PB$ $PD$", "</Header>"})
        INI.Schreiben("CNC", "Export", "test.tccnc", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", layout, globalVars.iniTelteDex)
        fileAnswer = Path.Combine(dir, "side.txt")
        ' The program is first written beside solriBex.exe; one left there by an earlier run would
        ' make it take the next free name ("...a.txt").
        For Each old As String In Directory.GetFiles(Application.StartupPath, "*_SeiteLinks*.txt")
            File.Delete(old)
        Next
        Click(PartWindow, "ButtonItem1_Click_1")
        Assert.Matches("_SeiteLinks(_[0-9]+)?[.]txt$", side.partListArray(32))
        Assert.True(File.Exists(side.partListArray(32)), side.partListArray(32))
        Assert.Contains("PART " & cabConstants.nameSeiteLinks & " 620 560 19", File.ReadAllText(fileAnswer))
    End Sub

    <Fact>
    Public Sub PartWindowDrawsAndWritesEachOfSeveralParts()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        AnswerDialogs()
        Dim dir As String = EmptyFolder("partcncall")
        INI.Schreiben("CNC", "Export_Path", Path.Combine(dir, "export"), globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export", "HOP", globalVars.iniTelteDex)
        DrawTwoCabinets()
        DoubleClick(Board(0, cabConstants.nameSeiteLinks))
        Dim boards As List(Of cabParts) = globalVars.cabParameterList(0).cabPartList.Where(Function(p) p.partName <> "CA" And p.partName <> "CI").ToList()

        ' Several parts: each is drawn and written to CNC in turn.
        PartWindow.drawPart(boards, 0)

        Assert.StartsWith(boards.Last().partName & " : " & boards.Count & "/" & boards.Count & " ", PartWindow.Text)
        Assert.All(boards, Sub(b) Assert.True(File.Exists(b.partListArray(32)), b.partName))
    End Sub

    ''' <summary>Issue 54: a name typed with an upper-case extension is written like a lower-case one.</summary>
    <Fact>
    Public Sub SinglePartTopProgramTypedWithUpperCaseExtensionIsWritten()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        AnswerDialogs()
        Dim dir As String = EmptyFolder("partcnc")
        INI.Schreiben("CNC", "Export_Path", Path.Combine(dir, "export"), globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export", "HOP", globalVars.iniTelteDex)
        DrawTwoCabinets()
        DoubleClick(Board(0, cabConstants.nameSeiteLinks))

        fileAnswer = Path.Combine(dir, "SIDE.HOP")
        Click(PartWindow, "ButtonItem1_Click_1")
        Assert.Contains("DX := 620;", File.ReadAllText(fileAnswer))
    End Sub

    ''' <summary>The folder cups-pdf writes the jobs of this user into (its Out setting).</summary>
    Private Shared Function PdfFolder() As String
        Dim out As String = "/var/spool/cups-pdf/${USER}"
        For Each line As String In File.ReadAllLines("/etc/cups/cups-pdf.conf")
            If line.StartsWith("Out ") Then out = line.Substring(4).Trim()
        Next
        Dim user As String = Environment.UserName
        Dim home As String = File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(p) p(0) = user)(5)
        Return out.Replace("${HOME}", home).Replace("${USER}", user)
    End Function

    ''' <summary>The output of a poppler tool (pdfinfo, pdftotext) for a PDF.</summary>
    Private Shared Function Poppler(tool As String, args As String) As String
        Dim psi As New ProcessStartInfo(tool, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Dim text As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    ''' <summary>
    ''' The PDFs cups-pdf writes into folder that are not in before, oldest first, once count of them
    ''' are there (it writes one per job, after the job has been sent) or a minute has passed.
    ''' </summary>
    Private Shared Function NewPdfJobs(folder As String, before As HashSet(Of String), count As Integer) As List(Of String)
        Dim jobs As New List(Of String)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While jobs.Count < count And watch.ElapsedMilliseconds < 60000
            Threading.Thread.Sleep(500)
            If Directory.Exists(folder) Then jobs = Directory.GetFiles(folder, "*.pdf").Where(Function(f) Not before.Contains(f)).OrderBy(Function(f) File.GetLastWriteTime(f)).ToList()
        End While
        Threading.Thread.Sleep(1000)
        Return jobs
    End Function

    ''' <summary>The model's page is turned to the shape of the 3D view: a view wider than tall prints landscape.</summary>
    <Fact>
    Public Sub PrintTurnsTheModelsPageToTheShapeOfTheView()
        If TestRun.RunInOwnProcess(Me) Then Return
        Assert.True(PrinterSettings.InstalledPrinters.Count > 0, "no printer: CUPS with the cups-pdf printer must run (see .ci/run)")
        TestRun.StartBehindLicenceCheck()
        AnswerDialogs()
        DrawTwoCabinets()
        Assert.True(MainForm.Model1.Width > MainForm.Model1.Height)
        Dim folder As String = PdfFolder()
        Dim before As New HashSet(Of String)(If(Directory.Exists(folder), Directory.GetFiles(folder, "*.pdf"), {}))

        Click(MainForm, "Button10_Click")

        Dim jobs As List(Of String) = NewPdfJobs(folder, before, 2)
        Assert.Equal(2, jobs.Count)
        ' "Page size:      842 x 595 pts (A4)": width before height.
        Dim size As String() = Poppler("pdfinfo", """" & jobs(0) & """").Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("Page size:")).Substring(10).Trim().Split(" "c)
        Assert.True(Val(size(0)) > Val(size(2)), String.Join(" ", size))
        For Each f As String In jobs
            File.Delete(f)
        Next
    End Sub

    <Fact>
    Public Sub PrintSendsTheModelAndThePartListPageByPage()
        If TestRun.RunInOwnProcess(Me) Then Return
        Assert.True(PrinterSettings.InstalledPrinters.Count > 0, "no printer: CUPS with the cups-pdf printer must run (see .ci/run)")
        TestRun.StartBehindLicenceCheck()
        AnswerDialogs()
        DrawTwoCabinets()
        Dim rows As List(Of DataGridViewRow) = MainForm.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
        Assert.Equal(13, rows.Count)
        ' Rows made higher in the grid: nine fit on the first page, the rest go on a second.
        For Each r As DataGridViewRow In rows
            r.Height = 60
        Next
        Dim folder As String = PdfFolder()
        Dim before As New HashSet(Of String)(If(Directory.Exists(folder), Directory.GetFiles(folder, "*.pdf"), {}))

        Click(MainForm, "Button10_Click")

        Dim jobs As List(Of String) = NewPdfJobs(folder, before, 2)
        Assert.Equal(2, jobs.Count)
        ' First the model on one page, then the part list on two, each with the header line.
        Assert.Contains("Pages:           1" & vbLf, Poppler("pdfinfo", """" & jobs(0) & """"))
        Assert.Contains("Pages:           2" & vbLf, Poppler("pdfinfo", """" & jobs(1) & """"))
        Dim page1 As String = Poppler("pdftotext", "-f 1 -l 1 """ & jobs(1) & """ -")
        Dim page2 As String = Poppler("pdftotext", "-f 2 -l 2 """ & jobs(1) & """ -")
        Dim header As String = MainForm.DataGridView1.Columns(2).HeaderText
        Assert.Contains(header, page1)
        Assert.Contains(header, page2)
        Assert.Contains(cabConstants.nameSeiteLinks, page1)
        Assert.Contains(cabConstants.nameMittelSeite, page1)
        Assert.DoesNotContain(cabConstants.nameZwischenBoden, page1)
        Assert.Contains(cabConstants.nameZwischenBoden, page2)
        For Each f As String In jobs
            File.Delete(f)
        Next
    End Sub

    <Fact>
    Public Sub PartWindowPrintsTheShownPartOnAPage()
        If TestRun.RunInOwnProcess(Me) Then Return
        Assert.True(PrinterSettings.InstalledPrinters.Count > 0, "no printer: CUPS with the cups-pdf printer must run (see .ci/run)")
        TestRun.StartBehindLicenceCheck()
        AnswerDialogs()
        DrawTwoCabinets()
        DoubleClick(Board(0, cabConstants.nameSeiteLinks))
        Dim folder As String = PdfFolder()
        Dim before As New HashSet(Of String)(If(Directory.Exists(folder), Directory.GetFiles(folder, "*.pdf"), {}))
        ' Mono's print preview only writes "do print here" for its print button: the page is sent as
        ' that button does under .NET, with a printing controller in place of the preview's.
        Dim failure As Exception = Nothing
        Dim sendPage As New Timer With {.Interval = 200}
        AddHandler sendPage.Tick,
            Sub()
                Dim preview As PrintPreviewDialog = Application.OpenForms.OfType(Of PrintPreviewDialog)().FirstOrDefault()
                If preview Is Nothing Then Return
                sendPage.Stop()
                preview.BeginInvoke(New Action(
                    Sub()
                        Try
                            preview.Document.PrintController = New StandardPrintController()
                            preview.Document.Print()
                        Catch ex As Exception
                            failure = ex
                        End Try
                        preview.Close()
                    End Sub))
            End Sub
        sendPage.Start()

        Click(PartWindow, "ButtonX1_Click_1")

        Assert.Null(failure)
        Dim jobs As List(Of String) = NewPdfJobs(folder, before, 1)
        Assert.Contains("Pages:           1" & vbLf, Poppler("pdfinfo", """" & jobs.Single() & """"))
        File.Delete(jobs.Single())
        File.Delete(Path.Combine(Application.StartupPath, "part_0.emf"))
    End Sub

    <Fact>
    Public Sub PartWindowPrintsEachOfSeveralPartsOnAPageInVectorMode()
        If TestRun.RunInOwnProcess(Me) Then Return
        Assert.True(PrinterSettings.InstalledPrinters.Count > 0, "no printer: CUPS with the cups-pdf printer must run (see .ci/run)")
        TestRun.StartBehindLicenceCheck()
        AnswerDialogs()
        DrawTwoCabinets()
        DoubleClick(Board(0, cabConstants.nameSeiteLinks))
        PartWindow.drawPart({Board(0, cabConstants.nameSeiteLinks), Board(0, cabConstants.nameBodenOben)}.ToList(), 0)
        ' The window's vector print (printAS 1) in place of its EMF pictures.
        GetType(partDisplay).GetField("printAS", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(PartWindow, 1)
        Dim folder As String = PdfFolder()
        Dim before As New HashSet(Of String)(If(Directory.Exists(folder), Directory.GetFiles(folder, "*.pdf"), {}))
        Dim failure As Exception = Nothing
        Dim sendPages As New Timer With {.Interval = 200}
        AddHandler sendPages.Tick,
            Sub()
                Dim preview As PrintPreviewDialog = Application.OpenForms.OfType(Of PrintPreviewDialog)().FirstOrDefault()
                If preview Is Nothing Then Return
                sendPages.Stop()
                preview.BeginInvoke(New Action(
                    Sub()
                        Try
                            preview.Document.PrintController = New StandardPrintController()
                            preview.Document.Print()
                        Catch ex As Exception
                            failure = ex
                        End Try
                        preview.Close()
                    End Sub))
            End Sub
        sendPages.Start()

        Click(PartWindow, "ButtonX1_Click_1")

        Assert.Null(failure)
        Dim jobs As List(Of String) = NewPdfJobs(folder, before, 1)
        Assert.Contains("Pages:           2" & vbLf, Poppler("pdfinfo", """" & jobs.Single() & """"))
        File.Delete(jobs.Single())
    End Sub

    ''' <summary>
    ''' An overlap entered in the part window as its button does: entry is one of the last four
    ''' entries of its list (front, back, right, left).
    ''' </summary>
    Private Shared Sub EnterOverlap(entry As Integer, value As String)
        PartWindow.ComboBoxEx1.Text = PartWindow.ComboBoxEx1.Items(PartWindow.ComboBoxEx1.Items.Count - 4 + entry).ToString
        PartWindow.TextBoxX9.Text = value
        Click(PartWindow, "ButtonX4_Click")
    End Sub

    ''' <summary>The first cabinet of DrawTwoCabinets with its bottom divided, a bottom of an area of level 1 opened in the part window.</summary>
    Private Shared Function OpenDividedBottom() As cabParts
        AnswerDialogs()
        globalVars.isProVersion = True
        DrawTwoCabinets()
        globalVars.cabParameterList(0).cabDivideBottom = True
        MainForm.drawCabinetLocal(0)
        Dim bottom As cabParts = Board(0, cabConstants.nameBodenUnten)
        DoubleClick(bottom)
        Assert.Equal(1, globalVars.cabParameterList(0).cabAreaList(PartWindow.partCNC.idParentAreaprop).idLevelprop)
        Return bottom
    End Function

    ''' <summary>Issue 66: the front overlap of a bottom of a divided bottom moves that bottom's front edge.</summary>
    <Fact>
    Public Sub FrontOverlapOfADividedBottomMovesItsFrontEdge()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim bottom As cabParts = OpenDividedBottom()

        EnterOverlap(0, "15")

        MainForm.drawCabinetLocal(0)
        Dim drawn As cabParts = Board(0, cabConstants.nameBodenUnten)
        Assert.Equal({bottom.posYprop + 15, bottom.lengthYprop - 15}, {drawn.posYprop, drawn.lengthYprop})
    End Sub

    ''' <summary>The first cabinet of DrawTwoCabinets with a benchtop (top trim type 3), the benchtop opened in the part window.</summary>
    Private Shared Function OpenBenchtop() As cabParts
        AnswerDialogs()
        globalVars.isProVersion = True
        DrawTwoCabinets()
        globalVars.cabParameterList(0).cabTrimTopType = 3
        MainForm.drawCabinetLocal(0)
        Dim benchtop As cabParts = Board(0, cabConstants.nameBenchtop)
        DoubleClick(benchtop)
        Return benchtop
    End Function

    ''' <summary>Issue 66: the left overlap of a benchtop entered in the part window lengthens it to the left.</summary>
    <Fact>
    Public Sub LeftOverlapOfABenchtopLengthensItToTheLeft()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim benchtop As cabParts = OpenBenchtop()

        EnterOverlap(3, "25")

        MainForm.drawCabinetLocal(0)
        Dim drawn As cabParts = Board(0, cabConstants.nameBenchtop)
        Assert.Equal({benchtop.posXprop - 25, benchtop.lengthXprop + 25}, {drawn.posXprop, drawn.lengthXprop})
    End Sub

    ''' <summary>Issue 66: the right overlap of a benchtop entered in the part window lengthens it to the right.</summary>
    <Fact>
    Public Sub RightOverlapOfABenchtopLengthensItToTheRight()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim benchtop As cabParts = OpenBenchtop()

        EnterOverlap(2, "30")

        MainForm.drawCabinetLocal(0)
        Dim drawn As cabParts = Board(0, cabConstants.nameBenchtop)
        Assert.Equal({benchtop.posXprop, benchtop.lengthXprop + 30}, {drawn.posXprop, drawn.lengthXprop})
    End Sub

    ''' <summary>Issue 66: the front and back overlaps of a benchtop entered in the part window deepen it.</summary>
    <Fact>
    Public Sub FrontAndBackOverlapOfABenchtopDeepenIt()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim benchtop As cabParts = OpenBenchtop()

        EnterOverlap(0, "10")
        EnterOverlap(1, "20")

        MainForm.drawCabinetLocal(0)
        Dim drawn As cabParts = Board(0, cabConstants.nameBenchtop)
        Assert.Equal({benchtop.posYprop - 10, benchtop.lengthYprop + 30}, {drawn.posYprop, drawn.lengthYprop})
    End Sub

    ''' <summary>Issue 66: the back overlap of a bottom of a divided bottom is kept when the cabinet is drawn again.</summary>
    <Fact>
    Public Sub BackOverlapOfADividedBottomIsKeptWhenTheCabinetIsDrawnAgain()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim bottom As cabParts = OpenDividedBottom()

        EnterOverlap(1, "20")

        MainForm.drawCabinetLocal(0)
        Assert.Equal(bottom.lengthYprop + 20, Board(0, cabConstants.nameBodenUnten).lengthYprop)
    End Sub

    ''' <summary>A wall drawn in the part window while no wall outline is set takes the room's outline.</summary>
    <Fact>
    Public Sub WallWithoutAnOutlineIsDrawnAlongTheRoom()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        DrawTwoCabinets()
        Dim wall As cabParts = Board(1, cabConstants.nameZwischenBoden)
        wall.idPartStr = "1_part_" & cabConstants.nameWall
        globalVars.cabWallPolygon = Nothing

        PartWindow.drawPanel3DMergeMeshSolid(wall, False)

        Assert.Equal({0.0, 0.0, cabDimensions.roomWidth, cabDimensions.roomWidth}, globalVars.cabWallPolygon.Select(Function(p) p.x))
        Assert.NotEmpty(PartWindow.ViewportLayout1Detail.Entities)
    End Sub

End Class
