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

End Class
