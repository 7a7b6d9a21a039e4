Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics

''' <summary>
''' Dialog that edits one drawer's settings on the active entry of cabParameterList. Load builds the
''' rows, entering any cell redraws the preview for that row, Save writes the grid back through
''' fillParameter, and the export button and combo box store and reload named presets in drawerINI.
''' drawerTypeInterior must be set before the form loads, because it decides which fields appear and
''' how every handler maps rows to fields.
''' </summary>
Public Class SettingsWoodenDrawer
    ''' <summary>
    ''' One entry per possible setting, in a fixed order for each drawer kind: 25 for interior
    ''' drawers and 16 for front drawers. Entries with an empty name are never shown in the grid.
    ''' They still keep their position, so fixed indices such as listSettings(18) point at the same
    ''' field in fillParameter, drawCabinet and ButtonX3_Click.
    ''' </summary>
    Public listSettings As New List(Of dataSettings)
    ''' <summary>
    ''' Per-setting value cache. fillList fills it by visible row with a running counter.
    ''' drawCabinet updates it by listSettings position when a row is entered, so the two can use
    ''' different slots in interior mode.
    ''' </summary>
    Dim valListOfSettings() As Object
    Dim maxRows As Integer
    Dim minCabinetRow As Integer
    ''' <summary>
    ''' False selects the front parameter set: the plain cab… fields, the DrawerNameFront and Front_
    ''' INI sections, and 16 list entries. True selects the Interior fields, the DrawerNameInterior
    ''' and Interior_ sections, and 25 entries. The field is public so the caller can set it before
    ''' the form is shown.
    ''' </summary>
    Public drawerTypeInterior As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Only an exact "0" turns the request off. A missing entry, an empty value or any other
        ' text leaves anti-aliasing requested. The hardware-acceleration switch below follows the
        ' same rule.
        If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0" Then
            Me.ViewportLayout1.AskForAntiAliasing = False
        Else
            Me.ViewportLayout1.AskForAntiAliasing = True
        End If
        If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0" Then
            Me.ViewportLayout1.AskForHardwareAcceleration = False
        Else
            Me.ViewportLayout1.AskForHardwareAcceleration = True
        End If
        ' This test is the reverse of the two above. Direct3D needs an exact "1", so an empty or
        ' unknown value selects OpenGL.
        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then
            Me.ViewportLayout1.Renderer = devDept.Eyeshot.rendererType.Direct3D
        Else
            Me.ViewportLayout1.Renderer = devDept.Eyeshot.rendererType.OpenGL
        End If
        Me.ViewportLayout1.Unlock("EYESHOT-LICENSE-KEY-PLACEHOLDER")

    End Sub
    ''' <summary>
    ''' The base OnLoad is called last, and that call raises Load. So the viewport is created, given
    ''' its material and styled here before Settings_Load and fillList fill the grid.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Dim materialLight As devDept.Graphics.Material
        Dim texturePath As String = texturePathName

        ' The control and its graphics are created here, before the material and display settings
        ' that follow are applied to the viewport.
        Me.ViewportLayout1.CreateControl()
        Me.ViewportLayout1.CreateGraphics()
        ' A single textured material named MatHolz is registered, with its image read from
        ' TelteDex2017.texturPathAhorn1. If that file cannot be read, Image.FromFile throws and the
        ' form does not finish loading.
        materialLight = New devDept.Graphics.Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1, CType(Image.FromFile(TelteDex2017.texturPathAhorn1, True), Bitmap))
        materialLight.Density = 0.0008
        Me.ViewportLayout1.Materials.Add(materialLight)

        ' Edges, planar reflections and silhouettes are switched off and shadow maps switched on,
        ' so the preview boards show as shaded solids without outlines.
        Me.ViewportLayout1.Shaded.ShowEdges = False
        Me.ViewportLayout1.Shaded.ShadowMode = shadowType.ShadowMap
        Me.ViewportLayout1.Rendered.PlanarReflections = False
        Me.ViewportLayout1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None
        Me.ViewportLayout1.UseShaders = True

        ' The origin symbol and grid are hidden. Only the drawer parts and markers remain, and
        ' these are what ZoomFit frames at the end of drawCabinet.
        Me.ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        Me.ViewportLayout1.ActiveViewport.Grid.Visible = False

        ' The preview starts empty. Nothing is drawn until a cell is entered and drawCabinet runs.
        Me.ViewportLayout1.Entities.Clear()

        ' This is an interim title. fillList replaces it with one that also names the active
        ' cabinet.
        Me.Text = useLanguage.ButtonItem84_Settings + " - " + cabConstants.nameDrawerBox
        Me.ButtonX2.Text = useLanguage.SettingVerticalAbbrechenLanguage
        Me.ButtonX1.Text = useLanguage.SettingVerticalSichernLanguage
        MyBase.OnLoad(e)
    End Sub
    ''' <summary>
    ''' Builds listSettings from the active cabinet's current values, then copies the named entries
    ''' into the grid. Each dataSettings carries the name shown in column 0, a help text and the
    ''' value as a string. The order of the Add calls is the contract that fillParameter,
    ''' drawCabinet and ButtonX3_Click rely on by position, so a new setting must sit at the
    ''' matching index in all of them.
    ''' </summary>
    Private Sub fillList()
        Dim seperateStrings() As String = Split(hotspotSelected, "_")
        Dim thisLongComponent As String
        Dim seperateParameter() As String = Split(thisLongComponent, "_")
        Dim numCabinet As Integer = cabParameterActive
        ' The cabinet number is shown counting from 1. With cabParameterActive = 0 and a cabName
        ' of "A", the title ends in "(1 - A)".
        Me.Text = useLanguage.ButtonItem84_Settings + " - " + cabConstants.nameDrawerBox + " (" + CStr(globalVars.cabParameterActive + 1) + " - " + cabParameterList(numCabinet).cabName + ")"

        ' The list is emptied first so that the positional layout always starts at index 0.
        listSettings.Clear()
        Dim iCounter As Integer
        Dim answer As Double
        Dim jCount As Integer
        Dim drawerName As String
        If drawerTypeInterior Then
            ' The preset controls are shown only when checkVersionOK(202428) passes. Otherwise the
            ' export button and the combo box stay hidden, as set in the designer.
            If cabMath.checkVersionOK(202428) Then
                ButtonX3.Visible = True
                ComboBox1.Visible = True
                ' Scans the fixed slots Name1 to Name100 and lists every non-empty name. Empty
                ' slots are skipped, so the combo order follows slot numbers rather than saving
                ' order.
                For jCount = 1 To 100
                    If INI.Lesen("DrawerNameInterior", "Name" + jCount.ToString, drawerINI) <> "" Then
                        ComboBox1.Items.Add(INI.Lesen("DrawerNameInterior", "Name" + jCount.ToString, drawerINI))


                    End If
                Next
            End If
            ' Index 0 is the drawer type. When startPelraToCustomer is set, the entry gets an
            ' empty name, so the type row is hidden and the grid starts with the bottom distance.
            ' The two other branches differ only in having five or six help lines.
            If startPelraToCustomer Then
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerDrawerTypeHilfe1Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe2Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe3Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe4Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe5Const, CStr(cabParameterList(numCabinet).cabWoodenDrawerTypeInterior)))
            ElseIf cabMath.checkVersionOK(202305) Then
                listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDrawerTypeConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDrawerTypeHilfe1Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe2Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe3Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe4Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe5Const, CStr(cabParameterList(numCabinet).cabWoodenDrawerTypeInterior)))
            Else
                listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDrawerTypeConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDrawerTypeHilfe1Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe2Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe3Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe4Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe5Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe6Const, CStr(cabParameterList(numCabinet).cabWoodenDrawerTypeInterior)))
            End If
            ' Indices 1 to 6 are the bottom distance, bottom overlap, back top and back bottom
            ' distances, and front top and front bottom distances, each read from the cabinet's
            ' Interior field.
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistBottomInterior)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerOverlapBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerOverlapBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerOverlapBottomInterior)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistBackTopConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistBackTopHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistBackTopInterior)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistBackBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistBackBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistBackBottomInterior)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistFrontTopConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontTopHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontTopInterior)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistFrontBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontBottomInterior)))
            ' Indices 7 and 8 hold the left and right front distances. They are named only when
            ' checkVersionOK(202147) passes. Otherwise they stay as unnamed entries, so index 9
            ' keeps its position.
            If cabMath.checkVersionOK(202147) Then
                listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistFrontLeftConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontLeftHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontLeftInterior)))
                listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistFrontRightConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontRightHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontRightInterior)))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontLeftHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontLeftInterior)))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontRightHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontRightInterior)))
            End If
            ' Index 9. The newest branch builds a multi-line help text from the five
            ' interiorDrawerHandle strings. The middle branch reuses the setting's name as its
            ' help. The oldest branch adds an unnamed entry instead.
            If cabMath.checkVersionOK(202511) Then
                Dim cabDrawerDistFrontEnglishInteriorHilfe As String = cabConstants.SettingsDrawerDistFrontEnglishConst + vbNewLine + useLanguage.interiorDrawerHandle1 + vbNewLine + useLanguage.interiorDrawerHandle2 + vbNewLine + useLanguage.interiorDrawerHandle3 + vbNewLine + useLanguage.interiorDrawerHandle4 + vbNewLine + useLanguage.interiorDrawerHandle5
                listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistFrontEnglishConst, My.Resources.flag_germany, cabDrawerDistFrontEnglishInteriorHilfe, CStr(cabParameterList(numCabinet).cabDrawerDistFrontEnglishInterior)))
            ElseIf cabMath.checkVersionOK(202130) Then
                listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistFrontEnglishConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontEnglishConst, CStr(cabParameterList(numCabinet).cabDrawerDistFrontEnglishInterior)))

            Else
                    listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerAmountFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerAmountFrontFix)))
            End If
            ' Indices 10 to 17 are eight unnamed entries filled with front-drawer values. They are
            ' never shown or saved in interior mode. They keep the safety distances at 18 and 19,
            ' which fillParameter, drawCabinet and the export address directly.
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerAmountFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerAmountFrontFix)))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontFix)))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerRadiusFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerRadiusFrontFix)))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerRadiusFrontFixFront)))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerDepthFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDepthFrontFix)))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerDepthFrontFixHilfe1Const + "(" + cabConstants.nameDrawerboxFront + ")", CStr(cabParameterList(numCabinet).cabDrawerDepthBoxFrontFix)))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerDepthFrontFixHilfe1Const + "(" + cabConstants.nameDrawerboxFront + ")", CStr(cabParameterList(numCabinet).cabDrawerDepthBoxFrontFix)))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerDepthFrontFixHilfe1Const + "(" + cabConstants.nameDrawerboxFront + ")", CStr(cabParameterList(numCabinet).cabDrawerDepthBoxFrontFix)))
            ' Indices 18 and 19 hold the top and bottom safety distances of the interior drawer.
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerSafetyDistTopConst, My.Resources.flag_germany, cabConstants.SettingsDrawerSafetyDistTopHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerSafetyDistTopInterior)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerSafetyDistBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerSafetyDistBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerSafetyDistBottomInterior)))
            ' Indices 20 to 24 are the front, back, top and bottom offsets plus the one-part
            ' switch. Each name is nameDrawerDist joined with a language suffix. Without this
            ' version check they become five unnamed entries, so the interior list always has
            ' exactly 25 entries.
            If cabMath.checkVersionOK(202316) Then
                listSettings.Add(New dataSettings(cabConstants.nameDrawerDist + useLanguage.offsetfront, My.Resources.flag_germany, cabConstants.nameDrawerDist + useLanguage.offsetfront, CStr(cabParameterList(numCabinet).cabDrawerDistInteriorOffsetFront)))
                    listSettings.Add(New dataSettings(cabConstants.nameDrawerDist + useLanguage.offsetback, My.Resources.flag_germany, cabConstants.nameDrawerDist + useLanguage.offsetback, CStr(cabParameterList(numCabinet).cabDrawerDistInteriorOffsetBack)))
                    listSettings.Add(New dataSettings(cabConstants.nameDrawerDist + useLanguage.offsettop, My.Resources.flag_germany, cabConstants.nameDrawerDist + useLanguage.offsettop, CStr(cabParameterList(numCabinet).cabDrawerDistInteriorOffsetTop)))
                listSettings.Add(New dataSettings(cabConstants.nameDrawerDist + useLanguage.offsetbottom, My.Resources.flag_germany, cabConstants.nameDrawerDist + useLanguage.offsetbottom, CStr(cabParameterList(numCabinet).cabDrawerDistInteriorOffsetBottom)))
                ' The Boolean is stored directly as "0" or "1". fillParameter compares the parsed
                ' value with 1, so this keeps a round trip through the grid stable.
                If Not cabParameterList(numCabinet).cabDrawerDistInteriorOnePart Then
                    listSettings.Add(New dataSettings(cabConstants.nameDrawerDist + useLanguage.onepart, My.Resources.flag_germany, cabConstants.nameDrawerDist + useLanguage.onepart, "0"))
                Else
                    listSettings.Add(New dataSettings(cabConstants.nameDrawerDist + useLanguage.onepart, My.Resources.flag_germany, cabConstants.nameDrawerDist + useLanguage.onepart, "1"))
                End If
            Else
                ' These five unnamed entries only keep the count at 25. Their values are never
                ' shown, saved or exported.
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", CStr(cabParameterList(numCabinet).cabDrawerSafetyDistBottomInterior)))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", CStr(cabParameterList(numCabinet).cabDrawerSafetyDistBottomInterior)))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", CStr(cabParameterList(numCabinet).cabDrawerSafetyDistBottomInterior)))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", CStr(cabParameterList(numCabinet).cabDrawerSafetyDistBottomInterior)))
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", CStr(cabParameterList(numCabinet).cabDrawerSafetyDistBottomInterior)))
            End If
        Else

            ' The front branch uses the same version gate and slot scan, but reads names from the
            ' DrawerNameFront section.
            If cabMath.checkVersionOK(202428) Then
                ButtonX3.Visible = True
                ComboBox1.Visible = True
                For jCount = 1 To 100
                    If INI.Lesen("DrawerNameFront", "Name" + jCount.ToString, drawerINI) <> "" Then
                        ComboBox1.Items.Add(INI.Lesen("DrawerNameFront", "Name" + jCount.ToString, drawerINI))


                    End If
                Next
            End If

            ' Front list, index 0. Here the newer version adds the sixth help line, the reverse of
            ' the interior branch.
            If cabMath.checkVersionOK(202305) Then
                listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDrawerTypeConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDrawerTypeHilfe1Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe2Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe3Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe4Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe5Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe6Const, CStr(cabParameterList(numCabinet).cabWoodenDrawerType)))
            Else
                listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDrawerTypeConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDrawerTypeHilfe1Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe2Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe3Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe4Const + vbNewLine + cabConstants.SettingsDrawerDrawerTypeHilfe5Const, CStr(cabParameterList(numCabinet).cabWoodenDrawerType)))
            End If
            ' Indices 1 to 6 follow the same order as the interior list, but read the front-drawer
            ' fields.
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistBottom)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerOverlapBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerOverlapBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerOverlapBottom)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistBackTopConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistBackTopHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistBackTop)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistBackBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistBackBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistBackBottom)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistFrontTopConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontTopHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontTop)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistFrontBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontBottom)))
            ' Indices 7 to 12 hold the FrontFix amount, distance, radius, front radius, depth and
            ' box-front depth. Row 7's value is limited by txtmontant_keypress to 0, 2 or 4, and
            ' drawCabinet draws different markers for each.
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerAmountFrontFixConst, My.Resources.flag_germany, cabConstants.SettingsDrawerAmountFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerAmountFrontFix)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDistFrontFixConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDistFrontFixHilfe1Const + vbNewLine + cabConstants.SettingsDrawerDistFrontFixHilfe2Const, CStr(cabParameterList(numCabinet).cabDrawerDistFrontFix)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerRadiusFrontFixConst, My.Resources.flag_germany, cabConstants.SettingsDrawerRadiusFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerRadiusFrontFix)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerRadiusFrontFixFrontConst, My.Resources.flag_germany, cabConstants.SettingsDrawerRadiusFrontFixFrontHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerRadiusFrontFixFront)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDepthFrontFixConst, My.Resources.flag_germany, cabConstants.SettingsDrawerDepthFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerDepthFrontFix)))
            ' The name gets the drawer-box front label appended in parentheses. This keeps it
            ' distinct from index 11, which starts with the same text, so the name-based Select
            ' Case can tell the two rows apart.
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerDepthFrontFixConst + "(" + cabConstants.nameDrawerboxFront + ")", My.Resources.flag_germany, cabConstants.SettingsDrawerDepthFrontFixHilfe1Const + "(" + cabConstants.nameDrawerboxFront + ")", CStr(cabParameterList(numCabinet).cabDrawerDepthBoxFrontFix)))
            ' Index 13, the minimum height, is shown only when checkVersionOK(202305) passes.
            ' Otherwise an unnamed entry keeps 14 and 15 in place, so the front list always has 16
            ' entries.
            If cabMath.checkVersionOK(202305) Then
                listSettings.Add(New dataSettings(cabConstants.SettingsDrawerMinHeight4FixConst, My.Resources.flag_germany, cabConstants.SettingsDrawerMinHeight4FixConst, CStr(cabParameterList(numCabinet).cabDrawerMinHeight4FrontFix)))
            Else
                listSettings.Add(New dataSettings("", My.Resources.flag_germany, cabConstants.SettingsDrawerAmountFrontFixHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerAmountFrontFix)))
            End If
            ' Indices 14 and 15 hold the top and bottom safety distances. They are the last front
            ' entries.
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerSafetyDistTopConst, My.Resources.flag_germany, cabConstants.SettingsDrawerSafetyDistTopHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerSafetyDistTop)))
            listSettings.Add(New dataSettings(cabConstants.SettingsDrawerSafetyDistBottomConst, My.Resources.flag_germany, cabConstants.SettingsDrawerSafetyDistBottomHilfe1Const, CStr(cabParameterList(numCabinet).cabDrawerSafetyDistBottom)))
        End If
        maxRows = listSettings.Count
        minCabinetRow = 1
        Dim i As Integer = 0
        ' The array is sized to the whole list, but only named entries are filled, using the
        ' visible-row counter i. With 25 interior entries and 17 rows, slots 17 to 24 stay
        ' Nothing.
        ReDim valListOfSettings(listSettings.Count - 1)
        If listSettings.Count > 0 Then
            ' Rows are cleared before adding, so the grid mirrors the list minus its unnamed
            ' entries. This is why grid row and list index differ in interior mode: grid row 10
            ' shows list entry 18.
            DataGridView1.Rows.Clear()
            For Each valsettings In listSettings
                If valsettings.nameSetting <> "" Then
                    ' CStr of a Boolean yields "True" or "False". These are turned into "1" and
                    ' "0", the same form used for switches elsewhere in the grid.
                    If valsettings.valSetting = "True" Then
                        DataGridView1.Rows.Add(valsettings.nameSetting, "1")
                    ElseIf valsettings.valSetting = "False" Then
                        DataGridView1.Rows.Add(valsettings.nameSetting, "0")
                    Else
                        DataGridView1.Rows.Add(valsettings.nameSetting, valsettings.valSetting)
                    End If
                    ' The help text is overwritten on every row. After loading, the box shows the
                    ' last visible entry's text until a cell is entered.
                    RichTextBox1.Text = valsettings.textSetting
                    valListOfSettings(i) = valsettings.valSetting
                    i = i + 1
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Writes every grid row back into cabParameterList(cabParameterActive). Rows are matched to
    ''' fields by comparing the row's name with listSettings(n).nameSetting, not by row index,
    ''' because hidden entries shift the rows. If two entries shared a name, Select Case would take
    ''' the first matching Case only. A grid row never has an empty name, so unnamed list positions
    ''' never match.
    ''' </summary>
    Private Sub fillParameter()
        Dim seperateStrings() As String = Split(hotspotSelected, "_")
        Dim thisLongComponent As String
        Dim seperateParameter() As String = Split(thisLongComponent, "_")
        If drawerTypeInterior Then
            ' This field is reset to 0 on every interior save, whatever the grid holds.
            ' ButtonX3_Click does the same when exporting.
            cabParameterList(cabParameterActive).cabDrawerDistFrontTypeInterior = 0
            For i = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.ClearSelection()
                ' Each row is selected in turn as it is read, so after the loop only the last row
                ' remains selected.
                DataGridView1.Rows(i).Selected = True
                Dim selectCell = DataGridView1.Item(0, i).Value
                Select Case selectCell
                    Case listSettings(0).nameSetting
                        ' CInt rounds the parsed value to the nearest integer, and exact halves go
                        ' to the even neighbour. For example, 2.5 gives 2 and 3.5 gives 4.
                        cabParameterList(cabParameterActive).cabWoodenDrawerTypeInterior = CInt(valFromString(DataGridView1.Item(1, i).Value))
                    Case listSettings(1).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistBottomInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(2).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerOverlapBottomInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(3).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistBackTopInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(4).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistBackBottomInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(5).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistFrontTopInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(6).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistFrontBottomInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(7).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistFrontLeftInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(8).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistFrontRightInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(9).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistFrontEnglishInterior = valFromString(DataGridView1.Item(1, i).Value)
                    ' The cases jump from 9 to 18. List entries 10 to 17 are unnamed in interior
                    ' mode and can never match a grid row.
                    Case listSettings(18).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerSafetyDistTopInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(19).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerSafetyDistBottomInterior = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(20).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistInteriorOffsetFront = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(21).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistInteriorOffsetBack = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(22).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistInteriorOffsetTop = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(23).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistInteriorOffsetBottom = valFromString(DataGridView1.Item(1, i).Value)
                    ' One-part becomes True only when the parsed value is exactly 1. A 0, a 2 or
                    ' anything else parsed stores False.
                    Case listSettings(24).nameSetting
                        If valFromString(DataGridView1.Item(1, i).Value) = 1 Then
                            cabParameterList(cabParameterActive).cabDrawerDistInteriorOnePart = True
                        Else
                            cabParameterList(cabParameterActive).cabDrawerDistInteriorOnePart = False
                        End If
                End Select
            Next

        Else
            ' The front drawer uses the same name matching. All 16 list positions can match except
            ' index 13 when it is unnamed.
            For i = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.ClearSelection()
                DataGridView1.Rows(i).Selected = True
                Dim selectCell = DataGridView1.Item(0, i).Value
                Select Case selectCell
                    Case listSettings(0).nameSetting
                        ' CInt rounding applies here as in the interior branch, so a typed 2.5
                        ' stores drawer type 2.
                        cabParameterList(cabParameterActive).cabWoodenDrawerType = CInt(valFromString(DataGridView1.Item(1, i).Value))
                    Case listSettings(1).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistBottom = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(2).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerOverlapBottom = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(3).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistBackTop = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(4).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistBackBottom = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(5).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistFrontTop = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(6).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistFrontBottom = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(7).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerAmountFrontFix = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(8).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDistFrontFix = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(9).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerRadiusFrontFix = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(10).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerRadiusFrontFixFront = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(11).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDepthFrontFix = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(12).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerDepthBoxFrontFix = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(13).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerMinHeight4FrontFix = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(14).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerSafetyDistTop = valFromString(DataGridView1.Item(1, i).Value)
                    Case listSettings(15).nameSetting
                        cabParameterList(cabParameterActive).cabDrawerSafetyDistBottom = valFromString(DataGridView1.Item(1, i).Value)
                End Select
            Next
        End If

        ' drawCabinetLocal(0) runs once, after every field has been written, so it works from the
        ' complete new set of values.
        TelteDex2017.drawCabinetLocal(0)

    End Sub

    ''' <summary>
    ''' Nothing happens while typing. Grid values reach the cabinet only through fillParameter when
    ''' Save is pressed.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

    End Sub

    ''' <summary>
    ''' Every time a cell becomes current, by mouse, keyboard or code, the preview and help text are
    ''' rebuilt for that row.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If DataGridView1(0, e.RowIndex).Value Is Nothing Then Exit Sub ' Mono enters a row before its values are set (handle creation, Rows.Add): Settings_Load enters it once filled


        drawCabinet()
    End Sub

    ''' <summary>
    ''' Add, delete and column reordering are switched off after the grid is filled. Turning off
    ''' adding also removes the empty new-row line, so Rows.Count equals the number of visible
    ''' settings, the range walked by fillParameter and ButtonX3_Click.
    ''' </summary>
    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fillList()
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = False
        If DataGridView1.CurrentCell IsNot Nothing Then DataGridView1_CellEnter(DataGridView1, New DataGridViewCellEventArgs(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex))
    End Sub

    ''' <summary>
    ''' Closes without calling fillParameter, so grid edits and preset loads are dropped. Only the
    ''' preview was affected by them.
    ''' </summary>
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the grid to the cabinet, redraws through fillParameter, and then closes the dialog.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        fillParameter()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the whole preview for the current row from scratch. It first draws the drawer body
    ''' chosen by the type in grid row 0 (the stored type when that row is hidden), then adds the
    ''' highlight and markers for the current row's setting. Everything is cleared first, so
    ''' markers from the previous row never linger. It is called from CellEnter and from the key
    ''' filter after a one-key change.
    ''' </summary>
    Public Sub drawCabinet()
        ' There is no current cell while the grid is empty or not yet focused. The rest of the
        ' method indexes rows through the current cell, so it returns early in that case.
        If DataGridView1.CurrentCell Is Nothing Then
            Return
        End If
        Dim curRow As Integer = DataGridView1.CurrentCell.RowIndex
        Dim box As devDept.Eyeshot.Entities.Mesh
        Dim lastEntityIndex As Integer
        Dim boxIndexButtom As Integer
        Dim boxIndexTop As Integer
        Dim boxIndexLeft As Integer


        ' Copies the current row's value into the cache at the matching list position. Val reads
        ' leading digits and a dot only, so "12,5" becomes 12 and text without a leading number
        ' becomes 0.
        For i = 0 To listSettings.Count - 1
            If listSettings(i).nameSetting = DataGridView1.Item(0, curRow).Value Then
                valListOfSettings(i) = (Val(DataGridView1.Item(1, curRow).Value))
            End If
        Next

        ' Both entities and labels are cleared, so each call starts from an empty scene.
        ViewportLayout1.Entities.Clear()
        ViewportLayout1.ActiveViewport.Labels.Clear()


        ' Grid row 0 is read for the type, or the stored type when startPelraToCustomer hides the
        ' type row. Through Val, "2" and "2.0" give the same body. A value outside 0 to 4 adds no
        ' body, and the highlight indices below then fall back to 0.
        Dim drawerType As Double = Val(If(listSettings(0).nameSetting = "", listSettings(0).valSetting, DataGridView1.Item(1, 0).Value))
        If drawerType = 0 Then
            ' Type 0 draws a single solid 500 × 500 × 200 block that stands for the whole drawer.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(500, 500, 200)
            box.Translate(0, 0, 0)
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
        ElseIf drawerType = 1 Then
            ' Type 1 has two 19-thick side boards, sl and sr, running the full 500 depth. Between
            ' them sit the ms board at y = 0 and the top board at y = 481, each 462 long (19 + 462
            ' + 19 = 500). An 8-thick bottom of 482 × 482 is set 9 into each board and 12 above
            ' the base.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 200)
            box.Translate(0, 0, 0)
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 200)
            box.Translate(481, 0, 0)
            box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 19, 200)
            box.Translate(19, 0, 0)
            box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 19, 200)
            box.Translate(19, 481, 0)
            box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(482, 482, 8)
            box.Translate(9, 9, 12)
            box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

            ' The same bottom mesh is added a second time, so this type ends with six entities.
            ' The highlight indices below then resolve to 5, 4 and 3.
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
        ElseIf drawerType = 2 Then
            ' Type 2 keeps the full-length sides. The ms and top boards are 180 high and raised
            ' 19. The bottom runs the full 500 depth (482 × 500 from y = 0).
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 200)
            box.Translate(0, 0, 0)
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 200)
            box.Translate(481, 0, 0)
            box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 19, 180)
            box.Translate(19, 0, 19)
            box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 19, 180)
            box.Translate(19, 481, 19)
            box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(482, 500, 8)
            box.Translate(9, 0, 12)
            box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

        ElseIf drawerType = 3 Then
            ' Type 3 shortens the sides to 481 starting at y = 19. The ms board, 500 wide at y =
            ' 0, covers the side ends, while the top board stays 462 long between the sides.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 481, 200)
            box.Translate(0, 19, 0)
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 481, 200)
            box.Translate(481, 19, 0)
            box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(500, 19, 200)
            box.Translate(0, 0, 0)
            box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(462, 19, 200)
            box.Translate(19, 481, 0)
            box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(482, 482, 8)
            box.Translate(9, 9, 12)
            box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

        ElseIf drawerType = 4 Then
            ' Type 4 starts all four boards as full 500 boxes and pulls four vertices of each in
            ' to 19 or 481. The inner faces become 462 long while the outer faces stay 500, which
            ' forms mitred corners. The vertex numbers used depend on the vertex order that
            ' Mesh.CreateBox produces.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 200)
            box.Translate(0, 0, 0)
            box.Vertices(1).Y = 19
            box.Vertices(2).Y = 481
            box.Vertices(5).Y = 19
            box.Vertices(6).Y = 481

            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 200)
            box.Translate(481, 0, 0)
            box.Vertices(0).Y = 19
            box.Vertices(3).Y = 481
            box.Vertices(4).Y = 19
            box.Vertices(7).Y = 481
            box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            ' The ms board at y = 0 gets its two far-side vertex pairs moved in to x = 19 and x =
            ' 481, matching the sides' bevel.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(500, 19, 200)
            box.Translate(0, 0, 0)
            box.Vertices(2).X = 481
            box.Vertices(3).X = 19
            box.Vertices(6).X = 481
            box.Vertices(7).X = 19
            box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            ' The top board is first moved to y = 481, then its near-side vertex pairs are moved
            ' in to 19 and 481.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(500, 19, 200)
            box.Translate(0, 481, 0)
            box.Vertices(1).X = 481
            box.Vertices(5).X = 481
            box.Vertices(0).X = 19
            box.Vertices(4).X = 19

            box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
            ' The bottom is the last entity added, as in types 1 to 3, which is what
            ' boxIndexButtom relies on.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(482, 482, 8)
            box.Translate(9, 9, 12)
            box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

        End If

        ' The last three entities added are taken as the parts to highlight. For types 2 to 4,
        ' with five parts, boxIndexButtom, boxIndexTop and boxIndexLeft become 4 (bottom), 3 (top
        ' board) and 2 (ms board). For type 1 they become 5, 4 and 3. Each index is clamped to 0
        ' when fewer entities exist, as with the single block of type 0.
        If Me.ViewportLayout1.Entities.Count - 1 < 0 Then
            boxIndexButtom = 0
        Else
            boxIndexButtom = Me.ViewportLayout1.Entities.Count - 1
        End If
        If Me.ViewportLayout1.Entities.Count - 2 < 0 Then
            boxIndexTop = 0
        Else
            boxIndexTop = Me.ViewportLayout1.Entities.Count - 2
        End If
        If Me.ViewportLayout1.Entities.Count - 3 < 0 Then
            boxIndexLeft = 0
        Else
            boxIndexLeft = Me.ViewportLayout1.Entities.Count - 3
        End If

        ' The highlight is chosen by the current row's name, not its index, so the same code
        ' serves both layouts. Select Case evaluates the Cases in order and stops at the first
        ' match.
        Select Case DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value
            Case listSettings(0).nameSetting
                ' The type row adds no highlight. It only turns the view and shows the type help
                ' text.
                Me.ViewportLayout1.SetView(viewType.Right)
                RichTextBox1.Text = listSettings(0).textSetting
            Case listSettings(1).nameSetting

                ' Bottom distance: the bottom board turns red, and an arrow placed below the base
                ' at z = −30 points up along +Z.
                Me.ViewportLayout1.Entities(boxIndexButtom).Color = Color.Red
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(25, 250, -30), New Vector3D(0, 0, 1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Right)
                RichTextBox1.Text = listSettings(1).textSetting
            Case listSettings(2).nameSetting
                ' Bottom overlap: the bottom board turns red, and an arrow at x = 70 points −X
                ' toward the left side. The view turns to the left side.
                Me.ViewportLayout1.Entities(boxIndexButtom).Color = Color.Red
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(70, 250, 50), New Vector3D(-1, 0, 0), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Left)
                RichTextBox1.Text = listSettings(2).textSetting

            Case listSettings(3).nameSetting
                ' Back top distance: the bottom board turns red, and an arrow from z = 250 near
                ' the back (y = 490) points down.
                Me.ViewportLayout1.Entities(boxIndexButtom).Color = Color.Red
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(250, 490, 250), New Vector3D(0, 0, -1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Left)
                RichTextBox1.Text = listSettings(3).textSetting

            Case listSettings(4).nameSetting
                ' Back bottom distance: the boxIndexTop entity turns red, which is the board at y
                ' = 481 for types 2 to 4. An arrow points up from below it.
                Me.ViewportLayout1.Entities(boxIndexTop).Color = Color.Red
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(250, 490, -50), New Vector3D(0, 0, 1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Right)
                RichTextBox1.Text = listSettings(4).textSetting

            Case listSettings(5).nameSetting
                ' Front top distance: the boxIndexLeft entity turns red, which is the ms board at
                ' y = 0 for types 2 to 4. An arrow comes down from above at y = 10.
                Me.ViewportLayout1.Entities(boxIndexLeft).Color = Color.Red
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(250, 10, 250), New Vector3D(0, 0, -1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Left)
                RichTextBox1.Text = listSettings(5).textSetting

            Case listSettings(6).nameSetting

                ' Front bottom distance: the same board turns red, with the arrow pointing up from
                ' z = −50.
                Me.ViewportLayout1.Entities(boxIndexLeft).Color = Color.Red
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(250, 10, -50), New Vector3D(0, 0, 1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Right)
                RichTextBox1.Text = listSettings(6).textSetting

            Case listSettings(7).nameSetting
                ' In interior mode row 7 is the left front distance. The ms board turns red, and
                ' an arrow at x = 0 points −X.
                If drawerTypeInterior Then
                    Me.ViewportLayout1.Entities(boxIndexLeft).Color = Color.Red
                    box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(0, 10, 100), New Vector3D(-1, 0, 0), 20, 40, 30, 10)
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                    Me.ViewportLayout1.SetView(viewType.Left)
                    RichTextBox1.Text = listSettings(7).textSetting

                Else

                    ' In front mode, row 7 is read directly from grid row 7. A value of 0 draws no
                    ' markers. A value of 2 draws one red pair of cylinders at x = 200 and 300,
                    ' height 100. Any other value, in practice 4, draws two green pairs at heights
                    ' 80 and 120. All cylinders run from y = 0 to 20, through the ms board.
                    If Val(DataGridView1.Item(1, 7).Value) = 0 Then
                    ElseIf Val(DataGridView1.Item(1, 7).Value) = 2 Then
                        box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(200, 0, 100), New Point3D(200, 20, 100))
                        Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                        box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(300, 0, 100), New Point3D(300, 20, 100))
                        Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                    Else

                        box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(200, 0, 80), New Point3D(200, 20, 80))
                        Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Green)
                        box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(300, 0, 80), New Point3D(300, 20, 80))
                        Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Green)

                        box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(200, 0, 120), New Point3D(200, 20, 120))
                        Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Green)
                        box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(300, 0, 120), New Point3D(300, 20, 120))
                        Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Green)
                    End If
                    Me.ViewportLayout1.SetView(viewType.Left)
                    RichTextBox1.Text = listSettings(7).textSetting
                End If
            Case listSettings(8).nameSetting

                ' Interior right front distance: the ms board turns red, and an arrow at x = 500
                ' points +X. In front mode the fixed red cylinder pair is drawn instead.
                If drawerTypeInterior Then
                    Me.ViewportLayout1.Entities(boxIndexLeft).Color = Color.Red
                    box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(500, 10, 100), New Vector3D(1, 0, 0), 20, 40, 30, 10)
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                    Me.ViewportLayout1.SetView(viewType.Left)
                    RichTextBox1.Text = listSettings(8).textSetting

                Else
                    box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(200, 0, 100), New Point3D(200, 20, 100))
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                    box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(300, 0, 100), New Point3D(300, 20, 100))
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                    Me.ViewportLayout1.SetView(viewType.Left)
                    RichTextBox1.Text = listSettings(8).textSetting
                End If
            Case listSettings(9).nameSetting
                If drawerTypeInterior Then
                    ' Interior row 9 adds a long arrow along +Y at the front. Entities(2), the
                    ' third entity added and the ms board for types 1 to 4, is then scaled by 0.5
                    ' in Z. Type 0 has no third body entity, so its single block, clamped like the
                    ' indices above, is scaled instead.
                    box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(10, 20, 200), New Vector3D(0, 1, 0), 10, 100, 20, 10)
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)

                    Me.ViewportLayout1.Entities(Math.Min(2, boxIndexLeft)).Scale(1, 1, 0.5)
                    Me.ViewportLayout1.SetView(viewType.Left)

                    RichTextBox1.Text = listSettings(9).textSetting
                Else
                    ' In front mode row 9 shows the same red cylinder pair as rows 8, 11 and 12,
                    ' seen from the left.
                    box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(200, 0, 100), New Point3D(200, 20, 100))
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                    box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(300, 0, 100), New Point3D(300, 20, 100))
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                    Me.ViewportLayout1.SetView(viewType.Left)

                    RichTextBox1.Text = listSettings(9).textSetting
                End If
            Case listSettings(10).nameSetting
                ' Front row 10 adds a 520 × 19 × 270 panel in front of the ms board, from y = −19
                ' to 0, overhanging by 10 at both sides and below. Two red cylinders pass through
                ' the panel.
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(500 + 20, 19, 270)
                box.Translate(-10, -19, -10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
                box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(200, -20, 100), New Point3D(200, 0, 100))
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(300, -20, 100), New Point3D(300, 0, 100))
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Left)

                RichTextBox1.Text = listSettings(10).textSetting

            Case listSettings(11).nameSetting
                ' Rows 11 and 12 reuse the cylinder pair at height 100 with a left view. Only the
                ' help text differs.
                box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(200, 0, 100), New Point3D(200, 20, 100))
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(300, 0, 100), New Point3D(300, 20, 100))
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Left)

                RichTextBox1.Text = listSettings(11).textSetting
            Case listSettings(12).nameSetting
                box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(200, 0, 100), New Point3D(200, 20, 100))
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(300, 0, 100), New Point3D(300, 20, 100))
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Left)

                RichTextBox1.Text = listSettings(12).textSetting
            Case listSettings(13).nameSetting
                box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(200, 0, 100), New Point3D(200, 20, 100))
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                box = devDept.Eyeshot.Entities.Mesh.CreateCylinder(8, New Point3D(300, 0, 100), New Point3D(300, 20, 100))
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                ' Row 13 adds a long upright arrow in front of the drawer and switches to an
                ' isometric view.
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(250, -10, 0), New Vector3D(0, 0, 1), 20, 170, 30, 30)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Iso)

                ' The front list always has 16 entries, so the second assignment below always wins
                ' in front mode and shows entry 13's own text.
                RichTextBox1.Text = listSettings(12).textSetting
                If listSettings.Count = 16 And Not drawerTypeInterior Then
                    RichTextBox1.Text = listSettings(13).textSetting
                End If
            Case listSettings(14).nameSetting
                ' Front row 14, the top safety distance: the front panel is drawn, and an arrow at
                ' x = 500 points down from z = 250 in the top view. In interior mode list entry 14
                ' is unnamed and never matches.
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(500 + 20, 19, 250)
                box.Translate(-10, -19, -25)
                box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(500, 30, 250), New Vector3D(0, 0, -1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Top)
                ' With the 16-entry front list the text is replaced by entry 14's own help.
                RichTextBox1.Text = listSettings(13).textSetting
                If listSettings.Count = 16 And Not drawerTypeInterior Then
                    RichTextBox1.Text = listSettings(14).textSetting
                End If
            Case listSettings(15).nameSetting
                If drawerTypeInterior Then
                    Me.ViewportLayout1.Entities(0).Visible = False
                    Me.ViewportLayout1.Entities(1).Visible = False
                    box = devDept.Eyeshot.Entities.Mesh.CreateBox(500 + 20, 19, 250)
                    box.Translate(-10, -19, -25)
                    box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
                    box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(500, 30, -55), New Vector3D(0, 0, 1), 20, 40, 30, 10)
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                    Me.ViewportLayout1.SetView(viewType.Top)
                    RichTextBox1.Text = listSettings(14).textSetting
                Else
                    ' Front row 15, the bottom safety distance: the same panel is drawn, with an
                    ' arrow pointing up from z = −55. The 16-entry front list again ends on entry
                    ' 15's text.
                    box = devDept.Eyeshot.Entities.Mesh.CreateBox(500 + 20, 19, 250)
                    box.Translate(-10, -19, -25)
                    box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
                    box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(500, 30, -55), New Vector3D(0, 0, 1), 20, 40, 30, 10)
                    Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                    Me.ViewportLayout1.SetView(viewType.Top)
                    RichTextBox1.Text = listSettings(14).textSetting
                    If listSettings.Count = 16 Then
                        RichTextBox1.Text = listSettings(15).textSetting
                    End If
                End If
            ' Interior row for list entry 18, the top safety distance, uses the same picture as
            ' front row 14.
            Case listSettings(18).nameSetting
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(500 + 20, 19, 250)
                box.Translate(-10, -19, -25)
                box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(500, 30, 250), New Vector3D(0, 0, -1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Top)
                RichTextBox1.Text = listSettings(18).textSetting
            Case listSettings(19).nameSetting
                ' List entry 19, the bottom safety distance, uses a 200-high panel with an arrow
                ' pointing up from below.
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(500 + 20, 19, 200)
                box.Translate(-10, -19, -25)
                box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)

                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(500, 30, -55), New Vector3D(0, 0, 1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Top)
                RichTextBox1.Text = listSettings(19).textSetting
            Case listSettings(20).nameSetting
                ' The interior offset rows (entries 20 to 23) add a 19-thick board beside the left
                ' side, at x = −19 to 0. Its extent shows which edge is offset. For the front
                ' offset it starts at y = 50 and ends at 500, and an arrow at y = 0 points +Y. All
                ' four offset rows use the back view.
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 450, 200)
                box.Translate(-19, 50, 0)
                box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(-10, 0, 100), New Vector3D(0, 1, 0), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Back)
                RichTextBox1.Text = listSettings(20).textSetting

            Case listSettings(21).nameSetting
                ' Back offset: the board ends at y = 450, and the arrow at y = 500 points −Y.
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 450, 200)
                box.Translate(-19, 0, 0)
                box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(-10, 500, 100), New Vector3D(0, -1, 0), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Back)
                RichTextBox1.Text = listSettings(21).textSetting
            Case listSettings(22).nameSetting
                ' Top offset: the board is 150 high, and an arrow comes down from z = 200.
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 150)
                box.Translate(-19, 0, 0)
                box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(-10, 250, 200), New Vector3D(0, 0, -1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Back)
                RichTextBox1.Text = listSettings(22).textSetting
            Case listSettings(23).nameSetting
                ' Bottom offset: the board is lifted to z = 50 to 200, and an arrow points up from
                ' z = 0.
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 150)
                box.Translate(-19, 0, 50)
                box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Aqua)
                box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(-10, 250, 0), New Vector3D(0, 0, 1), 20, 40, 30, 10)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Back)
                RichTextBox1.Text = listSettings(23).textSetting
            Case listSettings(24).nameSetting
                ' lastIndex is captured before the loop, so clones appended inside the loop are
                ' not cloned again. With five parts, entities 0 to 4 are copied into 5 to 9.
                Dim lastIndex As Integer = Me.ViewportLayout1.Entities.Count - 1
                For i = 0 To lastIndex
                    Me.ViewportLayout1.Entities.Add(Me.ViewportLayout1.Entities.Item(i).Clone)
                    ' Each clone, now the last entity, is lifted by 350, which stacks a second
                    ' drawer above the first.
                    Me.ViewportLayout1.Entities.Item(Me.ViewportLayout1.Entities.Count - 1).Translate(New Vector3D(0, 0, 350))

                Next
                ' Create an entity
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 600)
                ' A red 19 × 500 × 600 board at x = −19 to 0 then spans both drawers. The upper
                ' drawer reaches 350 + 200 = 550, so the board covers it fully.
                box.Translate(-19, 0, 0)
                box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                Me.ViewportLayout1.Entities.Add(box, 0, System.Drawing.Color.Red)
                Me.ViewportLayout1.SetView(viewType.Back)
                RichTextBox1.Text = listSettings(24).textSetting

        End Select
        ' Regen rebuilds display data for the meshes that were added or had vertices moved.
        ' Invalidate and Refresh repaint, and ZoomFit runs before and after so the view fits the
        ' parts and markers just added.
        Me.ViewportLayout1.ZoomFit()
        Me.ViewportLayout1.Entities.Regen()
        Me.ViewportLayout1.Invalidate()
        ViewportLayout1.Refresh()

        Me.ViewportLayout1.ZoomFit()

    End Sub

    ''' <summary>
    ''' Declared WithEvents, so txtmontant_keypress also lists txtmontant.KeyPress in its Handles
    ''' clause.
    ''' </summary>
    Private WithEvents txtmontant As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' For the value column, the grid's text editing control gets txtmontant_keypress attached, so
    ''' keys typed into a value cell pass the filter below. For other columns it tries to detach the
    ''' handler through txtmontant, and any exception from that is swallowed.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        If Me.DataGridView1.CurrentCell.ColumnIndex = 1 Then
            AddHandler CType(e.Control, DataGridViewTextBoxEditingControl).KeyPress, AddressOf txtmontant_keypress
        Else
            Try
                Try
                    RemoveHandler txtmontant.KeyPress, AddressOf txtmontant_keypress
                Catch ex As Exception

                End Try
            Catch ex As Exception

            End Try
        End If


    End Sub

    ''' <summary>
    ''' Key filter for value cells. It picks the allowed characters by row, then enforces them only
    ''' on selected rows. On those rows a key outside the set is replaced by a null character and
    ''' dropped. An allowed key replaces the whole cell value and ends the edit.
    ''' </summary>
    Private Sub txtmontant_keypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtmontant.KeyPress
        Dim numbers As String = ""
        If DataGridView1.CurrentCell.RowIndex = 7 And Not drawerTypeInterior Then
            ' Only 0, 2 and 4 are allowed, the three cases drawCabinet distinguishes for row 7: no
            ' markers, one pair, or two pairs.
            numbers = "024"
        ElseIf DataGridView1.CurrentCell.RowIndex = 0 Then
            ' Row 0 accepts the drawer types drawCabinet can draw: 0 to 3, plus 4 when
            ' checkVersionOK(202234) passes.
            numbers = "0123"
            If cabMath.checkVersionOK(202234) Then
                numbers = "01234"
            End If
        Else
            ' Digits, comma and dot are set for every other row. The test below never enforces
            ' this set, so keys on those rows go through unfiltered.
            numbers = "0123456789,."
        End If

        ' The condition reduces to: front-drawer row 7, or row 0 while it is the type row, or row
        ' 1000. Interior row 7 (left front distance) is therefore not restricted, nor is row 0 when
        ' startPelraToCustomer hides the type row and row 0 is the bottom distance.
        If Not (Not (DataGridView1.CurrentCell.RowIndex = 7 And Not drawerTypeInterior) And (DataGridView1.CurrentCell.RowIndex <> 0 Or listSettings(0).nameSetting = "") And DataGridView1.CurrentCell.RowIndex <> 1000) Then
            ' InStr returns 0 when the typed character is not in the set. On row 0 with "0123",
            ' typing "5" gives 0 and is dropped, while typing "2" gives 3 and is accepted.
            If InStr(numbers, e.KeyChar) = 0 Then
                e.KeyChar = Nothing
            Else
                ' A different key becomes the whole new value, is committed by EndEdit and redrawn
                ' at once. So row 0 holding "1" plus the key "3" becomes "3", not "13". Repeating
                ' the current key only ends the edit.
                If DataGridView1.CurrentCell.Value <> e.KeyChar Then
                    DataGridView1.CurrentCell.Value = e.KeyChar
                    DataGridView1.EndEdit()
                    Me.drawCabinet()
                Else

                    DataGridView1.EndEdit()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid as a named preset. The name comes from the combo text or, if that is empty,
    ''' from an InputBox. Cancelling or entering nothing leaves everything untouched. The name is
    ''' registered only if new, but the values are always written, so saving under an existing name
    ''' overwrites that preset.
    ''' </summary>
    Private Sub ButtonX3_Click(sender As Object, e As EventArgs) Handles ButtonX3.Click
        Dim drawerName As String = ComboBox1.Text
        If drawerName = "" Then
            drawerName = InputBox("Name?")
        End If
        If drawerName <> "" Then
            Dim drawerType As String = "Front"
            If drawerTypeInterior Then
                drawerType = "Interior"
            End If

            Dim iCounter As Integer
            Dim answer As Double
            Dim jCount As Integer = 1

            Dim emptyName As Integer = -1
            Dim sameName As Boolean = False
            ' Scans all 100 slots of DrawerNameFront or DrawerNameInterior. A case-insensitive
            ' match sets sameName, so "oak" matches "Oak", and emptyName keeps the first empty
            ' slot number. If every slot is used, emptyName stays −1 and the key written below is
            ' Name-1.
            While jCount <= 100

                If INI.Lesen("DrawerName" + drawerType, "Name" + jCount.ToString, drawerINI).ToUpper = drawerName.ToUpper Then
                    sameName = True
                End If
                If emptyName = -1 And INI.Lesen("DrawerName" + drawerType, "Name" + jCount.ToString, drawerINI) = "" Then
                    emptyName = jCount
                End If
                jCount = jCount + 1
            End While
            ' Only a new name is stored in a slot and added to the combo list. An existing name
            ' keeps its slot and list entry.
            If Not sameName Then
                INI.Schreiben("DrawerName" + drawerType, "Name" + emptyName.ToString, drawerName, drawerINI)
                ComboBox1.Items.Add(drawerName)
            End If

            If drawerTypeInterior Then
                ' As in fillParameter, exporting an interior preset also sets
                ' cabDrawerDistFrontTypeInterior on the active cabinet to 0.
                cabParameterList(cabParameterActive).cabDrawerDistFrontTypeInterior = 0
                For i = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.ClearSelection()
                    DataGridView1.Rows(i).Selected = True
                    Dim selectCell = DataGridView1.Item(0, i).Value
                    ' Rows are matched to keys by name, as in fillParameter. The keys repeat the
                    ' cabinet field names under the section "Interior_" plus the preset name. The
                    ' one-part row (list entry 24) has no Case here, so it is not saved in an
                    ' interior preset.
                    Select Case selectCell
                        Case listSettings(0).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabWoodenDrawerTypeInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(1).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistBottomInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(2).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerOverlapBottomInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(3).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistBackTopInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(4).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistBackBottomInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)


                        Case listSettings(5).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistFrontTopInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(6).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistFrontBottomInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(7).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistFrontLeftInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(8).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistFrontRightInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(9).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistFrontEnglishInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(18).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerSafetyDistTopInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(19).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerSafetyDistBottomInterior", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(20).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistInteriorOffsetFront", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(21).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistInteriorOffsetBack", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(22).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistInteriorOffsetTop", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(23).nameSetting
                            INI.Schreiben("Interior_" + drawerName, "cabDrawerDistInteriorOffsetBottom", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                    End Select
                Next
            Else
                For i = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.ClearSelection()
                    DataGridView1.Rows(i).Selected = True
                    Dim selectCell = DataGridView1.Item(0, i).Value
                    ' Front presets go to the section "Front_" plus the name, with one key for
                    ' each list entry 0 to 15.
                    Select Case selectCell
                        Case listSettings(0).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabWoodenDrawerType", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(1).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerDistBottom", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(2).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerOverlapBottom", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(3).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerDistBackTop", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(4).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerDistBackBottom", valFromString(DataGridView1.Item(1, i).Value), drawerINI)


                        Case listSettings(5).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerDistFrontTop", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(6).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerDistFrontBottom", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(7).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerAmountFrontFix", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(8).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerDistFrontFix", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(9).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerRadiusFrontFix", valFromString(DataGridView1.Item(1, i).Value), drawerINI)

                        Case listSettings(10).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerRadiusFrontFixFront", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(11).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerDepthFrontFix", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(12).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerDepthBoxFrontFix", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(13).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerMinHeight4FrontFix", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(14).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerSafetyDistTop", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                        Case listSettings(15).nameSetting
                            INI.Schreiben("Front_" + drawerName, "cabDrawerSafetyDistBottom", valFromString(DataGridView1.Item(1, i).Value), drawerINI)
                    End Select
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Loading a preset writes straight into grid rows 0 to 15 by fixed index, not by name, each
    ''' interior index one less when the type row is hidden. The values are only displayed. They
    ''' reach the cabinet when Save runs fillParameter, and the preview changes on the next cell
    ''' entry.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If drawerTypeInterior Then


            ' The interior indices assume every interior row is shown. Row 10 is then the top
            ' safety distance (list entry 18), rows 12 to 15 are the offsets, and row 16
            ' (one-part) is left as it was. With the type row hidden (startPelraToCustomer) the
            ' preset's type is not loaded, as Save would not store it, and every other value goes
            ' one row up, to the row of the same name.
            Dim typeRow As Integer = If(listSettings(0).nameSetting = "", 1, 0)
            If typeRow = 0 Then DataGridView1.Item(1, 0).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabWoodenDrawerTypeInterior", drawerINI)
            DataGridView1.Item(1, 1 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistBottomInterior", drawerINI)
            DataGridView1.Item(1, 2 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerOverlapBottomInterior", drawerINI)
            DataGridView1.Item(1, 3 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistBackTopInterior", drawerINI)
            DataGridView1.Item(1, 4 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistBackBottomInterior", drawerINI)
            DataGridView1.Item(1, 5 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistFrontTopInterior", drawerINI)
            DataGridView1.Item(1, 6 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistFrontBottomInterior", drawerINI)
            DataGridView1.Item(1, 7 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistFrontLeftInterior", drawerINI)
            DataGridView1.Item(1, 8 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistFrontRightInterior", drawerINI)
            DataGridView1.Item(1, 9 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistFrontEnglishInterior", drawerINI)

            DataGridView1.Item(1, 10 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerSafetyDistTopInterior", drawerINI)

            DataGridView1.Item(1, 11 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerSafetyDistBottomInterior", drawerINI)

            DataGridView1.Item(1, 12 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistInteriorOffsetFront", drawerINI)
            DataGridView1.Item(1, 13 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistInteriorOffsetBack", drawerINI)
            DataGridView1.Item(1, 14 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistInteriorOffsetTop", drawerINI)
            DataGridView1.Item(1, 15 - typeRow).Value = INI.Lesen("Interior_" + ComboBox1.Text, "cabDrawerDistInteriorOffsetBottom", drawerINI)
        Else
            ' The front rows map one-to-one onto list entries 0 to 15 when the minimum-height row
            ' (entry 13) is shown.
            DataGridView1.Item(1, 0).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabWoodenDrawerType", drawerINI)
            DataGridView1.Item(1, 1).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerDistBottom", drawerINI)
            DataGridView1.Item(1, 2).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerOverlapBottom", drawerINI)
            DataGridView1.Item(1, 3).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerDistBackTop", drawerINI)
            DataGridView1.Item(1, 4).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerDistBackBottom", drawerINI)
            DataGridView1.Item(1, 5).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerDistFrontTop", drawerINI)
            DataGridView1.Item(1, 6).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerDistFrontBottom", drawerINI)
            DataGridView1.Item(1, 7).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerAmountFrontFix", drawerINI)
            DataGridView1.Item(1, 8).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerDistFrontFix", drawerINI)
            DataGridView1.Item(1, 9).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerRadiusFrontFix", drawerINI)

            DataGridView1.Item(1, 10).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerRadiusFrontFixFront", drawerINI)
            DataGridView1.Item(1, 11).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerDepthFrontFix", drawerINI)
            DataGridView1.Item(1, 12).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerDepthBoxFrontFix", drawerINI)
            DataGridView1.Item(1, 13).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerMinHeight4FrontFix", drawerINI)
            DataGridView1.Item(1, 14).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerSafetyDistTop", drawerINI)
            DataGridView1.Item(1, 15).Value = INI.Lesen("Front_" + ComboBox1.Text, "cabDrawerSafetyDistBottom", drawerINI)
        End If
    End Sub
End Class
