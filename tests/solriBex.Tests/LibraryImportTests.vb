Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Issues 16, 28 and 33, behind the licence check: the hardware and material libraries (tcHardware.tcHW,
''' tcMaterial.tcMAT) through their windows and imports, each on a library of the test's own.
''' </summary>
<Collection("solriBex")>
Public Class LibraryImportTests

    ''' <summary>Texts of the messages answered.</summary>
    Private Shared Messages As New List(Of String)

    ''' <summary>
    ''' The state behind the licence check with one cabinet, and the libraries in an empty folder of
    ''' the test's own, which it returns.
    ''' </summary>
    Private Shared Function Start(<Runtime.CompilerServices.CallerMemberName> Optional test As String = Nothing) As String
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)
        Dim folder As String = Path.Combine(Application.StartupPath, "issue16", test)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        globalVars.hardwarePathName = folder
        globalVars.materialPathName = folder
        Return folder
    End Function

    ''' <summary>
    ''' Answers the program's message windows (MsgForm, its first button) and message boxes (the
    ''' button whose text holds answer) as they open, after the timer's tick has returned.
    ''' </summary>
    Private Shared Sub AnswerMessages(Optional answer As String = "No")
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not f.Visible Then Continue For
                    Dim press As Button = Nothing
                    If TypeOf f Is MsgForm Then
                        Messages.Add(CType(f, MsgForm).Label1.Text)
                        press = CType(f, MsgForm).Button1
                    ElseIf f.GetType().Name = "MessageBoxForm" Then
                        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                        Messages.Add(CStr(f.GetType().GetField("msgbox_text", flags).GetValue(f)))
                        press = CType(f.GetType().GetField("buttons", flags).GetValue(f), Button()).First(Function(b) b IsNot Nothing AndAlso b.Text.Contains(answer))
                    End If
                    If press IsNot Nothing Then f.BeginInvoke(New Action(AddressOf press.PerformClick))
                Next
            End Sub
        t.Start()
    End Sub

    ''' <summary>Writes the hardware lists as the catalogue file name and empties the library.</summary>
    Private Shared Function SaveAsCatalogue(folder As String) As String
        changeVarsUI.saveHardware()
        Dim catalogue As String = Path.Combine(folder, "catalogue.tcHW")
        File.Move(Path.Combine(folder, "tcHardware.tcHW"), catalogue)
        globalVars.cabCNCPlinthLegList.Clear()
        globalVars.cabCNCDrawersList.Clear()
        changeVarsUI.saveHardware()
        Return catalogue
    End Function

    ''' <summary>A window's import button with the file in its path box; the entry named is ticked and imported.</summary>
    Private Shared Sub ImportTicked(window As Form, pathBox As TextBox, importButton As Button, file As String, name As String)
        window.Show()
        pathBox.Text = file
        importButton.PerformClick()
        Dim import As ImportHardware = Global.solriBex.My.MyProject.Forms.ImportHardware
        import.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(2).Value) = name).Cells(0).Value = True
        import.ButtonX1.PerformClick()
    End Sub

    <Fact>
    Public Sub ValmetraImportKeepsTheMaterialLibraryAndItsBackup()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        globalVars.cabPanelList.Add(New Panels("Old 16", 16, "", 7))
        changeVarsUI.saveMaterial()
        ' The material program's export: a panel row of 31 fields (type at 9, name 8, description
        ' 12, density 21, thickness 29, price 26, rotatable 30).
        Dim fields As String() = Enumerable.Repeat("", 31).ToArray()
        fields(9) = "P" : fields(8) = "Oak 19" : fields(12) = "Oak" : fields(21) = "650" : fields(29) = "19" : fields(26) = "42,5" : fields(30) = "1"
        Dim valmetra As String = Path.Combine(Application.StartupPath, "Valmetra")
        Directory.CreateDirectory(valmetra)
        File.WriteAllText(Path.Combine(valmetra, "Objekte.csv"), String.Join(";", fields) & vbCrLf)
        File.Delete(Path.Combine(valmetra, "material_new.3db"))

        allImports.importValmetraCSV()

        ' The library holds the imported panel; the backup beside it holds the library as it was.
        globalVars.cabPanelList.Clear()
        changeVarsUI.loadMaterial()
        Dim oak As Panels = globalVars.cabPanelList.Single(Function(p) p.panelName = "Oak 19")
        Assert.Equal({42.5, 650.0}, {oak.panelPriceSQM, oak.panelDensity})
        Assert.Contains("Old 16", File.ReadAllText(Path.Combine(folder, "tcMaterial_bak.tcMAT")))
    End Sub

    ''' <summary>A CSV row of count empty fields with the values at the places given.</summary>
    Private Shared Function CsvRow(count As Integer, at As Integer(), ParamArray values As String()) As String
        Dim fields As String() = Enumerable.Repeat("", count).ToArray()
        For i As Integer = 0 To at.Length - 1
            fields(at(i)) = values(i)
        Next
        Return String.Join(";", fields)
    End Function

    <Fact>
    Public Sub VeneerRowsOfTheMaterialCsvImportsKeepTheirOwnRotateFlag()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        changeVarsUI.saveMaterial()
        Dim csv As String = Path.Combine(folder, "Artikel.csv")
        ExportJobTests.AnswerDialogsWith(csv)
        ' Each import's file, row length, places of type, name and rotate flag, and its words for a
        ' veneer, a panel and "rotatable".
        Dim importers As (Run As Action, File As String, Count As Integer, At As Integer(), Veneer As String, Panel As String, Turns As String)() = {
            (New Action(AddressOf allImports.importValmetraCSV), Path.Combine(Application.StartupPath, "Valmetra", "Objekte.csv"), 31, {9, 8, 30}, "F", "P", "1"),
            (New Action(AddressOf allImports.importCSV), csv, 13, {0, 2, 7}, "2", "4", "1"),
            (New Action(AddressOf allImports.importTrivisoCSV), csv, 40, {27, 5, 16}, "(04)", "(01)", "TRUE")}
        For Each importer In importers
            ' A header, a rotatable veneer while no panel is listed, a panel that may not turn, and
            ' a second rotatable veneer.
            Directory.CreateDirectory(Path.GetDirectoryName(importer.File))
            File.WriteAllLines(importer.File, {"header",
                CsvRow(importer.Count, importer.At, importer.Veneer, "Veneer A", importer.Turns),
                CsvRow(importer.Count, importer.At, importer.Panel, "Oak 19", "0"),
                CsvRow(importer.Count, importer.At, importer.Veneer, "Veneer B", importer.Turns)})
            globalVars.cabPanelList.Clear()
            globalVars.cabVeneerList.Clear()

            importer.Run()

            Assert.Equal({1, 1}, globalVars.cabVeneerList.Select(Function(v) v.veneerRotateable))
            Assert.Equal(0, globalVars.cabPanelList.Single().panelRotateable)
        Next
    End Sub

    <Fact>
    Public Sub ASecondHardwareImportTakesItsOwnKind()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        AnswerMessages()
        globalVars.cabCNCPlinthLegList.Add(New cncPlinthLeg With {.legName = "Leg 100", .legFamilyName = "Legs"})
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Box 450", .drawerFamilyName = "Box", .drawerType = 2})
        Dim catalogue As String = SaveAsCatalogue(folder)

        ' A drawer first, then a plinth leg, in one session.
        Dim drawers As DrawerDetails = Global.solriBex.My.MyProject.Forms.DrawerDetails
        ImportTicked(drawers, drawers.TextBoxX1, drawers.ButtonX9, catalogue, "Box 450")
        Dim legs As PlinthLegDetails = Global.solriBex.My.MyProject.Forms.PlinthLegDetails
        ImportTicked(legs, legs.TextBoxX1, legs.ButtonX9, catalogue, "Leg 100")

        globalVars.cabCNCPlinthLegList.Clear()
        globalVars.cabCNCDrawersList.Clear()
        changeVarsUI.loadHardware()
        Assert.Equal("Leg 100", globalVars.cabCNCPlinthLegList.Single().legName)
        Assert.Equal("Box 450", globalVars.cabCNCDrawersList.Single().drawerName)
    End Sub

    <Fact>
    Public Sub FreePatternsKeepTheirOwnHolesAndTheWallCabinetType()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        AnswerMessages()
        Dim form As FreePattern = Global.solriBex.My.MyProject.Forms.FreePattern
        form.fillFreePatterns()
        form.Show()
        Dim addHole = Sub(x As String)
                          form.ComboBoxEx1.Text = "y-"
                          form.TextBoxX2.Text = x : form.TextBoxX3.Text = "0" : form.TextBoxX4.Text = "500"
                          form.TextBoxX5.Text = "12" : form.TextBoxX6.Text = "8"
                          form.ButtonX3.PerformClick()
                      End Sub
        ' "Lock C", a wall-cabinet fitting with one hole, is saved; "Lock D" is the same with a
        ' second hole.
        form.ComboBoxEx3.Text = "Lock C"
        form.ComboBoxEx4.Text = globalVars.useLanguage.nameHaengeschrankLanguage
        addHole("30")
        form.ButtonX5.PerformClick()
        addHole("60")
        form.ComboBoxEx3.Text = "Lock D"
        form.ButtonX5.PerformClick()

        globalVars.cabCNCFreePatternList.Clear()
        changeVarsUI.loadHardware()
        Dim lockC As cncFreePattern = globalVars.cabCNCFreePatternList.Single(Function(p) p.freePatternName = "Lock C")
        Assert.Equal({30.0}, lockC.freePatternHoles.Select(Function(h) h.holePosX))
        Assert.Equal("Haengeschrankbeschlag", lockC.freePatternType)
        Assert.Equal({30.0, 60.0}, globalVars.cabCNCFreePatternList.Single(Function(p) p.freePatternName = "Lock D").freePatternHoles.Select(Function(h) h.holePosX))
    End Sub

    <Fact>
    Public Sub PickingADrawerFamilyShowsAWoodenDrawersOwnValues()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Wood 430", .drawerFamilyName = "Wood", .drawerMake = 1, .drawerType = 1,
                                         .drawerDistToSideWoodenDrawer = 8, .drawerLengthWoodenDrawer = 430, .drawerDistToElementBelow = 5})
        Dim form As DrawerDetails = Global.solriBex.My.MyProject.Forms.DrawerDetails
        form.fillDrawer()
        form.Show()

        form.ComboBoxEx3.SelectedItem = "Wood"

        Assert.Equal({"8", "5", "430"}, {form.TextBoxX9.Text, form.TextBoxX10.Text, form.TextBoxX11.Text})
    End Sub

    <Fact>
    Public Sub PickingAHoleKeepsTheDrawersName()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        AnswerMessages("Yes")
        Dim box As New cncDrawers With {.drawerName = "Box 450", .drawerFamilyName = "Box", .drawerMake = 2, .drawerType = 2, .drawerMinDepth = 450, .drawerMinHeight = 90}
        box.drawerHoles.Add(New cncHoles(37, 0, 32, 13, 5, New vec3DTC(0, -1, 0), 2, 0, 23))
        globalVars.cabCNCDrawersList.Add(box)
        Dim form As DrawerDetails = Global.solriBex.My.MyProject.Forms.DrawerDetails
        form.fillDrawer()
        form.Show()
        form.ComboBoxEx3.SelectedItem = "Box"
        form.ComboBoxEx5.SelectedItem = "Box 450"

        ' The hole picked in the list, then the drawer saved (overwrite: Yes).
        form.ListBox1.SelectedIndex = 0
        form.ButtonX5.PerformClick()

        Assert.Equal({"Box 450"}, globalVars.cabCNCDrawersList.Select(Function(d) d.drawerName))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ABottomHoleAndItsMirroredCopyStandAtTheSameDepth()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ' A hole into the box bottom with a mirrored copy (reference 26), its y the formula
        ' "=$LY$-100", in a drawer whose bottom is 450 long.
        Dim box As New cncDrawers With {.drawerName = "Box 450", .drawerFamilyName = "Box", .drawerMake = 2, .drawerType = 2, .drawerMinDepth = 450, .drawerMinHeight = 90, .drawerLengthBottomSystemDrawer = 450}
        box.drawerHoles.Add(New cncHoles(37, 0, 10, 13, 5, New vec3DTC(-1, 0, 0), 2, 0, 26) With {.holePosYEval = "=$LY$-100"})
        globalVars.cabCNCDrawersList.Add(box)
        Dim form As DrawerDetails = Global.solriBex.My.MyProject.Forms.DrawerDetails
        form.fillDrawer()
        form.Show()
        form.ComboBoxEx3.SelectedItem = "Box"
        form.ComboBoxEx5.SelectedItem = "Box 450"

        Dim holes = form.ViewportLayout1.Entities.Where(Function(en) TypeOf en.EntityData Is partDetails AndAlso CType(en.EntityData, partDetails).partNameprop = "hole")
        Assert.Equal({400.0, 400.0}, holes.Select(Function(en) Math.Round((en.BoxMin.Y + en.BoxMax.Y) / 2, 3)))
    End Sub

    <Fact>
    Public Sub TheHoleListHoldsOneRowPerHoleAndAPickEditsThatHole()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        Dim form As DrawerDetails = Global.solriBex.My.MyProject.Forms.DrawerDetails
        form.fillDrawer()
        form.Show()
        ' "Tandem 500" with two holes, saved, then redrawn for a new front height and a bottom 450 long.
        form.ComboBoxEx3.Text = "Tandem" : form.ComboBoxEx5.Text = "Tandem 500"
        For Each x As String In {"37", "261"}
            form.TextBoxX2.Text = x : form.TextBoxX3.Text = "0" : form.TextBoxX4.Text = "32" : form.TextBoxX5.Text = "13" : form.TextBoxX6.Text = "5"
            form.ButtonX3.PerformClick()
        Next
        form.ButtonX5.PerformClick()
        form.TextBoxX7.Text = "150" : form.TextBoxX11.Text = "450"
        ' The runner's .ixm export: both drawer sides, two holes each (x, y, depth, diameter). The
        ' import puts its holes in place of the drawer's.
        Dim drill As String = "<operation type=""drill"">|<transform x=""{0}"" y=""{1}"" z=""0"" orx=""0"" ory=""0"" orz=""0""/>|<attribute name=""depth"" value=""{2}""/>|<attribute name=""diameter"" value=""{3}""/>|<attribute name=""wgid"" value=""1""/>|</operation>"
        Dim side As String = "<part id=""{0}"" type=""DRAWER SIDE {0}"">|<dimension width=""500"" depth=""16"" height=""150""/>|<operations>|{1}|{2}|</operations>|</part>"
        Dim ixm As String = Path.Combine(folder, "runner.ixm")
        File.WriteAllLines(ixm, (String.Format(side, "LEFT", String.Format(drill, 64, 40, 10, 8), String.Format(drill, 224, 72, 11, 6)) & "|" &
                                 String.Format(side, "RIGHT", String.Format(drill, 96, 48, 12, 5), String.Format(drill, 192, 80, 13, 4))).Split("|"c))
        form.TextBoxX1.Text = ixm
        form.ButtonX9.PerformClick()

        Assert.Equal(4, form.ListBox1.Items.Count)
        Dim holes = CType(GetType(DrawerDetails).GetField("currentDrawer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), List(Of cncHoles))
        Dim boxes = Function() {form.TextBoxX2.Text, form.TextBoxX3.Text, form.TextBoxX4.Text, form.TextBoxX5.Text, form.TextBoxX6.Text}
        ' A list pick fills the boxes and highlights that hole (and its mirrored copy) in the view.
        form.ListBox1.SelectedIndex = 1
        Assert.Equal({"224", "0", "72", "11", "6"}, boxes())
        Assert.Equal({1, 1}, form.ViewportLayout1.Entities.Where(Function(en) en.Color = Drawing.Color.Yellow).Select(Function(en) CType(en.EntityData, partDetails).partIDprop))
        ' A press on the third hole in the view fills the boxes from it, names the part its
        ' reference (23) stands for, and its row stays picked; a press on empty space changes nothing.
        ' Seen from behind, as the user turns the view: the holes lie on the outside of the drawer box back.
        form.ViewportLayout1.SetView(devDept.Eyeshot.viewType.Back)
        TestRun.PressOnHole(form.ViewportLayout1, 2)
        TestRun.PressOnView(form.ViewportLayout1, New Drawing.Point(1, 1))
        Assert.Equal({"96", "0", "48", "12", "5"}, boxes())
        Assert.Equal(cabConstants.nameDrawerboxBack, form.ComboBoxEx2.Text)
        Assert.Equal(2, form.ListBox1.SelectedIndex)
        ' An add from the boxes (+20 ticked) keeps 23.
        form.CheckBoxX1.Checked = True
        form.ButtonX3.PerformClick()
        Assert.Equal({5, 23}, {holes.Count, holes.Last.holeReferenceID})
        ' With the row picked, the side chosen as reference stays for the next add.
        form.ComboBoxEx2.SelectedItem = cabConstants.nameSeite
        form.CheckBoxX1.Checked = False
        form.ButtonX3.PerformClick()
        Assert.Equal({cabConstants.nameSeite, "6", "0"}, {form.ComboBoxEx2.Text, CStr(holes.Count), CStr(holes.Last.holeReferenceID)})
        ' After the picked hole is deleted, the values typed into the boxes stay for an add.
        form.TextBoxX2.Text = "300"
        form.ButtonX4.PerformClick()
        form.ButtonX3.PerformClick()
        Assert.Equal({"6", "300"}, {CStr(holes.Count), CStr(holes.Last.holePosX)})
        File.Delete(Path.Combine(Application.StartupPath, "temp.dxf"))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub RunnerCsvImportsKeepTheLastLine()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        AnswerMessages()
        Dim form As DrawerDetails = Global.solriBex.My.MyProject.Forms.DrawerDetails
        form.Show()
        ' The partner's runner list: a runner and its holes, the last hole on the file's last line.
        Dim csv As String = Path.Combine(folder, "runners.csv")
        File.WriteAllLines(csv, {"Tandem;T550;13;0;12;550;80;500;0;0;0;0;0;0", "1;37;0;32;5;13", "2;261;0;32;5;13"})
        form.TextBoxX1.Text = csv
        form.ButtonX9.PerformClick()
        Assert.Equal({37.0, 261.0}, globalVars.cabCNCDrawersList.Single().drawerHoles.Select(Function(h) h.holePosX))

        ' The same in the other partner's format, read when the program runs for it.
        globalVars.cabCNCDrawersList.Clear()
        globalVars.startPelraTo = True
        Dim bea As String = ";a;b;c;Ref=B01;Dir=x-;T=13;D=5;X={0};Y=0;Z=32;Sp=0"
        File.WriteAllLines(csv, {"[OBJ];Typ=Schubkasten;Bauart=Zargensystem;Art=Frontauszug;Familie=Box;H=90;Last=30;x=1;Farbe=grau;Open=TIP;Fix=S;a;b;Preis=10;MinH=90;c;MinT=450",
                                 "[BEA]" & String.Format(bea, 37), "[BEA]" & String.Format(bea, 261)})
        form.ButtonX9.PerformClick()
        Assert.Equal({37.0, 261.0}, globalVars.cabCNCDrawersList.Single().drawerHoles.Select(Function(h) h.holePosX))
    End Sub

    <Fact>
    Public Sub PelraToImportGivesADrawerOnlyItsOwnHoles()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        AnswerMessages("Yes")
        ' A drawer with one hole, then a hinge with a hole of its own.
        Dim csv As String = Path.Combine(folder, "hardware.csv")
        Dim bea As String = "[BEA];a;b;c;Ref=B01;Dir=x-;T=13;D=5;X={0};Y=0;Z=32;Sp=0"
        File.WriteAllLines(csv, {"[OBJ];Typ=Schubkasten;Bauart=Zargensystem;Art=Frontauszug;Familie=Box;H=90;Last=30;x=1;Farbe=grau;Open=TIP;Fix=S;a;b;Preis=10;MinH=90;c;MinT=450", String.Format(bea, 37),
                                 "[OBJ];Typ=Scharnier;Bauart=Topf;Art=Aufschlag;Familie=Clip;H=0;Last=0;x=1;Farbe=grau;Open=0;Fix=S", String.Format(bea, 22)})
        allImports.importBeschlagPelraTo(csv, "Schubkasten")
        Assert.Equal({37.0}, globalVars.cabCNCDrawersList.Single().drawerHoles.Select(Function(h) h.holePosX))
    End Sub

    <Fact>
    Public Sub HingeCsvImportKeepsTheLastLine()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        ' Existing hinges deleted (Yes) on each import.
        AnswerMessages("Yes")
        ' A hinge whose last hole is the file's last line; then a second hinge on the last line.
        Dim csv As String = Path.Combine(folder, "hinges.csv")
        Dim clip As String = "Clip;Clip 110;0;Mittelseite;0;0;110"
        File.WriteAllLines(csv, {clip, "1;0;22;0;35;13", "2;9;45;0;8;11"})
        allImports.importHingesHettich(csv)
        Assert.Equal({0.0, 9.0}, globalVars.cabCNCHingesList.Single().hingeHoles.Select(Function(h) h.holePosX))

        File.WriteAllLines(csv, {clip, "1;0;22;0;35;13", "Clip;Clip 95;0;Mittelseite;0;0;95"})
        allImports.importHingesHettich(csv)
        Assert.Equal({"Clip 110", "Clip 95"}, globalVars.cabCNCHingesList.Select(Function(h) h.hingeName))
    End Sub

    <Fact>
    Public Sub HingeCsvImportSkipsATitleLine()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        AnswerMessages("Yes")
        Dim csv As String = Path.Combine(folder, "hinges.csv")
        File.WriteAllLines(csv, {"Hettich hinges", "Clip;Clip 110;0;Mittelseite;0;0;110", "1;0;22;0;35;13"})
        allImports.importHingesHettich(csv)
        Assert.Equal("Clip 110", globalVars.cabCNCHingesList.Single().hingeName)
    End Sub

    <Fact>
    Public Sub ADwgImportedInTheDrawerWindowStaysInItsView()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        Dim form As DrawerDetails = Global.solriBex.My.MyProject.Forms.DrawerDetails
        form.Show()
        Dim dwg As String = Path.Combine(folder, "runner.dwg")
        File.WriteAllText(dwg, "0\nSECTION\n2\nENTITIES\n0\nLINE\n8\nRunner\n10\n0\n20\n0\n30\n0\n11\n450\n21\n0\n31\n0\n0\nENDSEC\n0\nEOF\n".Replace("\n", vbLf))

        form.TextBoxX1.Text = dwg
        form.ButtonX9.PerformClick()

        Assert.Equal("Runner", form.ViewportLayout1.Entities.OfType(Of devDept.Eyeshot.Entities.Line)().Single().LayerName)
    End Sub

    <Fact>
    Public Sub PanelCsvImportTakesTheDefaultColumnsOnItsFirstRun()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        AnswerMessages()
        changeVarsUI.saveMaterial()
        ' The default columns: name 0, description 2, texture 18, raw length 19, raw width 21,
        ' thickness 23.
        Dim fields As String() = Enumerable.Repeat("", 30).ToArray()
        fields(0) = "Oak 19" : fields(2) = "Oak" : fields(19) = "2800" : fields(21) = "2070" : fields(23) = "19"
        Dim csv As String = Path.Combine(folder, "Artikel.csv")
        File.WriteAllText(csv, String.Join(";", fields) & vbCrLf)
        INI.Schreiben("ImportPanelCSV", "fileToImport", csv, globalVars.iniTelteDex)

        allImports.importPanelsCSV()

        globalVars.cabPanelList.Clear()
        changeVarsUI.loadMaterial()
        Dim oak As Panels = globalVars.cabPanelList.Single(Function(p) p.panelName = "Oak 19")
        Assert.Equal({"Oak", "19", "2800", "2070"}, {oak.panelDescription, CStr(oak.panelThickness), CStr(oak.panelRawLength), CStr(oak.panelRawWidth)})
    End Sub

    <Fact>
    Public Sub LidReferencesSideAndFrontCanBeChosen()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        Dim form As LidDetails = Global.solriBex.My.MyProject.Forms.LidDetails
        form.fillLids()
        form.Show()
        ' Without the bottom-left entry (version before 202147) the list has six references.
        Assert.Equal(6, form.ComboBoxEx2.Items.Count)

        form.ComboBoxEx2.SelectedIndex = 1
        form.ComboBoxEx2.SelectedIndex = 0

        Assert.Equal(globalVars.useLanguage.nameSeiteLanguage, form.ComboBoxEx2.Text)
    End Sub

    <Fact>
    Public Sub HingePageShowsTheHingeTypeAndSavesAnAddedHole()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        globalVars.cabCNCDrawersList.Add(New cncDrawers With {.drawerName = "Box", .drawerFamilyName = "Box", .drawerMinDepth = 450, .drawerMinHeight = 90})
        globalVars.cabCNCHingesList.Add(New cncHinges("Clip 110", "Clip", 1))
        globalVars.cabCNCHingesList(0).hingeHoles.Add(New cncHoles(0, 22.5, 0, 13, 35, New vec3DTC(0, -1, 0), 2, 0, 1))
        changeVarsUI.saveHardware()
        Dim form As VerticalDetails = Global.solriBex.My.MyProject.Forms.VerticalDetails
        form.Show()
        ' The drawer page, then the hinge page, as chosen in ButtonX2's menu.
        For Each page As String In {"ButtonItem11_Click", "ButtonItem12_Click"}
            GetType(VerticalDetails).GetMethod(page, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
        Next

        form.ComboBoxEx5.SelectedItem = "Clip 110"
        Assert.Equal(form.ComboItem19.Text, form.ComboBoxEx4.Text)

        ' A second hole on the front, 32 below the first, added and saved.
        form.TextBoxX2.Text = "0" : form.TextBoxX3.Text = "22,5" : form.TextBoxX4.Text = "-32"
        form.TextBoxX5.Text = "2" : form.TextBoxX6.Text = "8" : form.ComboBoxEx1.Text = "y-" : form.ComboBoxEx2.Text = "front"
        form.ButtonX3.PerformClick()
        form.ButtonX5.PerformClick()

        globalVars.cabCNCHingesList.Clear()
        changeVarsUI.loadHardware()
        Dim added As cncHoles = globalVars.cabCNCHingesList.Single().hingeHoles(1)
        Assert.Equal({-32.0, 8.0, -1.0, 1.0}, {added.holePosZ, added.holeDiameter, added.holeDirection.y, CDbl(added.holeReferenceID)})
    End Sub

    <Fact>
    Public Sub DeletingALegTakesItFromTheChosenFamilyOnly()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        AnswerMessages("Yes")
        ' Two families with a leg of the same name; the one chosen for deletion comes first.
        globalVars.cabCNCPlinthLegList.Clear()
        globalVars.cabCNCPlinthLegList.Add(New cncPlinthLeg With {.legName = "Leg 100", .legFamilyName = "Steel"})
        globalVars.cabCNCPlinthLegList.Add(New cncPlinthLeg With {.legName = "Leg 100", .legFamilyName = "Plastic"})
        changeVarsUI.saveHardware()

        Dim legs As PlinthLegDetails = Global.solriBex.My.MyProject.Forms.PlinthLegDetails
        legs.Show()
        legs.fillPlinthLeg()
        legs.ComboBoxEx3.Text = "Steel"
        legs.ComboBoxEx4.Text = "Leg 100"
        legs.ButtonX1.PerformClick()

        Assert.Equal("Plastic", globalVars.cabCNCPlinthLegList.Single().legFamilyName)
    End Sub

    <Fact>
    Public Sub SavingALegLeavesAnotherLegOfItsFamilyWithTheSameHeight()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        ' Two legs of one family, both 100 high, each with a hole of its own diameter.
        globalVars.cabCNCPlinthLegList.Clear()
        For Each leg As String() In {New String() {"Leg B", "8"}, New String() {"Leg A", "5"}}
            Dim entry As New cncPlinthLeg("Steel") With {.legName = leg(0), .legHeight = 100, .legHeightMin = 99}
            entry.patternHoles.Add(New cncHoles(10, 10, 0, 12, Val(leg(1)), New vec3DTC(0, 0, -1), 2, 0, 1))
            globalVars.cabCNCPlinthLegList.Add(entry)
        Next
        changeVarsUI.saveHardware()

        Dim legs As PlinthLegDetails = Global.solriBex.My.MyProject.Forms.PlinthLegDetails
        legs.Show()
        legs.fillPlinthLeg()
        legs.ComboBoxEx3.SelectedItem = "Steel"
        legs.ComboBoxEx4.SelectedItem = "Leg B"
        legs.ButtonX5.PerformClick()

        Assert.Equal({"Leg B 8", "Leg A 5"}, globalVars.cabCNCPlinthLegList.Select(Function(l) l.legName & " " & l.patternHoles.Single().holeDiameter))
    End Sub

    <Fact>
    Public Sub ChoosingADrawerBeforeASizeUsesTheTypedSize()
        If TestRun.RunInOwnProcess(Me) Then Return
        Start()
        Dim box As New cncDrawers With {.drawerName = "Box", .drawerFamilyName = "Box", .drawerMinDepth = 450, .drawerMinHeight = 90}
        box.drawerHoles.Add(New cncHoles(37, 0, 32, 13, 5, New vec3DTC(0, -1, 0), 2, 0, 2))
        globalVars.cabCNCDrawersList.Add(box)
        Dim form As VerticalDetails = Global.solriBex.My.MyProject.Forms.VerticalDetails
        form.Show()
        GetType(VerticalDetails).GetMethod("ButtonItem11_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})

        ' No size picked in the size list; depth and height typed into their boxes, then the drawer chosen.
        form.ComboBoxEx4.Text = ""
        form.TextBoxX8.Text = "450" : form.TextBoxX7.Text = "90"
        form.ComboBoxEx5.SelectedItem = "Box"

        Assert.Equal(1, form.ViewportLayout1.Entities.Where(Function(en) TryCast(en.EntityData, partDetails)?.partNameprop = "hole").Count())
    End Sub

    <Fact>
    Public Sub PanelCsvImportWithoutATextureColumnImportsTheRow()
        If TestRun.RunInOwnProcess(Me) Then Return
        Dim folder As String = Start()
        AnswerMessages()
        changeVarsUI.saveMaterial()
        ' The texture column switched off (-1, the import's own "no column").
        INI.Schreiben("ImportPanelCSV", "posTextur", "-1", globalVars.iniTelteDex)
        Dim fields As String() = Enumerable.Repeat("", 30).ToArray()
        fields(0) = "Oak 19" : fields(2) = "Oak" : fields(19) = "2800" : fields(21) = "2070" : fields(23) = "19"
        Dim csv As String = Path.Combine(folder, "Artikel.csv")
        File.WriteAllText(csv, String.Join(";", fields) & vbCrLf)
        INI.Schreiben("ImportPanelCSV", "fileToImport", csv, globalVars.iniTelteDex)

        allImports.importPanelsCSV()

        globalVars.cabPanelList.Clear()
        changeVarsUI.loadMaterial()
        Assert.Equal(19.0, globalVars.cabPanelList.Single(Function(p) p.panelName = "Oak 19").panelThickness)
    End Sub

End Class
