Imports Xunit
Imports solriBex

''' <summary>
''' Issue 13, behind the licence check: the drawing rules of the middle section checked on the part
''' list drawCabinetLocal builds (sizes and positions in mm; carcass and fronts 19 thick, the
''' carcass from z 100 to 720 over a 100 high plinth, its front face at y -560).
''' </summary>
<Collection("solriBex")>
Public Class DrawingRuleTests

    Private Shared Function Draw(width As String, noVD As String, noHD As String, hFirst As Boolean, Optional divideTop As Boolean = False) As cabParameter
        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()
        globalVars.cabParameterActive = 0
        cabDrawing.addCabinetParameters(width, "720", "560", noVD, noHD, hFirst, 0)
        globalVars.cabParameterList(0).cabDivideTop = divideTop
        MainForm.drawCabinetLocal(0)
        Return globalVars.cabParameterList(0)
    End Function

    Private Shared Function Parts(cab As cabParameter, name As String) As List(Of cabParts)
        Return cab.cabPartList.Where(Function(p) p.partName = name).OrderBy(Function(p) p.posZprop).ThenBy(Function(p) p.posXprop).ToList()
    End Function

    <Fact>
    Public Sub MiddleAreasGetTheirFrontsAndPlinthInFrontOfTheCarcass()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim cab As cabParameter = Draw("800", "1", "0", False)
        ' A left-hinged door on the left column, a right-hinged one on the right column.
        For Each setting In {("1_1", 1), ("1_2", 2)}
            Dim area As cabArea = cab.cabAreaList.First(Function(a) a.cabAreaParameters.areaIDString = setting.Item1)
            changeVarsUI.cabParameterList_cabAreaList_cabAreaParameters_fronts_Add(area.idCAprop, New cabAreaParameter.front(setting.Item2), area.idCAprop, area.idCAprop, 0)
        Next
        MainForm.drawCabinetLocal(0)
        cab = globalVars.cabParameterList(0)

        Dim left As cabParts = cab.cabPartList.Single(Function(p) p.partName = "frontDOL\1_1_f1")
        Dim right As cabParts = cab.cabPartList.Single(Function(p) p.partName = "frontDOR\1_2_f1")
        For Each door In {left, right}
            ' A door stands in the XZ plane before the carcass front, not as a side panel.
            Assert.Equal(-579.0, door.posYprop, 3)
            Assert.Equal(19.0, door.lengthYprop, 3)
            Assert.True(door.lengthXprop > 380 And door.lengthZprop > 580, door.partName & ": " & door.lengthXprop & " x " & door.lengthZprop)
        Next
        ' Over the outer sides, up to the middle of the divider (390.5 to 409.5) less the gaps.
        Assert.True(left.posXprop < 19 And left.posXprop + left.lengthXprop < 400, "left door " & left.posXprop & " + " & left.lengthXprop)
        Assert.True(right.posXprop > 400 And right.posXprop + right.lengthXprop > 781, "right door " & right.posXprop & " + " & right.lengthXprop)
        ' The plinth board under the carcass.
        Dim plinth As cabParts = Assert.Single(Parts(cab, cabConstants.nameSockel))
        Assert.Equal(0.0, plinth.posZprop, 3)
        Assert.Equal(100.0, plinth.lengthZprop, 3)
        Assert.Equal(800.0, plinth.lengthXprop, 3)
    End Sub

    <Fact>
    Public Sub SingleAreasAndDividedTopsGetATop()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        Dim top As cabParts = Assert.Single(Parts(Draw("600", "0", "0", False), cabConstants.nameBodenOben))
        Assert.Equal(19.0, top.posXprop, 3)
        Assert.Equal(701.0, top.posZprop, 3)
        Assert.Equal(562.0, top.lengthXprop, 3)

        ' Divided top: one top over each column, beside the divider.
        Dim tops As List(Of cabParts) = Parts(Draw("800", "1", "0", False, True), cabConstants.nameBodenOben)
        Assert.Equal(2, tops.Count)
        Assert.Equal({19.0, 409.5}, tops.Select(Function(p) Math.Round(p.posXprop, 3)))
        Assert.All(tops, Sub(p) Assert.Equal(371.5, p.lengthXprop, 3))
    End Sub

    <Fact>
    Public Sub ShelvesAreBuiltInsideTheColumnsOrAcrossForHorizontalsFirst()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Verticals first: each of the two columns holds two shelves of its own width.
        Dim shelves As List(Of cabParts) = Parts(Draw("800", "1", "2", False), cabConstants.nameZwischenBoden)
        Assert.Equal(4, shelves.Count)
        Assert.All(shelves, Sub(p) Assert.Equal(371.5, p.lengthXprop, 3))
        Assert.Equal({19.0, 409.5, 19.0, 409.5}, shelves.Select(Function(p) Math.Round(p.posXprop, 3)))

        ' Horizontals first: two shelves across the whole width, a divider in each of the three rows.
        Dim cab As cabParameter = Draw("800", "1", "2", True)
        shelves = Parts(cab, cabConstants.nameZwischenBoden)
        Assert.Equal(2, shelves.Count)
        Assert.All(shelves, Sub(p) Assert.Equal(762.0, p.lengthXprop, 3))
        Dim dividers As List(Of cabParts) = Parts(cab, cabConstants.nameMittelSeite)
        Assert.Equal(3, dividers.Count)
        Assert.All(dividers, Sub(p) Assert.Equal(390.5, p.posXprop, 3))
        Assert.Single(Parts(cab, cabConstants.nameSeiteLinks))
    End Sub

End Class
