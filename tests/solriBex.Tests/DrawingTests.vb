Imports Xunit
Imports solriBex

''' <summary>
''' Job 4 of issue 5 (design in 3D), behind the licence check: drawCabinetLocal draws cabinets of the
''' end forms the settings offer (SettingsEndOfCabinet: 1 straight, 5 L-form, 6 diagonal) and with
''' dividers into the CAD model.
''' </summary>
<Collection("solriBex")>
Public Class DrawingTests

    Private Shared Function Draw(width As String, height As String, depth As String, noVD As String, noHD As String, endLeft As Integer, endRight As Integer) As Integer
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters(width, height, depth, noVD, noHD, False, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        cab.cabEndLeftprop = endLeft
        cab.cabEndRightprop = endRight
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
        Return MainForm.Model1.Entities.Count
    End Function

    <Fact>
    Public Sub DrawsCabinetsOfEachEndFormWithDividers()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()

        Dim plain As Integer = Draw("600", "720", "560", "0", "0", 0, 0)
        Assert.True(plain > 0, "nothing drawn")
        ' The boards of a plain cabinet are in its part list: both sides and the bottom.
        Dim names As List(Of String) = globalVars.cabParameterList(0).cabPartList.Select(Function(p) p.partName).ToList()
        Assert.Contains(cabConstants.nameSeiteLinks, names)
        Assert.Contains(cabConstants.nameSeiteRechts, names)
        Assert.Contains(cabConstants.nameBodenUnten, names)
        Dim divided As Integer = Draw("1200", "2000", "560", "2", "3", 1, 1)
        Assert.True(divided > plain, "dividers add no parts: " & divided & " <= " & plain)
        Assert.True(Draw("1200", "2000", "560", "1", "2", 5, 5) > 0, "L-form")
        Assert.True(Draw("1200", "2000", "560", "1", "2", 6, 6) > 0, "diagonal")
    End Sub

    <Fact>
    Public Sub ConnectionAreaToAnotherCabinetReadsItsFirstPartFromTheCabinetItIsFor()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A plain cabinet 1 and a divided cabinet 2, drawn; cabinet 1 is the active one.
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "720", "560", "0", "0", False, 0)
        cabDrawing.addCabinetParameters("1200", "2000", "400", "2", "3", False, 0)
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
        globalVars.cabParameterActive = 0
        Dim cab2 As cabParameter = globalVars.cabParameterList(1)
        ' An area 100 long in Y and 10 wide in X between cabinet 2's last part, an index cabinet 1
        ' has not, and cabinet 1's first part.
        Dim id1 As Integer = cab2.cabPartList.Count - 1
        Assert.True(id1 >= globalVars.cabParameterList(0).cabPartList.Count)
        Dim part1 As cabParts = cab2.cabPartList(id1)
        Dim part2 As cabParts = globalVars.cabParameterList(0).cabPartList(0)
        Dim area As New connectionAreas(0, 0, part1.posZprop, 10, 100, part1.posZprop, id1, 19, 0, 0, 19, 0, 0, 0, False, "XY", 100, 10, 0, 0)

        changeVarsUI.cabParameterList_cabConnectionAreas_AddCab2ID(1, area, 0)

        Assert.Equal("X", cab2.cabConnectionAreas.Last().connectionAreaWidthDirection)
        Assert.Equal(part1.posYprop - part2.posYprop, CDbl(part1.partListArray(62)), 3)
    End Sub

    <Fact>
    Public Sub AnImportedShelfBesideTheLeftSideJoinsItInTheSidesPlane()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' An exported cabinet (its Y the height, its Z the depth): the area, the left side 19
        ' thick, and a shelf 300 up that starts at the side's right face.
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        cab.cabDetailTopRightprop = 24
        Dim board As String = "X:{0},Y:{1},Z:0,Width:{2},Height:{3},Depth:{4},BoardType:{5},MaterialName:Oak,MaterialThickness:19,ShelfBoardAreaID:0,ParentAreaID:0,ID:0,AreaLevel:0"
        cab.cabAlsaVia24String.AddRange({String.Format(board, 0, 0, 600, 720, 560, "CA"), String.Format(board, 0, 0, 19, 720, 560, "CabinetBoardLeftOT"),
                                         String.Format(board, 19, 300, 562, 19, 540, "ShelfBoardOT")})
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
        cab = globalVars.cabParameterList(0)

        Dim side As Integer = cab.cabPartList.FindIndex(Function(p) p.partName = cabConstants.nameSeiteLinks)
        Dim shelf As Integer = cab.cabPartList.FindIndex(Function(p) p.partName = cabConstants.nameFachBoden)
        ' The joint is the shelf's end face at x 19, upright like the side's face.
        Dim joint As connectionAreas = Assert.Single(cab.cabConnectionAreas, Function(a) a.connectionAreaPartID1 = shelf And a.connectionAreaPartID2 = side)
        Assert.Equal({19.0, 19.0}, {joint.connectionAreaPSX, joint.connectionAreaPEX})
        Assert.Equal("YZ", joint.connectionAreaOrientation)
    End Sub


    <Fact>
    Public Sub PalletsWithOneRowOfBoardsLieAtPlainPositions()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("1200", "720", "800", "0", "0", False, 0)
        MainForm.drawCabinetLocal(0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' One cross board row in depth and three block columns (type 1), one runner and three side
        ' boards (type 1000).
        cab.partType(7).partTypePanel = New Panels() With {.panelName = "19-Box-2800-2070", .panelRawLength = 2800, .panelRawWidth = 2070}
        cab.cabPlinthOffsetLeft = 1
        cab.cabPlinthOffsetFront = 3
        For Each type As Integer In {1, 1000}
            cab.cabPlinthType = type
            cab.cabPartList.Clear()
            MainForm.Model1.Entities.Clear()
            If type = 1 Then boxDrawing.drawboxPalette01(cab.cabAreaList(0)) Else boxDrawing.drawboxPalette0US03(cab.cabAreaList(0))
            Dim pallet As List(Of cabParts) = cab.cabPartList.Where(Function(p) p.partName = cabConstants.nameSockel).ToList()
            Assert.NotEmpty(pallet)
            Assert.All(pallet, Sub(p) Assert.False(Double.IsNaN(p.posXprop) Or Double.IsNaN(p.posYprop), "type " & type & ": " & p.posXprop & ", " & p.posYprop))
        Next
    End Sub

    <Fact>
    Public Sub SplitInnerSidePanelsMakeUpTheirFullLength()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)
        MainForm.drawCabinetLocal(0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' A 1250 board (1230 usable) for a 1300 side: the remainder 68 is raised to 250, taken from
        ' the board after it.
        cab.partType(7).partTypePanel = New Panels() With {.panelName = "19-Box-1250-1250", .panelRawLength = 1250, .panelRawWidth = 1250}
        cab.cabPartList.Clear()
        MainForm.Model1.Entities.Clear()
        Dim name As String = cabConstants.nameSeiteInnenLinks & "9"
        boxDrawing.drawPanelsLeftRight(0, -1300, 0, 0, 1300, 500, cab.cabAreaList(0), name)
        Dim pieces As List(Of cabParts) = cab.cabPartList.Where(Function(p) p.partName = name).OrderBy(Function(p) p.posYprop).ToList()
        Assert.Equal({250.0, 1048.0}, pieces.Select(Function(p) Math.Round(p.lengthYprop, 3)))
        Assert.Equal(-1300.0 + 252.0, pieces(1).posYprop, 3)
    End Sub

    <Fact>
    Public Sub RightLFormCornerAreaReachesAsFarForwardAsTheLeftOne()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("1200", "2000", "560", "1", "2", False, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' L-form at both ends, one divider each side, corner cabinets 900 long.
        cab.cabEndLeftprop = 5
        cab.cabEndRightprop = 5
        cab.cabEndLeftNoVerticalsprop = 1
        cab.cabEndRightNoVerticalsprop = 1
        cab.cabEndLeftLengthCornerCabinet = 900
        cab.cabEndRightLengthCornerCabinet = 900
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
        ' The corner areas run forward (negative depth) to -900 + divider 19 on both sides, not
        ' to the cabinet depth -560.
        Dim corners As List(Of cabArea) = cab.cabAreaList.Where(Function(a) a.idLevelprop = 0 And a.depthprop < 0).ToList()
        Dim left As cabArea = corners.First(Function(a) a.posXprop < 600)
        Dim right As cabArea = corners.First(Function(a) a.posXprop > 600)
        Assert.Equal(-881.0, left.posYprop + left.depthprop, 3)
        Assert.Equal(-881.0, right.posYprop + right.depthprop, 3)
    End Sub

    <Fact>
    Public Sub TheBackKeepsItsCornerContoursWhenThreeVisibleStripsFollowIt()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Corner contours cut with a saw of 100 into a grooved back (detail 1), and three visible
        ' back strips 100 high after it.
        IO.File.AppendAllText(IO.Path.Combine(Windows.Forms.Application.StartupPath, "TelteDex20XX.ini"), "[CNC]" & vbCrLf & "DiameterSaw=100" & vbCrLf)
        globalVars.iniCornerContourBack = "True"
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 1)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        cab.visibleBackPanel = True
        cab.visibleBackOverlapTop = 100
        cab.visibleBackOverlapBottom = 3
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
        cab = globalVars.cabParameterList(0)
        Dim back As cabParts = Assert.Single(cab.cabPartList, Function(p) p.partName = cabConstants.nameRW)
        Dim strips As List(Of cabParts) = cab.cabPartList.Where(Function(p) p.partName = cabConstants.nameSichtRückwand).ToList()
        Assert.Equal(3, strips.Count)
        Assert.Equal(1, back.partNonRectangular)
        Assert.All(strips, Sub(p) Assert.Equal(0, p.partNonRectangular))
    End Sub

    <Fact>
    Public Sub ABackUnderItsParentsTopGetsNoCornerContoursWhileTheyAreOff()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A grooved back (detail 1) with corner contours off, as by default; one divider.
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "0", False, 1)
        MainForm.drawCabinetLocal(0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' The left column without top parts of its own takes the cabinet's top for its back.
        Dim area As cabArea = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = "1_1")
        area.idTopprop.Clear()
        cabDrawingMiddle.drawcabBackMiddle(area)
        Dim back As cabParts = cab.cabPartList.Last()
        Assert.Equal(cabConstants.nameRW, back.partName)
        Assert.Equal({"", "0"}, {CStr(back.partListArray(cabConstants.partArrayListIDrwList1B)), back.partNonRectangular.ToString()})
    End Sub

    <Fact>
    Public Sub ARebateOfACabinetTurnedTo270IsAsWideAsTheBackReachesPastItsArea()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A grooved back (detail 1) with rebates up to 5 wide, one divider, the cabinet turned to
        ' 270: each column's back reaches 10 into its side's groove and 7 into the divider.
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "0", False, 1)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        cab.cabAngleZprop = 270
        cab.cabBackMaxGrooveWidth = 5
        MainForm.drawCabinetLocal(0)
        cab = globalVars.cabParameterList(0)
        ' A side rebate spans only the end of its back that reaches past the area, and is as wide
        ' as that end; the top and bottom rebates span the back's whole y.
        Dim ends As List(Of cabParts.Groove) = cab.cabPartList.Where(Function(p) p.partName = cabConstants.nameRW).SelectMany(Function(p) p.partGrooves.Where(Function(g) Math.Abs(g.groovePosY1 - g.groovePosY - p.lengthYprop) > 0.001)).ToList()
        Assert.Equal(2, ends.Count)
        Assert.All(ends, Sub(g) Assert.Equal(g.groovePosY1 - g.groovePosY, g.grooveWidth, 3))
    End Sub

    <Fact>
    Public Sub LeftCornerCabinetDimensionTurnsWithTheLeftEnd()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("1200", "2000", "560", "1", "2", False, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' L-form on the left only, 900 long with a corner cabinet, its end at 135 degrees; the right
        ' end stays straight (angle 0).
        cab.cabEndLeftprop = 5
        cab.cabEndLeftNoVerticalsprop = 1
        cab.cabEndLeftLengthprop = 900
        cab.cabEndLeftLengthCornerCabinet = 900
        cab.cabEndLeftAngleprop = 135
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
        ' The corner cabinet's dimension is turned with the left end, as the end's length dimension is.
        Dim length As devDept.Eyeshot.Entities.LinearDim = MainForm.Model1.Entities(CInt(cab.dimEndLeftLength))
        Dim corner As devDept.Eyeshot.Entities.LinearDim = MainForm.Model1.Entities(CInt(cab.dimEndLeftLengthCornerCabinet))
        Assert.Equal("cabEndLeftAngleprop", CType(corner.EntityData, partDetails).partNameprop)
        Dim turn As Double = devDept.Geometry.Vector3D.Cross(length.Plane.AxisX, corner.Plane.AxisX).Length
        Assert.True(turn < 0.000001, "the corner dimension lies at sin " & turn & " to the length dimension")
    End Sub

    <Fact>
    Public Sub ALeftVisiblePanelEndsAtTheBackAngle()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Draw("600", "720", "560", "0", "0", 0, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' A left visible panel (type 3), its front angle 50 and its back angle 30 wide.
        cab.cabTrimLeftType = 3
        cab.cabEndLeftAngleDistWidthprop = 50
        cab.cabEndLeftAngleDistWidthBackprop = 30
        cab.cabPartList.Clear()
        cabDrawingMiddle.drawTrimMiddle(New List(Of vec3DTC), "", 0, 0, 0, 0, 0, 0, cab.cabAreaList(0))
        Dim panel As cabParts = Assert.Single(cab.cabPartList, Function(p) p.partName = cabConstants.nameSichtseiteLinks)
        ' From 50 behind the front to 30 before the back: 480 long, not 510.
        Assert.Equal({-510.0, 480.0}, {panel.posYprop, panel.lengthYprop})
    End Sub

    <Fact>
    Public Sub ATopTrimAlongTheTopStaysOnTheCabinetAndLeavesTheTopsOutline()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' A cabinet at x 1000 with a left trim 50 wide and a top trim 50 high along its top, the
        ' top over the left side.
        cab.cabPosXText = "1000"
        cab.cabDetailTopLeftprop = 1
        cab.cabTrimLeftType = 2
        cab.cabTrimLeftHeight = 50
        cab.cabTrimTopType = 2
        cab.cabTrimTopHeight = 50
        MainForm.drawCabinetLocal(0)
        MainForm.Model1.Entities.Clear()
        Dim outline As List(Of vec3DTC) = cab.cabPartList(cab.cabIDsTopPanel(0)).partPolygonTop
        Dim before As String = String.Join(";", outline.Select(Function(p) p.x & "," & p.y))
        cabDrawingMiddle.drawTrimMiddle(New List(Of vec3DTC) From {New vec3DTC(0, 0, 0), New vec3DTC(19, 0, 50)}, "top", 0, 0, 0, 0, 0, 0, cab.cabAreaList(0))
        ' The top's own outline stays as it was.
        Assert.Equal(before, String.Join(";", outline.Select(Function(p) p.x & "," & p.y)))
        ' The top trim starts where the left trim ends, at 1050, not at 50 near the origin.
        Dim top As List(Of devDept.Eyeshot.Entities.Entity) = MainForm.Model1.Entities.Where(Function(e) CType(e.EntityData, partDetails).partNameprop = "top").ToList()
        Assert.NotEmpty(top)
        Assert.Equal(1050.0, Math.Round(top.Min(Function(e) e.Vertices.Min(Function(v) v.X)), 3))
    End Sub

    <Fact>
    Public Sub ATopTrimOnACabinetTurnedTo270ReachesOverTheRightSideByItsOwnDetail()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' A cabinet at x 1000 turned to 270 with a top trim 50 high along its top; top detail 1
        ' on the right, 0 on the left.
        cab.cabPosXText = "1000"
        cab.cabAngleZprop = 270
        cab.cabDetailTopRightprop = 1
        cab.cabDetailTopLeftprop = 0
        cab.cabTrimTopType = 2
        cab.cabTrimTopHeight = 50
        MainForm.drawCabinetLocal(0)
        ' The top's outline as turned to the wall at 270: x = -y, y = x - roomDepth1.
        Dim topPanel As cabParts = cab.cabPartList(cab.cabIDsTopPanel(0))
        topPanel.partPolygonTop = topPanel.partPolygonTop.Select(Function(p) New vec3DTC(-p.y, p.x - cabDimensions.roomDepth1, p.z)).ToList()
        MainForm.Model1.Entities.Clear()
        cabDrawingMiddle.drawTrimMiddle(New List(Of vec3DTC) From {New vec3DTC(0, 0, 0), New vec3DTC(19, 0, 50)}, "top", 0, 0, 0, 0, 0, 0, cab.cabAreaList(0))
        ' The right end, at the area's right edge (1581), moves out by the right side's 19, as
        ' the right detail asks, whatever the left detail is.
        Dim top As List(Of devDept.Eyeshot.Entities.Entity) = MainForm.Model1.Entities.Where(Function(e) CType(e.EntityData, partDetails).partNameprop = "top").ToList()
        Assert.NotEmpty(top)
        Assert.Equal(1581.0 + 19.0 - cabDimensions.roomDepth1, Math.Round(top.Max(Function(e) e.Vertices.Max(Function(v) v.Y)), 3))
    End Sub

    <Fact>
    Public Sub TheRightBackTrimsConnectionPanelStandsInFrontOfIt()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Connection panels come with version 202147, as a licence of version 2022 has it.
        globalVars.valSVVersion = 202200
        Draw("600", "720", "560", "0", "0", 0, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' A right trim 50 wide and 16 thick, 10 from the front and again at the back, joined to
        ' the cabinet by connection panels 30 wide; the left trim keeps offset 20 and 19 thick.
        cab.cabTrimRightType = 2
        cab.cabTrimRightHeight = 50
        cab.cabTrimRightOffsetFront = 10
        cab.partType(46).partTypeThickness = 16
        cab.cabTrimRightPanelBack = True
        cab.cabTrimConnectionPanel = True
        cab.cabTrimConnectionPanelWidth = 30
        MainForm.drawCabinetLocal(0)
        cab = globalVars.cabParameterList(0)
        ' The back trim and its connection panel are drawn last. The trim spans y -26 to -10, so
        ' the panel spans -56 to -26 in front of it, not -69 to -39 by the left trim's measures.
        Dim backTrim As cabParts = cab.cabPartList(cab.cabPartList.Count - 2)
        Dim panel As cabParts = cab.cabPartList.Last()
        Assert.Equal({-26.0, 16.0, -56.0, 30.0}, {backTrim.posYprop, backTrim.lengthYprop, panel.posYprop, panel.lengthYprop})
        ' It is a right trim panel, as thick as the trim, like the front one.
        Assert.Equal({cabConstants.nameBlendeRechts, "16"}, {panel.partName, panel.lengthXprop.ToString()})
    End Sub

    <Fact>
    Public Sub OneTopSpansTwoAreasSetBackAlike()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Draw("1200", "720", "560", "1", "0", 0, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' One divider, undivided top, both areas with their top set back 20 from the front.
        cab.cabAreaList(1).cabAreaParameters.yDiffTopFront = 20
        cab.cabAreaList(2).cabAreaParameters.yDiffTopFront = 20
        cab.cabPartList.Clear()
        MainForm.Model1.Entities.Clear()
        cabDrawingMiddle.drawcabToppanelMiddle(cab.cabAreaList(0))
        Dim tops As List(Of cabParts) = cab.cabPartList.Where(Function(p) p.partName = cabConstants.nameBodenOben).ToList()
        Assert.Single(tops)
        Assert.Equal(1162.0, tops(0).lengthXprop, 3)
        Assert.Equal(-560.0 + 20.0, tops(0).posYprop, 3)
        ' With rails instead of a top the front rail is set back by the same 20, once.
        cab.cabAreaList(0).cabAreaParameters.typeOfTop = 2
        cab.cabPartList.Clear()
        MainForm.Model1.Entities.Clear()
        cabDrawingMiddle.drawcabToppanelMiddle(cab.cabAreaList(0))
        Dim rail As cabParts = cab.cabPartList.First(Function(p) p.partName = cabConstants.nameRail)
        Assert.Equal(-560.0 + 20.0, rail.posYprop, 3)
    End Sub
    <Fact>
    Public Sub ATrimsConnectionPanelStartsWhereTheTrimStartsAboveTheBottomOffset()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Connection panels come with version 202147, as a licence of version 2022 has it.
        globalVars.valSVVersion = 202200
        Draw("600", "720", "560", "0", "0", 0, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' Left and right trims 50 wide, not on the plinth, starting 30 above the cabinet, each
        ' joined to the cabinet by a connection panel 30 wide.
        cab.cabTrimLeftType = 2
        cab.cabTrimLeftHeight = 50
        cab.cabTrimLeftOffsetBottom = 30
        cab.cabTrimLeftOnPlinth = False
        cab.cabTrimRightType = 2
        cab.cabTrimRightHeight = 50
        cab.cabTrimRightOffsetBottom = 30
        cab.cabTrimRightOnPlinth = False
        cab.cabTrimConnectionPanel = True
        cab.cabTrimConnectionPanelWidth = 30
        MainForm.drawCabinetLocal(0)
        cab = globalVars.cabParameterList(0)
        For Each name In {cabConstants.nameBlendeLinks, cabConstants.nameBlendeRechts}
            Dim trim As cabParts = cab.cabPartList.First(Function(p) p.partName = name And p.lengthXprop = 50)
            Dim panel As cabParts = cab.cabPartList.First(Function(p) p.partName = name And p.lengthYprop = 30)
            ' The panel starts with the trim, 30 up, not another 30 higher.
            Assert.Equal(trim.posZprop, panel.posZprop, 3)
        Next
    End Sub

    <Fact>
    Public Sub AMainAreasBackWithItsTopDeletedStillReachesIntoTheBottomsGroove()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' A grooved back (detail 1), the top deleted, the bottom kept.
        globalVars.cabParameterList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters("600", "720", "560", "0", "0", False, 1)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        cab.topDeleted = True
        MainForm.drawCabinetLocal(0)
        cab = globalVars.cabParameterList(0)
        ' The main area without bottom parts of its own takes its bottom type from its settings.
        Dim area As cabArea = cab.cabAreaList(0)
        area.idBottomprop.Clear()
        cabDrawingMiddle.drawcabBackMiddle(area)
        Dim back As cabParts = cab.cabPartList.Last()
        Assert.Equal(cabConstants.nameRW, back.partName)
        ' It reaches the groove depth below the area, not a metal bottom's thickness.
        Assert.Equal(area.posZprop - cab.cabBackGrooveDepth, back.posZprop, 3)
    End Sub

    <Fact>
    Public Sub AreasWithTopsSetBackDifferentlyEachGetTheirOwnTop()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Draw("1200", "720", "560", "2", "0", 0, 0)
        Dim cab As cabParameter = globalVars.cabParameterList(0)
        ' Two dividers, undivided top, only the right area's top set back 20: two runs narrower
        ' than the cabinet, the left one over two areas.
        cab.cabAreaList(3).cabAreaParameters.yDiffTopFront = 20
        cab.cabPartList.Clear()
        MainForm.Model1.Entities.Clear()
        cabDrawingMiddle.drawcabToppanelMiddle(cab.cabAreaList(0))
        Dim tops As List(Of cabParts) = cab.cabPartList.Where(Function(p) p.partName = cabConstants.nameBodenOben).ToList()
        ' One top over each area, named after it; none over the whole cabinet or past the run.
        Assert.Equal({"1_1", "1_2", "1_3"}, tops.Select(Function(p) p.idPartStr.Substring(0, 3)))
        For i As Integer = 0 To 2
            Assert.Equal(cab.cabAreaList(i + 1).posXprop, tops(i).posXprop, 3)
            Assert.Equal(cab.cabAreaList(i + 1).widthprop, tops(i).lengthXprop, 3)
        Next
        Assert.Equal({-560.0, -560.0, -540.0}, tops.Select(Function(p) Math.Round(p.posYprop, 3)))
    End Sub
End Class
