Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Runtime.CompilerServices
Imports devDept.Eyeshot
Imports devDept.Graphics

Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

    Friend WithEvents ViewportLayout1 As devDept.Eyeshot.ViewportLayout
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Description As DataGridViewTextBoxColumn
    Friend WithEvents Value As DataGridViewTextBoxColumn

    Public listSettings As New List(Of dataSettings)
    Public PelraToAuszugStr As String = ""

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0" Then 'INI-File lesen: Antialiasing
            ' Only an exact "0" turns antialiasing off, so an empty or missing INI entry leaves it
            ' on; hardware acceleration below follows the same rule.
            ViewportLayout1.AskForAntiAliasing = False
        Else
            ViewportLayout1.AskForAntiAliasing = True
        End If
        If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0" Then 'INI-File lesen: HWBeschleunigung
            ViewportLayout1.AskForHardwareAcceleration = False
        Else
            ViewportLayout1.AskForHardwareAcceleration = True
        End If

        ' The DirectX test is the other way round: only an exact "1" picks Direct3D, and any other
        ' value, including an empty one, falls back to OpenGL.
        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then 'INI-File lesen: DirectX
            ViewportLayout1.Renderer = rendererType.Direct3D
        Else
            ViewportLayout1.Renderer = rendererType.OpenGL
        End If

        ' The renderer options above are set in the constructor, before OnLoad creates the
        ' viewport's control and graphics.
        ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)


        ' The control and its graphics are created first so the material, shading options and
        ' viewport settings below apply to a live viewport.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()

        ' Image.FromFile throws if the texture file is missing or unreadable, which stops the rest
        ' of OnLoad and the base Load event.
        Dim matHolz As Material = New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1, CType(Image.FromFile(TelteDex2017.texturPathAhorn1, True), Bitmap))

        matHolz.Density = 0.0008

        ViewportLayout1.Materials.Add(matHolz)

        ViewportLayout1.Shaded.ShowEdges = False
        ViewportLayout1.Shaded.ShadowMode = shadowType.Simple
        ViewportLayout1.Rendered.PlanarReflections = False
        ViewportLayout1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None
        ViewportLayout1.UseShaders = True

        'Hide Origin Symbol (yellow double triangle)
        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        'Hide Grid
        ViewportLayout1.ActiveViewport.Grid.Visible = False
        'empty display
        ViewportLayout1.Entities.Clear()
        ' Title and button captions come from the active language object.
        Me.Text = useLanguage.ButtonItem84_Settings + " - " + useLanguage.MetroTabItem2_Front
        Me.ButtonX2.Text = useLanguage.SettingVerticalAbbrechenLanguage
        Me.ButtonX1.Text = useLanguage.SettingVerticalSichernLanguage

        ' In this customer mode the designer's Description and Value columns are removed and
        ' replaced by two unnamed columns with fixed German headers.
        If startPelraToCustomer Then

            Me.DataGridView1.Columns.Clear()

            Me.DataGridView1.Columns.Add("", "Beschreibung")
            Me.DataGridView1.Columns.Add("", "Wert")

        End If

        ' The base call comes last, so Load handlers see the viewport and grid already set up.
        MyBase.OnLoad(e)
    End Sub

End Class
