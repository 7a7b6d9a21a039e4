' Holds the load, save and redraw logic of a Windows Forms dialog that shows cabinet construction
' details in an Eyeshot viewport. The constructor reads display options from an INI file, OnLoad
' prepares the viewport, and the Load handler copies the active cabinet's parameters into the
' form's overlap and detail variables. The user edits those variables through takeTextFromTextBox,
' which picks a target by arrowName and then calls redrawAll; redrawAll clears the scene and draws
' the view chosen by drawID. On closing, the edited values are written back to
' cabParameterList(cabParameterActive) and the main cabinet is redrawn.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports System.ComponentModel

Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared only in the cabinet view (drawID 1), just before drawArrows runs, so arrows from an
    ''' earlier cabinet draw do not pile up.
    ''' </summary>
    Private listArrows As New List(Of Integer)
    Private firstDraw As Boolean = True

    Private createConnector As New List(Of cncHoles)
    Private createDrawer As New List(Of cncHoles)
    Private createHinge As New List(Of cncHoles)
    ''' <summary>
    ''' This and the other selection fields start at -1, a value that can never be a valid list
    ''' index.
    ''' </summary>
    Private holeSelected As Integer = -1

    Private createConnection As New List(Of cncConnections)
    Private connectorSelected As Integer = -1
    Private patternSelected As Integer = -1
    Private patternFound As Integer = -1
    Private connectionFound As Integer = -1
    Private hingeTypeSelected As Integer = 0

    Public Sub New()
        InitializeComponent()
        ' Any INI value other than "0" enables antialiasing and hardware acceleration, while
        ' DirectX is chosen only for an exact "1"; every other value falls back to OpenGL.
        If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0" Then ViewportLayout1.AskForAntiAliasing = False Else ViewportLayout1.AskForAntiAliasing = True
        If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0" Then ViewportLayout1.AskForHardwareAcceleration = False Else ViewportLayout1.AskForHardwareAcceleration = True
        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then ViewportLayout1.Renderer = rendererType.DirectX Else ViewportLayout1.Renderer = rendererType.OpenGL
        ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)

        ' The control and its graphics are created explicitly here, so the viewport exists before
        ' materials and render settings are applied to it.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()

        ' Image.FromFile throws if the texture file cannot be found, which stops the form from
        ' loading.
        Dim mm = New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1.0F, Bitmap.FromFile(TelteDex2017.texturPathAhorn1, True)) 'using .NET image loader
        mm.Density = 0.0008
        ViewportLayout1.Materials.Add(mm)

        ViewportLayout1.Shaded.ShowEdges = False
        ViewportLayout1.Shaded.ShadowMode = shadowType.Realistic
        ViewportLayout1.Rendered.PlanarReflections = False

        ViewportLayout1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None
        ViewportLayout1.UseShaders = True

        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False
        ' Entities are cleared before MyBase.OnLoad, which raises the Load event, so
        ' VerticalDetails_Load always runs after this viewport setup has finished.
        ViewportLayout1.Entities.Clear()
        MyBase.OnLoad(e)
    End Sub

    Private Sub VerticalDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        firstDraw = True
        markerPosX = 19.0
        markerPosY = 0.0
        markerPosZ = 425.0

        overlapTopFront = cabParameterList(cabParameterActive).cabOverlapTopFront
        overlapTopBack = cabParameterList(cabParameterActive).cabOverlapTopBack
        overlapBottomFront = cabParameterList(cabParameterActive).cabOverlapBottomFront
        overlapBottomBack = cabParameterList(cabParameterActive).cabOverlapBottomBack
        overlapLeftFront = cabParameterList(cabParameterActive).cabOverlapLeftSideFront
        overlapLeftBack = cabParameterList(cabParameterActive).cabOverlapLeftSideBack
        overlapRightFront = cabParameterList(cabParameterActive).cabOverlapRightSideFront
        overlapRightBack = cabParameterList(cabParameterActive).cabOverlapRightSideBack

        ' The detail values are stored 1-based in the parameters but kept 0-based here: a stored 3
        ' becomes 2, and Closing adds 1 back to give 3 again.
        detailTopLeft = cabParameterList(cabParameterActive).cabDetailTopLeftprop - 1
        detailTopRight = cabParameterList(cabParameterActive).cabDetailTopRightprop - 1
        detailBottomLeft = cabParameterList(cabParameterActive).cabDetailBottomLeftprop - 1
        detailBottomRight = cabParameterList(cabParameterActive).cabDetailBottomRightprop - 1
        ' CInt uses banker's rounding, so an overlap of 2.5 becomes 2 and 3.5 becomes 4; the
        ' fraction is lost when Closing writes the value back.
        overlapTopLeft = CInt(cabParameterList(cabParameterActive).cabOverlapTopLeft)
        overlapTopRight = CInt(cabParameterList(cabParameterActive).cabOverlapTopRight)
        overlapBottomLeft = CInt(cabParameterList(cabParameterActive).cabOverlapBottomLeft)
        overlapBottomRight = CInt(cabParameterList(cabParameterActive).cabOverlapBottomRight)

        detailMiddle = cabParameterList(cabParameterActive).cabDetailMS
        ' The Boolean divide flags become 1 or 0 here, and Closing assigns these integers back to
        ' the same flags.
        detailMiddleTop = If(cabParameterList(cabParameterActive).cabDivideTop, 1, 0)
        detailMiddleBottom = If(cabParameterList(cabParameterActive).cabDivideBottom, 1, 0)

    End Sub

    Private Sub VerticalDetails_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' This mirrors the Load handler field for field, so every value read at load is saved,
        ' including ones the user never changed.
        cabParameterList(cabParameterActive).cabOverlapTopFront = overlapTopFront
        cabParameterList(cabParameterActive).cabOverlapTopBack = overlapTopBack
        cabParameterList(cabParameterActive).cabOverlapBottomFront = overlapBottomFront
        cabParameterList(cabParameterActive).cabOverlapBottomBack = overlapBottomBack
        cabParameterList(cabParameterActive).cabOverlapLeftSideFront = overlapLeftFront
        cabParameterList(cabParameterActive).cabOverlapLeftSideBack = overlapLeftBack
        cabParameterList(cabParameterActive).cabOverlapRightSideFront = overlapRightFront
        cabParameterList(cabParameterActive).cabOverlapRightSideBack = overlapRightBack

        cabParameterList(cabParameterActive).cabDetailTopLeftprop = detailTopLeft + 1
        cabParameterList(cabParameterActive).cabDetailTopRightprop = detailTopRight + 1
        cabParameterList(cabParameterActive).cabDetailBottomLeftprop = detailBottomLeft + 1
        cabParameterList(cabParameterActive).cabDetailBottomRightprop = detailBottomRight + 1
        cabParameterList(cabParameterActive).cabOverlapTopLeft = overlapTopLeft
        cabParameterList(cabParameterActive).cabOverlapTopRight = overlapTopRight
        cabParameterList(cabParameterActive).cabOverlapBottomLeft = overlapBottomLeft
        cabParameterList(cabParameterActive).cabOverlapBottomRight = overlapBottomRight

        cabParameterList(cabParameterActive).cabDetailMS = detailMiddle
        cabParameterList(cabParameterActive).cabDivideTop = detailMiddleTop
        cabParameterList(cabParameterActive).cabDivideBottom = detailMiddleBottom

        ' This runs after the write-back, so the main cabinet drawing uses the values edited in
        ' this dialog.
        TelteDex2017.drawCabinetLocal(0)

    End Sub

    ''' <summary>
    ''' Each branch clears the viewport before drawing its view. A drawID outside 1 to 12 leaves the
    ''' current entities on screen. The drawer view is always drawn with the fixed arguments 500.0
    ''' and 150.0.
    ''' </summary>
    Public Sub redrawAll()
        If drawID = 1 Then ' cabinet
            listArrows.Clear()
            ViewportLayout1.Entities.Clear()
            drawCabinetDetails()
            drawArrows()

        ElseIf drawID = 2 Then 'middle side
            ViewportLayout1.Entities.Clear()
            drawMiddlesideDetails()
        ElseIf drawID = 3 Then
            ViewportLayout1.Entities.Clear()
            drawBackDetails()
        ElseIf drawID = 4 Then
            ViewportLayout1.Entities.Clear()
            drawPlinthDetails()
        ElseIf drawID = 5 Then
            ViewportLayout1.Entities.Clear()
            drawTrimDetails()
        ElseIf drawID = 6 Then
            ViewportLayout1.Entities.Clear()
            drawShelfDetails()
        ElseIf drawID = 7 Then
            ViewportLayout1.Entities.Clear()
            drawIDrawerDetails(500.0, 150.0)
        ElseIf drawID = 8 Then
            ViewportLayout1.Entities.Clear()
            drawFrontDetails()
        ElseIf drawID = 9 Then
            ViewportLayout1.Entities.Clear()
            drawConnectorDetails()
        ElseIf drawID = 10 Then
            ViewportLayout1.Entities.Clear()
            drawConnectionDetails()
        ElseIf drawID = 11 Then
            ViewportLayout1.Entities.Clear()
            drawDrawerDetails()
        ElseIf drawID = 12 Then
            ViewportLayout1.Entities.Clear()
            drawHingeDetails()
        End If
        ' ZoomFit is skipped when the scene is empty, for example when drawID matched no branch
        ' and the viewport was already clear.
        If ViewportLayout1.Entities.Count > 0 Then
            ViewportLayout1.ZoomFit()
        End If
    End Sub

    Public Sub takeTextFromTextBox(valFromText As Double)
        ' depending on which arrow has been clicked assign the value to the correct
        ' variable
        If arrowName = "arrowShelfF" Then dimShelfF = valFromText
        ' These are independent Ifs with no Else, so an unmatched arrowName changes no value but
        ' still causes a full redraw.
        If arrowName = "arrowtopF" Then overlapTopFront = valFromText
        If arrowName = "arrowtopB" Then overlapTopBack = valFromText
        If arrowName = "arrowbottomF" Then overlapBottomFront = valFromText
        If arrowName = "arrowbottomB" Then overlapBottomBack = valFromText

        If arrowName = "arrowslF" Then overlapLeftFront = valFromText
        If arrowName = "arrowslB" Then overlapLeftBack = valFromText
        If arrowName = "arrowsrF" Then overlapRightFront = valFromText
        If arrowName = "arrowsrB" Then overlapRightBack = valFromText

        ' Two arrow names can share one target. For example, "arrowsrBO" and "arrowbottomRI" both
        ' set overlapBottomRight, and a typed 17.6 is stored as 18.
        If arrowName = "arrowsrBO" Or arrowName = "arrowbottomRI" Then overlapBottomRight = CInt(valFromText)
        If arrowName = "arrowsrTO" Or arrowName = "arrowtopRI" Then overlapTopRight = CInt(valFromText)
        If arrowName = "arrowslBO" Or arrowName = "arrowbottomLE" Then overlapBottomLeft = CInt(valFromText)
        If arrowName = "arrowslTO" Or arrowName = "arrowtopLE" Then overlapTopLeft = CInt(valFromText)

        redrawAll()
        ' Refresh repaints the viewport at once, and Invalidate also queues a later repaint.
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
    End Sub

End Class
