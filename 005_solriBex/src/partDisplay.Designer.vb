Partial Class partDisplay
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Light1_6 As devDept.Graphics.LightSettings = New devDept.Graphics.LightSettings(New devDept.Geometry.Vector3D(1.0R, 0.8R, -0.5R), System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(146, Byte), Integer)), True, True, True, devDept.Graphics.lightType.Directional, New devDept.Geometry.Point3D(1000.0R, -2000.0R, 3000.0R), 0.7853981633974483R, 0.0R, 1.0R, 0.0R, 0.0R)
        Dim CancelToolBarButton2 As devDept.Eyeshot.CancelToolBarButton = New devDept.Eyeshot.CancelToolBarButton("Cancel", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ProgressBar4 As devDept.Eyeshot.ProgressBar = New devDept.Eyeshot.ProgressBar(devDept.Eyeshot.ProgressBar.styleType.Circular, 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton2, False, 0.1R, 0.333R, True)
        Dim DisplayModeSettingsShaded7 As devDept.Eyeshot.DisplayModeSettingsShaded = New devDept.Eyeshot.DisplayModeSettingsShaded(True, devDept.Eyeshot.edgeColorMethodType.SingleColor, System.Drawing.Color.Black, 2.0!, 2.0!, devDept.Eyeshot.silhouettesDrawingType.Never, True, devDept.Graphics.shadowType.Realistic)
        Dim BackgroundSettings6 As devDept.Graphics.BackgroundSettings = New devDept.Graphics.BackgroundSettings(devDept.Graphics.backgroundStyleType.CubicGradient, System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(232, Byte), Integer)), 0.75R, Nothing, devDept.Graphics.colorThemeType.Auto, 0.3R)
        Dim Camera2 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 50.0R), 600.0R, New devDept.Geometry.Quaternion(0.08682408883346517R, 0.15038373318043533R, 0.492403876506104R, 0.8528685319524434R), devDept.Graphics.projectionType.Orthographic, 50.0R, 4.695032887312697R, False, 0.001R)
        Dim HomeToolBarButton5 As devDept.Eyeshot.HomeToolBarButton = New devDept.Eyeshot.HomeToolBarButton("Home", devDept.Eyeshot.ToolBarButton.styleType.PushButton, True, True)
        Dim MagnifyingGlassToolBarButton8 As devDept.Eyeshot.MagnifyingGlassToolBarButton = New devDept.Eyeshot.MagnifyingGlassToolBarButton("Magnifying Glass", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomWindowToolBarButton7 As devDept.Eyeshot.ZoomWindowToolBarButton = New devDept.Eyeshot.ZoomWindowToolBarButton("Zoom Window", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomToolBarButton5 As devDept.Eyeshot.ZoomToolBarButton = New devDept.Eyeshot.ZoomToolBarButton("Zoom", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim PanToolBarButton7 As devDept.Eyeshot.PanToolBarButton = New devDept.Eyeshot.PanToolBarButton("Pan", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim RotateToolBarButton7 As devDept.Eyeshot.RotateToolBarButton = New devDept.Eyeshot.RotateToolBarButton("Rotate", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomFitToolBarButton8 As devDept.Eyeshot.ZoomFitToolBarButton = New devDept.Eyeshot.ZoomFitToolBarButton("Zoom Fit", devDept.Eyeshot.ToolBarButton.styleType.PushButton, True, True)
        Dim ToolBar3 As devDept.Eyeshot.ToolBar = New devDept.Eyeshot.ToolBar(devDept.Eyeshot.ToolBar.positionType.HorizontalBottomCenter, True, New devDept.Eyeshot.ToolBarButton() {HomeToolBarButton5, MagnifyingGlassToolBarButton8, ZoomWindowToolBarButton7, ZoomToolBarButton5, PanToolBarButton7, RotateToolBarButton7, ZoomFitToolBarButton8})
        Dim Grid2 As devDept.Eyeshot.Grid = New devDept.Eyeshot.Grid(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0.0R), New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), 5.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 0.0R, 1.0R)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer)), False, True, False, False, 10, 100, 5, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol2 As devDept.Eyeshot.OriginSymbol = New devDept.Eyeshot.OriginSymbol(10, devDept.Eyeshot.originSymbolStyleType.Ball, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings2 As devDept.Eyeshot.RotateSettings = New devDept.Eyeshot.RotateSettings(New devDept.Eyeshot.MouseButton(devDept.Eyeshot.mouseButtonsZPR.Left, devDept.Eyeshot.modifierKeys.None), 10.0R, True, 1.0R, devDept.Eyeshot.rotationType.Trackball, devDept.Eyeshot.rotationCenterType.CursorLocation, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings2 As devDept.Eyeshot.ZoomSettings = New devDept.Eyeshot.ZoomSettings(New devDept.Eyeshot.MouseButton(devDept.Eyeshot.mouseButtonsZPR.Middle, devDept.Eyeshot.modifierKeys.Shift), 25, True, devDept.Eyeshot.zoomStyleType.AtCursorLocation, False, 1.0R, System.Drawing.Color.DeepSkyBlue, devDept.Eyeshot.Camera.perspectiveFitType.Accurate, False, 10, True)
        Dim PanSettings2 As devDept.Eyeshot.PanSettings = New devDept.Eyeshot.PanSettings(New devDept.Eyeshot.MouseButton(devDept.Eyeshot.mouseButtonsZPR.Middle, devDept.Eyeshot.modifierKeys.None), 25, True)
        Dim NavigationSettings2 As devDept.Eyeshot.NavigationSettings = New devDept.Eyeshot.NavigationSettings(devDept.Eyeshot.Camera.navigationType.Walk, New devDept.Eyeshot.MouseButton(devDept.Eyeshot.mouseButtonsZPR.Right, devDept.Eyeshot.modifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon2 As devDept.Eyeshot.CoordinateSystemIcon = New devDept.Eyeshot.CoordinateSystemIcon(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.coordinateSystemPositionType.BottomLeft, 37, Nothing, False)
        Dim ViewCubeIcon2 As devDept.Eyeshot.ViewCubeIcon = New devDept.Eyeshot.ViewCubeIcon(devDept.Eyeshot.coordinateSystemPositionType.TopRight, True, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(147, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), CChar("S"), CChar("N"), CChar("W"), CChar("E"), True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R))
        Dim SavedViewsManager2 As devDept.Eyeshot.Viewport.SavedViewsManager = New devDept.Eyeshot.Viewport.SavedViewsManager(8)
        Dim ViewportLayout1_Viewport0 As devDept.Eyeshot.Viewport = New devDept.Eyeshot.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(567, 662), BackgroundSettings6, Camera2, New devDept.Eyeshot.ToolBar() {ToolBar3}, New devDept.Eyeshot.Legend() {}, devDept.Eyeshot.displayType.Rendered, True, False, False, False, New devDept.Eyeshot.Grid() {Grid2}, New devDept.Eyeshot.OriginSymbol() {OriginSymbol2}, False, RotateSettings2, ZoomSettings2, PanSettings2, NavigationSettings2, CoordinateSystemIcon2, ViewCubeIcon2, SavedViewsManager2, devDept.Eyeshot.viewType.Trimetric)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(partDisplay))
        Me.BalloonTip1 = New DevComponents.DotNetBar.BalloonTip()
        Me.ViewportLayout1Detail = New devDept.Eyeshot.ViewportLayout()
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.TextBoxX40 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX45 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX38 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX43 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX37 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonX13 = New DevComponents.DotNetBar.ButtonX()
        Me.TextBoxX36 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX42 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX35 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX41 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX24 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TextBoxX17 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX16 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX15 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX14 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx10 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx9 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx7 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx8 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx5 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx6 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx4 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx3 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx2 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ButtonX3 = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTabItem1 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ButtonX9 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem5 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem6 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonX6 = New DevComponents.DotNetBar.ButtonX()
        Me.CheckBoxItem1 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem2 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem3 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.SuperTabControl2 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel7 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBoxX27 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX26 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX24 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX21 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX20 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX34 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX28 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX17 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX16 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TextBoxX24 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX28 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX23 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX14 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX12 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ButtonX10 = New DevComponents.DotNetBar.ButtonX()
        Me.TextBoxX18 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX11 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX9 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX8 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX4 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuperTabItem7 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel11 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ButtonX17 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX16 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX15 = New DevComponents.DotNetBar.ButtonX()
        Me.TextBoxX43 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonX14 = New DevComponents.DotNetBar.ButtonX()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.SuperTabItem10 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel10 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.SuperTabItem9 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel5 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX44 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX39 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CheckBoxX23 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX27 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX21 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX26 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX20 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.SuperTabItem5 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel4 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX47 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX42 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX46 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX41 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.LabelX40 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX34 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX39 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX33 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX38 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX32 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX37 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX31 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX36 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX30 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX15 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX30 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX26 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX25 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX19 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX5 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX7 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX8 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX7 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX6 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX6 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX3 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuperTabItem4 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel3 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LabelX35 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX29 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX25 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX22 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX33 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX27 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX18 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX13 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX4 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX3 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX2 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CheckBoxX5 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX2 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuperTabItem3 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel6 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTabItem2 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel8 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.SuperTabItem6 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel9 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.CheckBoxX29 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX19 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX32 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX31 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx13 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.ComboBoxEx12 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.LabelX29 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX25 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonX12 = New DevComponents.DotNetBar.ButtonX()
        Me.ListViewEx1 = New DevComponents.DotNetBar.Controls.ListViewEx()
        Me.ButtonX11 = New DevComponents.DotNetBar.ButtonX()
        Me.TextBoxX22 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ComboBoxEx1 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.Line1 = New DevComponents.DotNetBar.Controls.Line()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.ButtonX7 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX8 = New DevComponents.DotNetBar.ButtonX()
        Me.TextBoxX13 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonX5 = New DevComponents.DotNetBar.ButtonX()
        Me.TextBoxX12 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX11 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX10 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX9 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonX4 = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTabItem8 = New DevComponents.DotNetBar.SuperTabItem()
        Me.CheckBoxX10 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem()
        Me.CheckBoxX28 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.ViewportLayout1Detail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel1.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel2.SuspendLayout()
        CType(Me.SuperTabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl2.SuspendLayout()
        Me.SuperTabControlPanel7.SuspendLayout()
        Me.SuperTabControlPanel11.SuspendLayout()
        Me.SuperTabControlPanel10.SuspendLayout()
        Me.SuperTabControlPanel5.SuspendLayout()
        Me.SuperTabControlPanel4.SuspendLayout()
        Me.SuperTabControlPanel3.SuspendLayout()
        Me.SuperTabControlPanel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'ViewportLayout1Detail
        '
        Me.ViewportLayout1Detail.AllowDrop = True
        Me.ViewportLayout1Detail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ViewportLayout1Detail.Cursor = System.Windows.Forms.Cursors.Default
        Me.ViewportLayout1Detail.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ViewportLayout1Detail.ForeColor = System.Drawing.Color.Black
        Light1_6.LinearAttenuation = 0.0R
        Me.ViewportLayout1Detail.Light1 = Light1_6
        Me.ViewportLayout1Detail.Location = New System.Drawing.Point(0, 0)
        Me.ViewportLayout1Detail.Name = "ViewportLayout1Detail"
        Me.ViewportLayout1Detail.ProgressBar = ProgressBar4
        Me.ViewportLayout1Detail.Shaded = DisplayModeSettingsShaded7
        Me.ViewportLayout1Detail.Size = New System.Drawing.Size(567, 662)
        Me.ViewportLayout1Detail.TabIndex = 19
        Me.ViewportLayout1Detail.Text = "ViewportLayout1"
        Me.ViewportLayout1Detail.Viewports.Add(ViewportLayout1_Viewport0)
        '
        'CheckBoxX1
        '
        Me.CheckBoxX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CheckBoxX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX1.Location = New System.Drawing.Point(616, 635)
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Size = New System.Drawing.Size(214, 15)
        Me.CheckBoxX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX1.TabIndex = 21
        Me.CheckBoxX1.Text = "Wireframe"
        '
        'SuperTabControl1
        '
        Me.SuperTabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SuperTabControl1.BackColor = System.Drawing.Color.Silver
        '
        '
        '
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel1)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel8)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel9)
        Me.SuperTabControl1.ForeColor = System.Drawing.Color.Black
        Me.SuperTabControl1.Location = New System.Drawing.Point(573, 0)
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = True
        Me.SuperTabControl1.SelectedTabFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SuperTabControl1.SelectedTabIndex = 1
        Me.SuperTabControl1.Size = New System.Drawing.Size(386, 628)
        Me.SuperTabControl1.TabFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuperTabControl1.TabIndex = 23
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabItem1, Me.SuperTabItem2, Me.SuperTabItem6, Me.SuperTabItem8})
        Me.SuperTabControl1.Text = "Editor"
        '
        'SuperTabControlPanel1
        '
        Me.SuperTabControlPanel1.Controls.Add(Me.TextBoxX40)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX45)
        Me.SuperTabControlPanel1.Controls.Add(Me.TextBoxX38)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX43)
        Me.SuperTabControlPanel1.Controls.Add(Me.TextBoxX37)
        Me.SuperTabControlPanel1.Controls.Add(Me.ButtonX13)
        Me.SuperTabControlPanel1.Controls.Add(Me.TextBoxX36)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX42)
        Me.SuperTabControlPanel1.Controls.Add(Me.TextBoxX35)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX41)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX24)
        Me.SuperTabControlPanel1.Controls.Add(Me.PictureBox5)
        Me.SuperTabControlPanel1.Controls.Add(Me.PictureBox4)
        Me.SuperTabControlPanel1.Controls.Add(Me.PictureBox3)
        Me.SuperTabControlPanel1.Controls.Add(Me.PictureBox2)
        Me.SuperTabControlPanel1.Controls.Add(Me.PictureBox1)
        Me.SuperTabControlPanel1.Controls.Add(Me.TextBoxX17)
        Me.SuperTabControlPanel1.Controls.Add(Me.TextBoxX16)
        Me.SuperTabControlPanel1.Controls.Add(Me.TextBoxX15)
        Me.SuperTabControlPanel1.Controls.Add(Me.TextBoxX14)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX23)
        Me.SuperTabControlPanel1.Controls.Add(Me.ComboBoxEx10)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX22)
        Me.SuperTabControlPanel1.Controls.Add(Me.ComboBoxEx9)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX21)
        Me.SuperTabControlPanel1.Controls.Add(Me.ComboBoxEx7)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX20)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX19)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX18)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX17)
        Me.SuperTabControlPanel1.Controls.Add(Me.ComboBoxEx8)
        Me.SuperTabControlPanel1.Controls.Add(Me.ComboBoxEx5)
        Me.SuperTabControlPanel1.Controls.Add(Me.ComboBoxEx6)
        Me.SuperTabControlPanel1.Controls.Add(Me.ComboBoxEx4)
        Me.SuperTabControlPanel1.Controls.Add(Me.ComboBoxEx3)
        Me.SuperTabControlPanel1.Controls.Add(Me.ComboBoxEx2)
        Me.SuperTabControlPanel1.Controls.Add(Me.ButtonX3)
        Me.SuperTabControlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel1.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTabControlPanel1.Size = New System.Drawing.Size(386, 603)
        Me.SuperTabControlPanel1.TabIndex = 1
        Me.SuperTabControlPanel1.TabItem = Me.SuperTabItem1
        '
        'TextBoxX40
        '
        Me.TextBoxX40.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX40.Border.Class = "TextBoxBorder"
        Me.TextBoxX40.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX40.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX40.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX40.Location = New System.Drawing.Point(138, 572)
        Me.TextBoxX40.Name = "TextBoxX40"
        Me.TextBoxX40.PreventEnterBeep = True
        Me.TextBoxX40.Size = New System.Drawing.Size(172, 20)
        Me.TextBoxX40.TabIndex = 18
        Me.TextBoxX40.Visible = False
        '
        'LabelX45
        '
        Me.LabelX45.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX45.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX45.Location = New System.Drawing.Point(15, 571)
        Me.LabelX45.Name = "LabelX45"
        Me.LabelX45.Size = New System.Drawing.Size(117, 20)
        Me.LabelX45.TabIndex = 39
        Me.LabelX45.Text = "Bemerkung"
        Me.LabelX45.Visible = False
        '
        'TextBoxX38
        '
        Me.TextBoxX38.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX38.Border.Class = "TextBoxBorder"
        Me.TextBoxX38.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX38.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX38.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX38.Location = New System.Drawing.Point(138, 10)
        Me.TextBoxX38.Name = "TextBoxX38"
        Me.TextBoxX38.PreventEnterBeep = True
        Me.TextBoxX38.Size = New System.Drawing.Size(172, 20)
        Me.TextBoxX38.TabIndex = 1
        '
        'LabelX43
        '
        Me.LabelX43.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX43.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX43.Location = New System.Drawing.Point(230, 37)
        Me.LabelX43.Name = "LabelX43"
        Me.LabelX43.Size = New System.Drawing.Size(117, 24)
        Me.LabelX43.TabIndex = 37
        Me.LabelX43.Text = "Anzahl"
        '
        'TextBoxX37
        '
        Me.TextBoxX37.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX37.Border.Class = "TextBoxBorder"
        Me.TextBoxX37.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX37.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX37.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX37.Location = New System.Drawing.Point(230, 65)
        Me.TextBoxX37.Name = "TextBoxX37"
        Me.TextBoxX37.PreventEnterBeep = True
        Me.TextBoxX37.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxX37.TabIndex = 4
        '
        'ButtonX13
        '
        Me.ButtonX13.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX13.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX13.Location = New System.Drawing.Point(159, 522)
        Me.ButtonX13.Name = "ButtonX13"
        Me.ButtonX13.Size = New System.Drawing.Size(154, 23)
        Me.ButtonX13.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX13.TabIndex = 20
        Me.ButtonX13.Text = "Einzelteil"
        '
        'TextBoxX36
        '
        Me.TextBoxX36.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX36.Border.Class = "TextBoxBorder"
        Me.TextBoxX36.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX36.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX36.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX36.Location = New System.Drawing.Point(138, 65)
        Me.TextBoxX36.Name = "TextBoxX36"
        Me.TextBoxX36.PreventEnterBeep = True
        Me.TextBoxX36.Size = New System.Drawing.Size(83, 20)
        Me.TextBoxX36.TabIndex = 3
        '
        'LabelX42
        '
        Me.LabelX42.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX42.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX42.Location = New System.Drawing.Point(15, 61)
        Me.LabelX42.Name = "LabelX42"
        Me.LabelX42.Size = New System.Drawing.Size(117, 24)
        Me.LabelX42.TabIndex = 33
        Me.LabelX42.Text = "Breite"
        '
        'TextBoxX35
        '
        Me.TextBoxX35.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX35.Border.Class = "TextBoxBorder"
        Me.TextBoxX35.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX35.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX35.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX35.Location = New System.Drawing.Point(138, 39)
        Me.TextBoxX35.Name = "TextBoxX35"
        Me.TextBoxX35.PreventEnterBeep = True
        Me.TextBoxX35.Size = New System.Drawing.Size(83, 20)
        Me.TextBoxX35.TabIndex = 2
        '
        'LabelX41
        '
        Me.LabelX41.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX41.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX41.Location = New System.Drawing.Point(15, 35)
        Me.LabelX41.Name = "LabelX41"
        Me.LabelX41.Size = New System.Drawing.Size(117, 24)
        Me.LabelX41.TabIndex = 31
        Me.LabelX41.Text = "Länge"
        '
        'LabelX24
        '
        Me.LabelX24.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX24.Location = New System.Drawing.Point(15, 9)
        Me.LabelX24.Name = "LabelX24"
        Me.LabelX24.Size = New System.Drawing.Size(117, 20)
        Me.LabelX24.TabIndex = 30
        Me.LabelX24.Text = "Name"
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(29, 546)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(96, 10)
        Me.PictureBox5.TabIndex = 28
        Me.PictureBox5.TabStop = False
        Me.PictureBox5.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(29, 491)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(96, 10)
        Me.PictureBox4.TabIndex = 27
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(130, 504)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(8, 39)
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(17, 504)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(8, 39)
        Me.PictureBox2.TabIndex = 25
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(29, 504)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(96, 39)
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'TextBoxX17
        '
        Me.TextBoxX17.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX17.Border.Class = "TextBoxBorder"
        Me.TextBoxX17.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX17.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX17.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX17.Location = New System.Drawing.Point(227, 442)
        Me.TextBoxX17.Name = "TextBoxX17"
        Me.TextBoxX17.PreventEnterBeep = True
        Me.TextBoxX17.Size = New System.Drawing.Size(83, 20)
        Me.TextBoxX17.TabIndex = 16
        Me.TextBoxX17.Visible = False
        '
        'TextBoxX16
        '
        Me.TextBoxX16.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX16.Border.Class = "TextBoxBorder"
        Me.TextBoxX16.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX16.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX16.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX16.Location = New System.Drawing.Point(227, 338)
        Me.TextBoxX16.Name = "TextBoxX16"
        Me.TextBoxX16.PreventEnterBeep = True
        Me.TextBoxX16.Size = New System.Drawing.Size(83, 20)
        Me.TextBoxX16.TabIndex = 12
        Me.TextBoxX16.Visible = False
        '
        'TextBoxX15
        '
        Me.TextBoxX15.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX15.Border.Class = "TextBoxBorder"
        Me.TextBoxX15.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX15.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX15.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX15.Location = New System.Drawing.Point(227, 390)
        Me.TextBoxX15.Name = "TextBoxX15"
        Me.TextBoxX15.PreventEnterBeep = True
        Me.TextBoxX15.Size = New System.Drawing.Size(83, 20)
        Me.TextBoxX15.TabIndex = 14
        Me.TextBoxX15.Visible = False
        '
        'TextBoxX14
        '
        Me.TextBoxX14.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX14.Border.Class = "TextBoxBorder"
        Me.TextBoxX14.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX14.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX14.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX14.Location = New System.Drawing.Point(227, 286)
        Me.TextBoxX14.Name = "TextBoxX14"
        Me.TextBoxX14.PreventEnterBeep = True
        Me.TextBoxX14.Size = New System.Drawing.Size(83, 20)
        Me.TextBoxX14.TabIndex = 10
        Me.TextBoxX14.Visible = False
        '
        'LabelX23
        '
        Me.LabelX23.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX23.Location = New System.Drawing.Point(15, 439)
        Me.LabelX23.Name = "LabelX23"
        Me.LabelX23.Size = New System.Drawing.Size(117, 24)
        Me.LabelX23.TabIndex = 19
        Me.LabelX23.Text = "Kante rechts"
        '
        'ComboBoxEx10
        '
        Me.ComboBoxEx10.DisplayMember = "Text"
        Me.ComboBoxEx10.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx10.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx10.FormattingEnabled = True
        Me.ComboBoxEx10.ItemHeight = 14
        Me.ComboBoxEx10.Location = New System.Drawing.Point(15, 466)
        Me.ComboBoxEx10.Name = "ComboBoxEx10"
        Me.ComboBoxEx10.Size = New System.Drawing.Size(298, 20)
        Me.ComboBoxEx10.Sorted = True
        Me.ComboBoxEx10.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx10.TabIndex = 17
        '
        'LabelX22
        '
        Me.LabelX22.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX22.Location = New System.Drawing.Point(15, 387)
        Me.LabelX22.Name = "LabelX22"
        Me.LabelX22.Size = New System.Drawing.Size(117, 24)
        Me.LabelX22.TabIndex = 17
        Me.LabelX22.Text = "Kante links"
        '
        'ComboBoxEx9
        '
        Me.ComboBoxEx9.DisplayMember = "Text"
        Me.ComboBoxEx9.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx9.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx9.FormattingEnabled = True
        Me.ComboBoxEx9.ItemHeight = 14
        Me.ComboBoxEx9.Location = New System.Drawing.Point(15, 414)
        Me.ComboBoxEx9.Name = "ComboBoxEx9"
        Me.ComboBoxEx9.Size = New System.Drawing.Size(296, 20)
        Me.ComboBoxEx9.Sorted = True
        Me.ComboBoxEx9.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx9.TabIndex = 15
        '
        'LabelX21
        '
        Me.LabelX21.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX21.Location = New System.Drawing.Point(15, 335)
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.Size = New System.Drawing.Size(117, 24)
        Me.LabelX21.TabIndex = 15
        Me.LabelX21.Text = "Kante hinten"
        '
        'ComboBoxEx7
        '
        Me.ComboBoxEx7.DisplayMember = "Text"
        Me.ComboBoxEx7.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx7.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx7.FormattingEnabled = True
        Me.ComboBoxEx7.ItemHeight = 14
        Me.ComboBoxEx7.Location = New System.Drawing.Point(15, 362)
        Me.ComboBoxEx7.Name = "ComboBoxEx7"
        Me.ComboBoxEx7.Size = New System.Drawing.Size(296, 20)
        Me.ComboBoxEx7.Sorted = True
        Me.ComboBoxEx7.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx7.TabIndex = 13
        '
        'LabelX20
        '
        Me.LabelX20.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX20.Location = New System.Drawing.Point(15, 283)
        Me.LabelX20.Name = "LabelX20"
        Me.LabelX20.Size = New System.Drawing.Size(117, 24)
        Me.LabelX20.TabIndex = 13
        Me.LabelX20.Text = "Kante vorn"
        '
        'LabelX19
        '
        Me.LabelX19.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Location = New System.Drawing.Point(15, 207)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(130, 24)
        Me.LabelX19.TabIndex = 12
        Me.LabelX19.Text = "Oberfläche"
        '
        'LabelX18
        '
        Me.LabelX18.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.Location = New System.Drawing.Point(15, 134)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(130, 24)
        Me.LabelX18.TabIndex = 11
        Me.LabelX18.Text = "Furnier"
        '
        'LabelX17
        '
        Me.LabelX17.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.Location = New System.Drawing.Point(15, 88)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(130, 24)
        Me.LabelX17.TabIndex = 10
        Me.LabelX17.Text = "Material"
        '
        'ComboBoxEx8
        '
        Me.ComboBoxEx8.DisplayMember = "Text"
        Me.ComboBoxEx8.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx8.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx8.FormattingEnabled = True
        Me.ComboBoxEx8.ItemHeight = 14
        Me.ComboBoxEx8.Location = New System.Drawing.Point(15, 310)
        Me.ComboBoxEx8.Name = "ComboBoxEx8"
        Me.ComboBoxEx8.Size = New System.Drawing.Size(296, 20)
        Me.ComboBoxEx8.Sorted = True
        Me.ComboBoxEx8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx8.TabIndex = 11
        '
        'ComboBoxEx5
        '
        Me.ComboBoxEx5.DisplayMember = "Text"
        Me.ComboBoxEx5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx5.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx5.FormattingEnabled = True
        Me.ComboBoxEx5.ItemHeight = 14
        Me.ComboBoxEx5.Location = New System.Drawing.Point(15, 258)
        Me.ComboBoxEx5.Name = "ComboBoxEx5"
        Me.ComboBoxEx5.Size = New System.Drawing.Size(296, 20)
        Me.ComboBoxEx5.Sorted = True
        Me.ComboBoxEx5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx5.TabIndex = 9
        '
        'ComboBoxEx6
        '
        Me.ComboBoxEx6.DisplayMember = "Text"
        Me.ComboBoxEx6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx6.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx6.FormattingEnabled = True
        Me.ComboBoxEx6.ItemHeight = 14
        Me.ComboBoxEx6.Location = New System.Drawing.Point(15, 232)
        Me.ComboBoxEx6.Name = "ComboBoxEx6"
        Me.ComboBoxEx6.Size = New System.Drawing.Size(296, 20)
        Me.ComboBoxEx6.Sorted = True
        Me.ComboBoxEx6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx6.TabIndex = 8
        '
        'ComboBoxEx4
        '
        Me.ComboBoxEx4.DisplayMember = "Text"
        Me.ComboBoxEx4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx4.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx4.FormattingEnabled = True
        Me.ComboBoxEx4.ItemHeight = 14
        Me.ComboBoxEx4.Location = New System.Drawing.Point(15, 186)
        Me.ComboBoxEx4.Name = "ComboBoxEx4"
        Me.ComboBoxEx4.Size = New System.Drawing.Size(296, 20)
        Me.ComboBoxEx4.Sorted = True
        Me.ComboBoxEx4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx4.TabIndex = 7
        '
        'ComboBoxEx3
        '
        Me.ComboBoxEx3.DisplayMember = "Text"
        Me.ComboBoxEx3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx3.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx3.FormattingEnabled = True
        Me.ComboBoxEx3.ItemHeight = 14
        Me.ComboBoxEx3.Location = New System.Drawing.Point(15, 160)
        Me.ComboBoxEx3.Name = "ComboBoxEx3"
        Me.ComboBoxEx3.Size = New System.Drawing.Size(296, 20)
        Me.ComboBoxEx3.Sorted = True
        Me.ComboBoxEx3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx3.TabIndex = 6
        '
        'ComboBoxEx2
        '
        Me.ComboBoxEx2.DisplayMember = "Text"
        Me.ComboBoxEx2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx2.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx2.FormattingEnabled = True
        Me.ComboBoxEx2.ItemHeight = 14
        Me.ComboBoxEx2.Location = New System.Drawing.Point(15, 112)
        Me.ComboBoxEx2.Name = "ComboBoxEx2"
        Me.ComboBoxEx2.Size = New System.Drawing.Size(296, 20)
        Me.ComboBoxEx2.Sorted = True
        Me.ComboBoxEx2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx2.TabIndex = 5
        '
        'ButtonX3
        '
        Me.ButtonX3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX3.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX3.Location = New System.Drawing.Point(158, 493)
        Me.ButtonX3.Name = "ButtonX3"
        Me.ButtonX3.Size = New System.Drawing.Size(154, 23)
        Me.ButtonX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX3.TabIndex = 19
        Me.ButtonX3.Text = "Materialset anwenden"
        '
        'SuperTabItem1
        '
        Me.SuperTabItem1.AttachedControl = Me.SuperTabControlPanel1
        Me.SuperTabItem1.GlobalItem = False
        Me.SuperTabItem1.Name = "SuperTabItem1"
        Me.SuperTabItem1.Text = "Material"
        Me.SuperTabItem1.Visible = False
        '
        'SuperTabControlPanel2
        '
        Me.SuperTabControlPanel2.Controls.Add(Me.ButtonX9)
        Me.SuperTabControlPanel2.Controls.Add(Me.ButtonX6)
        Me.SuperTabControlPanel2.Controls.Add(Me.SuperTabControl2)
        Me.SuperTabControlPanel2.Controls.Add(Me.ButtonX2)
        Me.SuperTabControlPanel2.Controls.Add(Me.ButtonX1)
        Me.SuperTabControlPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel2.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTabControlPanel2.Size = New System.Drawing.Size(386, 603)
        Me.SuperTabControlPanel2.TabIndex = 2
        Me.SuperTabControlPanel2.TabItem = Me.SuperTabItem2
        '
        'ButtonX9
        '
        Me.ButtonX9.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX9.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX9.Location = New System.Drawing.Point(148, 560)
        Me.ButtonX9.Name = "ButtonX9"
        Me.ButtonX9.Size = New System.Drawing.Size(116, 30)
        Me.ButtonX9.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX9.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem5, Me.ButtonItem6})
        Me.ButtonX9.TabIndex = 27
        Me.ButtonX9.Text = "2D DXF"
        '
        'ButtonItem5
        '
        Me.ButtonItem5.GlobalItem = False
        Me.ButtonItem5.Name = "ButtonItem5"
        Me.ButtonItem5.Text = "2D DXF"
        '
        'ButtonItem6
        '
        Me.ButtonItem6.GlobalItem = False
        Me.ButtonItem6.Name = "ButtonItem6"
        Me.ButtonItem6.Text = "3D DXF"
        '
        'ButtonX6
        '
        Me.ButtonX6.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX6.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX6.Location = New System.Drawing.Point(7, 524)
        Me.ButtonX6.Name = "ButtonX6"
        Me.ButtonX6.Size = New System.Drawing.Size(373, 30)
        Me.ButtonX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CheckBoxItem1, Me.CheckBoxItem2, Me.CheckBoxItem3})
        Me.ButtonX6.TabIndex = 26
        Me.ButtonX6.Text = "CNC"
        '
        'CheckBoxItem1
        '
        Me.CheckBoxItem1.GlobalItem = False
        Me.CheckBoxItem1.Name = "CheckBoxItem1"
        Me.CheckBoxItem1.Text = "CheckBoxItem1"
        Me.CheckBoxItem1.Visible = False
        '
        'CheckBoxItem2
        '
        Me.CheckBoxItem2.GlobalItem = False
        Me.CheckBoxItem2.Name = "CheckBoxItem2"
        Me.CheckBoxItem2.Text = "CheckBoxItem2"
        Me.CheckBoxItem2.Visible = False
        '
        'CheckBoxItem3
        '
        Me.CheckBoxItem3.GlobalItem = False
        Me.CheckBoxItem3.Name = "CheckBoxItem3"
        Me.CheckBoxItem3.Text = "CheckBoxItem3"
        '
        'SuperTabControl2
        '
        Me.SuperTabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SuperTabControl2.BackColor = System.Drawing.Color.Silver
        '
        '
        '
        Me.SuperTabControl2.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.SuperTabControl2.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl2.ControlBox.Name = ""
        Me.SuperTabControl2.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl2.ControlBox.MenuBox, Me.SuperTabControl2.ControlBox.CloseBox})
        Me.SuperTabControl2.Controls.Add(Me.SuperTabControlPanel7)
        Me.SuperTabControl2.Controls.Add(Me.SuperTabControlPanel11)
        Me.SuperTabControl2.Controls.Add(Me.SuperTabControlPanel10)
        Me.SuperTabControl2.Controls.Add(Me.SuperTabControlPanel5)
        Me.SuperTabControl2.Controls.Add(Me.SuperTabControlPanel4)
        Me.SuperTabControl2.Controls.Add(Me.SuperTabControlPanel3)
        Me.SuperTabControl2.Controls.Add(Me.SuperTabControlPanel6)
        Me.SuperTabControl2.ForeColor = System.Drawing.Color.Black
        Me.SuperTabControl2.Location = New System.Drawing.Point(3, 3)
        Me.SuperTabControl2.Name = "SuperTabControl2"
        Me.SuperTabControl2.ReorderTabsEnabled = True
        Me.SuperTabControl2.SelectedTabFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SuperTabControl2.SelectedTabIndex = 0
        Me.SuperTabControl2.Size = New System.Drawing.Size(378, 515)
        Me.SuperTabControl2.TabFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuperTabControl2.TabIndex = 25
        Me.SuperTabControl2.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabItem7, Me.SuperTabItem3, Me.SuperTabItem4, Me.SuperTabItem5, Me.SuperTabItem9, Me.SuperTabItem10})
        Me.SuperTabControl2.Text = "tcCNC"
        '
        'SuperTabControlPanel7
        '
        Me.SuperTabControlPanel7.Controls.Add(Me.Label13)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label12)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label11)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label10)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label9)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label8)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label7)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label6)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label5)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label4)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label3)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label2)
        Me.SuperTabControlPanel7.Controls.Add(Me.Label1)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX27)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX26)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX24)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX21)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX20)
        Me.SuperTabControlPanel7.Controls.Add(Me.LabelX34)
        Me.SuperTabControlPanel7.Controls.Add(Me.TextBoxX28)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX17)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX16)
        Me.SuperTabControlPanel7.Controls.Add(Me.TextBoxX24)
        Me.SuperTabControlPanel7.Controls.Add(Me.LabelX28)
        Me.SuperTabControlPanel7.Controls.Add(Me.TextBoxX23)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX14)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX12)
        Me.SuperTabControlPanel7.Controls.Add(Me.ButtonX10)
        Me.SuperTabControlPanel7.Controls.Add(Me.TextBoxX18)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX11)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX9)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX8)
        Me.SuperTabControlPanel7.Controls.Add(Me.CheckBoxX4)
        Me.SuperTabControlPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel7.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel7.Name = "SuperTabControlPanel7"
        Me.SuperTabControlPanel7.Size = New System.Drawing.Size(378, 490)
        Me.SuperTabControlPanel7.TabIndex = 0
        Me.SuperTabControlPanel7.TabItem = Me.SuperTabItem7
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.LightGray
        Me.Label13.Location = New System.Drawing.Point(30, 433)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 13)
        Me.Label13.TabIndex = 71
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.LightGray
        Me.Label12.Location = New System.Drawing.Point(30, 409)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "Label12"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.LightGray
        Me.Label11.Location = New System.Drawing.Point(30, 380)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.LightGray
        Me.Label10.Location = New System.Drawing.Point(30, 328)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.LightGray
        Me.Label9.Location = New System.Drawing.Point(30, 293)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 67
        Me.Label9.Text = "Label9"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.LightGray
        Me.Label8.Location = New System.Drawing.Point(30, 266)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 66
        Me.Label8.Text = "Label8"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.LightGray
        Me.Label7.Location = New System.Drawing.Point(30, 211)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 65
        Me.Label7.Text = "Label7"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.LightGray
        Me.Label6.Location = New System.Drawing.Point(30, 165)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 64
        Me.Label6.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.LightGray
        Me.Label5.Location = New System.Drawing.Point(30, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.LightGray
        Me.Label4.Location = New System.Drawing.Point(30, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.LightGray
        Me.Label3.Location = New System.Drawing.Point(30, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.LightGray
        Me.Label2.Location = New System.Drawing.Point(30, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 60
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.LightGray
        Me.Label1.Location = New System.Drawing.Point(30, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "Label1"
        '
        'CheckBoxX27
        '
        Me.CheckBoxX27.AutoSize = True
        Me.CheckBoxX27.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX27.Location = New System.Drawing.Point(3, 380)
        Me.CheckBoxX27.Name = "CheckBoxX27"
        Me.CheckBoxX27.Size = New System.Drawing.Size(176, 15)
        Me.CheckBoxX27.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX27.TabIndex = 58
        Me.CheckBoxX27.Text = "Gleiche Teile zusammenfassen"
        Me.CheckBoxX27.Visible = False
        '
        'CheckBoxX26
        '
        Me.CheckBoxX26.AutoSize = True
        Me.CheckBoxX26.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX26.Location = New System.Drawing.Point(4, 126)
        Me.CheckBoxX26.Name = "CheckBoxX26"
        Me.CheckBoxX26.Size = New System.Drawing.Size(119, 15)
        Me.CheckBoxX26.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX26.TabIndex = 57
        Me.CheckBoxX26.Text = "Winkelsäge separat"
        '
        'CheckBoxX24
        '
        Me.CheckBoxX24.AutoSize = True
        Me.CheckBoxX24.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX24.Location = New System.Drawing.Point(5, 328)
        Me.CheckBoxX24.Name = "CheckBoxX24"
        Me.CheckBoxX24.Size = New System.Drawing.Size(159, 15)
        Me.CheckBoxX24.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX24.TabIndex = 56
        Me.CheckBoxX24.Text = "2. Bearbeitung ohne Kanten"
        '
        'CheckBoxX21
        '
        Me.CheckBoxX21.AutoSize = True
        Me.CheckBoxX21.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX21.Location = New System.Drawing.Point(5, 293)
        Me.CheckBoxX21.Name = "CheckBoxX21"
        Me.CheckBoxX21.Size = New System.Drawing.Size(112, 15)
        Me.CheckBoxX21.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX21.TabIndex = 55
        Me.CheckBoxX21.Text = "Topfbänder hinten"
        '
        'CheckBoxX20
        '
        Me.CheckBoxX20.AutoSize = True
        Me.CheckBoxX20.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX20.Location = New System.Drawing.Point(5, 264)
        Me.CheckBoxX20.Name = "CheckBoxX20"
        Me.CheckBoxX20.Size = New System.Drawing.Size(109, 15)
        Me.CheckBoxX20.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX20.TabIndex = 54
        Me.CheckBoxX20.Text = "Topfbänder vorne"
        '
        'LabelX34
        '
        Me.LabelX34.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX34.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX34.Location = New System.Drawing.Point(274, 238)
        Me.LabelX34.Name = "LabelX34"
        Me.LabelX34.Size = New System.Drawing.Size(33, 18)
        Me.LabelX34.TabIndex = 53
        Me.LabelX34.Text = "mm"
        '
        'TextBoxX28
        '
        Me.TextBoxX28.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX28.Border.Class = "TextBoxBorder"
        Me.TextBoxX28.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX28.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX28.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX28.Location = New System.Drawing.Point(219, 238)
        Me.TextBoxX28.Name = "TextBoxX28"
        Me.TextBoxX28.PreventEnterBeep = True
        Me.TextBoxX28.Size = New System.Drawing.Size(49, 20)
        Me.TextBoxX28.TabIndex = 52
        Me.TextBoxX28.Text = "0"
        '
        'CheckBoxX17
        '
        Me.CheckBoxX17.AutoSize = True
        Me.CheckBoxX17.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX17.Location = New System.Drawing.Point(4, 59)
        Me.CheckBoxX17.Name = "CheckBoxX17"
        Me.CheckBoxX17.Size = New System.Drawing.Size(201, 15)
        Me.CheckBoxX17.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX17.TabIndex = 49
        Me.CheckBoxX17.Text = "Horizontale Bohrung unten (Nesting)"
        '
        'CheckBoxX16
        '
        Me.CheckBoxX16.AutoSize = True
        Me.CheckBoxX16.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX16.Location = New System.Drawing.Point(4, 431)
        Me.CheckBoxX16.Name = "CheckBoxX16"
        Me.CheckBoxX16.Size = New System.Drawing.Size(107, 15)
        Me.CheckBoxX16.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX16.TabIndex = 48
        Me.CheckBoxX16.Text = "ID als Dateiname"
        '
        'TextBoxX24
        '
        Me.TextBoxX24.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX24.Border.Class = "TextBoxBorder"
        Me.TextBoxX24.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX24.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX24.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX24.Location = New System.Drawing.Point(4, 458)
        Me.TextBoxX24.Name = "TextBoxX24"
        Me.TextBoxX24.PreventEnterBeep = True
        Me.TextBoxX24.Size = New System.Drawing.Size(22, 20)
        Me.TextBoxX24.TabIndex = 47
        '
        'LabelX28
        '
        Me.LabelX28.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX28.Location = New System.Drawing.Point(87, 459)
        Me.LabelX28.Name = "LabelX28"
        Me.LabelX28.Size = New System.Drawing.Size(221, 18)
        Me.LabelX28.TabIndex = 46
        Me.LabelX28.Text = "Nächste Nummer"
        '
        'TextBoxX23
        '
        Me.TextBoxX23.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX23.Border.Class = "TextBoxBorder"
        Me.TextBoxX23.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX23.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX23.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX23.Location = New System.Drawing.Point(33, 458)
        Me.TextBoxX23.Name = "TextBoxX23"
        Me.TextBoxX23.PreventEnterBeep = True
        Me.TextBoxX23.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX23.TabIndex = 45
        '
        'CheckBoxX14
        '
        Me.CheckBoxX14.AutoSize = True
        Me.CheckBoxX14.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX14.Location = New System.Drawing.Point(4, 407)
        Me.CheckBoxX14.Name = "CheckBoxX14"
        Me.CheckBoxX14.Size = New System.Drawing.Size(147, 15)
        Me.CheckBoxX14.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX14.TabIndex = 44
        Me.CheckBoxX14.Text = "Keine Unterverzeichnisse"
        '
        'CheckBoxX12
        '
        Me.CheckBoxX12.AutoSize = True
        Me.CheckBoxX12.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX12.Location = New System.Drawing.Point(4, 209)
        Me.CheckBoxX12.Name = "CheckBoxX12"
        Me.CheckBoxX12.Size = New System.Drawing.Size(147, 15)
        Me.CheckBoxX12.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX12.TabIndex = 43
        Me.CheckBoxX12.Text = "Lange Kante an X drehen"
        '
        'ButtonX10
        '
        Me.ButtonX10.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX10.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX10.Location = New System.Drawing.Point(4, 355)
        Me.ButtonX10.Name = "ButtonX10"
        Me.ButtonX10.Size = New System.Drawing.Size(35, 20)
        Me.ButtonX10.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX10.TabIndex = 42
        Me.ButtonX10.Text = "..."
        '
        'TextBoxX18
        '
        Me.TextBoxX18.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX18.Border.Class = "TextBoxBorder"
        Me.TextBoxX18.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX18.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX18.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX18.Location = New System.Drawing.Point(45, 355)
        Me.TextBoxX18.Name = "TextBoxX18"
        Me.TextBoxX18.PreventEnterBeep = True
        Me.TextBoxX18.Size = New System.Drawing.Size(263, 20)
        Me.TextBoxX18.TabIndex = 41
        '
        'CheckBoxX11
        '
        Me.CheckBoxX11.AutoSize = True
        Me.CheckBoxX11.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX11.Location = New System.Drawing.Point(4, 165)
        Me.CheckBoxX11.Name = "CheckBoxX11"
        Me.CheckBoxX11.Size = New System.Drawing.Size(127, 15)
        Me.CheckBoxX11.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX11.TabIndex = 40
        Me.CheckBoxX11.Text = "Sortiert nach Material"
        '
        'CheckBoxX9
        '
        Me.CheckBoxX9.AutoSize = True
        Me.CheckBoxX9.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX9.Location = New System.Drawing.Point(4, 87)
        Me.CheckBoxX9.Name = "CheckBoxX9"
        Me.CheckBoxX9.Size = New System.Drawing.Size(162, 15)
        Me.CheckBoxX9.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX9.TabIndex = 39
        Me.CheckBoxX9.Text = "Horizontale Bohrung separat"
        '
        'CheckBoxX8
        '
        Me.CheckBoxX8.AutoSize = True
        Me.CheckBoxX8.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX8.Location = New System.Drawing.Point(4, 32)
        Me.CheckBoxX8.Name = "CheckBoxX8"
        Me.CheckBoxX8.Size = New System.Drawing.Size(153, 15)
        Me.CheckBoxX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX8.TabIndex = 38
        Me.CheckBoxX8.Text = "Horizontale Bohrung unten"
        '
        'CheckBoxX4
        '
        Me.CheckBoxX4.AutoSize = True
        Me.CheckBoxX4.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX4.Checked = True
        Me.CheckBoxX4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxX4.CheckValue = "Y"
        Me.CheckBoxX4.Location = New System.Drawing.Point(4, 8)
        Me.CheckBoxX4.Name = "CheckBoxX4"
        Me.CheckBoxX4.Size = New System.Drawing.Size(150, 15)
        Me.CheckBoxX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX4.TabIndex = 37
        Me.CheckBoxX4.Text = "Horizontale Bohrung oben"
        '
        'SuperTabItem7
        '
        Me.SuperTabItem7.AttachedControl = Me.SuperTabControlPanel7
        Me.SuperTabItem7.GlobalItem = False
        Me.SuperTabItem7.Name = "SuperTabItem7"
        Me.SuperTabItem7.Text = "Allgemein"
        '
        'SuperTabControlPanel11
        '
        Me.SuperTabControlPanel11.Controls.Add(Me.ButtonX17)
        Me.SuperTabControlPanel11.Controls.Add(Me.ButtonX16)
        Me.SuperTabControlPanel11.Controls.Add(Me.ButtonX15)
        Me.SuperTabControlPanel11.Controls.Add(Me.TextBoxX43)
        Me.SuperTabControlPanel11.Controls.Add(Me.ButtonX14)
        Me.SuperTabControlPanel11.Controls.Add(Me.ListBox2)
        Me.SuperTabControlPanel11.Controls.Add(Me.ComboBox4)
        Me.SuperTabControlPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel11.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel11.Name = "SuperTabControlPanel11"
        Me.SuperTabControlPanel11.Size = New System.Drawing.Size(378, 490)
        Me.SuperTabControlPanel11.TabIndex = 0
        Me.SuperTabControlPanel11.TabItem = Me.SuperTabItem10
        '
        'ButtonX17
        '
        Me.ButtonX17.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX17.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX17.Location = New System.Drawing.Point(241, 92)
        Me.ButtonX17.Name = "ButtonX17"
        Me.ButtonX17.Size = New System.Drawing.Size(73, 30)
        Me.ButtonX17.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX17.TabIndex = 28
        Me.ButtonX17.Text = "AngularSaw"
        '
        'ButtonX16
        '
        Me.ButtonX16.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX16.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX16.Location = New System.Drawing.Point(162, 92)
        Me.ButtonX16.Name = "ButtonX16"
        Me.ButtonX16.Size = New System.Drawing.Size(73, 30)
        Me.ButtonX16.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX16.TabIndex = 27
        Me.ButtonX16.Text = "HDrill"
        '
        'ButtonX15
        '
        Me.ButtonX15.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX15.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX15.Location = New System.Drawing.Point(83, 92)
        Me.ButtonX15.Name = "ButtonX15"
        Me.ButtonX15.Size = New System.Drawing.Size(73, 30)
        Me.ButtonX15.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX15.TabIndex = 26
        Me.ButtonX15.Text = "unten"
        '
        'TextBoxX43
        '
        Me.TextBoxX43.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX43.Border.Class = "TextBoxBorder"
        Me.TextBoxX43.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX43.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX43.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX43.Location = New System.Drawing.Point(4, 41)
        Me.TextBoxX43.Name = "TextBoxX43"
        Me.TextBoxX43.PreventEnterBeep = True
        Me.TextBoxX43.Size = New System.Drawing.Size(371, 20)
        Me.TextBoxX43.TabIndex = 25
        '
        'ButtonX14
        '
        Me.ButtonX14.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX14.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX14.Location = New System.Drawing.Point(4, 92)
        Me.ButtonX14.Name = "ButtonX14"
        Me.ButtonX14.Size = New System.Drawing.Size(73, 30)
        Me.ButtonX14.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX14.TabIndex = 24
        Me.ButtonX14.Text = "oben"
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(3, 145)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(372, 342)
        Me.ListBox2.TabIndex = 4
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(3, 14)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(372, 21)
        Me.ComboBox4.TabIndex = 3
        '
        'SuperTabItem10
        '
        Me.SuperTabItem10.AttachedControl = Me.SuperTabControlPanel11
        Me.SuperTabItem10.GlobalItem = False
        Me.SuperTabItem10.Name = "SuperTabItem10"
        Me.SuperTabItem10.Text = "Vars"
        Me.SuperTabItem10.Visible = False
        '
        'SuperTabControlPanel10
        '
        Me.SuperTabControlPanel10.Controls.Add(Me.ComboBox2)
        Me.SuperTabControlPanel10.Controls.Add(Me.ListBox1)
        Me.SuperTabControlPanel10.Controls.Add(Me.ComboBox1)
        Me.SuperTabControlPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel10.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel10.Name = "SuperTabControlPanel10"
        Me.SuperTabControlPanel10.Size = New System.Drawing.Size(378, 490)
        Me.SuperTabControlPanel10.TabIndex = 0
        Me.SuperTabControlPanel10.TabItem = Me.SuperTabItem9
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(4, 55)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(371, 21)
        Me.ComboBox2.TabIndex = 2
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(3, 107)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(372, 381)
        Me.ListBox1.TabIndex = 1
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(3, 15)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(372, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'SuperTabItem9
        '
        Me.SuperTabItem9.AttachedControl = Me.SuperTabControlPanel10
        Me.SuperTabItem9.GlobalItem = False
        Me.SuperTabItem9.Name = "SuperTabItem9"
        Me.SuperTabItem9.Text = "tcCNC"
        Me.SuperTabItem9.Visible = False
        '
        'SuperTabControlPanel5
        '
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX44)
        Me.SuperTabControlPanel5.Controls.Add(Me.TextBoxX39)
        Me.SuperTabControlPanel5.Controls.Add(Me.Label24)
        Me.SuperTabControlPanel5.Controls.Add(Me.CheckBoxX23)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX27)
        Me.SuperTabControlPanel5.Controls.Add(Me.TextBoxX21)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX26)
        Me.SuperTabControlPanel5.Controls.Add(Me.TextBoxX20)
        Me.SuperTabControlPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel5.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel5.Name = "SuperTabControlPanel5"
        Me.SuperTabControlPanel5.Size = New System.Drawing.Size(378, 490)
        Me.SuperTabControlPanel5.TabIndex = 0
        Me.SuperTabControlPanel5.TabItem = Me.SuperTabItem5
        '
        'LabelX44
        '
        Me.LabelX44.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX44.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX44.Location = New System.Drawing.Point(15, 149)
        Me.LabelX44.Name = "LabelX44"
        Me.LabelX44.Size = New System.Drawing.Size(229, 18)
        Me.LabelX44.TabIndex = 77
        Me.LabelX44.Text = "Bohrer verfügbar"
        Me.LabelX44.Visible = False
        '
        'TextBoxX39
        '
        Me.TextBoxX39.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX39.Border.Class = "TextBoxBorder"
        Me.TextBoxX39.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX39.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX39.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX39.Location = New System.Drawing.Point(15, 123)
        Me.TextBoxX39.Name = "TextBoxX39"
        Me.TextBoxX39.PreventEnterBeep = True
        Me.TextBoxX39.Size = New System.Drawing.Size(283, 20)
        Me.TextBoxX39.TabIndex = 76
        Me.TextBoxX39.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.LightGray
        Me.Label24.Location = New System.Drawing.Point(43, 79)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(45, 13)
        Me.Label24.TabIndex = 75
        Me.Label24.Text = "Label24"
        '
        'CheckBoxX23
        '
        Me.CheckBoxX23.AutoSize = True
        Me.CheckBoxX23.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX23.Location = New System.Drawing.Point(15, 77)
        Me.CheckBoxX23.Name = "CheckBoxX23"
        Me.CheckBoxX23.Size = New System.Drawing.Size(172, 15)
        Me.CheckBoxX23.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX23.TabIndex = 44
        Me.CheckBoxX23.Text = "Horizontale Bohrung mit Kante"
        '
        'LabelX27
        '
        Me.LabelX27.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX27.Location = New System.Drawing.Point(69, 40)
        Me.LabelX27.Name = "LabelX27"
        Me.LabelX27.Size = New System.Drawing.Size(229, 18)
        Me.LabelX27.TabIndex = 43
        Me.LabelX27.Text = "Werkzeugnummer Taschenfräser"
        '
        'TextBoxX21
        '
        Me.TextBoxX21.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX21.Border.Class = "TextBoxBorder"
        Me.TextBoxX21.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX21.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX21.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX21.Location = New System.Drawing.Point(15, 39)
        Me.TextBoxX21.Name = "TextBoxX21"
        Me.TextBoxX21.PreventEnterBeep = True
        Me.TextBoxX21.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX21.TabIndex = 42
        '
        'LabelX26
        '
        Me.LabelX26.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX26.Location = New System.Drawing.Point(69, 14)
        Me.LabelX26.Name = "LabelX26"
        Me.LabelX26.Size = New System.Drawing.Size(229, 18)
        Me.LabelX26.TabIndex = 41
        Me.LabelX26.Text = "Tasche statt Bohrung ab Durchmesser"
        '
        'TextBoxX20
        '
        Me.TextBoxX20.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX20.Border.Class = "TextBoxBorder"
        Me.TextBoxX20.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX20.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX20.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX20.Location = New System.Drawing.Point(15, 13)
        Me.TextBoxX20.Name = "TextBoxX20"
        Me.TextBoxX20.PreventEnterBeep = True
        Me.TextBoxX20.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX20.TabIndex = 40
        '
        'SuperTabItem5
        '
        Me.SuperTabItem5.AttachedControl = Me.SuperTabControlPanel5
        Me.SuperTabItem5.GlobalItem = False
        Me.SuperTabItem5.Name = "SuperTabItem5"
        Me.SuperTabItem5.Text = "Bohrung"
        '
        'SuperTabControlPanel4
        '
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX47)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX42)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX46)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX41)
        Me.SuperTabControlPanel4.Controls.Add(Me.Label23)
        Me.SuperTabControlPanel4.Controls.Add(Me.Label22)
        Me.SuperTabControlPanel4.Controls.Add(Me.Label21)
        Me.SuperTabControlPanel4.Controls.Add(Me.Label20)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX40)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX34)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX39)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX33)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX38)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX32)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX37)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX31)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX36)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX30)
        Me.SuperTabControlPanel4.Controls.Add(Me.CheckBoxX15)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX30)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX26)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX25)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX19)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX5)
        Me.SuperTabControlPanel4.Controls.Add(Me.CheckBoxX7)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX11)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX1)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX12)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX8)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX7)
        Me.SuperTabControlPanel4.Controls.Add(Me.CheckBoxX6)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel4.Controls.Add(Me.TextBoxX6)
        Me.SuperTabControlPanel4.Controls.Add(Me.CheckBoxX3)
        Me.SuperTabControlPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel4.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel4.Name = "SuperTabControlPanel4"
        Me.SuperTabControlPanel4.Size = New System.Drawing.Size(378, 490)
        Me.SuperTabControlPanel4.TabIndex = 0
        Me.SuperTabControlPanel4.TabItem = Me.SuperTabItem4
        '
        'LabelX47
        '
        Me.LabelX47.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX47.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX47.Location = New System.Drawing.Point(240, 374)
        Me.LabelX47.Name = "LabelX47"
        Me.LabelX47.Size = New System.Drawing.Size(33, 18)
        Me.LabelX47.TabIndex = 78
        Me.LabelX47.Text = "mm"
        Me.LabelX47.Visible = False
        '
        'TextBoxX42
        '
        Me.TextBoxX42.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX42.Border.Class = "TextBoxBorder"
        Me.TextBoxX42.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX42.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX42.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX42.Location = New System.Drawing.Point(207, 372)
        Me.TextBoxX42.Name = "TextBoxX42"
        Me.TextBoxX42.PreventEnterBeep = True
        Me.TextBoxX42.Size = New System.Drawing.Size(27, 20)
        Me.TextBoxX42.TabIndex = 77
        Me.TextBoxX42.Text = "0"
        Me.TextBoxX42.Visible = False
        '
        'LabelX46
        '
        Me.LabelX46.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX46.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX46.Location = New System.Drawing.Point(240, 346)
        Me.LabelX46.Name = "LabelX46"
        Me.LabelX46.Size = New System.Drawing.Size(33, 18)
        Me.LabelX46.TabIndex = 76
        Me.LabelX46.Text = "mm"
        Me.LabelX46.Visible = False
        '
        'TextBoxX41
        '
        Me.TextBoxX41.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX41.Border.Class = "TextBoxBorder"
        Me.TextBoxX41.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX41.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX41.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX41.Location = New System.Drawing.Point(207, 344)
        Me.TextBoxX41.Name = "TextBoxX41"
        Me.TextBoxX41.PreventEnterBeep = True
        Me.TextBoxX41.Size = New System.Drawing.Size(27, 20)
        Me.TextBoxX41.TabIndex = 75
        Me.TextBoxX41.Text = "0"
        Me.TextBoxX41.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.LightGray
        Me.Label23.Location = New System.Drawing.Point(31, 374)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(45, 13)
        Me.Label23.TabIndex = 74
        Me.Label23.Text = "Label23"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.LightGray
        Me.Label22.Location = New System.Drawing.Point(31, 344)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(45, 13)
        Me.Label22.TabIndex = 73
        Me.Label22.Text = "Label22"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.LightGray
        Me.Label21.Location = New System.Drawing.Point(31, 316)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(45, 13)
        Me.Label21.TabIndex = 72
        Me.Label21.Text = "Label21"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.LightGray
        Me.Label20.Location = New System.Drawing.Point(31, 117)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(45, 13)
        Me.Label20.TabIndex = 71
        Me.Label20.Text = "Label20"
        '
        'LabelX40
        '
        Me.LabelX40.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX40.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX40.Location = New System.Drawing.Point(58, 193)
        Me.LabelX40.Name = "LabelX40"
        Me.LabelX40.Size = New System.Drawing.Size(179, 18)
        Me.LabelX40.TabIndex = 70
        Me.LabelX40.Text = "Werkzeugnummer Fräser"
        '
        'TextBoxX34
        '
        Me.TextBoxX34.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX34.Border.Class = "TextBoxBorder"
        Me.TextBoxX34.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX34.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX34.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX34.Location = New System.Drawing.Point(4, 191)
        Me.TextBoxX34.Name = "TextBoxX34"
        Me.TextBoxX34.PreventEnterBeep = True
        Me.TextBoxX34.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX34.TabIndex = 69
        '
        'LabelX39
        '
        Me.LabelX39.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX39.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX39.Location = New System.Drawing.Point(276, 92)
        Me.LabelX39.Name = "LabelX39"
        Me.LabelX39.Size = New System.Drawing.Size(33, 18)
        Me.LabelX39.TabIndex = 68
        Me.LabelX39.Text = "mm"
        Me.LabelX39.Visible = False
        '
        'TextBoxX33
        '
        Me.TextBoxX33.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX33.Border.Class = "TextBoxBorder"
        Me.TextBoxX33.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX33.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX33.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX33.Location = New System.Drawing.Point(243, 90)
        Me.TextBoxX33.Name = "TextBoxX33"
        Me.TextBoxX33.PreventEnterBeep = True
        Me.TextBoxX33.Size = New System.Drawing.Size(27, 20)
        Me.TextBoxX33.TabIndex = 67
        Me.TextBoxX33.Text = "0"
        Me.TextBoxX33.Visible = False
        '
        'LabelX38
        '
        Me.LabelX38.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX38.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX38.Location = New System.Drawing.Point(172, 316)
        Me.LabelX38.Name = "LabelX38"
        Me.LabelX38.Size = New System.Drawing.Size(29, 18)
        Me.LabelX38.TabIndex = 66
        Me.LabelX38.Text = "mm /"
        Me.LabelX38.Visible = False
        '
        'TextBoxX32
        '
        Me.TextBoxX32.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX32.Border.Class = "TextBoxBorder"
        Me.TextBoxX32.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX32.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX32.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX32.Location = New System.Drawing.Point(139, 314)
        Me.TextBoxX32.Name = "TextBoxX32"
        Me.TextBoxX32.PreventEnterBeep = True
        Me.TextBoxX32.Size = New System.Drawing.Size(27, 20)
        Me.TextBoxX32.TabIndex = 65
        Me.TextBoxX32.Text = "0"
        Me.TextBoxX32.Visible = False
        '
        'LabelX37
        '
        Me.LabelX37.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX37.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX37.Location = New System.Drawing.Point(276, 217)
        Me.LabelX37.Name = "LabelX37"
        Me.LabelX37.Size = New System.Drawing.Size(33, 18)
        Me.LabelX37.TabIndex = 64
        Me.LabelX37.Text = "mm"
        Me.LabelX37.Visible = False
        '
        'TextBoxX31
        '
        Me.TextBoxX31.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX31.Border.Class = "TextBoxBorder"
        Me.TextBoxX31.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX31.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX31.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX31.Location = New System.Drawing.Point(243, 215)
        Me.TextBoxX31.Name = "TextBoxX31"
        Me.TextBoxX31.PreventEnterBeep = True
        Me.TextBoxX31.Size = New System.Drawing.Size(27, 20)
        Me.TextBoxX31.TabIndex = 63
        Me.TextBoxX31.Text = "0"
        Me.TextBoxX31.Visible = False
        '
        'LabelX36
        '
        Me.LabelX36.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX36.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX36.Location = New System.Drawing.Point(240, 316)
        Me.LabelX36.Name = "LabelX36"
        Me.LabelX36.Size = New System.Drawing.Size(33, 18)
        Me.LabelX36.TabIndex = 62
        Me.LabelX36.Text = "mm"
        Me.LabelX36.Visible = False
        '
        'TextBoxX30
        '
        Me.TextBoxX30.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX30.Border.Class = "TextBoxBorder"
        Me.TextBoxX30.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX30.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX30.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX30.Location = New System.Drawing.Point(207, 314)
        Me.TextBoxX30.Name = "TextBoxX30"
        Me.TextBoxX30.PreventEnterBeep = True
        Me.TextBoxX30.Size = New System.Drawing.Size(27, 20)
        Me.TextBoxX30.TabIndex = 61
        Me.TextBoxX30.Text = "0"
        Me.TextBoxX30.Visible = False
        '
        'CheckBoxX15
        '
        Me.CheckBoxX15.AutoSize = True
        Me.CheckBoxX15.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX15.Location = New System.Drawing.Point(4, 117)
        Me.CheckBoxX15.Name = "CheckBoxX15"
        Me.CheckBoxX15.Size = New System.Drawing.Size(129, 15)
        Me.CheckBoxX15.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX15.TabIndex = 60
        Me.CheckBoxX15.Text = "RW Ecken bearbeiten"
        '
        'LabelX30
        '
        Me.LabelX30.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX30.Location = New System.Drawing.Point(58, 90)
        Me.LabelX30.Name = "LabelX30"
        Me.LabelX30.Size = New System.Drawing.Size(179, 18)
        Me.LabelX30.TabIndex = 59
        Me.LabelX30.Text = "Durchmesser Säge"
        '
        'TextBoxX26
        '
        Me.TextBoxX26.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX26.Border.Class = "TextBoxBorder"
        Me.TextBoxX26.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX26.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX26.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX26.Location = New System.Drawing.Point(4, 89)
        Me.TextBoxX26.Name = "TextBoxX26"
        Me.TextBoxX26.PreventEnterBeep = True
        Me.TextBoxX26.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX26.TabIndex = 58
        '
        'LabelX25
        '
        Me.LabelX25.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX25.Location = New System.Drawing.Point(58, 252)
        Me.LabelX25.Name = "LabelX25"
        Me.LabelX25.Size = New System.Drawing.Size(179, 18)
        Me.LabelX25.TabIndex = 57
        Me.LabelX25.Text = "Nut zusammenfassen bis (mm)"
        '
        'TextBoxX19
        '
        Me.TextBoxX19.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX19.Border.Class = "TextBoxBorder"
        Me.TextBoxX19.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX19.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX19.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX19.Location = New System.Drawing.Point(4, 251)
        Me.TextBoxX19.Name = "TextBoxX19"
        Me.TextBoxX19.PreventEnterBeep = True
        Me.TextBoxX19.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX19.TabIndex = 56
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(58, 217)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(179, 18)
        Me.LabelX4.TabIndex = 55
        Me.LabelX4.Text = "Werkzeugnummer Falzfräser"
        '
        'TextBoxX5
        '
        Me.TextBoxX5.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX5.Border.Class = "TextBoxBorder"
        Me.TextBoxX5.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX5.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX5.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX5.Location = New System.Drawing.Point(4, 215)
        Me.TextBoxX5.Name = "TextBoxX5"
        Me.TextBoxX5.PreventEnterBeep = True
        Me.TextBoxX5.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX5.TabIndex = 54
        '
        'CheckBoxX7
        '
        Me.CheckBoxX7.AutoSize = True
        Me.CheckBoxX7.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX7.Location = New System.Drawing.Point(4, 374)
        Me.CheckBoxX7.Name = "CheckBoxX7"
        Me.CheckBoxX7.Size = New System.Drawing.Size(59, 15)
        Me.CheckBoxX7.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX7.TabIndex = 53
        Me.CheckBoxX7.Text = "Tasche"
        Me.CheckBoxX7.Visible = False
        '
        'LabelX11
        '
        Me.LabelX11.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Location = New System.Drawing.Point(58, 35)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(120, 18)
        Me.LabelX11.TabIndex = 52
        Me.LabelX11.Text = "mm Zugabe Tiefe"
        '
        'TextBoxX1
        '
        Me.TextBoxX1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX1.Border.Class = "TextBoxBorder"
        Me.TextBoxX1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX1.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX1.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX1.Location = New System.Drawing.Point(4, 34)
        Me.TextBoxX1.Name = "TextBoxX1"
        Me.TextBoxX1.PreventEnterBeep = True
        Me.TextBoxX1.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX1.TabIndex = 51
        '
        'LabelX12
        '
        Me.LabelX12.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Location = New System.Drawing.Point(58, 11)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(120, 18)
        Me.LabelX12.TabIndex = 50
        Me.LabelX12.Text = "mm Zugabe Breite"
        '
        'TextBoxX8
        '
        Me.TextBoxX8.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX8.Border.Class = "TextBoxBorder"
        Me.TextBoxX8.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX8.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX8.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX8.Location = New System.Drawing.Point(4, 10)
        Me.TextBoxX8.Name = "TextBoxX8"
        Me.TextBoxX8.PreventEnterBeep = True
        Me.TextBoxX8.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX8.TabIndex = 49
        '
        'LabelX6
        '
        Me.LabelX6.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(58, 169)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(179, 18)
        Me.LabelX6.TabIndex = 48
        Me.LabelX6.Text = "Werkzeugnummer Fräser"
        '
        'TextBoxX7
        '
        Me.TextBoxX7.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX7.Border.Class = "TextBoxBorder"
        Me.TextBoxX7.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX7.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX7.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX7.Location = New System.Drawing.Point(4, 167)
        Me.TextBoxX7.Name = "TextBoxX7"
        Me.TextBoxX7.PreventEnterBeep = True
        Me.TextBoxX7.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX7.TabIndex = 47
        '
        'CheckBoxX6
        '
        Me.CheckBoxX6.AutoSize = True
        Me.CheckBoxX6.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX6.Location = New System.Drawing.Point(4, 344)
        Me.CheckBoxX6.Name = "CheckBoxX6"
        Me.CheckBoxX6.Size = New System.Drawing.Size(54, 15)
        Me.CheckBoxX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX6.TabIndex = 46
        Me.CheckBoxX6.Text = "Fräser"
        Me.CheckBoxX6.Visible = False
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(58, 66)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(179, 18)
        Me.LabelX5.TabIndex = 45
        Me.LabelX5.Text = "Werkzeugnummer Säge"
        '
        'TextBoxX6
        '
        Me.TextBoxX6.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX6.Border.Class = "TextBoxBorder"
        Me.TextBoxX6.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX6.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX6.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX6.Location = New System.Drawing.Point(4, 65)
        Me.TextBoxX6.Name = "TextBoxX6"
        Me.TextBoxX6.PreventEnterBeep = True
        Me.TextBoxX6.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX6.TabIndex = 44
        '
        'CheckBoxX3
        '
        Me.CheckBoxX3.AutoSize = True
        Me.CheckBoxX3.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX3.Location = New System.Drawing.Point(4, 316)
        Me.CheckBoxX3.Name = "CheckBoxX3"
        Me.CheckBoxX3.Size = New System.Drawing.Size(54, 15)
        Me.CheckBoxX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX3.TabIndex = 36
        Me.CheckBoxX3.Text = "Sägen"
        Me.CheckBoxX3.Visible = False
        '
        'SuperTabItem4
        '
        Me.SuperTabItem4.AttachedControl = Me.SuperTabControlPanel4
        Me.SuperTabItem4.GlobalItem = False
        Me.SuperTabItem4.Name = "SuperTabItem4"
        Me.SuperTabItem4.Text = "Nut"
        '
        'SuperTabControlPanel3
        '
        Me.SuperTabControlPanel3.Controls.Add(Me.Label19)
        Me.SuperTabControlPanel3.Controls.Add(Me.Label18)
        Me.SuperTabControlPanel3.Controls.Add(Me.Label17)
        Me.SuperTabControlPanel3.Controls.Add(Me.Label16)
        Me.SuperTabControlPanel3.Controls.Add(Me.Label15)
        Me.SuperTabControlPanel3.Controls.Add(Me.Label14)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX35)
        Me.SuperTabControlPanel3.Controls.Add(Me.TextBoxX29)
        Me.SuperTabControlPanel3.Controls.Add(Me.CheckBoxX25)
        Me.SuperTabControlPanel3.Controls.Add(Me.CheckBoxX22)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX33)
        Me.SuperTabControlPanel3.Controls.Add(Me.TextBoxX27)
        Me.SuperTabControlPanel3.Controls.Add(Me.CheckBoxX18)
        Me.SuperTabControlPanel3.Controls.Add(Me.CheckBoxX13)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX9)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX10)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX8)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX7)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX3)
        Me.SuperTabControlPanel3.Controls.Add(Me.TextBoxX4)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel3.Controls.Add(Me.TextBoxX3)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel3.Controls.Add(Me.TextBoxX2)
        Me.SuperTabControlPanel3.Controls.Add(Me.CheckBoxX5)
        Me.SuperTabControlPanel3.Controls.Add(Me.CheckBoxX2)
        Me.SuperTabControlPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel3.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel3.Name = "SuperTabControlPanel3"
        Me.SuperTabControlPanel3.Size = New System.Drawing.Size(378, 490)
        Me.SuperTabControlPanel3.TabIndex = 1
        Me.SuperTabControlPanel3.TabItem = Me.SuperTabItem3
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.LightGray
        Me.Label19.Location = New System.Drawing.Point(56, 231)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(45, 13)
        Me.Label19.TabIndex = 65
        Me.Label19.Text = "Label19"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.LightGray
        Me.Label18.Location = New System.Drawing.Point(56, 202)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 13)
        Me.Label18.TabIndex = 64
        Me.Label18.Text = "Label18"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.LightGray
        Me.Label17.Location = New System.Drawing.Point(56, 100)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 13)
        Me.Label17.TabIndex = 63
        Me.Label17.Text = "Label17"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.LightGray
        Me.Label16.Location = New System.Drawing.Point(29, 71)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 13)
        Me.Label16.TabIndex = 62
        Me.Label16.Text = "Label16"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.LightGray
        Me.Label15.Location = New System.Drawing.Point(29, 39)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 13)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "Label15"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.LightGray
        Me.Label14.Location = New System.Drawing.Point(29, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "Label14"
        '
        'LabelX35
        '
        Me.LabelX35.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX35.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX35.Location = New System.Drawing.Point(277, 39)
        Me.LabelX35.Name = "LabelX35"
        Me.LabelX35.Size = New System.Drawing.Size(33, 18)
        Me.LabelX35.TabIndex = 55
        Me.LabelX35.Text = "mm"
        '
        'TextBoxX29
        '
        Me.TextBoxX29.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX29.Border.Class = "TextBoxBorder"
        Me.TextBoxX29.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX29.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX29.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX29.Location = New System.Drawing.Point(244, 37)
        Me.TextBoxX29.Name = "TextBoxX29"
        Me.TextBoxX29.PreventEnterBeep = True
        Me.TextBoxX29.Size = New System.Drawing.Size(27, 20)
        Me.TextBoxX29.TabIndex = 54
        Me.TextBoxX29.Text = "0"
        '
        'CheckBoxX25
        '
        Me.CheckBoxX25.AutoSize = True
        Me.CheckBoxX25.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX25.Location = New System.Drawing.Point(4, 39)
        Me.CheckBoxX25.Name = "CheckBoxX25"
        Me.CheckBoxX25.Size = New System.Drawing.Size(117, 15)
        Me.CheckBoxX25.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX25.TabIndex = 53
        Me.CheckBoxX25.Text = "Ausschnitte einzeln"
        '
        'CheckBoxX22
        '
        Me.CheckBoxX22.AutoSize = True
        Me.CheckBoxX22.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX22.Location = New System.Drawing.Point(4, 69)
        Me.CheckBoxX22.Name = "CheckBoxX22"
        Me.CheckBoxX22.Size = New System.Drawing.Size(113, 15)
        Me.CheckBoxX22.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX22.TabIndex = 52
        Me.CheckBoxX22.Text = "Nur Sonderformen"
        '
        'LabelX33
        '
        Me.LabelX33.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX33.Location = New System.Drawing.Point(277, 98)
        Me.LabelX33.Name = "LabelX33"
        Me.LabelX33.Size = New System.Drawing.Size(33, 18)
        Me.LabelX33.TabIndex = 51
        Me.LabelX33.Text = "mm"
        '
        'TextBoxX27
        '
        Me.TextBoxX27.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX27.Border.Class = "TextBoxBorder"
        Me.TextBoxX27.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX27.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX27.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX27.Location = New System.Drawing.Point(244, 96)
        Me.TextBoxX27.Name = "TextBoxX27"
        Me.TextBoxX27.PreventEnterBeep = True
        Me.TextBoxX27.Size = New System.Drawing.Size(27, 20)
        Me.TextBoxX27.TabIndex = 50
        Me.TextBoxX27.Text = "0"
        '
        'CheckBoxX18
        '
        Me.CheckBoxX18.AutoSize = True
        Me.CheckBoxX18.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX18.Location = New System.Drawing.Point(26, 229)
        Me.CheckBoxX18.Name = "CheckBoxX18"
        Me.CheckBoxX18.Size = New System.Drawing.Size(119, 15)
        Me.CheckBoxX18.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX18.TabIndex = 49
        Me.CheckBoxX18.Text = "Tür erst formatieren"
        '
        'CheckBoxX13
        '
        Me.CheckBoxX13.AutoSize = True
        Me.CheckBoxX13.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX13.Location = New System.Drawing.Point(26, 200)
        Me.CheckBoxX13.Name = "CheckBoxX13"
        Me.CheckBoxX13.Size = New System.Drawing.Size(147, 15)
        Me.CheckBoxX13.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX13.TabIndex = 48
        Me.CheckBoxX13.Text = "Nur Teile mit Bearbeitung"
        '
        'LabelX9
        '
        Me.LabelX9.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Location = New System.Drawing.Point(4, 408)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(307, 20)
        Me.LabelX9.TabIndex = 47
        Me.LabelX9.Text = "0 x 0"
        '
        'LabelX10
        '
        Me.LabelX10.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Location = New System.Drawing.Point(4, 382)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(307, 20)
        Me.LabelX10.TabIndex = 46
        Me.LabelX10.Text = "Zuschnittmaß"
        '
        'LabelX8
        '
        Me.LabelX8.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(4, 356)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(307, 20)
        Me.LabelX8.TabIndex = 45
        Me.LabelX8.Text = "0 x 0"
        '
        'LabelX7
        '
        Me.LabelX7.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(4, 330)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(307, 20)
        Me.LabelX7.TabIndex = 44
        Me.LabelX7.Text = "Größe Fertigteil"
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(80, 177)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(230, 18)
        Me.LabelX3.TabIndex = 43
        Me.LabelX3.Text = "Werkzeugnummer Fräser"
        '
        'TextBoxX4
        '
        Me.TextBoxX4.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX4.Border.Class = "TextBoxBorder"
        Me.TextBoxX4.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX4.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX4.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX4.Location = New System.Drawing.Point(26, 176)
        Me.TextBoxX4.Name = "TextBoxX4"
        Me.TextBoxX4.PreventEnterBeep = True
        Me.TextBoxX4.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX4.TabIndex = 42
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(80, 148)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(229, 18)
        Me.LabelX2.TabIndex = 41
        Me.LabelX2.Text = "mm Zugabe Breite (y)"
        '
        'TextBoxX3
        '
        Me.TextBoxX3.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX3.Border.Class = "TextBoxBorder"
        Me.TextBoxX3.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX3.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX3.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX3.Location = New System.Drawing.Point(26, 147)
        Me.TextBoxX3.Name = "TextBoxX3"
        Me.TextBoxX3.PreventEnterBeep = True
        Me.TextBoxX3.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX3.TabIndex = 40
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(80, 124)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(229, 18)
        Me.LabelX1.TabIndex = 39
        Me.LabelX1.Text = "mm Zugabe Länge (x)"
        '
        'TextBoxX2
        '
        Me.TextBoxX2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX2.Border.Class = "TextBoxBorder"
        Me.TextBoxX2.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX2.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX2.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX2.Location = New System.Drawing.Point(26, 123)
        Me.TextBoxX2.Name = "TextBoxX2"
        Me.TextBoxX2.PreventEnterBeep = True
        Me.TextBoxX2.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxX2.TabIndex = 38
        '
        'CheckBoxX5
        '
        Me.CheckBoxX5.AutoSize = True
        Me.CheckBoxX5.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX5.Location = New System.Drawing.Point(26, 98)
        Me.CheckBoxX5.Name = "CheckBoxX5"
        Me.CheckBoxX5.Size = New System.Drawing.Size(112, 15)
        Me.CheckBoxX5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX5.TabIndex = 37
        Me.CheckBoxX5.Text = "Vorfräsen an KAM"
        '
        'CheckBoxX2
        '
        Me.CheckBoxX2.AutoSize = True
        Me.CheckBoxX2.BackColor = System.Drawing.Color.LightGray
        '
        '
        '
        Me.CheckBoxX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX2.Location = New System.Drawing.Point(4, 10)
        Me.CheckBoxX2.Name = "CheckBoxX2"
        Me.CheckBoxX2.Size = New System.Drawing.Size(127, 15)
        Me.CheckBoxX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX2.TabIndex = 34
        Me.CheckBoxX2.Text = "Formatieren auf CNC"
        '
        'SuperTabItem3
        '
        Me.SuperTabItem3.AttachedControl = Me.SuperTabControlPanel3
        Me.SuperTabItem3.GlobalItem = False
        Me.SuperTabItem3.Name = "SuperTabItem3"
        Me.SuperTabItem3.Text = "Formatieren"
        '
        'SuperTabControlPanel6
        '
        Me.SuperTabControlPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel6.Location = New System.Drawing.Point(0, 0)
        Me.SuperTabControlPanel6.Name = "SuperTabControlPanel6"
        Me.SuperTabControlPanel6.Size = New System.Drawing.Size(378, 515)
        Me.SuperTabControlPanel6.TabIndex = 0
        '
        'ButtonX2
        '
        Me.ButtonX2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX2.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX2.Location = New System.Drawing.Point(286, 560)
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Size = New System.Drawing.Size(94, 30)
        Me.ButtonX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.ButtonItem2})
        Me.ButtonX2.TabIndex = 24
        Me.ButtonX2.Text = "CNC"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.GlobalItem = False
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "Oben"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.GlobalItem = False
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.Text = "Unten"
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX1.Location = New System.Drawing.Point(7, 560)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(116, 30)
        Me.ButtonX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX1.TabIndex = 23
        Me.ButtonX1.Text = "Drucken"
        '
        'SuperTabItem2
        '
        Me.SuperTabItem2.AttachedControl = Me.SuperTabControlPanel2
        Me.SuperTabItem2.GlobalItem = False
        Me.SuperTabItem2.Name = "SuperTabItem2"
        Me.SuperTabItem2.Text = "CNC"
        '
        'SuperTabControlPanel8
        '
        Me.SuperTabControlPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel8.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel8.Name = "SuperTabControlPanel8"
        Me.SuperTabControlPanel8.Size = New System.Drawing.Size(386, 603)
        Me.SuperTabControlPanel8.TabIndex = 0
        Me.SuperTabControlPanel8.TabItem = Me.SuperTabItem6
        '
        'SuperTabItem6
        '
        Me.SuperTabItem6.AttachedControl = Me.SuperTabControlPanel8
        Me.SuperTabItem6.GlobalItem = False
        Me.SuperTabItem6.Name = "SuperTabItem6"
        Me.SuperTabItem6.Text = "Partlist"
        Me.SuperTabItem6.Visible = False
        '
        'SuperTabControlPanel9
        '
        Me.SuperTabControlPanel9.Controls.Add(Me.CheckBoxX29)
        Me.SuperTabControlPanel9.Controls.Add(Me.CheckBoxX19)
        Me.SuperTabControlPanel9.Controls.Add(Me.LabelX32)
        Me.SuperTabControlPanel9.Controls.Add(Me.LabelX31)
        Me.SuperTabControlPanel9.Controls.Add(Me.ComboBoxEx13)
        Me.SuperTabControlPanel9.Controls.Add(Me.ComboBoxEx12)
        Me.SuperTabControlPanel9.Controls.Add(Me.LabelX29)
        Me.SuperTabControlPanel9.Controls.Add(Me.TextBoxX25)
        Me.SuperTabControlPanel9.Controls.Add(Me.ButtonX12)
        Me.SuperTabControlPanel9.Controls.Add(Me.ListViewEx1)
        Me.SuperTabControlPanel9.Controls.Add(Me.ButtonX11)
        Me.SuperTabControlPanel9.Controls.Add(Me.TextBoxX22)
        Me.SuperTabControlPanel9.Controls.Add(Me.ComboBoxEx1)
        Me.SuperTabControlPanel9.Controls.Add(Me.Line1)
        Me.SuperTabControlPanel9.Controls.Add(Me.LabelX16)
        Me.SuperTabControlPanel9.Controls.Add(Me.LabelX15)
        Me.SuperTabControlPanel9.Controls.Add(Me.LabelX14)
        Me.SuperTabControlPanel9.Controls.Add(Me.LabelX13)
        Me.SuperTabControlPanel9.Controls.Add(Me.ButtonX7)
        Me.SuperTabControlPanel9.Controls.Add(Me.ButtonX8)
        Me.SuperTabControlPanel9.Controls.Add(Me.TextBoxX13)
        Me.SuperTabControlPanel9.Controls.Add(Me.ButtonX5)
        Me.SuperTabControlPanel9.Controls.Add(Me.TextBoxX12)
        Me.SuperTabControlPanel9.Controls.Add(Me.TextBoxX11)
        Me.SuperTabControlPanel9.Controls.Add(Me.TextBoxX10)
        Me.SuperTabControlPanel9.Controls.Add(Me.TextBoxX9)
        Me.SuperTabControlPanel9.Controls.Add(Me.ButtonX4)
        Me.SuperTabControlPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel9.Location = New System.Drawing.Point(0, 25)
        Me.SuperTabControlPanel9.Name = "SuperTabControlPanel9"
        Me.SuperTabControlPanel9.Size = New System.Drawing.Size(386, 603)
        Me.SuperTabControlPanel9.TabIndex = 0
        Me.SuperTabControlPanel9.TabItem = Me.SuperTabItem8
        '
        'CheckBoxX29
        '
        Me.CheckBoxX29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CheckBoxX29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX29.Location = New System.Drawing.Point(74, 580)
        Me.CheckBoxX29.Name = "CheckBoxX29"
        Me.CheckBoxX29.Size = New System.Drawing.Size(306, 24)
        Me.CheckBoxX29.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX29.TabIndex = 54
        Me.CheckBoxX29.Text = "Teil auf CNC drehen"
        Me.CheckBoxX29.Visible = False
        '
        'CheckBoxX19
        '
        Me.CheckBoxX19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CheckBoxX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX19.Location = New System.Drawing.Point(75, 563)
        Me.CheckBoxX19.Name = "CheckBoxX19"
        Me.CheckBoxX19.Size = New System.Drawing.Size(306, 24)
        Me.CheckBoxX19.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX19.TabIndex = 53
        Me.CheckBoxX19.Text = "Verbinder drehen"
        '
        'LabelX32
        '
        Me.LabelX32.BackColor = System.Drawing.Color.Silver
        '
        '
        '
        Me.LabelX32.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX32.Location = New System.Drawing.Point(9, 528)
        Me.LabelX32.Name = "LabelX32"
        Me.LabelX32.Size = New System.Drawing.Size(68, 23)
        Me.LabelX32.TabIndex = 52
        Me.LabelX32.Text = "Rechts"
        '
        'LabelX31
        '
        Me.LabelX31.BackColor = System.Drawing.Color.Silver
        '
        '
        '
        Me.LabelX31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX31.Location = New System.Drawing.Point(9, 507)
        Me.LabelX31.Name = "LabelX31"
        Me.LabelX31.Size = New System.Drawing.Size(68, 23)
        Me.LabelX31.TabIndex = 51
        Me.LabelX31.Text = "Links"
        '
        'ComboBoxEx13
        '
        Me.ComboBoxEx13.DisplayMember = "Text"
        Me.ComboBoxEx13.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx13.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx13.FormattingEnabled = True
        Me.ComboBoxEx13.ItemHeight = 14
        Me.ComboBoxEx13.Items.AddRange(New Object() {Me.ComboItem5, Me.ComboItem6})
        Me.ComboBoxEx13.Location = New System.Drawing.Point(83, 533)
        Me.ComboBoxEx13.Name = "ComboBoxEx13"
        Me.ComboBoxEx13.Size = New System.Drawing.Size(295, 20)
        Me.ComboBoxEx13.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx13.TabIndex = 50
        '
        'ComboItem5
        '
        Me.ComboItem5.Text = "Kreis"
        '
        'ComboItem6
        '
        Me.ComboItem6.Text = "Rechteck"
        '
        'ComboBoxEx12
        '
        Me.ComboBoxEx12.DisplayMember = "Text"
        Me.ComboBoxEx12.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx12.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx12.FormattingEnabled = True
        Me.ComboBoxEx12.ItemHeight = 14
        Me.ComboBoxEx12.Items.AddRange(New Object() {Me.ComboItem3, Me.ComboItem4})
        Me.ComboBoxEx12.Location = New System.Drawing.Point(83, 510)
        Me.ComboBoxEx12.Name = "ComboBoxEx12"
        Me.ComboBoxEx12.Size = New System.Drawing.Size(295, 20)
        Me.ComboBoxEx12.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx12.TabIndex = 49
        '
        'ComboItem3
        '
        Me.ComboItem3.Text = "Kreis"
        '
        'ComboItem4
        '
        Me.ComboItem4.Text = "Rechteck"
        '
        'LabelX29
        '
        Me.LabelX29.BackColor = System.Drawing.Color.Silver
        '
        '
        '
        Me.LabelX29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX29.Location = New System.Drawing.Point(7, 141)
        Me.LabelX29.Name = "LabelX29"
        Me.LabelX29.Size = New System.Drawing.Size(125, 23)
        Me.LabelX29.TabIndex = 48
        Me.LabelX29.Text = "Tiefe"
        '
        'TextBoxX25
        '
        Me.TextBoxX25.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX25.Border.Class = "TextBoxBorder"
        Me.TextBoxX25.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX25.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX25.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX25.Location = New System.Drawing.Point(313, 144)
        Me.TextBoxX25.Name = "TextBoxX25"
        Me.TextBoxX25.PreventEnterBeep = True
        Me.TextBoxX25.Size = New System.Drawing.Size(67, 20)
        Me.TextBoxX25.TabIndex = 47
        Me.TextBoxX25.Text = "1"
        '
        'ButtonX12
        '
        Me.ButtonX12.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX12.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX12.Location = New System.Drawing.Point(90, 168)
        Me.ButtonX12.Name = "ButtonX12"
        Me.ButtonX12.Size = New System.Drawing.Size(75, 23)
        Me.ButtonX12.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX12.TabIndex = 46
        Me.ButtonX12.Text = "-"
        '
        'ListViewEx1
        '
        Me.ListViewEx1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.ListViewEx1.Border.Class = "ListViewBorder"
        Me.ListViewEx1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ListViewEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.ListViewEx1.ForeColor = System.Drawing.Color.Black
        Me.ListViewEx1.HideSelection = False
        Me.ListViewEx1.Location = New System.Drawing.Point(8, 195)
        Me.ListViewEx1.Name = "ListViewEx1"
        Me.ListViewEx1.Size = New System.Drawing.Size(372, 178)
        Me.ListViewEx1.TabIndex = 45
        Me.ListViewEx1.UseCompatibleStateImageBehavior = False
        Me.ListViewEx1.View = System.Windows.Forms.View.List
        '
        'ButtonX11
        '
        Me.ButtonX11.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX11.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX11.Location = New System.Drawing.Point(9, 471)
        Me.ButtonX11.Name = "ButtonX11"
        Me.ButtonX11.Size = New System.Drawing.Size(35, 20)
        Me.ButtonX11.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX11.TabIndex = 44
        Me.ButtonX11.Text = "..."
        '
        'TextBoxX22
        '
        Me.TextBoxX22.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX22.Border.Class = "TextBoxBorder"
        Me.TextBoxX22.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX22.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX22.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX22.Location = New System.Drawing.Point(50, 474)
        Me.TextBoxX22.Name = "TextBoxX22"
        Me.TextBoxX22.PreventEnterBeep = True
        Me.TextBoxX22.Size = New System.Drawing.Size(328, 20)
        Me.TextBoxX22.TabIndex = 43
        '
        'ComboBoxEx1
        '
        Me.ComboBoxEx1.DisplayMember = "Text"
        Me.ComboBoxEx1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx1.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx1.FormattingEnabled = True
        Me.ComboBoxEx1.ItemHeight = 14
        Me.ComboBoxEx1.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.ComboBoxEx1.Location = New System.Drawing.Point(7, 8)
        Me.ComboBoxEx1.Name = "ComboBoxEx1"
        Me.ComboBoxEx1.Size = New System.Drawing.Size(373, 20)
        Me.ComboBoxEx1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ComboBoxEx1.TabIndex = 15
        '
        'ComboItem1
        '
        Me.ComboItem1.Text = "Kreis"
        '
        'ComboItem2
        '
        Me.ComboItem2.Text = "Rechteck"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.Silver
        Me.Line1.Location = New System.Drawing.Point(9, 379)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(369, 10)
        Me.Line1.TabIndex = 14
        Me.Line1.Text = "Line1"
        '
        'LabelX16
        '
        Me.LabelX16.BackColor = System.Drawing.Color.Silver
        '
        '
        '
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Location = New System.Drawing.Point(7, 115)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(125, 23)
        Me.LabelX16.TabIndex = 13
        Me.LabelX16.Text = "DY"
        Me.LabelX16.Visible = False
        '
        'LabelX15
        '
        Me.LabelX15.BackColor = System.Drawing.Color.Silver
        '
        '
        '
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.Location = New System.Drawing.Point(7, 89)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Size = New System.Drawing.Size(125, 23)
        Me.LabelX15.TabIndex = 12
        Me.LabelX15.Text = "Radius"
        '
        'LabelX14
        '
        Me.LabelX14.BackColor = System.Drawing.Color.Silver
        '
        '
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Location = New System.Drawing.Point(7, 63)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(125, 23)
        Me.LabelX14.TabIndex = 11
        Me.LabelX14.Text = "Pos Y"
        '
        'LabelX13
        '
        Me.LabelX13.BackColor = System.Drawing.Color.Silver
        '
        '
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Location = New System.Drawing.Point(7, 37)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(125, 23)
        Me.LabelX13.TabIndex = 10
        Me.LabelX13.Text = "Pos X"
        '
        'ButtonX7
        '
        Me.ButtonX7.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX7.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX7.Location = New System.Drawing.Point(9, 436)
        Me.ButtonX7.Name = "ButtonX7"
        Me.ButtonX7.Size = New System.Drawing.Size(75, 23)
        Me.ButtonX7.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX7.TabIndex = 8
        Me.ButtonX7.Text = "Löschen"
        '
        'ButtonX8
        '
        Me.ButtonX8.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX8.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX8.Location = New System.Drawing.Point(176, 436)
        Me.ButtonX8.Name = "ButtonX8"
        Me.ButtonX8.Size = New System.Drawing.Size(109, 23)
        Me.ButtonX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX8.TabIndex = 9
        Me.ButtonX8.Text = "CAD"
        '
        'TextBoxX13
        '
        Me.TextBoxX13.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX13.Border.Class = "TextBoxBorder"
        Me.TextBoxX13.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX13.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX13.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX13.Location = New System.Drawing.Point(9, 404)
        Me.TextBoxX13.Name = "TextBoxX13"
        Me.TextBoxX13.PreventEnterBeep = True
        Me.TextBoxX13.Size = New System.Drawing.Size(371, 20)
        Me.TextBoxX13.TabIndex = 6
        '
        'ButtonX5
        '
        Me.ButtonX5.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX5.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX5.Location = New System.Drawing.Point(305, 436)
        Me.ButtonX5.Name = "ButtonX5"
        Me.ButtonX5.Size = New System.Drawing.Size(75, 23)
        Me.ButtonX5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX5.TabIndex = 5
        Me.ButtonX5.Text = "DXF"
        '
        'TextBoxX12
        '
        Me.TextBoxX12.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX12.Border.Class = "TextBoxBorder"
        Me.TextBoxX12.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX12.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX12.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX12.Location = New System.Drawing.Point(313, 118)
        Me.TextBoxX12.Name = "TextBoxX12"
        Me.TextBoxX12.PreventEnterBeep = True
        Me.TextBoxX12.Size = New System.Drawing.Size(67, 20)
        Me.TextBoxX12.TabIndex = 4
        Me.TextBoxX12.Text = "100"
        Me.TextBoxX12.Visible = False
        '
        'TextBoxX11
        '
        Me.TextBoxX11.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX11.Border.Class = "TextBoxBorder"
        Me.TextBoxX11.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX11.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX11.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX11.Location = New System.Drawing.Point(313, 92)
        Me.TextBoxX11.Name = "TextBoxX11"
        Me.TextBoxX11.PreventEnterBeep = True
        Me.TextBoxX11.Size = New System.Drawing.Size(67, 20)
        Me.TextBoxX11.TabIndex = 3
        Me.TextBoxX11.Text = "30"
        '
        'TextBoxX10
        '
        Me.TextBoxX10.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX10.Border.Class = "TextBoxBorder"
        Me.TextBoxX10.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX10.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX10.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX10.Location = New System.Drawing.Point(313, 66)
        Me.TextBoxX10.Name = "TextBoxX10"
        Me.TextBoxX10.PreventEnterBeep = True
        Me.TextBoxX10.Size = New System.Drawing.Size(67, 20)
        Me.TextBoxX10.TabIndex = 2
        Me.TextBoxX10.Text = "100"
        '
        'TextBoxX9
        '
        Me.TextBoxX9.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TextBoxX9.Border.Class = "TextBoxBorder"
        Me.TextBoxX9.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX9.DisabledBackColor = System.Drawing.Color.White
        Me.TextBoxX9.ForeColor = System.Drawing.Color.Black
        Me.TextBoxX9.Location = New System.Drawing.Point(313, 37)
        Me.TextBoxX9.Name = "TextBoxX9"
        Me.TextBoxX9.PreventEnterBeep = True
        Me.TextBoxX9.Size = New System.Drawing.Size(67, 20)
        Me.TextBoxX9.TabIndex = 1
        Me.TextBoxX9.Text = "100"
        '
        'ButtonX4
        '
        Me.ButtonX4.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX4.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX4.Location = New System.Drawing.Point(9, 168)
        Me.ButtonX4.Name = "ButtonX4"
        Me.ButtonX4.Size = New System.Drawing.Size(75, 23)
        Me.ButtonX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.ButtonX4.TabIndex = 0
        Me.ButtonX4.Text = "+"
        '
        'SuperTabItem8
        '
        Me.SuperTabItem8.AttachedControl = Me.SuperTabControlPanel9
        Me.SuperTabItem8.GlobalItem = False
        Me.SuperTabItem8.Name = "SuperTabItem8"
        Me.SuperTabItem8.Text = "Editor"
        '
        'CheckBoxX10
        '
        Me.CheckBoxX10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CheckBoxX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX10.Location = New System.Drawing.Point(859, 635)
        Me.CheckBoxX10.Name = "CheckBoxX10"
        Me.CheckBoxX10.Size = New System.Drawing.Size(100, 15)
        Me.CheckBoxX10.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX10.TabIndex = 24
        Me.CheckBoxX10.Text = "Edges"
        Me.CheckBoxX10.Visible = False
        '
        'ButtonItem3
        '
        Me.ButtonItem3.GlobalItem = False
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.Text = "2D DXF"
        '
        'ButtonItem4
        '
        Me.ButtonItem4.GlobalItem = False
        Me.ButtonItem4.Name = "ButtonItem4"
        Me.ButtonItem4.Text = "3D DXF"
        '
        'CheckBoxX28
        '
        Me.CheckBoxX28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CheckBoxX28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX28.Location = New System.Drawing.Point(771, 635)
        Me.CheckBoxX28.Name = "CheckBoxX28"
        Me.CheckBoxX28.Size = New System.Drawing.Size(188, 16)
        Me.CheckBoxX28.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControls
        Me.CheckBoxX28.TabIndex = 25
        Me.CheckBoxX28.Text = "X links"
        Me.CheckBoxX28.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(879, 634)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "INI"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(798, 634)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 27
        Me.Button2.Text = "Ticket"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'partDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(965, 662)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CheckBoxX28)
        Me.Controls.Add(Me.CheckBoxX10)
        Me.Controls.Add(Me.SuperTabControl1)
        Me.Controls.Add(Me.CheckBoxX1)
        Me.Controls.Add(Me.ViewportLayout1Detail)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "partDisplay"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Teile"
        CType(Me.ViewportLayout1Detail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel1.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel2.ResumeLayout(False)
        CType(Me.SuperTabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl2.ResumeLayout(False)
        Me.SuperTabControlPanel7.ResumeLayout(False)
        Me.SuperTabControlPanel7.PerformLayout()
        Me.SuperTabControlPanel11.ResumeLayout(False)
        Me.SuperTabControlPanel10.ResumeLayout(False)
        Me.SuperTabControlPanel5.ResumeLayout(False)
        Me.SuperTabControlPanel5.PerformLayout()
        Me.SuperTabControlPanel4.ResumeLayout(False)
        Me.SuperTabControlPanel4.PerformLayout()
        Me.SuperTabControlPanel3.ResumeLayout(False)
        Me.SuperTabControlPanel3.PerformLayout()
        Me.SuperTabControlPanel9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
