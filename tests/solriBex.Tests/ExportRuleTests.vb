Imports System.Data.Odbc
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Xunit
Imports solriBex

''' <summary>
''' Rules of the exports (issue 16): the production database's raw sizes and job, area boxes in the
''' board exports, the position rows of the .c2h; the contour of CNC for all parts (issue 23).
''' </summary>
<Collection("solriBex")>
Public Class ExportRuleTests

    Private Const HHPDEConnection As String = "Driver={PostgreSQL Unicode};Server=localhost;Port=5432;Database=hhpde;UID=hhpde;PWD=hhpde"

    <Fact>
    Public Sub ProductionDatabaseGetsTheRawSizesAndTheJobOfTheGivenNumber()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ExportJobTests.StartWithDrawnCabinet()
        INI.Schreiben("HHPDE", "Connection", HHPDEConnection, globalVars.iniTelteDex)
        Dim side As cabParts = globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameSeiteLinks)
        ' A fractional raw width, on a system whose numbers have a decimal comma.
        side.partListArray(47) = "560.5"
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        DataJobTests.ConfirmMessages()
        ' Job numbers of this run only: other rows of the database are left alone.
        Dim jobA As String = "A-" & Guid.NewGuid().ToString("N")
        Dim jobB As String = "B-" & Guid.NewGuid().ToString("N")

        exportHHPDE.checkCreateJob(jobA)
        exportHHPDE.checkCreateJob(jobB)
        exportHHPDE.writeHHPDEPart(side)
        exportHHPDE.writeHHPDEJobDetail(jobA, side)

        Using c As New OdbcConnection(HHPDEConnection)
            c.Open()
            ' The detail joins job A, although job B is newer; its part has the cut length and width.
            Dim cmd As New OdbcCommand("SELECT p.nrawlength || '/' || p.nrawwidth FROM jobdetail d JOIN job j ON j.idjob = d.idjob JOIN parts p ON p.idpart = d.idpart WHERE j.strnumber = ?", c)
            cmd.Parameters.AddWithValue("?", jobA)
            Assert.Equal(side.partListArray(46) & "/" & side.partListArray(47), CStr(cmd.ExecuteScalar()))
        End Using
        Assert.NotEqual(side.partListArray(46), side.partListArray(47))
    End Sub

    <Fact>
    Public Sub AreaBoxesAreNoBoardsOfTheBoardExportsAndTheRenderScene()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ExportJobTests.StartWithDrawnCabinet()
        Dim dir As String = ExportJobTests.EmptyFolder("areaboxes")

        exportOSD.exportAllCabParts(Path.Combine(dir, "osd.stk"))
        exportARDIS.exportAllCabParts(Path.Combine(dir, "ardis.stk"))
        exportPelvaTor.renderScene()
        Dim scene As String = Path.Combine(Application.StartupPath, "PelvaTor", "OGL.xml")
        ExportJobTests.SawAndEndedProcess("PelvaTor.exe", "-o", scene)

        Dim osd As String = File.ReadAllText(Path.Combine(dir, "osd.stk")).Replace(vbCrLf, vbLf)
        Assert.Contains("#teilebez" & vbLf & cabConstants.nameSeiteLinks & vbLf, osd)
        Assert.DoesNotContain("#teilebez" & vbLf & "CA" & vbLf, osd)
        Dim ardis As String = File.ReadAllText(Path.Combine(dir, "ardis.stk"))
        Assert.Contains("REF=" & cabConstants.nameSeiteLinks, ardis)
        Assert.DoesNotContain("REF=CA", ardis)
        Dim xml As String = File.ReadAllText(scene)
        Assert.Contains("<Element Name=""" & cabConstants.nameSeiteLinks, xml)
        Assert.DoesNotContain("<Element Name=""CA", xml)
    End Sub

    <Fact>
    Public Sub OsdListNumbersItsPartsFromOneInEachExport()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ExportJobTests.StartWithDrawnCabinet()
        Dim dir As String = ExportJobTests.EmptyFolder("osdnumbers")

        ' The second export of the session numbers its parts from 1 again.
        For n As Integer = 1 To 2
            ExportJobTests.AnswerDialogsWith(Path.Combine(dir, "osd.stkOSD"))
            ExportJobTests.Click("Button3_Click")
        Next

        Dim osd As String = File.ReadAllText(Path.Combine(dir, "osd.stk")).Replace(vbCrLf, vbLf)
        Assert.Contains("#lfdnr" & vbLf & "1" & vbLf, osd)
    End Sub

    <Fact>
    Public Sub ValmetraListStartsEachCabinetWithItsPositionRow()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ExportJobTests.StartWithDrawnCabinet()
        Dim file As String = Path.Combine(ExportJobTests.EmptyFolder("valmetra"), "kitchen.c2h")

        ExportJobTests.AnswerDialogsWith(file)
        ExportJobTests.Click("Button3_Click")

        Dim lines As String() = IO.File.ReadAllLines(file)
        Assert.StartsWith("""P"",""1"",", lines(0))
        Assert.Single(lines, Function(l) l.StartsWith("""P"""))
        Assert.Contains(lines, Function(l) l.Contains(""",""" & cabConstants.nameSeiteLinks & """,""") And l.StartsWith("""T"""))
    End Sub

    <Fact>
    Public Sub CncForAllPartsWritesTheContourTheIniAsks()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ExportJobTests.StartWithDrawnCabinet()
        Dim dir As String = ExportJobTests.EmptyFolder("cnccontour")
        ' Boards formatted on the CNC, as the INI says; the part window was never opened.
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Path", dir, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", Path.Combine(dir, "layout.tccnc"), globalVars.iniTelteDex)
        File.WriteAllText(Path.Combine(dir, "layout.tccnc"), "")

        ' The Triviso export writes the programs of all parts (writeCNC); the contour of a .hop
        ' starts with KB3dg, that of an .mpr with "]1".
        For Each kind As String() In {New String() {"HOP", "hop", "CALL KB3dg"}, New String() {"MPR", "mpr", "]1"}}
            INI.Schreiben("CNC", "Export", kind(0), globalVars.iniTelteDex)
            ExportJobTests.AnswerDialogsWith(Path.Combine(dir, kind(0) & ".TRIVISOXML"))
            ExportJobTests.Click("Button3_Click")
            Dim programs As String() = Directory.GetFiles(dir, "*_SeiteLinks*." & kind(1), SearchOption.AllDirectories)
            Assert.Equal(2, programs.Length)
            Assert.All(programs, Sub(p) Assert.Contains(kind(2), File.ReadAllText(p)))
        Next
        Directory.Delete(dir, True)
        File.Delete(Path.Combine(Application.StartupPath, "TimerDrawCNC.log"))
    End Sub

    <Fact>
    Public Sub PremilledBottomProgramGetsTheRawSizeOfAnEdgeWrittenWithADecimalComma()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Boards formatted on the CNC with edges premilled by 2 mm; the bottom program leaves the
        ' edges off (CNC2NoEdges), so each edged side adds the premilling less its edge.
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "PremillEdge", "TRUE", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "KAMPremillMM", "2", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "CNC2NoEdges", "TRUE", globalVars.iniTelteDex)
        ExportJobTests.StartWithDrawnCabinet()
        Dim side As cabParts = globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameSeiteLinks)
        ' A 0.5 mm edge on one end, as a system with a decimal comma lists it.
        side.partListArray(16) = "0,5"
        Dim dir As String = ExportJobTests.EmptyFolder("cncpremill")
        Dim template As String = Path.Combine(dir, "test.tccnc")
        File.WriteAllLines(template, {"CNC test layout", "Ext=txt", "</Para>", "<Header>", "RAW $PLRT$ $PBRT$", "</Header>"})
        INI.Schreiben("CNC", "Export", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Path", dir, globalVars.iniTelteDex)
        Global.solriBex.My.MyProject.Forms.partDisplay.cncWriteFindCNCPath()

        ' The top program formats the board, then the bottom program follows; a name starting
        ' with CNCVARSUNTEN keeps it although it has no work of its own.
        tcCNC.partCNCUse = cabMath.placePartOnXY(side)
        tcCNC.writeTop(Path.Combine(dir, "side"))
        tcCNC.writeBottom(dir & "\CNCVARSUNTEN")

        Assert.Contains("RAW 620 560", File.ReadAllText(Path.Combine(dir, "side.txt")))
        Assert.Contains("RAW 621.5 560", File.ReadAllText(Path.Combine(dir, "CNCVARSUNTEN.txt")))
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub BottomProgramWithoutEdgesShiftsAHoleInTheFrontFaceByTheFrontEdge()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Boards formatted on the CNC; the bottom program leaves the edges off (CNC2NoEdges) and
        ' gets the horizontal drillings.
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "CNC2NoEdges", "TRUE", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "HDrillInBottom", "True", globalVars.iniTelteDex)
        ExportJobTests.StartWithDrawnCabinet()
        ' The top board with a 1 mm front edge and a hole into its front face, 100 from its end.
        Dim board As cabParts = globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameBodenOben)
        board.partListArray(7) = "1"
        Dim corner As vec3DTC = board.partPolygonTop(0)
        board.partDrillings.Add(New cabParts.Drilling(corner.x + 100, corner.y, corner.z - 9.5, corner.x + 100, corner.y + 30, corner.z - 9.5, 8, 30, "hole", 0))
        Dim dir As String = ExportJobTests.EmptyFolder("cncnoedges")
        Dim template As String = Path.Combine(dir, "test.tccnc")
        File.WriteAllLines(template, {"CNC test layout", "Ext=txt", "</Para>", "<HoleFront>", "FRONT $X$ $Y$", "</HoleFront>"})
        INI.Schreiben("CNC", "Export", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Path", dir, globalVars.iniTelteDex)
        Global.solriBex.My.MyProject.Forms.partDisplay.cncWriteFindCNCPath()

        tcCNC.partCNCUse = cabMath.placePartOnXY(board)
        tcCNC.writeTop(Path.Combine(dir, "board"))
        tcCNC.writeBottom(dir & "\CNCVARSUNTEN")

        ' Turned over, the hole is 100 from the other end; its y of 0 moves by the edge as every y does.
        Assert.Contains("FRONT 662 -1", File.ReadAllText(Path.Combine(dir, "CNCVARSUNTEN.txt")))
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' The outline of a flat board whose right edge bulges out as an arc of a quarter circle,
    ''' held as outlines with arcs are: the middle of the arc is a point of type 1 with the radius.
    ''' </summary>
    Private Shared Function WithArcOnTheRight(outline As List(Of vec3DTC)) As List(Of vec3DTC)
        Dim x0 As Double = outline.Min(Function(v) v.x), x1 As Double = outline.Max(Function(v) v.x)
        Dim y0 As Double = outline.Min(Function(v) v.y), y1 As Double = outline.Max(Function(v) v.y)
        Dim z As Double = outline(0).z
        ' The chord is the right edge; a quarter circle over it has the radius chord / √2.
        Dim r As Double = (y1 - y0) / Math.Sqrt(2)
        Return New List(Of vec3DTC) From {New vec3DTC(x0, y0, z), New vec3DTC(x1, y0, z),
            New vec3DTC(x1 + r - (y1 - y0) / 2, (y0 + y1) / 2, z, 1, r, 0, ""),
            New vec3DTC(x1, y1, z), New vec3DTC(x0, y1, z), New vec3DTC(x0, y0, z)}
    End Function

    <Fact>
    Public Sub ABoardWithAnArcAcrossZeroDegreesGetsTheBulgeOfItsArc()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        ExportJobTests.StartWithDrawnCabinet()
        ' The top board with its right edge bulging out as a quarter circle, from -45° to 45°.
        Dim board As cabParts = globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameBodenOben)
        board.partPolygonBottom = WithArcOnTheRight(board.partPolygonBottom)
        board.partPolygonTop = WithArcOnTheRight(board.partPolygonTop)
        Dim dir As String = ExportJobTests.EmptyFolder("cncbulge")
        Dim template As String = Path.Combine(dir, "test.tccnc")
        File.WriteAllLines(template, {"CNC test layout", "Ext=txt", "</Para>", "<ArcCW>", "ARC $Bulge$", "</ArcCW>", "<ArcCCW>", "ARC $Bulge$", "</ArcCCW>"})
        INI.Schreiben("CNC", "Export", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Path", dir, globalVars.iniTelteDex)
        Global.solriBex.My.MyProject.Forms.partDisplay.cncWriteFindCNCPath()

        tcCNC.partCNCUse = cabMath.placePartOnXY(board)
        tcCNC.writeTop(Path.Combine(dir, "board"))

        ' A quarter circle has the bulge tan(90° / 4).
        Dim arc As String = File.ReadAllLines(Path.Combine(dir, "board.txt")).Single(Function(l) l.StartsWith("ARC "))
        Assert.Equal(Math.Tan(Math.PI / 8), Math.Abs(Val(arc.Substring(4))), 4)
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>The params of each part of the Production Manager list (.pmxml), by its barcode.</summary>
    Private Shared Function HomagParts(file As String) As Dictionary(Of String, Dictionary(Of String, String))
        Dim ns As XNamespace = "http://schemas.datacontract.org/2004/07/HomagGroup.ProductionManager.Core.Logic.Import"
        Dim params = Function(e As XElement) e.Element(ns + "properties").Elements(ns + "param").ToDictionary(Function(p) p.@name, Function(p) p.@value)
        Return XDocument.Load(file).Descendants(ns + "entity").Select(params).Where(Function(p) p("Typ") = "ProductionOrder").ToDictionary(Function(p) p("Barcode"))
    End Function

    <Fact>
    Public Sub HomagListNamesTheThreeCncProgramsOfAPartWithTheirFullPath()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Horizontal drillings go into a program of their own (slot 34); the list names full paths.
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        INI.Schreiben("CNC", "HDrillInOwnFile", "True", globalVars.iniTelteDex)
        INI.Schreiben("HOMAG", "UseFullPath", "1", globalVars.iniTelteDex)
        ExportJobTests.StartWithDrawnCabinet()
        ' The top board gets a hole into its end, halfway through its thickness.
        Dim board As cabParts = globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameBodenOben)
        Dim corner As vec3DTC = board.partPolygonTop(0)
        board.partDrillings.Add(New cabParts.Drilling(corner.x, corner.y + 100, corner.z - 9.5, corner.x + 30, corner.y + 100, corner.z - 9.5, 8, 30, "hole", 0))
        Dim dir As String = ExportJobTests.EmptyFolder("homag")
        Dim template As String = Path.Combine(dir, "test.tccnc")
        File.WriteAllLines(template, {"CNC test layout", "Ext=txt", "</Para>", "<Header>", "PART $NAME$", "</Header>"})
        INI.Schreiben("CNC", "Export", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Path", dir, globalVars.iniTelteDex)

        ExportJobTests.AnswerDialogsWith(Path.Combine(dir, "job.pmxml"))
        ExportJobTests.Click("Button3_Click")

        Dim part As Dictionary(Of String, String) = HomagParts(Path.Combine(dir, "job", "project.xml"))(globalVars.idTimerStr & "_" & board.partListArray(36))
        Assert.Equal(board.partListArray(32), part("CncProgramName1"))
        Assert.Equal(board.partListArray(33), part("CncProgramName2"))
        Assert.Equal(board.partListArray(34), part("CncProgramName3"))
    End Sub

    <Fact>
    Public Sub HomagListKeepsMarkupCharactersOfNamesAsText()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ExportJobTests.StartWithDrawnCabinet()
        globalVars.nameProjectCustomerStr = "Schmidt & Sohn"
        Dim side As cabParts = globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameSeiteLinks)
        side.partListArray(1) = "Seite <links> ""A"""
        Dim dir As String = ExportJobTests.EmptyFolder("homagnames")

        ExportJobTests.AnswerDialogsWith(Path.Combine(dir, "job.pmxml"))
        ExportJobTests.Click("Button3_Click")

        Dim values As List(Of String) = XDocument.Load(Path.Combine(dir, "job", "project.xml")).Descendants().Where(Function(e) e.Name.LocalName = "param").Select(Function(p) p.@value).ToList()
        Assert.Contains("Schmidt & Sohn", values)
        Assert.Contains("Seite <links> ""A""", values)
    End Sub

    <Fact>
    Public Sub CncLimitsOfEachFileLeaveThePartsOutlinesAsTheyAre()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ExportJobTests.StartWithDrawnCabinet()
        Dim side As cabParts = globalVars.cabParameterList(0).cabPartList.First(Function(p) p.partName = cabConstants.nameSeiteLinks)
        tcCNC.partCNCUse = cabMath.placePartOnXY(side)
        Dim outlines As Func(Of String) = Function() String.Join(" ", tcCNC.partCNCUse.partPolygonNoEdgesBottom.Concat(tcCNC.partCNCUse.partPolygonNoEdgesTop).Select(Function(v) v.x & "/" & v.y))
        Dim before As String = outlines()

        ' The limits of the top file, then of the bottom file, as writeCNCFile asks for each file.
        tcCNC.calcXandYTopBottom(0)
        tcCNC.calcXandYTopBottom(1)
        Assert.Equal(before, outlines())
    End Sub

End Class
