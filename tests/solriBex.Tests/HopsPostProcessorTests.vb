Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports solriBex

''' <summary>
''' Issue 18: CNC for all parts with a .hop layout that hands each program to the outside CAM
''' program's components (tcCNC.HOPMitDLLErzeugen, the stand-in in stubs/Hops).
''' </summary>
<Collection("solriBex")>
Public Class HopsPostProcessorTests

    ''' <summary>Texts of the message boxes the answerer confirmed.</summary>
    Private Shared Messages As New List(Of String)

    ''' <summary>Message boxes are answered with their last button (OK, or No), their texts kept.</summary>
    Private Shared Sub AnswerMessages()
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.GetType().Name = "MessageBoxForm" Then
                        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                        Messages.Add(CStr(f.GetType().GetField("msgbox_text", flags).GetValue(f)))
                        Dim ok As Button = CType(f.GetType().GetField("buttons", flags).GetValue(f), Button()).Last(Function(b) b IsNot Nothing)
                        f.BeginInvoke(New Action(AddressOf ok.PerformClick))
                    End If
                Next
            End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub CncWithHopsPostProcessorWritesUpsPictureAndProgramPerBoard()
        If TestRun.RunInOwnProcess(Me) Then Return
        TestRun.StartBehindLicenceCheck()
        ' Boards are formatted on the CNC, so each gets a contour.
        INI.Schreiben("CNC", "Format", "TRUE", globalVars.iniTelteDex)
        globalVars.cabParameterList.Clear()
        cabDrawing.addCabinetParameters("800", "720", "560", "1", "1", False, 0)
        MainForm.Model1.Entities.Clear()
        MainForm.drawCabinetLocal(0)
        Dim boards As Integer = globalVars.cabParameterList(0).cabPartList.Where(Function(p) p.partName <> "CA" And p.partName <> "CI").Count()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "hops-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' A layout writing the .hop as hops.vb does; useHOPSDLL=2 runs the post-processor too.
        Dim template As String = Path.Combine(dir, "hop.tccnc")
        File.WriteAllLines(template, {"HOP layout", "Ext=hop", "useHOPSDLL=2", "</Para>",
            "<Header>", ";MASCHINE=TESTPOST", ";NCNAME=$NAME$", "VARS", "_lx := $PL$;L", "_ly := $PB$;B", "START",
            "CALL Rohteil3dg (VAL L:=_lx,B:=_ly,D:=$PD$)", "</Header>",
            "<Startcontour>", "CALL KB3dg ( VAL X:=$X$,Y:=$Y$,Z:=$Z$)", "</Startcontour>",
            "<Line>", "KG01 ('',$X$,$Y$,$Z$,'')", "</Line>"})
        INI.Schreiben("CNC", "Export", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Layout", template, globalVars.iniTelteDex)
        INI.Schreiben("CNC", "Export_Path", dir, globalVars.iniTelteDex)
        ' The stand-in's hops.exe lies beside the program.
        INI.Schreiben("Path", "HOPS", Application.StartupPath, globalVars.iniTelteDex)
        Dim ups As String = Path.Combine(Application.StartupPath, "Postprozessor", "UPS", "FN.ups")
        If File.Exists(ups) Then File.Delete(ups)
        AnswerMessages()

        MainForm.writeCNC()

        ' Per board: its .hop, the picture and the post-processed program beside it.
        Dim hops As String() = Directory.GetFiles(dir, "*.hop", SearchOption.AllDirectories)
        Assert.Equal(boards, hops.Length)
        For Each hop As String In hops
            Assert.Equal(&H9AC6CDD7UI, BitConverter.ToUInt32(File.ReadAllBytes(Path.ChangeExtension(hop, ".wmf")), 0))
            Assert.Contains("M30", File.ReadAllText(Path.ChangeExtension(hop, ".nc")))
        Next
        Dim side As String = File.ReadAllText(Path.ChangeExtension(hops.Single(Function(p) p.EndsWith("_SeiteLinks.hop")), ".nc"))
        Assert.Contains("(" & cabConstants.nameSeiteLinks & " - TESTPOST - ", side)
        Assert.Contains("(RAW L620 B560 D19)", side)
        Assert.Contains("G1 X620 Y560 Z19", side)
        ' The UPS file in the post-processor's folder holds the last board's NC data.
        Assert.Contains("RAW L=", File.ReadAllText(ups))
        Assert.DoesNotContain(Messages, Function(m) m.Contains("DLL"))
        Directory.Delete(dir, True)
    End Sub

End Class
