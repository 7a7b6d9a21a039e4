Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Partial Public Class SettingsArea
    Inherits System.Windows.Forms.Form

    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ExpandableSplitter2 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The viewport is configured in two stages: the constructor sets the renderer and context
    ''' options, and OnLoad then adds the material and sets the display modes.
    ''' </summary>
    Friend WithEvents ViewportLayout1 As devDept.Eyeshot.ViewportLayout
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckedListBox1 As CheckedListBox
    Friend WithEvents ComboBox1 As ComboBox

    '----------------------------------------------------------------
    Public listSettings As New List(Of dataSettings)
    Dim idNameDrawerFamily As Integer = 0

    '=========================================================================================================

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0" Then
            ' Only an exact "0" turns antialiasing off; any other value read from the settings
            ' file leaves it on.
            viewportLayout1.AskForAntiAliasing = False
        Else
            viewportLayout1.AskForAntiAliasing = True
        End If

        ' Hardware acceleration follows the same rule: only an exact "0" disables it.
        If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0" Then
            viewportLayout1.AskForHardwareAcceleration = False
        Else
            viewportLayout1.AskForHardwareAcceleration = True
        End If

        ' The renderer rule is the reverse: only an exact "1" selects DirectX, and every other
        ' value falls back to OpenGL.
        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then
            viewportLayout1.Renderer = devDept.Eyeshot.rendererType.DirectX
        Else
            viewportLayout1.Renderer = devDept.Eyeshot.rendererType.OpenGL
        End If


        ' Unlocking happens here in the constructor, before OnLoad creates the control and its
        ' graphics.
        viewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")

    End Sub


    ''' <summary>
    ''' Prepares the preview viewport, labels the form, optionally rebuilds the grid columns, and
    ''' raises the Load event only after all of that has been done.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The control and its graphics are created explicitly, so they exist before the material
        ' and the display options are applied to the viewport.
        viewportLayout1.CreateControl()
        viewportLayout1.CreateGraphics()

        ' Image.FromFile throws if the texture file is missing, which would stop OnLoad before
        ' MyBase.OnLoad is reached.
        Dim matHolz As New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1.0F, Image.FromFile(TelteDex2017.texturPathAhorn1, True))
        matHolz.Density = 0.0008

        viewportLayout1.Materials.Add(matHolz)

        ' Shaded mode hides edges and uses mapped shadows, while Rendered mode turns off planar
        ' reflections and silhouettes.
        viewportLayout1.Shaded.ShowEdges = False
        viewportLayout1.Shaded.ShadowMode = devDept.Graphics.shadowType.Mapped4
        viewportLayout1.Rendered.PlanarReflections = False
        viewportLayout1.Rendered.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.Disabled

        viewportLayout1.UseShaders = True

        ' Hiding the origin symbol and the grid, and clearing all entities, leaves the preview
        ' empty.
        viewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        viewportLayout1.ActiveViewport.Grid.Visible = False
        viewportLayout1.Entities.Clear()

        Text = useLanguage.SettingsAreaTitleLanguage
        ButtonX2.Text = useLanguage.SettingVerticalAbbrechenLanguage
        ButtonX1.Text = useLanguage.SettingVerticalSichernLanguage

        ' For this case the designer columns are replaced by two new text columns, so the
        ' Description and Value fields no longer belong to the grid.
        If startPelraToCustomer Then
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("", "Beschreibung")
            DataGridView1.Columns.Add("", "Wert")

        End If


        ' The base call comes last, so Load event handlers see the viewport and captions already
        ' set.
        MyBase.OnLoad(e)
    End Sub


End Class
