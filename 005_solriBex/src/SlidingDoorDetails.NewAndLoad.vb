' Sets up the sliding-door settings form. The constructor picks the viewport's antialiasing,
' hardware acceleration and renderer from INI display settings. OnLoad creates the viewport, adds
' a textured wood material, sets the shading options, empties the scene and fills the captions
' from the active language. Only after that does it call the base OnLoad, which raises the Load
' handler that resets the marker position. redrawAll rebuilds the scene through drawHingeDetails,
' and closing the form redraws the cabinet on the main form.
#Region " Imports "

Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports System.Drawing.Drawing2D
Imports devDept


#End Region

Partial Public Class SlidingDoorDetails
    Inherits System.Windows.Forms.Form

#Region "Declaration"

    Private listArrows As New List(Of Integer)
    Private firstDraw As Boolean = True
    Private currentSlidingDoor As New List(Of cncHoles)
    ''' <summary>
    ''' Starts at -1, which is outside any list index.
    ''' </summary>
    Private holeSelected As Integer = -1
    Private hingeTypeSelected As Integer = 0
    Private ignoreTextChanged As Boolean = False

#End Region

#Region "Standard Methods"

    Sub New()
        InitializeComponent()
        ' Only the exact value "0" turns antialiasing off; any other value, including an empty
        ' one, leaves it on.
        If INI.Lesen("Display", "Antialiasing", globalVars.iniTelteDex) = "0" Then
            ViewportLayout1.AskForAntiAliasing = False
        Else
            ViewportLayout1.AskForAntiAliasing = True
        End If

        If INI.Lesen("Display", "HWAcceleration", globalVars.iniTelteDex) = "0" Then
            ViewportLayout1.AskForHardwareAcceleration = False
        Else
            ViewportLayout1.AskForHardwareAcceleration = True
        End If

        ' The logic is reversed here: only "1" selects Direct3D, and every other value falls back
        ' to OpenGL.
        If INI.Lesen("Display", "DirectX", globalVars.iniTelteDex) = "1" Then
            ViewportLayout1.Renderer = rendererType.Direct3D
        Else
            ViewportLayout1.Renderer = rendererType.OpenGL
        End If
        ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")


    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim textureSurface As String = globalVars.texturePathName
        ' Forces the viewport control to be created before materials and render settings are
        ' applied to it.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics().Dispose()

        'Texture and Material Mapping
        Dim materialHolz As New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(Image.FromFile(My.Forms.TelteDex2017.texturPathAhorn1, True), Bitmap))

        materialHolz.Density = 0.0008
        ' The material must be registered in the viewport's collection before entities can refer
        ' to it by name.
        Me.ViewportLayout1.Materials.Add(materialHolz)


        Me.ViewportLayout1.Shaded.ShowEdges = False
        Me.ViewportLayout1.Shaded.ShadowMode = shadowType.Realistic
        Me.ViewportLayout1.Rendered.PlanarReflections = False
        Me.ViewportLayout1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None

        ViewportLayout1.UseShaders = True
        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False

        ' Starts from an empty scene; drawing happens later through redrawAll.
        ViewportLayout1.Entities.Clear()

        LabelX6.Text = globalVars.useLanguage.detailsUeberstandUnten
        LabelX7.Text = globalVars.useLanguage.detailsUeberstandOben
        LabelX8.Text = globalVars.useLanguage.detailsUeberlappungTuer
        LabelX9.Text = globalVars.useLanguage.detailsAbstSpur1
        LabelX10.Text = globalVars.useLanguage.detailsAbstSpur2
        LabelX12.Text = globalVars.useLanguage.TextboxItem1_Breite
        LabelX13.Text = globalVars.useLanguage.detailsTiefe
        CheckBoxX2.Text = globalVars.useLanguage.ButtonItem109_Nut

        LabelX4.Text = globalVars.useLanguage.detailsTiefe
        LabelX5.Text = globalVars.useLanguage.detailsDurchmesser

        ButtonX5.Text = globalVars.useLanguage.detailsSichern
        ButtonX1.Text = globalVars.useLanguage.ArtikelFormLoeschenLanguage
        ButtonX2.Text = globalVars.useLanguage.SlidingDoorSchliessenLanguage
        ButtonX9.Text = globalVars.useLanguage.detailsImport
        CheckBoxX1.Text = globalVars.useLanguage.detailsBohrungSpiegeln

        Me.Text = globalVars.useLanguage.ButtonItem84_Settings & " : " & globalVars.useLanguage.nameSlidingDoorLanguage

        ' Called last so the Load event, and with it VerticalDetails_Load, runs only after the
        ' viewport and captions are ready.
        MyBase.OnLoad(e)
    End Sub

    Private Sub VerticalDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Resets these on every load, so each opening starts from the same marker position and
        ' first-draw state.
        firstDraw = True
        markerPosX = 19

        markerPosY = 0
        markerPosZ = 425


    End Sub

    Private Sub VerticalDetails_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Redraws the main form's cabinet so it picks up any changes made in this form.
        My.Forms.TelteDex2017.drawCabinetLocal(0)

    End Sub

#End Region

#Region "Custom Methods"

    Public Sub redrawAll()
        ' The entities are cleared first so that drawHingeDetails does not pile new geometry onto
        ' the old.
        ViewportLayout1.Entities.Clear()

        drawHingeDetails()
    End Sub

    Public Sub takeTextFromTextBox(ByVal valFromText As Double)
        redrawAll()
        ' Refresh repaints at once, and Invalidate queues one more paint after the rebuilt scene.
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub

#End Region

End Class
