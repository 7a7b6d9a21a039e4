Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' solriBex keeps its settings and working files beside the program that runs it
''' (Application.StartupPath: TelteDex20XX.ini, temp.tc3d, TCProtokoll.log). In the test host that is
''' the SDK's test host folder, so each test runs again as solriBex.Tests.exe in the test output
''' folder, beside solriBex.exe, its stand-ins and its native INI library.
''' </summary>
Public Module TestRun

    ''' <summary>True inside solriBex.Tests.exe, where a test runs beside solriBex's files.</summary>
    Public IsOwnProcess As Boolean

    Public ReadOnly Property OutputFolder As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    ''' <summary>
    ''' In the test host: runs the calling test as solriBex.Tests.exe under mono, waits for it, throws
    ''' with its output if it failed, and returns True (the test is done). In solriBex.Tests.exe:
    ''' returns False and the test goes on.
    ''' </summary>
    Public Function RunInOwnProcess(test As Object, <CallerMemberName> Optional method As String = Nothing) As Boolean
        If IsOwnProcess Then Return False
        Dim psi As New ProcessStartInfo("mono") With {
            .Arguments = "--debug """ & Path.Combine(OutputFolder, "solriBex.Tests.exe") & """ " & test.GetType().FullName & " " & method,
            .WorkingDirectory = OutputFolder,
            .UseShellExecute = False,
            .RedirectStandardOutput = True,
            .RedirectStandardError = True
        }
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        ' Its own HOME: nothing from another test or an earlier run (Mono's ~/.mono files) reaches it.
        Dim home As String = Path.Combine(Path.GetTempPath(), "solriBex-home-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(home)
        psi.EnvironmentVariables("HOME") = home
        Dim output As New StringBuilder()
        Using p As Process = Process.Start(psi)
            AddHandler p.OutputDataReceived, Sub(s, e) Append(output, e.Data)
            AddHandler p.ErrorDataReceived, Sub(s, e) Append(output, e.Data)
            p.BeginOutputReadLine()
            p.BeginErrorReadLine()
            If Not p.WaitForExit(300000) Then
                p.Kill()
                Throw New TimeoutException(method & " did not end: " & output.ToString())
            End If
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception(method & " failed:" & vbLf & output.ToString())
        End Using
        Directory.Delete(home, True)
        Return True
    End Function

    Private Sub Append(output As StringBuilder, line As String)
        SyncLock output
            output.AppendLine(line)
        End SyncLock
    End Sub

    <Runtime.InteropServices.DllImport("libc", EntryPoint:="_exit")>
    Private Sub ExitNow(status As Integer)
    End Sub

    ''' <summary>
    ''' Entry of solriBex.Tests.exe: runs one test method (type, method) on this thread. Once the
    ''' verdict is written the process ends at once: Mono's own shutdown can hang now and then.
    ''' </summary>
    <STAThread>
    Public Function Main(args As String()) As Integer
        IsOwnProcess = True
        Dim status As Integer = 0
        Try
            Dim type As Type = GetType(TestRun).Assembly.GetType(args(0))
            type.GetMethod(args(1)).Invoke(Activator.CreateInstance(type), Nothing)
            Console.WriteLine("passed")
        Catch e As TargetInvocationException
            ' Type and message first: under Mono the full text can itself fail (StackTrace.AddFrames).
            Console.WriteLine(e.InnerException.GetType().FullName & ": " & e.InnerException.Message)
            Console.WriteLine(e.InnerException)
            status = 1
        End Try
        Console.Out.Flush()
        ExitNow(status)
        Return status
    End Function

    ''' <summary>
    ''' The state the start leaves behind the licence check, made the way OnLoad makes it
    ''' (TelteDex2017.OnLoad.vb): the INI beside the program (BaseColor2024 answered, 0 = the classic
    ''' design, so the constructor asks nothing), the catalogue file names and folders and the texture files (Session.Load
    ''' tells a project from a catalogue by them), the language file (its texts name the parts the
    ''' drawing code compares), what OnLoad sets before the licence check (the ini* values, drawingDepth 100, the
    ''' plane to move in, the visible* flags on, no entity, cabinet, label or vertex selected), and
    ''' justStarting off as at the end of OnLoad.
    ''' </summary>
    Public Sub StartBehindLicenceCheck()
        File.WriteAllText(Path.Combine(Application.StartupPath, "TelteDex20XX.ini"), "[Display]" & vbCrLf & "BaseColor2024=0" & vbCrLf)
        globalVars.hardwarePathName = Application.StartupPath
        globalVars.materialPathName = Application.StartupPath
        globalVars.hardwareFileName = "tcHardware.tcHW"
        globalVars.materialFileName = "tcMaterial.tcMAT"
        globalVars.texturePathName = Application.StartupPath & "\Textur"
        MainForm.texturPath = globalVars.texturePathName.Replace("\"c, Path.DirectorySeparatorChar)
        MainForm.texturPathAhorn1 = Path.Combine(MainForm.texturPath, "Ahorn1.jpg")
        MainForm.texturPathcreme = Path.Combine(MainForm.texturPath, "creme.jpg")
        MainForm.texturPathWarning = Path.Combine(MainForm.texturPath, "warning.jpg")
        MainForm.getINIVals()
        MainForm.languageUsed.Load(Application.StartupPath & "\de-DE.tcLang")
        globalVars.movePlane = devDept.Geometry.Plane.XZ
        globalVars.drawingDepth = 100
        globalVars.cabVerticesSelected = False
        globalVars.entityIndex = -1
        globalVars.entityIndexLast = -1
        For Each name As String In {"entSelectedFix", "entCabinetNew", "entCabinetNewRange", "entCabinetNewStart", "entCabinetNewEnd", "labelIDEntity", "labelIDVertex1", "labelIDVertex2"}
            Dim field As FieldInfo = GetType(TelteDex2017).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
            field.SetValue(MainForm, Convert.ChangeType(-1, field.FieldType))
        Next
        globalVars.visibleTCCube = True
        globalVars.visibleTCCubeArea = True
        globalVars.visibleArrow = True
        globalVars.visibleDim = True
        globalVars.visibleDimArea = True
        globalVars.visibleDimRoom = True
        globalVars.visibleFront = True
        globalVars.visibleFrontDoorsOnly = True
        globalVars.visibleInterior = True
        MainForm.justStarting = False
    End Sub

    ''' <summary>The main form, as the program's modules reach it (My.Forms default instance).</summary>
    Public ReadOnly Property MainForm As TelteDex2017
        Get
            Return Global.solriBex.My.MyProject.Forms.TelteDex2017
        End Get
    End Property

    ''' <summary>
    ''' A left mouse press on a window's 3D view at the middle of hole index's mesh, as a click there
    ''' reaches the view.
    ''' </summary>
    Public Sub PressOnHole(view As devDept.Eyeshot.Environment, index As Integer)
        Dim hole = view.Entities.First(Function(en) TypeOf en.EntityData Is solriBex.partDetails AndAlso CType(en.EntityData, solriBex.partDetails).partNameprop = "hole" AndAlso CType(en.EntityData, solriBex.partDetails).partIDprop = index)
        Dim p = view.WorldToScreen((hole.BoxMin + hole.BoxMax) / 2)
        PressOnView(view, New Drawing.Point(CInt(p.X), CInt(p.Y)))
    End Sub

    ''' <summary>A left mouse press on a window's 3D view at place, where no other control of its window lies above it.</summary>
    Public Sub PressOnView(view As devDept.Eyeshot.Environment, place As Drawing.Point)
        Dim form As Form = view.FindForm()
        Xunit.Assert.Same(view, form.GetChildAtPoint(form.PointToClient(view.PointToScreen(place))))
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, place.X, place.Y, 0)})
    End Sub

End Module
